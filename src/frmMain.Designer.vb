Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.timerSystem = New System.Windows.Forms.Timer(Me.components)
        Me.timerMarkee = New System.Windows.Forms.Timer(Me.components)
        Me.timerSwap = New System.Windows.Forms.Timer(Me.components)
        Me.lcdDisplay = New System.Windows.Forms.Label
        Me.imageNum = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdButton = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Label
        Me.imageFunc = New System.Windows.Forms.ImageList(Me.components)
        Me.panelMarkee = New System.Windows.Forms.Panel
        Me.labWelcome = New System.Windows.Forms.Label
        Me.labMarkee = New System.Windows.Forms.Label
        Me.timerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.lcdVolume = New System.Windows.Forms.Label
        Me.lcdPause = New System.Windows.Forms.Label
        Me.lcdPlay = New System.Windows.Forms.Label
        Me.lcdStop = New System.Windows.Forms.Label
        Me.lcdMute = New System.Windows.Forms.Label
        Me.labVersion = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.timerFade = New System.Windows.Forms.Timer(Me.components)
        Me.panel_JuyinShadow = New System.Windows.Forms.Panel
        Me.labJuyin = New System.Windows.Forms.Label
        Me.lab_0 = New System.Windows.Forms.Label
        Me.lab_9 = New System.Windows.Forms.Label
        Me.lab_6 = New System.Windows.Forms.Label
        Me.lab_3 = New System.Windows.Forms.Label
        Me.lab_8 = New System.Windows.Forms.Label
        Me.lab_5 = New System.Windows.Forms.Label
        Me.lab_2 = New System.Windows.Forms.Label
        Me.lab_7 = New System.Windows.Forms.Label
        Me.lab_4 = New System.Windows.Forms.Label
        Me.lab_1 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.j_0 = New System.Windows.Forms.Label
        Me.j_9 = New System.Windows.Forms.Label
        Me.j_8 = New System.Windows.Forms.Label
        Me.j_7 = New System.Windows.Forms.Label
        Me.j_6 = New System.Windows.Forms.Label
        Me.j_5 = New System.Windows.Forms.Label
        Me.j_4 = New System.Windows.Forms.Label
        Me.j_3 = New System.Windows.Forms.Label
        Me.j_2 = New System.Windows.Forms.Label
        Me.j_1 = New System.Windows.Forms.Label
        Me.panel_Juyin = New System.Windows.Forms.Panel
        Me.panelFunc = New System.Windows.Forms.Panel
        Me.func_Exit = New System.Windows.Forms.Label
        Me.func_Rep = New System.Windows.Forms.Label
        Me.func_AB = New System.Windows.Forms.Label
        Me.func_Next = New System.Windows.Forms.Label
        Me.func_Back = New System.Windows.Forms.Label
        Me.func_FR = New System.Windows.Forms.Label
        Me.func_FF = New System.Windows.Forms.Label
        Me.func_Rec = New System.Windows.Forms.Label
        Me.func_Stop = New System.Windows.Forms.Label
        Me.func_Play = New System.Windows.Forms.Label
        Me.func_Add = New System.Windows.Forms.Label
        Me.func_Ins = New System.Windows.Forms.Label
        Me.func_Del = New System.Windows.Forms.Label
        Me.func_Volup = New System.Windows.Forms.Label
        Me.func_Voldn = New System.Windows.Forms.Label
        Me.panelMarkee.SuspendLayout()
        Me.panel_Juyin.SuspendLayout()
        Me.panelFunc.SuspendLayout()
        Me.SuspendLayout()
        '
        'timerSystem
        '
        Me.timerSystem.Enabled = True
        Me.timerSystem.Interval = 200
        '
        'timerMarkee
        '
        Me.timerMarkee.Interval = 50
        '
        'timerSwap
        '
        Me.timerSwap.Interval = 1000
        '
        'lcdDisplay
        '
        Me.lcdDisplay.BackColor = System.Drawing.Color.Black
        Me.lcdDisplay.Font = New System.Drawing.Font("Repetition Scrolling", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lcdDisplay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lcdDisplay.Location = New System.Drawing.Point(714, 287)
        Me.lcdDisplay.Name = "lcdDisplay"
        Me.lcdDisplay.Size = New System.Drawing.Size(218, 33)
        Me.lcdDisplay.TabIndex = 13
        Me.lcdDisplay.Text = "JETKTV"
        Me.lcdDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lcdDisplay.Visible = False
        '
        'imageNum
        '
        Me.imageNum.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imageNum.ImageSize = New System.Drawing.Size(47, 46)
        Me.imageNum.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdButton
        '
        Me.cmdButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdButton.FlatAppearance.BorderSize = 0
        Me.cmdButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdButton.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdButton.Location = New System.Drawing.Point(338, 183)
        Me.cmdButton.Name = "cmdButton"
        Me.cmdButton.Size = New System.Drawing.Size(73, 62)
        Me.cmdButton.TabIndex = 14
        Me.cmdButton.UseVisualStyleBackColor = True
        Me.cmdButton.Visible = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.Transparent
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExit.Location = New System.Drawing.Point(2, 2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(27, 23)
        Me.cmdExit.TabIndex = 15
        Me.cmdExit.Visible = False
        '
        'imageFunc
        '
        Me.imageFunc.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imageFunc.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageFunc.TransparentColor = System.Drawing.Color.Transparent
        '
        'panelMarkee
        '
        Me.panelMarkee.BackColor = System.Drawing.Color.Transparent
        Me.panelMarkee.Controls.Add(Me.labWelcome)
        Me.panelMarkee.Controls.Add(Me.labMarkee)
        Me.panelMarkee.Location = New System.Drawing.Point(29, 528)
        Me.panelMarkee.Name = "panelMarkee"
        Me.panelMarkee.Size = New System.Drawing.Size(751, 53)
        Me.panelMarkee.TabIndex = 9
        '
        'labWelcome
        '
        Me.labWelcome.AutoSize = True
        Me.labWelcome.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.labWelcome.Location = New System.Drawing.Point(55, 0)
        Me.labWelcome.Name = "labWelcome"
        Me.labWelcome.Size = New System.Drawing.Size(35, 13)
        Me.labWelcome.TabIndex = 9
        Me.labWelcome.Text = "Label1"
        Me.labWelcome.UseMnemonic = False
        '
        'labMarkee
        '
        Me.labMarkee.AutoSize = True
        Me.labMarkee.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.labMarkee.Location = New System.Drawing.Point(3, 0)
        Me.labMarkee.Name = "labMarkee"
        Me.labMarkee.Size = New System.Drawing.Size(35, 13)
        Me.labMarkee.TabIndex = 8
        Me.labMarkee.Text = "Label1"
        Me.labMarkee.UseMnemonic = False
        '
        'timerStatus
        '
        '
        'lcdVolume
        '
        Me.lcdVolume.BackColor = System.Drawing.Color.Black
        Me.lcdVolume.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lcdVolume.Location = New System.Drawing.Point(565, 246)
        Me.lcdVolume.Margin = New System.Windows.Forms.Padding(0)
        Me.lcdVolume.Name = "lcdVolume"
        Me.lcdVolume.Size = New System.Drawing.Size(35, 26)
        Me.lcdVolume.TabIndex = 16
        Me.lcdVolume.UseMnemonic = False
        Me.lcdVolume.Visible = False
        '
        'lcdPause
        '
        Me.lcdPause.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lcdPause.Location = New System.Drawing.Point(565, 289)
        Me.lcdPause.Margin = New System.Windows.Forms.Padding(0)
        Me.lcdPause.Name = "lcdPause"
        Me.lcdPause.Size = New System.Drawing.Size(47, 31)
        Me.lcdPause.TabIndex = 16
        Me.lcdPause.Visible = False
        '
        'lcdPlay
        '
        Me.lcdPlay.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lcdPlay.Location = New System.Drawing.Point(507, 246)
        Me.lcdPlay.Margin = New System.Windows.Forms.Padding(0)
        Me.lcdPlay.Name = "lcdPlay"
        Me.lcdPlay.Size = New System.Drawing.Size(47, 31)
        Me.lcdPlay.TabIndex = 16
        Me.lcdPlay.Visible = False
        '
        'lcdStop
        '
        Me.lcdStop.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lcdStop.Location = New System.Drawing.Point(507, 287)
        Me.lcdStop.Margin = New System.Windows.Forms.Padding(0)
        Me.lcdStop.Name = "lcdStop"
        Me.lcdStop.Size = New System.Drawing.Size(47, 31)
        Me.lcdStop.TabIndex = 16
        Me.lcdStop.Visible = False
        '
        'lcdMute
        '
        Me.lcdMute.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lcdMute.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lcdMute.Location = New System.Drawing.Point(507, 333)
        Me.lcdMute.Margin = New System.Windows.Forms.Padding(0)
        Me.lcdMute.Name = "lcdMute"
        Me.lcdMute.Size = New System.Drawing.Size(47, 31)
        Me.lcdMute.TabIndex = 16
        Me.lcdMute.Visible = False
        '
        'labVersion
        '
        Me.labVersion.AutoSize = True
        Me.labVersion.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.labVersion.Location = New System.Drawing.Point(621, 80)
        Me.labVersion.Name = "labVersion"
        Me.labVersion.Size = New System.Drawing.Size(28, 9)
        Me.labVersion.TabIndex = 17
        Me.labVersion.Text = "Label1"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(4, 589)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(11, 12)
        Me.Button1.TabIndex = 19
        Me.Button1.TabStop = False
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'timerFade
        '
        Me.timerFade.Interval = 25
        '
        'panel_JuyinShadow
        '
        Me.panel_JuyinShadow.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.panel_JuyinShadow.Location = New System.Drawing.Point(125, 341)
        Me.panel_JuyinShadow.Name = "panel_JuyinShadow"
        Me.panel_JuyinShadow.Size = New System.Drawing.Size(396, 283)
        Me.panel_JuyinShadow.TabIndex = 21
        Me.panel_JuyinShadow.Visible = False
        '
        'labJuyin
        '
        Me.labJuyin.BackColor = System.Drawing.Color.OliveDrab
        Me.labJuyin.Font = New System.Drawing.Font("微軟正黑體", 35.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.labJuyin.ForeColor = System.Drawing.Color.White
        Me.labJuyin.Location = New System.Drawing.Point(44, 6)
        Me.labJuyin.Name = "labJuyin"
        Me.labJuyin.Size = New System.Drawing.Size(299, 44)
        Me.labJuyin.TabIndex = 22
        Me.labJuyin.Text = "　ㄔㄘㄔ＿"
        Me.labJuyin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lab_0
        '
        Me.lab_0.Font = New System.Drawing.Font("微軟正黑體", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.lab_0.ForeColor = System.Drawing.Color.Yellow
        Me.lab_0.Location = New System.Drawing.Point(295, 127)
        Me.lab_0.Name = "lab_0"
        Me.lab_0.Size = New System.Drawing.Size(81, 24)
        Me.lab_0.TabIndex = 21
        Me.lab_0.Text = "ㄩ"
        Me.lab_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lab_9
        '
        Me.lab_9.Font = New System.Drawing.Font("微軟正黑體", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.lab_9.ForeColor = System.Drawing.Color.Yellow
        Me.lab_9.Location = New System.Drawing.Point(201, 197)
        Me.lab_9.Name = "lab_9"
        Me.lab_9.Size = New System.Drawing.Size(81, 24)
        Me.lab_9.TabIndex = 20
        Me.lab_9.Text = "ㄕㄖㄙㄥ"
        Me.lab_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lab_6
        '
        Me.lab_6.Font = New System.Drawing.Font("微軟正黑體", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.lab_6.ForeColor = System.Drawing.Color.Yellow
        Me.lab_6.Location = New System.Drawing.Point(201, 127)
        Me.lab_6.Name = "lab_6"
        Me.lab_6.Size = New System.Drawing.Size(81, 24)
        Me.lab_6.TabIndex = 19
        Me.lab_6.Text = "ㄔㄘㄣㄤ"
        Me.lab_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lab_3
        '
        Me.lab_3.Font = New System.Drawing.Font("微軟正黑體", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.lab_3.ForeColor = System.Drawing.Color.Yellow
        Me.lab_3.Location = New System.Drawing.Point(201, 55)
        Me.lab_3.Name = "lab_3"
        Me.lab_3.Size = New System.Drawing.Size(81, 24)
        Me.lab_3.TabIndex = 18
        Me.lab_3.Text = "ㄓㄗㄢㄦ"
        Me.lab_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lab_8
        '
        Me.lab_8.Font = New System.Drawing.Font("微軟正黑體", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.lab_8.ForeColor = System.Drawing.Color.Yellow
        Me.lab_8.Location = New System.Drawing.Point(109, 197)
        Me.lab_8.Name = "lab_8"
        Me.lab_8.Size = New System.Drawing.Size(81, 24)
        Me.lab_8.TabIndex = 17
        Me.lab_8.Text = "ㄏㄒㄠㄡ"
        Me.lab_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lab_5
        '
        Me.lab_5.Font = New System.Drawing.Font("微軟正黑體", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.lab_5.ForeColor = System.Drawing.Color.Yellow
        Me.lab_5.Location = New System.Drawing.Point(109, 127)
        Me.lab_5.Name = "lab_5"
        Me.lab_5.Size = New System.Drawing.Size(81, 24)
        Me.lab_5.TabIndex = 16
        Me.lab_5.Text = "ㄎㄑㄟㄨ"
        Me.lab_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lab_2
        '
        Me.lab_2.Font = New System.Drawing.Font("微軟正黑體", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.lab_2.ForeColor = System.Drawing.Color.Yellow
        Me.lab_2.Location = New System.Drawing.Point(109, 55)
        Me.lab_2.Name = "lab_2"
        Me.lab_2.Size = New System.Drawing.Size(81, 24)
        Me.lab_2.TabIndex = 15
        Me.lab_2.Text = "ㄍㄐㄞㄧ"
        Me.lab_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lab_7
        '
        Me.lab_7.Font = New System.Drawing.Font("微軟正黑體", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.lab_7.ForeColor = System.Drawing.Color.Yellow
        Me.lab_7.Location = New System.Drawing.Point(18, 197)
        Me.lab_7.Name = "lab_7"
        Me.lab_7.Size = New System.Drawing.Size(81, 24)
        Me.lab_7.TabIndex = 14
        Me.lab_7.Text = "ㄇㄊㄜㄝ"
        Me.lab_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lab_4
        '
        Me.lab_4.Font = New System.Drawing.Font("微軟正黑體", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.lab_4.ForeColor = System.Drawing.Color.Yellow
        Me.lab_4.Location = New System.Drawing.Point(18, 127)
        Me.lab_4.Name = "lab_4"
        Me.lab_4.Size = New System.Drawing.Size(81, 24)
        Me.lab_4.TabIndex = 13
        Me.lab_4.Text = "ㄆㄉㄌㄛ"
        Me.lab_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lab_1
        '
        Me.lab_1.Font = New System.Drawing.Font("微軟正黑體", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(136, Byte))
        Me.lab_1.ForeColor = System.Drawing.Color.Yellow
        Me.lab_1.Location = New System.Drawing.Point(16, 55)
        Me.lab_1.Name = "lab_1"
        Me.lab_1.Size = New System.Drawing.Size(81, 24)
        Me.lab_1.TabIndex = 12
        Me.lab_1.Text = "ㄅㄈㄋㄚ"
        Me.lab_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label11.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(299, 221)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(69, 42)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "OK"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Green
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label10.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Yellow
        Me.Label10.Location = New System.Drawing.Point(299, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 42)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "C"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'j_0
        '
        Me.j_0.BackColor = System.Drawing.Color.Silver
        Me.j_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.j_0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.j_0.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.j_0.Location = New System.Drawing.Point(299, 151)
        Me.j_0.Name = "j_0"
        Me.j_0.Size = New System.Drawing.Size(69, 42)
        Me.j_0.TabIndex = 9
        Me.j_0.Text = "0"
        Me.j_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'j_9
        '
        Me.j_9.BackColor = System.Drawing.Color.Silver
        Me.j_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.j_9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.j_9.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.j_9.Location = New System.Drawing.Point(205, 221)
        Me.j_9.Name = "j_9"
        Me.j_9.Size = New System.Drawing.Size(69, 42)
        Me.j_9.TabIndex = 8
        Me.j_9.Text = "9"
        Me.j_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'j_8
        '
        Me.j_8.BackColor = System.Drawing.Color.Silver
        Me.j_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.j_8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.j_8.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.j_8.Location = New System.Drawing.Point(113, 221)
        Me.j_8.Name = "j_8"
        Me.j_8.Size = New System.Drawing.Size(69, 42)
        Me.j_8.TabIndex = 7
        Me.j_8.Text = "8"
        Me.j_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'j_7
        '
        Me.j_7.BackColor = System.Drawing.Color.Silver
        Me.j_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.j_7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.j_7.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.j_7.Location = New System.Drawing.Point(22, 221)
        Me.j_7.Name = "j_7"
        Me.j_7.Size = New System.Drawing.Size(69, 42)
        Me.j_7.TabIndex = 6
        Me.j_7.Text = "7"
        Me.j_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'j_6
        '
        Me.j_6.BackColor = System.Drawing.Color.Silver
        Me.j_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.j_6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.j_6.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.j_6.Location = New System.Drawing.Point(205, 151)
        Me.j_6.Name = "j_6"
        Me.j_6.Size = New System.Drawing.Size(69, 42)
        Me.j_6.TabIndex = 5
        Me.j_6.Text = "6"
        Me.j_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'j_5
        '
        Me.j_5.BackColor = System.Drawing.Color.Silver
        Me.j_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.j_5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.j_5.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.j_5.Location = New System.Drawing.Point(113, 151)
        Me.j_5.Name = "j_5"
        Me.j_5.Size = New System.Drawing.Size(69, 42)
        Me.j_5.TabIndex = 4
        Me.j_5.Text = "5"
        Me.j_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'j_4
        '
        Me.j_4.BackColor = System.Drawing.Color.Silver
        Me.j_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.j_4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.j_4.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.j_4.Location = New System.Drawing.Point(22, 151)
        Me.j_4.Name = "j_4"
        Me.j_4.Size = New System.Drawing.Size(69, 42)
        Me.j_4.TabIndex = 3
        Me.j_4.Text = "4"
        Me.j_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'j_3
        '
        Me.j_3.BackColor = System.Drawing.Color.Silver
        Me.j_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.j_3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.j_3.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.j_3.Location = New System.Drawing.Point(205, 79)
        Me.j_3.Name = "j_3"
        Me.j_3.Size = New System.Drawing.Size(69, 42)
        Me.j_3.TabIndex = 2
        Me.j_3.Text = "3"
        Me.j_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'j_2
        '
        Me.j_2.BackColor = System.Drawing.Color.Silver
        Me.j_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.j_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.j_2.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.j_2.Location = New System.Drawing.Point(113, 79)
        Me.j_2.Name = "j_2"
        Me.j_2.Size = New System.Drawing.Size(69, 42)
        Me.j_2.TabIndex = 1
        Me.j_2.Text = "2"
        Me.j_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'j_1
        '
        Me.j_1.BackColor = System.Drawing.Color.Silver
        Me.j_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.j_1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.j_1.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.j_1.Location = New System.Drawing.Point(22, 79)
        Me.j_1.Name = "j_1"
        Me.j_1.Size = New System.Drawing.Size(69, 42)
        Me.j_1.TabIndex = 0
        Me.j_1.Text = "1"
        Me.j_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panel_Juyin
        '
        Me.panel_Juyin.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.panel_Juyin.Controls.Add(Me.labJuyin)
        Me.panel_Juyin.Controls.Add(Me.lab_0)
        Me.panel_Juyin.Controls.Add(Me.lab_9)
        Me.panel_Juyin.Controls.Add(Me.lab_6)
        Me.panel_Juyin.Controls.Add(Me.lab_3)
        Me.panel_Juyin.Controls.Add(Me.lab_8)
        Me.panel_Juyin.Controls.Add(Me.lab_5)
        Me.panel_Juyin.Controls.Add(Me.lab_2)
        Me.panel_Juyin.Controls.Add(Me.lab_7)
        Me.panel_Juyin.Controls.Add(Me.lab_4)
        Me.panel_Juyin.Controls.Add(Me.lab_1)
        Me.panel_Juyin.Controls.Add(Me.Label11)
        Me.panel_Juyin.Controls.Add(Me.Label10)
        Me.panel_Juyin.Controls.Add(Me.j_0)
        Me.panel_Juyin.Controls.Add(Me.j_9)
        Me.panel_Juyin.Controls.Add(Me.j_8)
        Me.panel_Juyin.Controls.Add(Me.j_7)
        Me.panel_Juyin.Controls.Add(Me.j_6)
        Me.panel_Juyin.Controls.Add(Me.j_5)
        Me.panel_Juyin.Controls.Add(Me.j_4)
        Me.panel_Juyin.Controls.Add(Me.j_3)
        Me.panel_Juyin.Controls.Add(Me.j_2)
        Me.panel_Juyin.Controls.Add(Me.j_1)
        Me.panel_Juyin.Location = New System.Drawing.Point(68, 241)
        Me.panel_Juyin.Name = "panel_Juyin"
        Me.panel_Juyin.Size = New System.Drawing.Size(394, 284)
        Me.panel_Juyin.TabIndex = 23
        Me.panel_Juyin.Visible = False
        '
        'panelFunc
        '
        Me.panelFunc.BackColor = System.Drawing.Color.FromArgb(CType(CType(138, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.panelFunc.Controls.Add(Me.func_Voldn)
        Me.panelFunc.Controls.Add(Me.func_Volup)
        Me.panelFunc.Controls.Add(Me.func_Exit)
        Me.panelFunc.Controls.Add(Me.func_Rep)
        Me.panelFunc.Controls.Add(Me.func_AB)
        Me.panelFunc.Controls.Add(Me.func_Next)
        Me.panelFunc.Controls.Add(Me.func_Back)
        Me.panelFunc.Controls.Add(Me.func_FR)
        Me.panelFunc.Controls.Add(Me.func_FF)
        Me.panelFunc.Controls.Add(Me.func_Rec)
        Me.panelFunc.Controls.Add(Me.func_Stop)
        Me.panelFunc.Controls.Add(Me.func_Play)
        Me.panelFunc.Controls.Add(Me.func_Add)
        Me.panelFunc.Controls.Add(Me.func_Ins)
        Me.panelFunc.Controls.Add(Me.func_Del)
        Me.panelFunc.Location = New System.Drawing.Point(680, 341)
        Me.panelFunc.Name = "panelFunc"
        Me.panelFunc.Size = New System.Drawing.Size(332, 174)
        Me.panelFunc.TabIndex = 24
        Me.panelFunc.Visible = False
        '
        'func_Exit
        '
        Me.func_Exit.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.func_Exit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Exit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Exit.Font = New System.Drawing.Font("微軟正黑體", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.func_Exit.ForeColor = System.Drawing.Color.LightYellow
        Me.func_Exit.Location = New System.Drawing.Point(192, 136)
        Me.func_Exit.Name = "func_Exit"
        Me.func_Exit.Size = New System.Drawing.Size(120, 38)
        Me.func_Exit.TabIndex = 14
        Me.func_Exit.Text = "回主功能"
        Me.func_Exit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Rep
        '
        Me.func_Rep.BackColor = System.Drawing.Color.Navy
        Me.func_Rep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Rep.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Rep.Font = New System.Drawing.Font("微軟正黑體", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.func_Rep.ForeColor = System.Drawing.Color.LightYellow
        Me.func_Rep.Location = New System.Drawing.Point(192, 91)
        Me.func_Rep.Name = "func_Rep"
        Me.func_Rep.Size = New System.Drawing.Size(120, 38)
        Me.func_Rep.TabIndex = 13
        Me.func_Rep.Text = "重覆模式"
        Me.func_Rep.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_AB
        '
        Me.func_AB.BackColor = System.Drawing.Color.Purple
        Me.func_AB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_AB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_AB.Enabled = False
        Me.func_AB.Font = New System.Drawing.Font("微軟正黑體", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.func_AB.ForeColor = System.Drawing.Color.LightYellow
        Me.func_AB.Location = New System.Drawing.Point(192, 47)
        Me.func_AB.Name = "func_AB"
        Me.func_AB.Size = New System.Drawing.Size(120, 38)
        Me.func_AB.TabIndex = 12
        Me.func_AB.Text = "A/B循環"
        Me.func_AB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Next
        '
        Me.func_Next.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.func_Next.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Next.Font = New System.Drawing.Font("Webdings", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(2, Byte))
        Me.func_Next.ForeColor = System.Drawing.Color.White
        Me.func_Next.Location = New System.Drawing.Point(274, 1)
        Me.func_Next.Name = "func_Next"
        Me.func_Next.Size = New System.Drawing.Size(38, 38)
        Me.func_Next.TabIndex = 11
        Me.func_Next.Text = ":"
        Me.func_Next.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Back
        '
        Me.func_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.func_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Back.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Back.Enabled = False
        Me.func_Back.Font = New System.Drawing.Font("Webdings", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(2, Byte))
        Me.func_Back.ForeColor = System.Drawing.Color.White
        Me.func_Back.Location = New System.Drawing.Point(10, 1)
        Me.func_Back.Name = "func_Back"
        Me.func_Back.Size = New System.Drawing.Size(38, 38)
        Me.func_Back.TabIndex = 10
        Me.func_Back.Text = "9"
        Me.func_Back.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_FR
        '
        Me.func_FR.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.func_FR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_FR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_FR.Font = New System.Drawing.Font("Webdings", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(2, Byte))
        Me.func_FR.ForeColor = System.Drawing.Color.White
        Me.func_FR.Location = New System.Drawing.Point(54, 1)
        Me.func_FR.Name = "func_FR"
        Me.func_FR.Size = New System.Drawing.Size(38, 38)
        Me.func_FR.TabIndex = 9
        Me.func_FR.Text = "7"
        Me.func_FR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_FF
        '
        Me.func_FF.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.func_FF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_FF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_FF.Font = New System.Drawing.Font("Webdings", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(2, Byte))
        Me.func_FF.ForeColor = System.Drawing.Color.White
        Me.func_FF.Location = New System.Drawing.Point(230, 1)
        Me.func_FF.Name = "func_FF"
        Me.func_FF.Size = New System.Drawing.Size(38, 38)
        Me.func_FF.TabIndex = 8
        Me.func_FF.Text = "8"
        Me.func_FF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Rec
        '
        Me.func_Rec.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.func_Rec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Rec.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Rec.Enabled = False
        Me.func_Rec.Font = New System.Drawing.Font("Webdings", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(2, Byte))
        Me.func_Rec.ForeColor = System.Drawing.Color.Red
        Me.func_Rec.Location = New System.Drawing.Point(98, 1)
        Me.func_Rec.Name = "func_Rec"
        Me.func_Rec.Size = New System.Drawing.Size(38, 38)
        Me.func_Rec.TabIndex = 7
        Me.func_Rec.Text = "="
        Me.func_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Stop
        '
        Me.func_Stop.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.func_Stop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Stop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Stop.Font = New System.Drawing.Font("Webdings", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(2, Byte))
        Me.func_Stop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.func_Stop.Location = New System.Drawing.Point(186, 1)
        Me.func_Stop.Name = "func_Stop"
        Me.func_Stop.Size = New System.Drawing.Size(38, 38)
        Me.func_Stop.TabIndex = 6
        Me.func_Stop.Text = "<"
        Me.func_Stop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Play
        '
        Me.func_Play.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.func_Play.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Play.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Play.Font = New System.Drawing.Font("Webdings", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(2, Byte))
        Me.func_Play.ForeColor = System.Drawing.Color.Yellow
        Me.func_Play.Location = New System.Drawing.Point(142, 1)
        Me.func_Play.Name = "func_Play"
        Me.func_Play.Size = New System.Drawing.Size(38, 38)
        Me.func_Play.TabIndex = 5
        Me.func_Play.Text = ";"
        Me.func_Play.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Add
        '
        Me.func_Add.BackColor = System.Drawing.Color.DarkSlateGray
        Me.func_Add.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Add.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Add.Enabled = False
        Me.func_Add.Font = New System.Drawing.Font("微軟正黑體", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.func_Add.ForeColor = System.Drawing.Color.LightYellow
        Me.func_Add.Location = New System.Drawing.Point(10, 136)
        Me.func_Add.Name = "func_Add"
        Me.func_Add.Size = New System.Drawing.Size(120, 38)
        Me.func_Add.TabIndex = 3
        Me.func_Add.Text = "加到最愛"
        Me.func_Add.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Ins
        '
        Me.func_Ins.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(16, Byte), Integer))
        Me.func_Ins.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Ins.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Ins.Font = New System.Drawing.Font("微軟正黑體", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.func_Ins.ForeColor = System.Drawing.Color.LightYellow
        Me.func_Ins.Location = New System.Drawing.Point(10, 91)
        Me.func_Ins.Name = "func_Ins"
        Me.func_Ins.Size = New System.Drawing.Size(120, 38)
        Me.func_Ins.TabIndex = 2
        Me.func_Ins.Text = "插歌"
        Me.func_Ins.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Del
        '
        Me.func_Del.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.func_Del.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Del.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Del.Font = New System.Drawing.Font("微軟正黑體", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.func_Del.ForeColor = System.Drawing.Color.LightYellow
        Me.func_Del.Location = New System.Drawing.Point(10, 47)
        Me.func_Del.Name = "func_Del"
        Me.func_Del.Size = New System.Drawing.Size(120, 38)
        Me.func_Del.TabIndex = 1
        Me.func_Del.Text = "刪歌"
        Me.func_Del.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Volup
        '
        Me.func_Volup.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.func_Volup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Volup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Volup.Font = New System.Drawing.Font("Webdings", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(2, Byte))
        Me.func_Volup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.func_Volup.Location = New System.Drawing.Point(136, 47)
        Me.func_Volup.Name = "func_Volup"
        Me.func_Volup.Size = New System.Drawing.Size(50, 62)
        Me.func_Volup.TabIndex = 15
        Me.func_Volup.Text = "U"
        Me.func_Volup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'func_Voldn
        '
        Me.func_Voldn.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.func_Voldn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_Voldn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.func_Voldn.Font = New System.Drawing.Font("Webdings", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(2, Byte))
        Me.func_Voldn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.func_Voldn.Location = New System.Drawing.Point(136, 112)
        Me.func_Voldn.Name = "func_Voldn"
        Me.func_Voldn.Size = New System.Drawing.Size(50, 62)
        Me.func_Voldn.TabIndex = 16
        Me.func_Voldn.Text = "V"
        Me.func_Voldn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(1024, 600)
        Me.Controls.Add(Me.panelFunc)
        Me.Controls.Add(Me.panel_Juyin)
        Me.Controls.Add(Me.lcdMute)
        Me.Controls.Add(Me.panel_JuyinShadow)
        Me.Controls.Add(Me.lcdStop)
        Me.Controls.Add(Me.lcdPlay)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdButton)
        Me.Controls.Add(Me.labVersion)
        Me.Controls.Add(Me.lcdPause)
        Me.Controls.Add(Me.lcdVolume)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.lcdDisplay)
        Me.Controls.Add(Me.panelMarkee)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Opacity = 0
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "JetKTV2010"
        Me.panelMarkee.ResumeLayout(False)
        Me.panelMarkee.PerformLayout()
        Me.panel_Juyin.ResumeLayout(False)
        Me.panelFunc.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
