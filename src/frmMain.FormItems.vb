' Builds the skinned main window at runtime. BuildFormItems reads positions, sizes, colours, fonts
' and image files from the active skin, then creates and places several groups: the keypad
' buttons, the page and main-function buttons, the menu level labels with their separators, and
' the four ten-row song-list columns. After that it primes the LCD, builds the first menu and
' fades the form in. SetButton and SetLabel are its helpers, and SetButton reads the shared
' xMouseOver/xMouseDown colours, so those must be loaded before any button is made. FadeTo either
' sets opacity at once or arms timerFade with a target and a signed step, and BuildFormItems waits
' on that fade before returning.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '初始化按鈕
    Public Sub SetButton(ByRef theButton As Button, ByVal ButtonName As String, Optional ByVal bgColor As String = "#000000")
        ' theButton is ByRef, so the caller's array slot receives this new Button; whatever the
        ' slot held before is replaced, not reused.
        theButton = New Button
        theButton.Name = ButtonName
        theButton.FlatStyle = FlatStyle.Flat
        theButton.FlatAppearance.BorderSize = 0
        ' Buttons start hidden and only appear once BuildFormItems has placed them and sets
        ' Visible to True.
        theButton.Visible = False
        theButton.BackgroundImageLayout = ImageLayout.Stretch
        theButton.Cursor = Cursors.Hand
        theButton.BackColor = theColor(bgColor)
        ' Hover and pressed colours come from shared fields rather than the skin section, so
        ' xMouseOver and xMouseDown must already be set, as they are just before the first
        ' SetButton call.
        theButton.FlatAppearance.MouseOverBackColor = xMouseOver
        theButton.FlatAppearance.MouseDownBackColor = xMouseDown
        theButton.TabStop = False
        Me.Controls.Add(theButton)
        ' Every button gets the same two handlers; the only per-button value set here is Name
        ' (such as "B_3" or "B_PgUp"), which is what distinguishes the sender.
        AddHandler theButton.Click, AddressOf cmdButton_Click
        AddHandler theButton.KeyDown, AddressOf cmdButton_KeyDown
    End Sub

    '初始化文字區
    Public Sub SetLabel(ByRef theLabel As Label, ByVal AppName As String)
        ' SetLabel does not create the label, so theLabel must already exist; every property is
        ' read from the skin section named by AppName.
        theLabel.BackColor = GetSkinColor(AppName, "BGColor")
        theLabel.Location = GetSkinLocation(AppName).Location
        theLabel.Size = GetSkinLocation(AppName).Size
        theLabel.Font = GetSkinFont(AppName).Font
        theLabel.ForeColor = GetSkinColor(AppName, "Color")
    End Sub


    '初始化視窗上的元件
    Public Sub BuildFormItems()
        Dim i As Int16, xCount As Int16, xCount1 As Int16

        '複雜的運算是為其他斜置的BUTTON取得開始的座標
        '含座標,大小,與間隔

        '鍵盤區的間隔
        Dim xWidth As Int16
        Dim xHeight As Int16
        Dim xLeft As Int16
        Dim xTop As Int16
        Dim xHpos As Int16
        Dim xVpos As Int16

        '其餘按鈕區的座標
        Dim xRestLeft As Int16
        Dim xRestTop As Int16

        '是否為橫式，真為橫式，假則為直式
        Dim HorizontalMode As Boolean

        '顯示控制面板
        Call SetLabel(lcdDisplay, "LCD")
        lcdDisplay.Visible = True
        ' lcdMute and lcdVolume share the single "LCDVol" rectangle and are stacked at the same
        ' place.
        lcdMute.BackColor = GetSkinColor("LCD", "BGColor")
        lcdMute.Location = GetSkinLocation("LCDVol").Location
        lcdMute.Size = GetSkinLocation("LCDVol").Size
        lcdVolume.Location = lcdMute.Location
        lcdVolume.Size = lcdMute.Size
        ' Image.FromFile throws if the skin image is missing, which stops the rest of the build.
        lcdMute.Image = Image.FromFile(myPath.FullPath + "/Skin/" + Skin + "/LCD_Mute.png")
        lcdVolume.Image = Image.FromFile(myPath.FullPath + "/Skin/" + Skin + "/LCD_Volume.png")
        lcdMute.ImageAlign = ContentAlignment.MiddleLeft
        lcdVolume.ImageAlign = ContentAlignment.MiddleLeft

        lcdPlay.BackColor = GetSkinColor("LCD", "BGColor")
        lcdPlay.Location = GetSkinLocation("LCDPlay").Location
        lcdPlay.Size = GetSkinLocation("LCDPlay").Size
        ' Pause and Stop copy Play's colour and rectangle, so the three icons overlap exactly.
        lcdPause.BackColor = lcdPlay.BackColor
        lcdPause.Location = lcdPlay.Location
        lcdPause.Size = lcdPlay.Size
        lcdStop.BackColor = lcdPlay.BackColor
        lcdStop.Location = lcdPlay.Location
        lcdStop.Size = lcdPlay.Size

        lcdPlay.Image = Image.FromFile(myPath.FullPath + "/Skin/" + Skin + "/LCD_Play.png")
        lcdPause.Image = Image.FromFile(myPath.FullPath + "/Skin/" + Skin + "/LCD_Pause.png")
        lcdStop.Image = Image.FromFile(myPath.FullPath + "/Skin/" + Skin + "/LCD_Stop.png")

        lcdStop.ImageAlign = ContentAlignment.MiddleCenter
        lcdPlay.ImageAlign = ContentAlignment.MiddleCenter
        lcdPause.ImageAlign = ContentAlignment.MiddleCenter

        Call SetLabel(labVersion, "Version")
        ' Shows the major and minor version numbers followed by a fixed literal suffix, e.g.
        ' version 1.3 displays as "1.3" plus that suffix.
        labVersion.Text = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & ".2010"

        '取出Skin裡面的顏色值並生成按鈕
        xMouseOver = theColor(SkinValue("NumButton", "MouseOver", ""))
        xMouseDown = theColor(SkinValue("NumButton", "MouseDown", ""))

        '為了配合MainButton的設定值是橫或直，這裡會在一開始設定好橫或直的開始點將是最左下角
        HorizontalMode = (SkinValue("NumButton", "HMode", "") = "Yes")

        '設定開始的座標，間隔與大小
        xWidth = CInt(SkinValue("NumButton", "Width", ""))
        ' CInt throws on an empty or non-numeric skin value, and the result must also fit the
        ' Int16 variables.
        xHeight = CInt(SkinValue("NumButton", "Height", ""))
        xLeft = CInt(SkinValue("NumButton", "Left", ""))
        xTop = CInt(SkinValue("NumButton", "Top", ""))
        xHpos = CInt(SkinValue("NumButton", "HPos", ""))
        xVpos = CInt(SkinValue("NumButton", "VPos", ""))

        '設定ABCDE開始的點
        If HorizontalMode = True Then
            ' The three extra keypad buttons start just past the 3x3 grid: in horizontal mode
            ' three HPos steps to the right and then downward, otherwise three VPos steps down and
            ' then across. For example, Left=10 and HPos=60 give xRestLeft=190.
            xRestLeft = xLeft + (xHpos * 3)
            xRestTop = xTop
        Else
            xRestLeft = xLeft
            xRestTop = xTop + (xVpos * 3)
        End If

        ' All twelve keypad slots (B_0 to B_11) are created before any of them is positioned.
        For i = 0 To 11
            Call SetButton(cmdNum(i), "B_" & i.ToString(), "#000000")
        Next

        '從1~9開始設定，跟右側的順序不同
        For i = 1 To 9
            ' Digits 1 to 9 fill the grid row by row. With Left=10, Top=20, HPos=60 and VPos=50,
            ' button 1 is at (10,20), 2 at (70,20), 3 at (130,20), and button 4 wraps to (10,70).
            cmdNum(i).Left = xLeft
            cmdNum(i).Top = xTop
            ' Each button is two pixels larger than the skin Width and Height in both directions.
            cmdNum(i).Size = New Size(xWidth + 2, xHeight + 2)
            ' Image index equals slot index, so imageNum must hold at least fifteen images for the
            ' loops below.
            cmdNum(i).BackgroundImage = imageNum.Images(i)
            '橫式的狀況是一行一行加
            xLeft += xHpos

            If (i Mod 3) = 0 Then     '每加三行後設定初值
                ' xLeft has been advanced, so the row's starting column is read from the skin
                ' again instead of from a saved copy.
                xLeft = CInt(SkinValue("NumButton", "Left", ""))
                xTop += xVpos
            End If

            cmdNum(i).BackColor = GetSkinColor("NumButton", "BGColor")
            cmdNum(i).Visible = True
        Next

        For xCount = 10 To 12     '左下的功能按鈕
            xCount1 = xCount
            ' Loop values 10, 11 and 12 map to slots 10, 0 and 11, so along the extra strip the
            ' order is button 10, then button 0, then button 11.
            Select Case xCount
                Case 11
                    xCount1 = 0     '在SkinFile中指定格式的功能設定
                Case 12
                    xCount1 = 11
            End Select

            cmdNum(xCount1).Left = xRestLeft
            cmdNum(xCount1).Top = xRestTop
            cmdNum(xCount1).Size = New Size(xWidth + 2, xHeight + 2)
            cmdNum(xCount1).BackgroundImage = imageNum.Images(xCount1)

            '設定不同直式或橫式橫向或直向加
            If HorizontalMode = True Then
                ' The extra strip runs at right angles to the grid's spare side: downward in
                ' horizontal mode, rightward otherwise.
                xRestTop += xVpos
            Else
                xRestLeft += xHpos
            End If

            cmdNum(xCount1).BackColor = GetSkinColor("NumButton", "BGColor")
            cmdNum(xCount1).Visible = True
        Next

        ' Slots 12 to 14 are sized with the NumButton Width and Height still held in xWidth and
        ' xHeight, because only position and step are reloaded for PageButton.
        Call SetButton(cmdNum(12), "B_Back", "#000000")
        Call SetButton(cmdNum(13), "B_PgUp", "#000000")
        Call SetButton(cmdNum(14), "B_PgDn", "#000000")

        '設定下一頁上一頁的按鈕
        xLeft = CInt(SkinValue("PageButton", "Left", ""))
        xTop = CInt(SkinValue("PageButton", "Top", ""))
        xHpos = CInt(SkinValue("PageButton", "HPos", ""))
        xVpos = CInt(SkinValue("PageButton", "VPos", ""))

        For i = 12 To 14
            cmdNum(i).Left = xLeft
            cmdNum(i).Top = xTop
            cmdNum(i).Size = New Size(xWidth + 2, xHeight + 2)
            cmdNum(i).BackgroundImage = imageNum.Images(i)
            ' Both offsets are added at every step, so the skin can lay the page buttons out in a
            ' row, a column or a diagonal.
            xLeft += xHpos
            xTop += xVpos
            cmdNum(i).Visible = True
            cmdNum(i).BackColor = GetSkinColor("PageButton", "BGColor")
        Next

        '設定MIC或是切換聲道的按鈕
        Call SetButton(cmdNum(15), "B_Cut", "#000000")
        Call SetButton(cmdNum(16), "B_Channel", "#000000")
        Call SetButton(cmdNum(17), "B_Func", "#000000")

        ' From here xWidth and xHeight hold MainButton sizes, replacing the keypad values.
        xLeft = CInt(SkinValue("MainButton", "Left", ""))
        xTop = CInt(SkinValue("MainButton", "Top", ""))
        xHpos = CInt(SkinValue("MainButton", "HPos", ""))
        xVpos = CInt(SkinValue("MainButton", "VPos", ""))
        xWidth = CInt(SkinValue("MainButton", "Width", ""))
        xHeight = CInt(SkinValue("MainButton", "Height", ""))

        cmdNum(15).ForeColor = colorCut
        cmdNum(16).ForeColor = colorChannel
        cmdNum(17).ForeColor = colorFunc

        cmdNum(15).Text = txt_btnPlay
        cmdNum(16).Text = txt_btnVocal
        cmdNum(17).Text = txt_btnFunc

        '設定顯示
        For i = 15 To 17
            cmdNum(i).Font = btnMain_Font.Font
            cmdNum(i).Left = xLeft
            cmdNum(i).Top = xTop
            cmdNum(i).Size = New Size(xWidth + 2, xHeight + 2)
            ' imageFunc is indexed from zero, so slots 15 to 17 use images 0 to 2.
            cmdNum(i).BackgroundImage = imageFunc.Images(i - 15)
            xLeft += xHpos
            xTop += xVpos
            cmdNum(i).BackColor = GetSkinColor("MainButton", "BGColor")
            cmdNum(i).Visible = True
        Next

        ' labKeyin is created fresh here with a transparent background, so it is drawn over
        ' whatever lies beneath it.
        labKeyin = New Label
        labKeyin.AutoSize = False
        labKeyin.Location = GetSkinLocation("NumKeyin").Location
        labKeyin.Size = GetSkinLocation("NumKeyin").Size
        labKeyin.Font = GetSkinFont("NumKeyin").Font
        labKeyin.ForeColor = GetSkinColor("NumKeyin", "Color")
        labKeyin.BackColor = Color.Transparent
        labKeyin.Visible = True
        Me.Controls.Add(labKeyin)

        '初始化所有Panel元件
        For xCount = 1 To 6
            ' Only indexes 1 to 6 are filled; all six level labels start at the same MenuTitle
            ' location.
            labLevel(xCount) = New Label
            labLevel(xCount).BackColor = GetSkinColor("MenuTitle", "BGColor")
            labLevel(xCount).Visible = True
            labLevel(xCount).AutoSize = True
            labLevel(xCount).Font = labLevelFont.Font
            labLevel(xCount).ForeColor = labLevelColor
            labLevel(xCount).Cursor = Cursors.Hand
            labLevel(xCount).Location = GetSkinLocation("MenuTitle").Location

            labLevel(xCount).Name = "Level_" & xCount.ToString
            Me.Controls.Add(labLevel(xCount))
            AddHandler labLevel(xCount).Click, AddressOf labLevel_Click
        Next

        ' xWidth and xHeight are overwritten again, this time with the MenuTitle size used by the
        ' separators.
        xWidth = CInt(SkinValue("MenuTitle", "Width", ""))
        xHeight = CInt(SkinValue("MenuTitle", "Height", ""))

        '將左邊的隔離線建立，與labTitle相對的灰線
        For xCount = 1 To 6
            labSpace(xCount) = New Label
            labSpace(xCount).BackColor = Color.Transparent
            labSpace(xCount).Visible = True
            labSpace(xCount).AutoSize = False
            labSpace(xCount).Location = GetSkinLocation("MenuTitle").Location
            labSpace(xCount).Width = xWidth
            labSpace(xCount).Height = xHeight
            ' Each separator loads its own copy of Space.png from the skin folder.
            labSpace(xCount).Image = Image.FromFile(myPath.FullPath + "/Skin/" + Skin + "/Space.png")
            labSpace(xCount).ImageAlign = ContentAlignment.MiddleCenter
            Me.Controls.Add(labSpace(xCount))
        Next

        '取得menu文字區的座標
        MenuArea.Left = GetSkinLocation("MenuTextPanel").Location.X
        MenuArea.Top = GetSkinLocation("MenuTextPanel").Location.Y
        MenuArea.Width = GetSkinLocation("MenuTextPanel").Size.Width
        MenuArea.Height = GetSkinLocation("MenuTextPanel").Size.Height


        '設定歌名的顏色
        colorNormal = GetSkinColor("MenuText", "Color")
        colorVoid = GetSkinColor("MenuText", "ColorVoid")
        colorPlaying = GetSkinColor("MenuText", "ColorPlaying")
        colorQue = GetSkinColor("MenuText", "ColorQue")

        '-------------------設定選歌區有關的設定檔
        'Top&Left位置，排歌有關的設定
        Dim xMenuLoc As Point
        ' labNumLoc keeps the first row's origin before xMenuLoc is advanced.
        xMenuLoc = GetSkinLocation("MenuNum").Location
        ' The MenuText VPos and HPos drive the row step for all four columns, so their rows stay
        ' aligned. For example, VPos=40 and HPos=0 put row k at the column's Y plus 40*(k-1).
        xVpos = CInt(SkinValue("MenuText", "VPos", ""))
        xHpos = CInt(SkinValue("MenuText", "HPos", ""))
        labNumLoc = xMenuLoc

        '建立排歌號碼
        For xCount = 1 To 10
            labNum(xCount) = New Label
            labNum(xCount).BackColor = GetSkinColor("MenuNum", "BGColor")
            labNum(xCount).Visible = True
            labNum(xCount).AutoSize = False
            labNum(xCount).Font = GetSkinFont("MenuNum").Font
            labNum(xCount).ForeColor = GetSkinColor("MenuNum", "Color")
            labNum(xCount).Cursor = Cursors.Hand
            labNum(xCount).Location = xMenuLoc
            labNum(xCount).Font = GetSkinFont("MenuNum").Font
            labNum(xCount).Size = GetSkinLocation("MenuNum").Size
            labNum(xCount).ForeColor = GetSkinColor("MenuNum", "Color")
            labNum(xCount).TextAlign = ContentAlignment.MiddleCenter
            ' Row n of labNum and row n of labTitle are both named "Num_n" and share
            ' labMenu_Click, so a click on either gives the handler the same name.
            labNum(xCount).Name = "Num_" & xCount.ToString
            Me.Controls.Add(labNum(xCount))
            AddHandler labNum(xCount).Click, AddressOf labMenu_Click

            xMenuLoc.X += xHpos
            xMenuLoc.Y += xVpos
        Next

        '建立ID
        xMenuLoc = GetSkinLocation("MenuID").Location
        For xCount = 1 To 10
            labID(xCount) = New Label
            labID(xCount).BackColor = GetSkinColor("MenuID", "BGColor")
            labID(xCount).Visible = True
            labID(xCount).AutoSize = False
            labID(xCount).Font = GetSkinFont("MenuID").Font
            labID(xCount).ForeColor = GetSkinColor("MenuID", "Color")
            labID(xCount).Location = xMenuLoc
            labID(xCount).Font = GetSkinFont("MenuID").Font
            labID(xCount).Size = GetSkinLocation("MenuID").Size
            labID(xCount).ForeColor = GetSkinColor("MenuID", "Color")
            labID(xCount).TextAlign = ContentAlignment.MiddleCenter
            Me.Controls.Add(labID(xCount))
            xMenuLoc.X += xHpos
            xMenuLoc.Y += xVpos
        Next

        '建立歌手
        xMenuLoc = GetSkinLocation("MenuSinger").Location
        For xCount = 1 To 10
            labSinger(xCount) = New Label
            labSinger(xCount).BackColor = GetSkinColor("MenuSinger", "BGColor")
            labSinger(xCount).Visible = True
            labSinger(xCount).AutoSize = False
            labSinger(xCount).Font = GetSkinFont("MenuSinger").Font
            labSinger(xCount).ForeColor = GetSkinColor("MenuSinger", "Color")
            labSinger(xCount).Cursor = Cursors.Hand
            labSinger(xCount).Location = xMenuLoc
            labSinger(xCount).Font = GetSkinFont("MenuSinger").Font
            labSinger(xCount).Size = GetSkinLocation("MenuSinger").Size

            ' The male, female and group singer colours are shared fields loaded here; each new
            ' singer label starts with colorMale.
            colorMale = GetSkinColor("MenuSinger", "ColorMale")
            colorFemale = GetSkinColor("MenuSinger", "ColorFemale")
            colorGroup = GetSkinColor("MenuSinger", "ColorGroup")

            labSinger(xCount).ForeColor = colorMale
            labSinger(xCount).TextAlign = ContentAlignment.MiddleCenter
            labSinger(xCount).Name = "Singer_" & xCount.ToString
            Me.Controls.Add(labSinger(xCount))
            AddHandler labSinger(xCount).Click, AddressOf labMenu_Click
            xMenuLoc.X += xHpos
            xMenuLoc.Y += xVpos
        Next

        '選歌大顯示
        xMenuLoc = GetSkinLocation("MenuText").Location
        sizeMenuStandard = GetSkinFont("MenuText").Font.Size
        ' The smaller menu font size is 80% of the standard one; a 20-point skin font gives 16.
        sizeMenuVS = sizeMenuStandard * 0.8
        For xCount = 1 To 10
            labTitle(xCount) = New Label
            labTitle(xCount).BackColor = GetSkinColor("MenuText", "BGColor")
            labTitle(xCount).Visible = True
            labTitle(xCount).AutoSize = False
            labTitle(xCount).Font = GetSkinFont("MenuText").Font
            labTitle(xCount).ForeColor = GetSkinColor("MenuText", "Color")
            labTitle(xCount).Cursor = Cursors.Hand
            labTitle(xCount).Location = xMenuLoc
            labTitle(xCount).Font = GetSkinFont("MenuText").Font
            labTitle(xCount).Size = GetSkinLocation("MenuText").Size
            labTitle(xCount).ForeColor = GetSkinColor("MenuText", "Color")
            labTitle(xCount).TextAlign = ContentAlignment.MiddleLeft
            labTitle(xCount).Name = "Num_" & xCount.ToString
            Me.Controls.Add(labTitle(xCount))
            AddHandler labTitle(xCount).Click, AddressOf labMenu_Click
            xMenuLoc.X += xHpos
            xMenuLoc.Y += xVpos
        Next

        '設定注音檔，用一格一格的位置
        lab_0.Text = JuyinCode(0)
        lab_1.Text = JuyinCode(1)
        lab_2.Text = JuyinCode(2)
        lab_3.Text = JuyinCode(3)
        lab_4.Text = JuyinCode(4)
        lab_5.Text = JuyinCode(5)
        lab_6.Text = JuyinCode(6)
        lab_7.Text = JuyinCode(7)
        lab_8.Text = JuyinCode(8)
        lab_9.Text = JuyinCode(9)

        labPage = New Label
        labPage.Visible = True
        labPage.AutoSize = False
        labPage.TextAlign = ContentAlignment.MiddleLeft
        labPage.BackColor = GetSkinColor("MenuPage", "BGColor")
        labPage.Font = GetSkinFont("MenuPage").Font
        labPage.Size = GetSkinLocation("MenuPage").Size
        labPage.ForeColor = GetSkinColor("MenuPage", "Color")
        labPage.Location = GetSkinLocation("MenuPage").Location
        Me.Controls.Add(labPage)

        ' ShowLCD is called with an empty string first, then the display is set to "READY".
        ShowLCD("")
        lcdDisplay.Text = "READY"

        '顯示主選單
        BuildMenu("Menu_1", "")

        cmdExit.Visible = True
        Button1.Visible = True
        ' The effect player on frmExt is reduced to zero size.
        frmExt.playerEffect.Height = 0
        frmExt.playerEffect.Width = 0

        playFunc("VOLUME", "")
        panel_Juyin.Location = GetSkinLocation("Juyin").Location
        panel_JuyinShadow.Size = panel_Juyin.Size
        ' The shadow panel matches panel_Juyin's size and sits 8 pixels to the right and 8 pixels
        ' below it.
        panel_JuyinShadow.Left = panel_Juyin.Left + 8
        panel_JuyinShadow.Top = panel_Juyin.Top + 8

        '建立顯示模式
        jetMode = CInt(SysValue("JETRM", "Mode", "2"))

        '設定功能字的顯示
        func_AB.Text = txt_AB
        func_Ins.Text = txt_Insert
        func_Del.Text = txt_Delete
        func_Rep.Text = txt_RepNormal
        func_Exit.Text = txt_MainFunc
        func_Add.Text = txt_Add

        ' Applies DefaultChannel through playFunc, then refreshes the insert and delete modes and
        ' resets the wait counter.
        playFunc(DefaultChannel, "")
        CheckInsMode()
        CheckDelMode()
        resetWaitTime()
        ' The startup window is hidden before the main form fades in.
        frmStartup.Hide()

        ' Target is 100 percent with a step of 10 per timer tick.
        FadeTo(100, 10)

        '等待淡入完成
        While Not Me.Opacity = 1
            ' DoEvents keeps messages flowing so timerFade can raise Opacity. When FadeEffect is
            ' off, FadeTo has already set Opacity to 1, so the loop ends at once.
            Application.DoEvents()
        End While
    End Sub

    Public Sub resetWaitTime()
        ' waitTime is five times backQueTime; for example, a backQueTime of 6 gives 30.
        waitTime = backQueTime * 5
    End Sub

    Public Sub FadeTo(ByVal theOpacity As Integer, Optional ByVal FadeSpd As Integer = 2)

        If FadeEffect = True Then
            ' While a fade is running, new requests are ignored, so that fade's target and speed
            ' stay as they were.
            If InFade = True Then Exit Sub

            xOpacity = theOpacity
            FadeSpeed = FadeSpd

            timerFade.Enabled = True
            InFade = True

            ' Direction comes from comparing current opacity in percent with the target. From 1.0
            ' toward 40, 100 > 40, so the step becomes -FadeSpd.
            If (Me.Opacity * 100) > theOpacity Then
                FadeSpeed = -FadeSpd
            Else
                FadeSpeed = FadeSpd
            End If
        Else
            ' Percent becomes a fraction, so 100 gives an Opacity of 1.0.
            Me.Opacity = theOpacity / 100

            ' In ExtMode, frmExtBack is given the same opacity as this form.
            If ExtMode = True Then frmExtBack.Opacity = Me.Opacity
        End If
    End Sub

    Public Sub clearMenuLevel()
        For counter As Integer = 1 To 6
            ' Indexes 1 to 6 match the labels created in BuildFormItems; the level texts are
            ' blanked and their separators hidden.
            labLevel(counter).Text = ""
            labSpace(counter).Visible = False
        Next
    End Sub
End Class
