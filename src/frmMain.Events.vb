' Drives the main form at run time. On each tick a system timer counts down the keyed-number
' display, the Juyin input window and an idle wait. It then compares the player's current second
' with fixed points of the song to fire one-off messages, and starts the next queued song. Button,
' digit and Juyin key clicks pass through HitButton, Keyin and JuyinClick, which keep their input
' in the labKeyin and labJuyin text and hand finished input to MenuKey. Other timers scroll the
' marquee, alternate the now/next messages, clear the status line and step the form's opacity
' toward a target.
Option Explicit On
Imports JetKTV2010.Mod宣告

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'STATUS 顯示控制
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'JuyinInput 判斷區
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''Panel_Function 區
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''Fade Effect
    ' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public Sub initMarkeePosition()
        ' The welcome label starts one pixel past the panel's right edge, so it is hidden until
        ' timerMarkee moves it left, and labMarkee trails it by 20 pixels.
        labWelcome.Left = panelMarkee.Width + 1
        labMarkee.Left = labWelcome.Left + labWelcome.Width + 20
    End Sub
    ''' <summary>
    ''' The sections run in order on every tick, so each counter below counts ticks. Playback events
    ''' match the rounded position against exact seconds, so a target is hit only if a tick lands on
    ''' that second.
    ''' </summary>
    Private Sub timerSystem_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerSystem.Tick
        Dim i As Integer
        Dim x As String
        x = ""
        '*********************************************************************************
        '*****************************顯示輸入辨識區段***************************************
        '*********************************************************************************
        If inScreen Then   '顯示目前輸入的號碼          
            ' Only an exact 0 ends the display, so inScreenCount must start above zero when
            ' inScreen is set.
            inScreenCount = inScreenCount - 1
            If inScreenCount = 0 Then
                inScreenText = ""
                OSD_Keyin.ClearMsg(10)
                inScreen = False
            End If
        End If
        '*********************************************************************************
        '*************************************輸入注音*************************************
        '*********************************************************************************
        If Juyin Then 'JUYIN區段
            ' JuyinClick restores JuyinK on every key press. If the time runs out, the symbol
            ' being cycled is committed with a new "＿" placeholder, and 999 marks "no previous
            ' key" so the next press starts a new symbol.
            JuyinK = JuyinK - 1
            If JuyinK <= 0 Then
                labJuyin.Text &= "＿"
                Juyin = False
                JuyinK = JET_JuyinTimeOut
                JuyinPos = 0
                CheckJuyin(100)
                LastJuyinKey = 999
            End If
        End If
        '*********************************************************************************
        '*************************選歌并且無輸入再叫輸入歌名*******************************
        '*********************************************************************************
        If backQueTime > 0 Then  ''回到選麥
            ' This runs only while backQueTime is positive. Because the input handlers call
            ' resetWaitTime, waitTime reaches exactly 0 only after a quiet spell, and then the two
            ' MenuKey calls are sent in sequence.
            waitTime = waitTime - 1
            If waitTime = 0 Then
                MenuKey("Menu_9", True)
                MenuKey("Que_1", True)
                waitTime = 0
            End If
        End If

        '*********************************************************************************
        '******************************播放中顯示時間***************************************
        '*********************************************************************************
        If Playing Then
            ' CInt rounds the position in seconds, and Select Case runs only the first matching
            ' case. Example: with Play_Length 200 and time_OSDClear 10, the OSD clears at second
            ' 190.
            i = CInt(frmExt.player.Ctlcontrols.currentPosition)
            Select Case i
                Case time_OSDLogo
                    frmLogo.FadeTo(opacity_LogoShow, spd_LogoShow)               '顯示圖片
                Case Play_Length - time_OSDClear
                    timerSwap.Enabled = False
                    ClearOSD(spd_MsgClear)    '消除文字及圖片(option）

                Case Play_Length - time_OSDNext
                    If Not AutoPlayMode Then
                        OSD_Message.ShowMsg(IIf(queEmpty, txt_Empty, txt_PlayNext & Song_Next.OSDTitle & " " &
                                                txt_PlayPrepare), spd_MsgShow, IIf(queEmpty, color_OSDEmpty,
                                                OSDNext_Font.Color)) '顯示待播歌曲
                    End If

                Case Play_Length - 1
                    ' RepeatMode 1 rewinds the same song one second before its end instead of
                    ' calling the CUT action.
                    If RepeatMode <> 1 Then
                        playFunc("CUT", "")      '留1秒的可調整空間 
                    Else
                        frmExt.player.Ctlcontrols.currentPosition = 0
                    End If

                ' This Double target matches only when it is whole. Play_Length 200 gives 83 and
                ' fires, but 201 gives 83.44, which no integer position equals.
                Case Play_Length * 0.44 - 5
                    ShowStatus("JetKTV" + txt_Happy, 100, "#c0ffd0")

                ' This case comes last, so it catches every later second not matched above. The
                ' clear_OSD flag makes its body run only once per song.
                Case Is > time_OSDFade
                    If Not clear_OSD Then
                        If Not AutoPlayMode Then
                            timerSwap.Enabled = False
                            OSD_Message.ClearMsg(2)                           '遮蓋畫面處近黑底色
                            frmLogo.FadeTo(opacity_LogoDimm, spd_LogoDimm) '淡入啟始值變暗
                            clear_OSD = True
                        End If
                    End If

            End Select
            If Remaining Then
                ' The remaining time is the media duration minus the position, shown with a
                ' leading "-". Clicking lcdDisplay toggles Remaining.
                x = "-" & theTime(CInt(frmExt.player.currentMedia.duration - frmExt.player.Ctlcontrols.currentPosition))
            Else
                x = frmExt.player.Ctlcontrols.currentPositionString
            End If
            ' The label is assigned only when the text changes, so it is not repainted on every
            ' tick.
            If x <> lcdDisplay.Text Then lcdDisplay.Text = x
        End If
        '*********************************************************************************
        '******************************播放下一首*****************************************
        '*********************************************************************************
        If Not UserStop And Not Playing And FirstPlaying And playerReady And Not Loading And
            (QueCount > QuePoint And (isStart Or AutoStart) Or AutoPlayMode) Then     '開始播放:待播清單中有歌曲（QueCOunt>QuePoint),歌曲等待搜尋中(loading=True)按開始鈕(isstart=true)才執行
            ' And binds tighter than Or. So AutoPlayMode alone is enough; otherwise the queue must
            ' hold unplayed entries (for example QueCount 5 past QuePoint 3) and either isStart or
            ' AutoStart must be set.
            StartPlay()     '播放
        End If

    End Sub


    Private Sub timerMarkee_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerMarkee.Tick
        Dim i As Integer
        ' The label moves Markee_Speed pixels per tick. Once labMarkee's right edge reaches x ≤ 0
        ' (for example width 300 at left −300), both labels are off screen and start over from the
        ' right.
        labWelcome.Left = labWelcome.Left - Markee_Speed ' # of pixels to move each cycle
        i = labWelcome.Left + labWelcome.Width + 20
        labMarkee.Left = i
        If labMarkee.Width + i <= 0 Then  '讓字
            initMarkeePosition()
        End If
        Application.DoEvents() ' let the app check for key presses...
    End Sub

    Private Sub frmMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Releasing a drag re-reads which monitor frmExt is on.
            CheckCurrentScreen()
        End If
    End Sub

    Private Sub frmMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The grab point is kept in form coordinates. The form moves with the pointer, so e.X
            ' returns to myX after each move and the grabbed spot stays under the cursor.
            myX = e.X
            myY = e.Y
        End If
    End Sub


    Private Sub frmMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Left = Left + (e.X - myX)
            Top = Top + (e.Y - myY)
        End If
    End Sub

    ''' <summary>
    ''' The top-left corner of frmExt is tested against each screen's bounds, edges included, and
    ''' the first match is copied into ScreenSize. With a single screen, or when no screen contains
    ''' the corner, ScreenSize is left unchanged.
    ''' </summary>
    Private Sub CheckCurrentScreen()
        Dim allScreen() As Screen
        Dim i As Integer
        Dim xRectangle As Rectangle
        allScreen = Screen.AllScreens
        If allScreen.Count = 1 Then Exit Sub
        For i = 0 To allScreen.Count - 1
            xRectangle = allScreen(i).Bounds
            If frmExt.Left >= xRectangle.Left And frmExt.Left <= xRectangle.Width + xRectangle.Left And
                frmExt.Top >= xRectangle.Top And frmExt.Top <= xRectangle.Top + xRectangle.Height Then
                ScreenSize.Top = xRectangle.Top
                ScreenSize.Left = xRectangle.Left
                ScreenSize.Width = xRectangle.Width
                ScreenSize.Height = xRectangle.Height
                Exit For
            End If
        Next

    End Sub

    Private Sub frmMain_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

        ' The idle countdown restarts before anything else, so any wheel use counts as activity.
        resetWaitTime()

        ' The wheel pages the menu only when the player is not zoomed and the pointer is inside
        ' MenuArea, edges included; otherwise it changes volume. Deltas from −9 to 9 are ignored,
        ' and a standard notch of ±120 always acts.
        If Not PlayerZoom And e.X >= MenuArea.Left And e.X - MenuArea.Left <= MenuArea.Width And
            e.Y >= MenuArea.Top And e.Y - MenuArea.Top <= MenuArea.Height Then
            If e.Delta >= 10 Then   '點歌面板捲頁
                menuFunc("PGUP")
            ElseIf e.Delta <= -10 Then
                menuFunc("PGDN")
            End If
        Else

            If e.Delta >= 10 Then   '調整音量
                playFunc("VOL_UP", "")

            ElseIf e.Delta <= -10 Then
                playFunc("VOL_DN", "")
            End If
        End If
    End Sub

    Private Sub frmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If Not ExtMode Then
            ' In the built-in layout the player sits at playerLoc relative to the form, so it
            ' follows the form while it is dragged.
            Player_Move(Left + playerLoc.Left, Top + playerLoc.Top)
        End If
    End Sub

    ''' <summary>
    ''' osdSwap counts ticks. For example, with time_Now 5 and time_Next 3, the next-song text shows
    ''' at tick 5 and the current-song text at tick 8, and then the cycle repeats from 0.
    ''' </summary>
    Private Sub timerSwap_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerSwap.Tick
        osdSwap = osdSwap + 1
        Select Case osdSwap
            Case time_Now

                OSD_Message.ClearMsg(spd_MsgSwap)
                ' This waits for the fade-out while pumping messages. It stops early if playback
                ' cleared the OSD meanwhile or fades are off, and in that case no new text is
                ' shown.
                Do Until OSD_Message.Opacity = 0 Or clear_OSD Or Not FadeEffect
                    Application.DoEvents()
                Loop
                If Not clear_OSD Then
                    If AutoPlayMode Then
                        OSD_Message.ShowMsg(Message_Next, spd_MsgSwap, color_OSDAutoplay)
                    Else
                        OSD_Message.ShowMsg(Message_Next, spd_MsgSwap, OSDNext_Font.Color)
                    End If
                End If
            Case time_Now + time_Next 'next 
                OSD_Message.ClearMsg(spd_MsgSwap)
                Do Until OSD_Message.Opacity = 0 Or clear_OSD Or Not FadeEffect
                    Application.DoEvents()

                Loop
                If Not clear_OSD Then
                    OSD_Message.ShowMsg(Message_Now, spd_MsgSwap, OSDNow_Font.Color)
                End If
                osdSwap = 0
        End Select


    End Sub

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The forms are built and the player is placed before the form becomes opaque and the
        ' marquee starts moving.
        InitForms()
        ShowForms()
        BuildFormItems()
        Player_Resize(PlayerPosition.Left, PlayerPosition.Top, PlayerPosition.Width, PlayerPosition.Height)
        PlayerZoom = False

        Opacity = 100
        timerMarkee.Enabled = True


        Me.Focus()
    End Sub

    ''' <summary>
    ''' Named buttons are matched first. Any other "B_" name falls back to its numeric suffix, and
    ''' every path restarts the idle countdown.
    ''' </summary>
    Public Sub HitButton(ByVal theButton As String)
        Dim ButtonNo As Byte
        Dim theMenu As jetOprate
        Dim theMenuArray() As String
        resetWaitTime()
        Select Case theButton
            Case "B_Cut"    '下一首
                playFunc("CUT", "")
            Case "B_Channel"  '切換語系
                If Playing Then
                    playFunc("CHANNEL", "")
                End If
            Case "B_Back"   '上一頁
                If Not inShowMenu Then
                    If inJuyin Then
                        DisableJuyin()
                    End If
                    ' menuLevel works as a stack with menuNow as its top, so level 1 is never
                    ' popped. The saved menu name is split on "_": a "Menu_…" name is rebuilt
                    ' whole, while a name such as "Que_1" becomes BuildMenu("Que", "1").
                    If menuNow > 1 Then
                        menuNow = menuNow - 1
                        theMenu = menuLevel(menuNow)
                        PageCurrent = theMenu.Page
                        clearMenuLevel()
                        theMenuArray = Split(theMenu.Menu, "_")
                        If theMenuArray(0) = "Menu" Then
                            BuildMenu(theMenu.Menu, "")
                        Else
                            BuildMenu(theMenuArray(0), theMenuArray(1))
                        End If
                    End If
                End If
            Case "B_PgUp"
                Keyin("K_PgUp")
            Case "B_PgDn"
                Keyin("K_PgDn")
            Case "B_Func"
                panelFunc.Visible = True
            Case Else
                If Mid(theButton, 1, 2) = "B_" Then
                    ' ButtonNo is a Byte, so the suffix must be numeric and within 0..255. "B_7" becomes
                    ' "K_7", 10 is backspace, 11 is Enter, and other numbers are ignored.
                    ButtonNo = CInt(Mid(theButton, 3))
                    Select Case ButtonNo
                        Case 0 To 9
                            ' 48 is the character code of "0", so the digits 0 to 9 map to "K_0"
                            ' through "K_9".
                            Keyin("K_" & Chr(48 + ButtonNo))
                        Case 10 '"B_BS"
                            Keyin("K_BS")
                        Case 11 '"B_Enter"
                            Keyin("K_Enter")
                    End Select
                End If
        End Select

    End Sub


    Private Sub cmdButton_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub cmdButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The button's Name is the command, so the names must follow the "B_" scheme HitButton
        ' expects. Focus then moves to Button1.
        HitButton(CType(sender, Button).Name)
        Button1.Focus()

    End Sub

    ''' <summary>
    ''' labKeyin holds up to six digits, which always fit in an Integer. Backspace on an empty or
    ''' one-digit buffer leaves it empty.
    ''' </summary>
    Public Sub Keyin(ByVal theChar As String)
        Dim KeyinArray As String
        Dim KeyinNo As Integer
        resetWaitTime()
        Select Case theChar
            Case "K_0", "K_1", "K_2", "K_3", "K_4", "K_5", "K_6", "K_7", "K_8", "K_9"

                KeyinArray = labKeyin.Text
                If KeyinArray.Length < 6 Then
                    KeyinArray = KeyinArray & Mid(theChar, 3, 1)
                    labKeyin.Text = KeyinArray
                End If
            Case "K_BS"
                KeyinArray = labKeyin.Text
                If KeyinArray.Length > 1 Then
                    KeyinArray = Mid(KeyinArray, 1, KeyinArray.Length - 1)
                Else
                    KeyinArray = ""
                End If
                labKeyin.Text = KeyinArray
            Case "K_Enter"
                KeyinArray = labKeyin.Text
                If Len(KeyinArray) > 0 Then
                    KeyinNo = CInt(KeyinArray)
                    ' Numbers 1 to 10 select a visible menu slot, and only if that slot's label
                    ' has text. Any other number goes out as a song key: "1234" becomes "S_1234",
                    ' while "007" becomes 7 and picks slot 7. The buffer is cleared after Enter in
                    ' every case.
                    If KeyinNo <= 10 And KeyinNo > 0 Then
                        If labNum(KeyinNo).Text.Length > 0 Then
                            MenuKey(labNum(KeyinNo).Name, True)
                        End If

                    Else
                        MenuKey("S_" & KeyinArray, True)
                    End If
                End If
                labKeyin.Text = ""
            Case "K_PgUp"
                menuFunc("PGUP")
            Case "K_PgDn"
                menuFunc("PGDN")
        End Select

    End Sub
    Private Sub labMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A menu label's Name is sent to MenuKey, the same path that Enter uses for numbered
        ' slots.
        MenuKey(CType(sender, Label).Name, True)
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Auto-play and the system timer stop first, so no new song can start while the forms
        ' fade. The loop pumps messages until the main form is fully transparent before ExitProc
        ' runs.
        AutoPlayMode = False
        timerSystem.Enabled = False
        ClearOSD(10)
        If Playing Then
            frmExt.player.URL = ""
            frmExt.player.Ctlcontrols.stop()
        End If
        SetMsnInfo("", Nothing, Nothing, Nothing, "{0}", False)
        frmExt.FadeTo(0, 10)
        FadeTo(0, 10)
        Do Until Opacity = 0
            Application.DoEvents()
        Loop
        ExitProc()
    End Sub

    Private Sub timerStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerStatus.Tick
        ' StatusTime must start above 0. When it reaches 0 the status timer stops, the status text
        ' clears, and a hidden OSD_Message is shown again.
        StatusTime = StatusTime - 1
        If StatusTime = 0 Then
            timerStatus.Enabled = False
            OSD_Status.ClearMsg(10)
            If Not OSD_Message.Visible Then
                OSD_Message.Visible = True
                Me.Focus()
            End If
        End If
    End Sub


    Private Sub lcdDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lcdDisplay.Click
        If Playing Then
            ' The format toggles only during playback, and the next system tick draws the other
            ' format.
            Remaining = Not Remaining
        End If

    End Sub

    Private Sub timerFade_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerFade.Tick
        Dim x As Double
        x = Opacity * 100
        ' FadeSpeed is a signed step in percent and xOpacity is the target percent. Clamping to
        ' the target makes x equal xOpacity exactly so the timer can stop. Example: at 30 with step
        ' 10 and target 100, opacity goes 40, 50 ... 100. A step pointing away from the target
        ' snaps straight to it.
        If x <> xOpacity Then
            x = x + FadeSpeed
            If FadeSpeed > 0 Then
                If x > xOpacity Then
                    x = xOpacity
                End If
            Else
                If x < xOpacity Then
                    x = xOpacity
                End If
            End If
            Opacity = x / 100
            If ExtMode Then frmExtBack.Opacity = Opacity
        Else
            ' Reaching the target ends the fade and clears InFade. In ExtMode, frmExtBack has
            ' followed each step.
            timerFade.Enabled = False
            InFade = False
        End If

    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click
        Dim i As Integer
        ' A symbol still being cycled is first committed as the timer would, so C removes it.
        If Juyin Then labJuyin.Text &= "＿" : Juyin = False : JuyinPos = 0 : LastJuyinKey = 999
        If labJuyin.Text <> "　＿" Then

            labJuyin.Text = Mid(labJuyin.Text, 1, labJuyin.Text.Length - 2) & "＿"
            If labJuyin.Text = "　＿" Then
                For i = 1 To 10
                    MenuText(i, "", 0, "", 0, "", "")

                Next
            Else
                Juyin = False
                JuyinK = JET_JuyinTimeOut
                JuyinPos = 0
                CheckJuyin(100)
                LastJuyinKey = 999
            End If
        End If
    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
        DisableJuyin()
    End Sub
    ''' <summary>
    ''' Multi-tap input: repeated presses of key n cycle through JuyinCode(n) in the last slot. A
    ''' different key first commits the pending symbol by appending "＿". At 8 characters (the space,
    ''' six committed symbols and the last slot) further presses are ignored.
    ''' </summary>
    Public Sub JuyinClick(ByVal n As Integer)
        Dim theChar As String
        theChar = ""
        If Len(labJuyin.Text) = 8 Then Exit Sub
        Juyin = True
        JuyinK = JET_JuyinTimeOut
        If LastJuyinKey <> n And LastJuyinKey <> 999 Then
            labJuyin.Text = labJuyin.Text & "＿"
            JuyinPos = 0
        End If

        JuyinPos = JuyinPos + 1

        ' The position wraps around. With a three-character code, presses give positions 1, 2, 3,
        ' 1.
        If JuyinPos > JuyinCode(n).Length Then JuyinPos = 1
        theChar = Mid(JuyinCode(n), JuyinPos, 1)

        ' Only the last slot is replaced, whether it holds the placeholder or the pending symbol.
        labJuyin.Text = Mid(labJuyin.Text, 1, Len(labJuyin.Text) - 1) & theChar

        LastJuyinKey = n

    End Sub
    Private Sub Juyin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles j_0.Click, j_9.Click, j_8.Click, j_7.Click, j_6.Click, j_5.Click, j_4.Click, j_3.Click, j_2.Click, j_1.Click, j_0.DoubleClick, j_9.DoubleClick, j_8.DoubleClick, j_7.DoubleClick, j_6.DoubleClick, j_5.DoubleClick, j_4.DoubleClick, j_3.DoubleClick, j_2.DoubleClick, j_1.DoubleClick
        Dim theName As String
        Dim n As Integer

        theName = CType(sender, Label).Name
        ' "j_7" gives 7. Handling DoubleClick as well lets a quick second tap on the same key
        ' count as another press.
        n = CInt(Val(Mid(theName, 3)))
        JuyinClick(n)

    End Sub
    Public Sub CheckInsMode()
        ' funcColor is updated because the click happens while the label is hovered. Without this,
        ' MouseLeave would restore the old colour.
        If InsertMode Then
            func_Ins.BackColor = ColorTranslator.FromHtml("#ff0000")
        Else
            func_Ins.BackColor = ColorTranslator.FromHtml("#006010")
        End If
        funcColor = func_Ins.BackColor
    End Sub
    Public Sub CheckDelMode()
        If DeleteMode Then
            func_Del.BackColor = ColorTranslator.FromHtml("#ff0000")
        Else
            func_Del.BackColor = ColorTranslator.FromHtml("#802020")
        End If
        funcColor = func_Del.BackColor

    End Sub

    Private Sub func_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles func_Del.Click, func_Rep.Click,
        func_Play.Click, func_Add.Click, func_Next.Click, func_Back.Click, func_FR.Click, func_FF.Click, func_Rec.Click, func_Stop.Click, func_Ins.Click, func_Exit.Click, func_AB.Click, func_Volup.Click, func_Voldn.Click
        Dim theFunc As String
        ' Dropping the five-character "func_" prefix and upper-casing gives names such as "VOLUP".
        ' Add, Rec and AB have no case here, so clicking them does nothing.
        theFunc = UCase(Mid(CType(sender, Label).Name, 6))
        Select Case theFunc
            Case "EXIT"
                panelFunc.Visible = False
            Case "PLAY"
                playFunc("Pause", "")
            Case "STOP"
                playFunc("Stop", "")
            Case "NEXT"
                playFunc("Cut", "")
                labTitle(10).Text = CStr(QuePoint)
            Case "FF"
                playFunc("FF", "")
            Case "FR"
                playFunc("FR", "")
            Case "VOLUP"
                playFunc("Vol_Up", "")
            Case "VOLDN"
                playFunc("Vol_Dn", "")
            Case "INS"
                ' Insert and delete modes are exclusive. The mode just toggled is coloured last,
                ' so funcColor ends up holding the hovered label's new colour.
                InsertMode = Not InsertMode
                DeleteMode = False
                CheckDelMode()
                CheckInsMode()
            Case "DEL"
                InsertMode = False
                DeleteMode = Not DeleteMode
                CheckInsMode()
                CheckDelMode()
            Case "REP"
                playFunc("REP", "")
            Case "BACK"
                If Not AutoPlayMode Then
                    labTitle(10).Text = CStr(QuePoint)
                    If (frmExt.player.playState = WMPLib.WMPPlayState.wmppsPlaying) Or
                     (frmExt.player.playState = WMPLib.WMPPlayState.wmppsPaused) Then
                        If (QuePoint > 1) Then
                            ' Within the first 5 seconds with QuePoint above 1, QuePoint drops by
                            ' 2 before the same CUT call that Next uses. Otherwise the song
                            ' restarts: QuePoint 4 at 3 s becomes 2 and cuts, while at 12 s it
                            ' just rewinds.
                            If frmExt.player.Ctlcontrols.currentPosition < 5 Then
                                QuePoint = QuePoint - 2
                                playFunc("CUT", "")
                                labTitle(10).Text = CStr(QuePoint)
                            Else
                                frmExt.player.Ctlcontrols.currentPosition = 0
                            End If
                        Else
                            frmExt.player.Ctlcontrols.currentPosition = 0
                        End If
                    End If
                End If
        End Select
    End Sub



    ''' <summary>
    ''' Each channel is capped at 255 and written as two upper-case hex digits, so (300, 16, 5)
    ''' gives "#FF1005". Values below 0 are not clamped.
    ''' </summary>
    Public Function RGBtoHTML(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As String
        Dim hexR$, hexG$, hexB$

        If r > 255 Then r = 255
        If g > 255 Then g = 255
        If b > 255 Then b = 255
        hexR = Strings.Right("00" & Hex(r), 2)
        hexG = Strings.Right("00" & Hex(g), 2)
        hexB = Strings.Right("00" & Hex(b), 2)
        Return "#" & hexR & hexG & hexB
    End Function

    Private Sub func_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles func_Del.MouseEnter, func_Play.MouseEnter, func_Add.MouseEnter, func_Next.MouseEnter, func_Back.MouseEnter, func_FR.MouseEnter, func_FF.MouseEnter, func_Rec.MouseEnter, func_Stop.MouseEnter, func_Ins.MouseEnter, func_Exit.MouseEnter, func_Rep.MouseEnter, func_AB.MouseEnter, func_Volup.MouseEnter, func_Voldn.MouseEnter
        Dim ct As Color

        ' The current colour is saved for MouseLeave, then each channel is doubled and capped. For
        ' example #802020 becomes (256, 64, 64) and then "#FF4040".
        funcColor = CType(sender, Label).BackColor
        ct = funcColor
        ct = ColorTranslator.FromHtml(RGBtoHTML(ct.R * 2, ct.G * 2, ct.B * 2))
        CType(sender, Label).BackColor = ct
    End Sub
    Private Sub func_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles func_Del.MouseLeave, func_Play.MouseLeave, func_Add.MouseLeave, func_Next.MouseLeave, func_Back.MouseLeave, func_FR.MouseLeave, func_FF.MouseLeave, func_Rec.MouseLeave, func_Stop.MouseLeave, func_Ins.MouseLeave, func_Exit.MouseLeave, func_Rep.MouseLeave, func_AB.MouseLeave, func_Volup.MouseLeave, func_Voldn.MouseLeave
        CType(sender, Label).BackColor = funcColor
    End Sub

    ''' <summary>
    ''' An empty name expands to groups, and "PlayArea" expands to five controls. Unknown names do
    ''' nothing, and Volup, Voldn, Back, Exit and Rec are never switched here.
    ''' </summary>
    Public Sub func_Switch(Optional ByVal funcName As String = "", Optional ByVal Enable As Boolean = True)
        Select Case funcName
            Case ""
                func_Switch("PlayArea", Enable)
                func_Switch("Ins", Enable)
                func_Switch("Del", Enable)
                func_Switch("Rep", Enable)
                func_Switch("AB", Enable)
                func_Switch("Add", Enable)

            Case "PlayArea"
                func_Switch("FR", Enable)
                func_Switch("Play", Enable)
                func_Switch("Stop", Enable)
                func_Switch("FF", Enable)
                func_Switch("Next", Enable)

            Case "FR"
                func_FR.Enabled = Enable

            Case "Play"
                func_Play.Enabled = Enable
            Case "Stop"
                func_Stop.Enabled = Enable

            Case "FF"
                func_FF.Enabled = Enable
            Case "Next"
                func_Next.Enabled = Enable

            Case "Ins"
                func_Ins.Enabled = Enable
            Case "Del"
                func_Del.Enabled = Enable
            Case "Rep"
                func_Rep.Enabled = Enable
            Case "AB"
                func_AB.Enabled = Enable
            Case "Add"
                func_Add.Enabled = Enable
        End Select
    End Sub

    ''' <summary>
    ''' The field order and types follow the Win32 COPYDATASTRUCT layout, so they must stay as they
    ''' are if the structure is marshaled.
    ''' </summary>
    Private Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

End Class
