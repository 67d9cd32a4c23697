' Runs song playback, its on-screen state and keyboard control for the main form. StartPlay picks
' a song, either at random from AutoPlayQue in auto-play mode or the next entry of Que, and hands
' it to frmExt.player with Loading and FirstPlaying set. PlayerStatusChange reads the player's
' state changes; the first Playing or Paused state calls SetFirstPlayStatus, which finishes the
' setup and clears Loading so another start is allowed. Key releases go through KeyUp, where a
' Control release routes the next key to jetRMFunc and any other key goes to CheckKeys. Both
' dispatch to playFunc, Keyin or ScreenKey, with the flags Playing, PlayerZoom and inScreen shared
' across them.
Imports AxWMPLib
Imports WMPLib
Imports System.Data.OleDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loading blocks a second start until SetFirstPlayStatus clears it. isStart reports whether a
    ''' song was started. In queue mode QueCount - QuePoint is the number of songs still waiting:
    ''' with QueCount 5 and QuePoint 3, Que(4) plays and QuePoint becomes 4.
    ''' </summary>
    Public Sub StartPlay()
        '----------------------------------------------------------------------------------------------
        ' 開始播放之始，此程式分作自動播放及序列播放二種，自動播放會由AutoPlayQue指定歌曲
        ' 序列播放隨到隨播，會播放當時的Que裡第一首。
        '----------------------------------------------------------------------------------------------
        '===============================================================================================
        Dim tmpN As Integer
        If AutoPlayMode Then
            If Not Loading Then
                If Playing Then StopPlayNow()
                ' Rnd returns a value in [0,1), so the index runs from 1 to AutoPlayItem and slot
                ' 0 is never picked; with AutoPlayItem 20 and Rnd 0.97, Int(19.4)+1 = 20.
                tmpN = Int(Rnd(1) * AutoPlayItem) + 1
                ' Slot 0 is cleared before PutInTheQue, and nothing here refills it. The check
                ' below only passes when slot 0 afterwards holds the chosen song's ID; if it does
                ' not, no song starts and isStart keeps its old value.
                AutoPlayQue(0) = Nothing
                Song_Now = AutoPlayQue(tmpN)
                PutInTheQue(Song_Now.SongID, False, False)
                If AutoPlayQue(0).SongID = Song_Now.SongID Then
                    If AutoZoom Then PlayerZoomSetting(True, True)
                    ' From here on the record that plays is the one in slot 0, not the randomly
                    ' picked slot.
                    Song_Now = AutoPlayQue(0)
                    Song_Next = Nothing
                    playFunc("Key", "")
                    frmExt.player.URL = Song_Now.FullName
                    frmExt.player.Ctlcontrols.play()
                    ' These flags must be set before the player reports Playing, so that
                    ' PlayerStatusChange runs SetFirstPlayStatus exactly once for this start.
                    Loading = True
                    FirstPlaying = True             '第一次送play訊號給控制項；下一個PlayStateChange會做好PlayState設定
                    SetPlayData()
                    isStart = True
                End If
            End If
        Else
            If Not Loading Then
                If Playing Then StopPlayNow()
                If QueCount - QuePoint > 0 Then
                    If AutoZoom Then PlayerZoomSetting(True, True)
                    Song_Now = Que(QuePoint + 1)
                    Song_Next = Nothing
                    playFunc("Key", "")

                    frmExt.player.URL = Song_Now.FullName
                    frmExt.player.Ctlcontrols.play()
                    Loading = True
                    FirstPlaying = True             '第一次送play訊號給控制項；下一個PlayStateChange會做好PlayState設定
                    ' QuePoint advances only after Que(QuePoint + 1) is taken, so it then points
                    ' at the song now playing.
                    QuePoint += 1
                    SetPlayData()
                    isStart = True
                Else
                    ' The queue is empty or fully played, so nothing starts.
                    isStart = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' getAutoPlaySong's return value becomes the upper bound of StartPlay's random pick. A result
    ''' of zero leaves AutoPlayMode and Loading untouched. Loading is cleared first so a pending
    ''' load cannot make StartPlay skip.
    ''' </summary>
    Public Sub StartAutoPlay(ByVal n As Integer)
        AutoPlayItem = getAutoPlaySong(AutoPlay(n).SQL)
        If AutoPlayItem > 0 Then
            AutoPlayMode = True
            Loading = False
            StartPlay()
        End If
    End Sub
    ''' <summary>
    ''' Exactly one of the three indicators is visible after each call, and func_Play's caption
    ''' switches between two symbols. "Stop" and any unlisted value, including the empty string sent
    ''' on Transitioning, give the same stopped display.
    ''' </summary>
    Public Sub ShowLCD(Optional ByVal PlayState As String = "")
        '----------------------------------------------------------------------------------------------
        ' lcdPlay showing the PlayState
        ' Idle ; Play ; Pause ; Stop
        '----------------------------------------------------------------------------------------------
        Select Case PlayState
            Case "Play"
                lcdPause.Visible = False
                lcdStop.Visible = False
                lcdPlay.Visible = True
                func_Play.Text = ";"
                func_Switch("PlayArea", True)
            Case "Pause"
                lcdPause.Visible = True
                lcdStop.Visible = False
                lcdPlay.Visible = False
                func_Play.Text = "4"
                func_Switch("PlayArea", True)
            Case "Stop"
                lcdPause.Visible = False
                lcdStop.Visible = True
                lcdPlay.Visible = False
                func_Play.Text = "4"
                func_Switch("PlayArea", False)
                func_Switch("Play", True)
            Case Else
                lcdPause.Visible = False
                lcdStop.Visible = True
                lcdPlay.Visible = False
                func_Play.Text = "4"
                func_Switch("PlayArea", False)
                func_Switch("Play", True)
        End Select
    End Sub
    ''' <summary>
    ''' Called from PlayerStatusChange while FirstPlaying is set, once the player is actually
    ''' playing, because only then do currentMedia's duration and image size have values.
    ''' </summary>
    Public Sub SetFirstPlayStatus()
        '----------------------------------------------------------------------------------------------
        ' 第一次播放後，多次必須執行的設定，只重複執行二次
        '-----------------------------------------------------------------------------------------
        Playing = True
        ' FirstPlaying is cleared at the start so that further Playing or Paused events do not
        ' repeat this setup.
        FirstPlaying = False
        Play_Length = frmExt.player.currentMedia.duration
        playFunc("VOLUME", "")                  '執行volume設定
        If PlayerFull Then
            Dim wScale As Double
            ' Picks the full-screen fit from the video's aspect ratio. 1920x1080 gives 1.78, above
            ' 1.5, so the player is reset to the window's size; 640x480 gives 1.33, so
            ' PlayerFullSetting(True) enlarges and crops it. The player is hidden while it is
            ' resized.
            wScale = frmExt.player.currentMedia.imageSourceWidth / frmExt.player.currentMedia.imageSourceHeight
            frmExt.player.Visible = False
            If wScale > 1.5 Then            ' 1.5以下長寬一樣調正，以上則深高調正
                PlayerFullSetting(False)
            Else
                PlayerFullSetting(True)
            End If
            frmExt.player.Visible = True
        End If
        timerSwap.Enabled = True
        If osdReady Then
            Message_Now = txt_PlayNow & Song_Now.OSDTitle
            OSD_Message.ShowMsg(Message_Now, spd_MsgShow, OSDNow_Font.Color)
            SetNextSong()
        End If
        UserStop = False
        cmdNum(15).Text = txt_btnCut
        frmExt.ShowPlayer(True)
        ' Auto-play always switches to the "VOCAL" channel, while queued songs use DefaultChannel.
        If AutoPlayMode Then
            playFunc("VOCAL", "")
        Else
            playFunc(DefaultChannel, "")
        End If
        ' Clearing Loading here, after setup, is what lets StartPlay run again.
        Loading = False
        If MenuList = JET_menuSONG Then ChangeSongList()
        If MenuList = JET_menuQUE Then ChangeQueList()
        ' Only queued songs update the play statistics. OleDb binds "?" markers by position, not
        ' by name, so each value must be added in the order its marker appears. If() sends an
        ' empty ID when SongID is Nothing.
        If Not AutoPlayMode Then            ' 若非自動播放，更新tbl_Song歌曲資料
            Song_Now.Count += 1
            cmd.CommandText = "Update tbl_Song Set Song_Count=? Where Song_ID=?"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Count", Song_Now.Count)
            cmd.Parameters.AddWithValue("@SongID", If(Song_Now.SongID, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Dim lastPlay As Date = Now()
            cmd.CommandText = "Update tbl_Song Set Song_LastPlay=? Where Song_ID=?"
            ' The time is cut to the minute, so 14:37:52 is stored as 14:37:00.
            cmd.Parameters.Add("@LastPlay", OleDbType.Date).Value = New Date(lastPlay.Year, lastPlay.Month, lastPlay.Day, lastPlay.Hour, lastPlay.Minute, 0)
            cmd.Parameters.AddWithValue("@SongID", If(Song_Now.SongID, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Translates the player's playState into display and state changes.
    ''' </summary>
    Public Sub PlayerStatusChange()
        '----------------------------------------------------------------------------------------------
        ' PlayStateChange事件再詳細分析其播放狀態及動作
        '----------------------------------------------------------------------------------------------
        With frmExt.player
            Select Case .playState
                ' Transitioning marks the player as ready and shows the idle display.
                Case WMPLib.WMPPlayState.wmppsTransitioning
                    lcdDisplay.Text = "LOADING"
                    playerReady = True
                    ShowLCD("")
                Case WMPLib.WMPPlayState.wmppsPlaying, WMPLib.WMPPlayState.wmppsPaused
                    If .playState = WMPLib.WMPPlayState.wmppsPaused Then
                        lcdDisplay.Text = "PAUSE"
                        ShowLCD("Pause")
                    Else
                        ShowLCD("Play")
                    End If
                    ' A paused start also counts as the first play state, so setup still runs.
                    If FirstPlaying Then SetFirstPlayStatus()
                    Playing = True              ' 只要播放中，就設定為True
                Case WMPLib.WMPPlayState.wmppsReady
                    lcdDisplay.Text = "READY"
                    ' Ready is reported more than once, so StopPlay runs only while Playing is
                    ' still set.
                    If Playing Then             ' 若現在是播放中才執行；因為AxPlayer.Player 會重複發出playStateChanged代碼=8
                        StopPlay()              ' 設定OSD訊息及運作狀態，最後運作項目賦於FALSE
                        ShowLCD("Stop")
                    End If
                Case WMPLib.WMPPlayState.wmppsMediaEnded
                    ' RepeatMode 1 only rewinds to position 0. Otherwise the stopped display is
                    ' shown, the OSD is cleared and a cropped full-screen player goes back to the
                    ' window's size.
                    If RepeatMode = 1 Then
                        .Ctlcontrols.currentPosition = 0
                    Else
                        lcdDisplay.Text = "STOP"
                        ShowLCD("Stop")
                        ClearOSD(10)
                        If PlayerFull Then
                            frmExt.player.Visible = False
                            PlayerFullSetting(False)
                            frmExt.player.Visible = True
                        End If
                    End If
                ' Unlike Ready, Stopped calls StopPlay without checking Playing.
                Case WMPLib.WMPPlayState.wmppsStopped
                    StopPlay()
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Each dropped file goes through GetFilename and is added at index QueCount + 1, after
    ''' QueCount is incremented, so Que is filled from index 1. When the count of waiting songs
    ''' reaches exactly one, the next song and the marquee are refreshed.
    ''' </summary>
    Private Sub frmMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim sArr() As String
        Dim mediaPath As jetSong
        sArr = e.Data.GetData(DataFormats.FileDrop)
        For n = 0 To sArr.Length - 1
            mediaPath = GetFilename(sArr(n))
            QueCount += 1
            Que(QueCount) = mediaPath
            If (QueCount - QuePoint) = 1 Then                           ' QueCount - QuePoint 計算還有幾首下一首
                checkNextSong()                                         ' 隨時注意下一首歌，適時設定下一首為空白。
                SetMarkeeString("")
            End If
            If MenuList = JET_menuQUE Then                  ' 已點歌曲才執行；因為PageCurrent只用於已點歌曲
                ' Page count is QueCount divided by 10, rounded up: 23 songs give 2 pages, plus 1
                ' for the remainder, so 3.
                PageTotal = QueCount \ 10
                If QueCount Mod 10 > 0 Then PageTotal += 1
                ShowQue(PageCurrent)
            End If
        Next n
        ' Refreshes once more after the loop so the next-song state matches the final queue.
        checkNextSong()                                                ' 隨時注意下一首歌，適時設定下一首為空白。
        SetMarkeeString("")
    End Sub

    Private Sub frmMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Only file drops are accepted; any other data leaves Effect as it was.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' With Full set, the player is made larger than frmExt and shifted to negative offsets, so a
    ''' narrow video fills a wide window and its edges are cropped. This happens only when the
    ''' window ratio is above 1.5 and the video ratio is 1.5 or less; otherwise Full does nothing.
    ''' </summary>
    Public Sub PlayerFullSetting(ByVal Full As Boolean)
        Dim frmWidth, frmHeight As Integer
        Dim newWidth, newHeight As Integer
        Dim wScale, vScale As Double
        Dim playerWidth, playerLeft, playerTop As Integer

        If Full Then
            wScale = frmExt.Width / frmExt.Height               ' 視窗的顯示比例
            If wScale > 1.5 Then                                ' 視窗寬長比例 > 1.5才作縮放
                vScale = (frmExt.player.currentMedia.imageSourceWidth / frmExt.player.currentMedia.imageSourceHeight)
                If vScale <= 1.5 Then                           ' 影片長寬度比例 <= 求1.5 才有必要縮放
                    frmHeight = frmExt.Height                   ' 計算後調正畫面寬長，其中一邊一定會變大，否則就會有黑帶
                    frmWidth = frmHeight * wScale               ' frmEXT寬 = 高 * 寬高比例
                    ' Example: for a 1920x1080 window and a 640x480 video, playerWidth is
                    ' 640*1080/480 = 1440, newWidth is 1920+480 = 2400, sc is 1.25 and newHeight
                    ' is 1350. Left is then -240 and Top is -135, minus 1080/38 because the ratio
                    ' 1.78 is above 1.68, giving about -163.
                    playerWidth = frmExt.player.currentMedia.imageSourceWidth * (frmHeight / frmExt.player.currentMedia.imageSourceHeight)         ' 計算原影片寬度中相對frmExt的寬度
                    Dim sc As Double                                    ' Scale 縮放比例
                    newWidth = frmWidth + (frmWidth - playerWidth)      ' 設定寬度為frmExt寬度再加一倍影片不足frmExt寬度的長度
                    sc = newWidth / frmWidth                            ' 再計算相對比例
                    newHeight = frmHeight * sc                          ' 當比例一樣，計算相對高度
                    playerLeft = (0 - (newWidth - frmExt.Width)) / 2    ' 計算可置中的左邊那段即為向左移動的數字
                    playerTop = (0 - (newHeight - frmHeight)) / 2       ' 計算可置中的上邊那段即為向上移動的數字
                    frmExt.player.Left = playerLeft                                                                         ' 設定向左移動
                    frmExt.player.Top = playerTop - IIf(wScale > 1.68, frmExt.Height / 38, 0)                               ' 設定向上移動
                    frmExt.player.Width = newWidth                                                                          ' 設定frmExt寬度
                    frmExt.player.Height = newHeight                                                                        ' 設定frmExt高度
                End If
            End If
        Else
            ' Without Full, the player simply covers frmExt from its origin.
            frmExt.player.Left = 0                  ' 回復原有大小
            frmExt.player.Top = 0
            frmExt.player.Height = frmExt.Height
            frmExt.player.Width = frmExt.Width
        End If
    End Sub
    ''' <summary>
    ''' The call is ignored in ExtMode, and also when nothing is playing unless First is set. When
    ''' First is set the crop is skipped, because SetFirstPlayStatus applies it once the video's
    ''' size is known.
    ''' </summary>
    Public Sub PlayerZoomSetting(ByVal Zoom As Boolean, Optional ByVal First As Boolean = False)
        '----------------------------------------------------------------------------------------------
        ' 設定螢幕縮放與設定顯示時間資料
        ' 若直接使用First，讓第一次播放時才設定，設定後Trigger可再定義。
        '-----------------------------------------------------------------------------------------
        If ExtMode Or (Not Playing And Not First) Then Exit Sub
        If Zoom Then
            Player_Resize(ScreenSize.Left, ScreenSize.Top, ScreenSize.Width, ScreenSize.Height)
            If PlayerFull And Not First Then
                PlayerFullSetting(True)
            End If
            PlayerZoom = True
            ' Zooming hides the main form through its opacity, brings frmExtBack, the video and
            ' the three OSD forms to the front in that order, and stops the marquee.
            Me.Opacity = 0
            frmExtBack.Opacity = 100
            frmExtBack.BringToFront()
            frmExt.BringToFront()
            OSD_Message.BringToFront()
            OSD_Status.BringToFront()
            OSD_Keyin.BringToFront()
            timerMarkee.Enabled = False
            Me.Focus()
        Else
            ' Un-zooming restores PlayerPosition, shows the main form and restarts the marquee.
            ' frmLogo is raised last so it sits above the OSD forms.
            Player_Resize(PlayerPosition.Left, PlayerPosition.Top, PlayerPosition.Width, PlayerPosition.Height)
            PlayerZoom = False
            frmExtBack.Opacity = 0
            Me.Opacity = 100
            timerMarkee.Enabled = True
            frmExt.BringToFront()
            OSD_Message.BringToFront()
            OSD_Status.BringToFront()
            OSD_Keyin.BringToFront()
            frmLogo.BringToFront()
            Me.Focus()
        End If
    End Sub
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Every key press is suppressed, so all handling happens on KeyUp.
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Releasing Control arms jetRM, and the next key release goes to jetRMFunc, which then disarms
    ''' it: Ctrl followed by NumPad5 is handled by jetRMFunc. Any other key goes to CheckKeys using
    ''' its Keys name in upper case.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        resetWaitTime()
        If jetRM Then
            jetRMFunc(e)
            jetRM = False
        Else
            If e.KeyCode = Keys.ControlKey Then
                jetRM = True
            Else
                Dim keyName As String = UCase(e.KeyCode.ToString)
                CheckKeys(keyName, e.KeyCode)
                jetRM = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' keyName is compared with the K_ key names; "DECIMAL" also triggers pause. Enter and
    ''' Backspace drive the on-screen number entry only while zoomed with that entry open.
    ''' </summary>
    Public Sub CheckKeys(ByVal keyName As String, ByVal KeyCode As Integer)
        Select Case keyName
            Case K_Enter
                If PlayerZoom And inScreen Then
                    ScreenKey(12)
                Else
                    Keyin("K_Enter")
                End If
            Case K_Back
                If PlayerZoom And inScreen Then
                    ScreenKey(11)
                Else
                    Keyin("K_BS")
                End If
            Case K_Menu
                HitButton("B_Back")
            Case K_PgUp
                menuFunc("PGUP")
            Case K_PgDn
                menuFunc("PGDN")
            Case K_Replay
                playFunc("REPLAY", "")
            Case K_Zoom
                playFunc("ZOOM", "")
            Case K_Full
                playFunc("FULL", "")
            Case K_VolumeDown
                playFunc("VOL_DN", "")
            Case K_VolumeUp
                playFunc("VOL_UP", "")
            Case K_Mute
                playFunc("MUTE", "")
            Case K_Stop
                playFunc("STOP", "")
            Case K_Channel
                playFunc("CHANNEL", "")
            Case K_Cut
                playFunc("CUT", "")
            Case K_FF
                playFunc("FF", "")
            Case K_FR
                playFunc("FR", "")
            Case K_Key
                playFunc("Key", "")
            Case K_KeyUp
                playFunc("KeyUp", "")
            Case K_KeyDown
                playFunc("KeyDown", "")
            Case K_Insert
                ' Insert and Delete exclude each other: turning one on or off always clears the
                ' other, and the cleared mode is refreshed first.
                panelFunc.Visible = True
                InsertMode = Not InsertMode
                DeleteMode = False
                CheckDelMode()
                CheckInsMode()
            Case K_Delete
                panelFunc.Visible = True
                DeleteMode = Not DeleteMode
                InsertMode = False
                CheckInsMode()
                CheckDelMode()
            Case K_Func
                panelFunc.Visible = Not panelFunc.Visible
            Case K_Rep
                playFunc("REP", "")
            Case K_Start, "DECIMAL"
                playFunc("PAUSE", "")
            Case K_0, K_1, K_2, K_3, K_4, K_5, K_6, K_7, K_8, K_9               ' 點歌機數字鍵
                ' KeyCode - Keys.D0 turns a digit-row code into 0 to 9, so D7 (55) gives 7;
                ' Chr(KeyCode) gives the matching character.
                If inJuyin Then
                    JuyinClick(KeyCode - Keys.D0)                            ' 若進入注音輸入
                Else
                    If PlayerZoom Then
                        ScreenKey(KeyCode - Keys.D0)
                    Else
                        Keyin("K_" & Chr(KeyCode))
                    End If
                End If
            Case "NUMPAD0", "NUMPAD1", "NUMPAD2", "NUMPAD3", "NUMPAD4", "NUMPAD5", "NUMPAD6", "NUMPAD7", "NUMPAD8", "NUMPAD9"
                If inJuyin Then
                    ' KeyCode - 48 maps a keypad digit to the same "K_0".."K_9" name as the top row.
                    JuyinClick(KeyCode - Keys.NumPad0)                       ' 若進入注音輸入
                Else
                    If PlayerZoom Then
                        ' Keypad codes start at Keys.NumPad0 (96), so NumPad7 (103) gives 7.
                        ScreenKey(KeyCode - Keys.NumPad0)
                    Else
                        Keyin("K_" & Chr(KeyCode - 48))
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' n values 0 to 9 add a digit, 11 deletes one and 12 submits the entry; any other value only
    ''' redraws it. inScreen stays set until the entry is submitted or emptied.
    ''' </summary>
    Public Sub ScreenKey(ByVal n As Integer)
        inScreen = True
        ' The counter is reset on every key, including ignored ones.
        inScreenCount = JET_ScreenCount
        If n < 10 Then
            ' At most six digits are kept. A seventh is dropped, but the entry is still redrawn
            ' and its counter reset.
            If inScreenText.Length = 6 Then
                Exit Sub
            Else
                ' Chr(n + 48) is the digit character, so n 3 gives "3".
                inScreenText &= Chr(n + 48)
            End If
        ElseIf n = 11 Then
            ' Removing the last character, or a backspace with none typed, closes the on-screen entry.
            If inScreenText.Length <= 1 Then
                inScreenText = ""
                inScreen = False
                OSD_Keyin.ClearMsg(20)
                Exit Sub
            Else
                ' Mid is 1-based, so "1234" becomes "123".
                inScreenText = Mid(inScreenText, 1, inScreenText.Length - 1)
            End If
        ElseIf n = 12 Then
            inScreen = False
            OSD_Keyin.ClearMsg(20)
            ' Enter submits whatever has been typed, even an empty string, and then closes the
            ' entry.
            PutInTheQue(inScreenText, True, False)
            inScreenText = ""
            Exit Sub
        End If
        OSD_Keyin.ShowMsg(inScreenText, 20, "#80c0ff")
    End Sub
    Public Sub jetRMFunc(ByVal e As KeyEventArgs)
        ' inKeyin decides whether digits, Enter and Delete go to Keyin or to ScreenKey. In jetMode
        ' 2 it is false only while playing zoomed outside ExtMode; in jetMode 3 it is true only
        ' while playing unzoomed; in any other mode it is false.
        Dim inKeyin As Boolean = ((jetMode = 2) And ((Not Playing) Or (ExtMode) Or (Playing And Not PlayerZoom))) Or ((jetMode = 3) And ((Playing) And Not PlayerZoom))
        resetWaitTime()
        Select Case e.KeyCode
            Case Keys.NumPad0, Keys.NumPad1, Keys.NumPad2, Keys.NumPad3, Keys.NumPad4, Keys.NumPad5, Keys.NumPad6, Keys.NumPad7, Keys.NumPad8, Keys.NumPad9        ' 遙控器與點歌機數字鍵都是一樣
                If inKeyin Then
                    ' Subtracting 48 from a keypad code gives the digit character, so NumPad4
                    ' (100) gives "K_4".
                    Keyin("K_" & Chr(e.KeyCode - 48))
                Else
                    ScreenKey(e.KeyCode - Keys.NumPad0)
                End If
            Case Keys.Up
                playFunc("VOL_UP", "")
            Case Keys.Down
                playFunc("VOL_DN", "")
            Case Keys.T
                ' T, PageUp and PageDown act only when input goes to Keyin.
                If inKeyin Then HitButton("B_Back")
            Case Keys.Enter
                If inKeyin Then Keyin("K_Enter") Else ScreenKey(12)
            Case Keys.Delete
                If inKeyin Then Keyin("K_BS") Else ScreenKey(11)
            Case Keys.PageUp
                If inKeyin Then Keyin("K_PgUp")
            Case Keys.PageDown
                If inKeyin Then Keyin("K_PgDn")
            Case Keys.S
                playFunc("STOP", "")
            Case Keys.Home
                playFunc("CHANNEL", "")
            Case Keys.Multiply
                playFunc("CUT", "")
            Case Keys.M
                playFunc("MUTE", "")
            Case Keys.Add
                playFunc("PAUSE", "")
            Case Keys.Divide
                playFunc("ZOOM", "")
            Case Keys.F11
                playFunc("FULL", "")
            Case Keys.Subtract
                playFunc("REPLAY", "")
            Case Keys.Right
                playFunc("FF", "")
            Case Keys.Left
                playFunc("FR", "")
            Case Keys.OemQuestion
                playFunc("Key", "")
            Case Keys.OemPeriod
                playFunc("KeyUp", "")
            Case Keys.Oemcomma
                playFunc("KeyDown", "")
            Case Keys.F1
                playFunc("Env", "")
            Case Keys.F2
                playFunc("EQ", "")
            Case Keys.F3
                playFunc("REP", "")
        End Select
    End Sub

    Public Sub ShowStatus(ByVal Msg As String, Optional ByVal ShowTime As Integer = 30, _
      Optional ByVal Color As String = "#ffffff")

        ' The status message replaces the general OSD message. ShowTime is kept in StatusTime and
        ' timerStatus is started; Color uses the same hex format as ScreenKey's "#80c0ff".
        OSD_Message.Visible = False
        OSD_Status.ShowMsg(Msg, 10, Color)
        StatusTime = ShowTime
        timerStatus.Enabled = True
        Me.Focus()
    End Sub
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        labMarkee.Text = ""
        ' Both marquee labels are moved into panelMarkee before initMarkeePosition runs.
        labMarkee.Parent = panelMarkee
        labWelcome.Text = txt_Welcome
        labWelcome.Parent = panelMarkee
        initMarkeePosition()
        timerMarkee.Enabled = True

        Me.AllowDrop = True
        cmdExit.BackColor = Color.Transparent
        frmExt.TopMost = True                          ' Always show the VideoWindow while playing with low resolution.
        If Not ExtMode Then
            ' The player is placed at the playerLoc offset from the form's screen position.
            Player_Resize(Me.Left + playerLoc.Left, Me.Top + playerLoc.Top, playerLoc.Width, playerLoc.Height)
        End If
    End Sub
    Public Sub SetMarkeeString(Optional ByVal markeeString As String = "")
        ' An empty argument builds the text from the current state. In queue mode the now-playing
        ' part appears only when SongName is non-empty, and the next-song part only when queEmpty
        ' is false.
        If markeeString = "" Then
            If AutoPlayMode Then
                labMarkee.Text = txt_PlayNow & Song_Now.OSDTitle & "   " & txt_AutoPlay
            Else
                labMarkee.Text = IIf(Song_Now.SongName <> "", txt_PlayNow & Song_Now.OSDTitle, "") & IIf(Not queEmpty, "  " & txt_PlayNext & Song_Next.OSDTitle, "")
            End If
        Else
            labMarkee.Text = markeeString
        End If
    End Sub
    ''' <summary>
    ''' Formats seconds as minutes and seconds: 125 gives "02:05". Minutes are not wrapped into
    ''' hours, so 3725 gives "62:05".
    ''' </summary>
    Private Function theTime(ByVal sec As Integer) As String
        Return Format(sec \ 60, "00") & ":" & Format(sec Mod 60, "00")
    End Function

End Class
