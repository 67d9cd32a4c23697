Imports JetKTV2010.Tests.ProgramFixture

<Collection("Program")>
Public Class PlaybackTests
    <Fact>
    Public Sub QueuedSongsPlayInTurnAndAreCounted()
        Idle()
        ' Read before the request rather than taken from the seeded value of 5, because every test
        ' shares one database and earlier tests may already have played song 1001.
        Dim count As Long = DbValue("Select Song_Count From Tbl_Song Where Song_ID='1001'")
        Request("1001", "1003")
        Button(15)
        WaitPlaying("1001")
        ' Song 1001 is one SongBytes long, 6 s at the stub's 176,400 bytes a second, so the
        ' elapsed time on the LCD can only start with 00:0.
        WaitFor(Function() MainForm.lcdDisplay.Text.StartsWith("00:0"))
        ' A click on the LCD shows the time that remains.
        Ui(Sub() Raise(MainForm.lcdDisplay, "OnClick", EventArgs.Empty))
        WaitFor(Function() MainForm.lcdDisplay.Text.StartsWith("-00:0"))
        ' Clicked once more so the LCD goes back to showing elapsed time before the test goes on.
        Ui(Sub() Raise(MainForm.lcdDisplay, "OnClick", EventArgs.Empty))

        ' Button 15 is Play/Cut, and it shows the cut text while a song plays.
        Assert.Equal(txt_btnCut, Ui(Function() Field(Of Button())("cmdNum")(15).Text))
        Assert.Equal(count + 1, DbValue("Select Song_Count From Tbl_Song Where Song_ID='1001'"))
        ' Only the date of Song_LastPlay is compared, so the time of day the song started does not
        ' matter.
        Assert.Equal(Today, CDate(DbValue("Select Song_LastPlay From Tbl_Song Where Song_ID='1001'")).Date)

        ' Near its end the next song starts; after the last the player hides.
        WaitPlaying("1003")
        ' Both songs last 6 s and the next starts near the end of the one before, so the queue
        ' ends well within WaitFor's default 15 s. The player window at Opacity 0 is taken as
        ' hidden.
        WaitFor(Function() Not Playing AndAlso JetKTV2010.My.MyProject.Forms.frmExt.Opacity = 0)
        Assert.Equal("READY", Ui(Function() MainForm.lcdDisplay.Text))
        ' With nothing playing, the current song's number must be empty.
        Assert.Null(Ui(Function() Song_Now.SongID))
        ' Today's history lists the songs played.
        Ui(Sub() MainForm.MenuKey("Menu_9"))
        ClickRow(2)
        Assert.Contains("晴天", Rows())
        Assert.Contains("倒帶", Rows())
    End Sub

    <Fact>
    Public Sub RepeatOneAndRepeatAll()
        Idle()
        ' Idle sets RepeatMode to 0, so the first F10 gives repeat one and the second gives 2,
        ' repeat all.
        Key(Keys.F10)
        Assert.Equal(txt_RepMode & " " & txt_RepOne, Status())
        Request("1003")
        Button(15)
        WaitPlaying("1003")
        ' A 6 s song repeated: still the same entry after 8 s.
        Threading.Thread.Sleep(8000)

        ' Queued reads Que from index 1, so QuePoint 1 is the first entry. Eight seconds is past
        ' the 6 s song, so Playing still true at QuePoint 1 means the same entry started again
        ' instead of the queue ending.
        Assert.True(Ui(Function() Playing AndAlso QuePoint = 1))
        Key(Keys.F10)
        Assert.Equal(2, Ui(Function() RepeatMode))
        ' Repeat all: after the last entry the queue starts over.
        WaitFor(Function() QuePoint = 0)
        WaitPlaying("1003")
        Key(Keys.F10)
        ' A third F10 press goes back to normal play, and the function panel's label shows it.
        Assert.Equal(txt_RepNormal, Ui(Function() MainForm.func_Rep.Text))
    End Sub

    <Fact>
    Public Sub PauseSeekReplayBackCutAndStop()
        Idle()
        ' 6001 is the only 30 s file (five times SongBytes), long enough for the seeks below. 1001
        ' follows so that cut and back have a second entry to move to.
        Request("6001", "1001")
        Button(15)
        WaitPlaying("6001")
        Ui(Sub() Raise(MainForm.func_Play, "OnClick", EventArgs.Empty))
        WaitFor(Function() Player.playState = WMPLib.WMPPlayState.wmppsPaused AndAlso MainForm.lcdDisplay.Text = "PAUSE")
        Dim held As Double = Ui(Function() Player.Ctlcontrols.currentPosition)
        Threading.Thread.Sleep(300)
        ' Pausing stops the stub's clock, so currentPosition stays frozen and cannot change during
        ' the 300 ms.
        Assert.Equal(held, Ui(Function() Player.Ctlcontrols.currentPosition))
        Ui(Sub() Raise(MainForm.func_Play, "OnClick", EventArgs.Empty))
        ' From paused, the stub plays on at once without waiting for a tick, so no WaitFor is
        ' needed.
        Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, Ui(Function() Player.playState))
        Key(Keys.Right)
        ' The ranges allow about 10 s per arrow key plus the few seconds already played: a
        ' position near 2 s becomes about 12 s, then about 2 s again.
        Assert.InRange(Ui(Function() Player.Ctlcontrols.currentPosition), 10, 14)
        Key(Keys.Left)
        Assert.InRange(Ui(Function() Player.Ctlcontrols.currentPosition), 0, 4)

        Key(Keys.Right, Keys.R)
        ' After one more Right, R replays from the start, so the position is back under 1 s.
        Assert.InRange(Ui(Function() Player.Ctlcontrols.currentPosition), 0, 1)
        ' Cut goes to the next song; Back in its first 5 s goes to the one before.
        Key(Keys.N)
        WaitPlaying("1001")
        Ui(Sub() Raise(MainForm.func_Back, "OnClick", EventArgs.Empty))
        WaitPlaying("6001")
        Key(Keys.S)
        WaitFor(Function() Not Playing)
        Threading.Thread.Sleep(500)
        ' Checked again after 500 ms to make sure no tick or queued song starts playback again
        ' after S stops it.
        Assert.False(Ui(Function() Playing))
    End Sub

    <Fact>
    Public Sub ZoomFullAndFunctionPanel()
        Idle()
        Request("6001")
        Button(15)
        WaitPlaying("6001")
        ' The width of the screen the menu uses (ScreenMenu). The zoomed player window must take
        ' this width.
        Dim screenWidth As Integer = Ui(Function() Screen.AllScreens(ScreenMenu).Bounds.Width)
        Key(Keys.F12)
        Ui(Sub()
               Assert.True(PlayerZoom)
               Assert.Equal(screenWidth, JetKTV2010.My.MyProject.Forms.frmExt.Width)
           End Sub)
        ' Full fills a wide screen with the 352x240 video: the player grows past the window.
        Key(Keys.F11)
        Assert.True(Ui(Function() Player.Width > screenWidth))
        ' F11 leaves full, then F12 leaves zoom, so the window goes back to the width stored in
        ' playerLoc.
        Key(Keys.F11, Keys.F12)
        Ui(Sub()
               Assert.False(PlayerZoom)
               Assert.Equal(playerLoc.Width, JetKTV2010.My.MyProject.Forms.frmExt.Width)
           End Sub)
        Key(Keys.F9)
        Assert.True(Ui(Function() MainForm.panelFunc.Visible))
        Ui(Sub() Raise(MainForm.func_Exit, "OnClick", EventArgs.Empty))
        Assert.False(Ui(Function() MainForm.panelFunc.Visible))
        Button(17)
        Assert.True(Ui(Function() MainForm.panelFunc.Visible))
        ' F9 hides the panel again, so later tests start without it.
        Key(Keys.F9)
    End Sub

    <Fact>
    Public Sub VolumeMuteAndChannel()
        Idle()
        Key(Keys.Up)
        ' The prepared JetKTV.ini sets Volume=8, and every test that changes it sets it back. One
        ' Up gives 9, shown as 45% at 5% a step.
        Assert.Equal(txt_Volume & "45%", Status())
        ' The new step is written to the settings at once, not only kept in memory.
        Assert.Equal("9", Ui(Function() SysValue("Option", "Volume")))
        Key(Keys.M)
        Ui(Sub()
               Assert.Equal(0S, Volume)
               Assert.True(MainForm.lcdMute.Visible)
           End Sub)
        Assert.Equal(txt_Mute, Status())
        Key(Keys.M, Keys.Down)
        ' M again unmutes to 9, and Down brings it back to 8, the value the other tests expect.
        Assert.Equal(8S, Ui(Function() Volume))
        Assert.Equal("8", Ui(Function() SysValue("Option", "Volume")))
        ' The channel key switches the player's audio track between vocal and music.
        Request("6001")
        Button(15)
        WaitPlaying("6001")
        ' Read rather than assumed. The test needs only that Home changes the index and that a
        ' second Home restores it.
        Dim vocalTrack As Integer = Ui(Function() Player.Ctlcontrols.currentAudioLanguageIndex)
        Key(Keys.Home)
        Assert.Equal(txt_Music, Status())
        Assert.NotEqual(vocalTrack, Ui(Function() Player.Ctlcontrols.currentAudioLanguageIndex))
        Key(Keys.Home)
        Assert.Equal(vocalTrack, Ui(Function() Player.Ctlcontrols.currentAudioLanguageIndex))
    End Sub

    <Fact>
    Public Sub KeyShiftOnTheSoundCard()
        Idle()
        Key(Keys.Oemplus)
        Assert.Equal(txt_KeyUp & " 1 " & txt_Key, Status())
        Key(Keys.Oemplus, Keys.Oemplus, Keys.Oemplus, Keys.Oemplus, Keys.Oemplus)
        ' The program stops at 5, the card at 4.
        Assert.Equal(5, Ui(Function() Key_Now))
        Assert.Equal(4, Ui(Function() CMAudio_GetKeyShift()))
        For i As Integer = 1 To 12
            ' Twelve Minus presses from 5 would reach -7, well past the lower end, which the card
            ' holds at -4.
            Key(Keys.OemMinus)
        Next
        Assert.Equal(-4, Ui(Function() CMAudio_GetKeyShift()))
        Key(Keys.OemPipe)
        ' OemPipe resets the key shift to 0 on the card.
        Assert.Equal(0, Ui(Function() CMAudio_GetKeyShift()))
        Assert.Equal(txt_KeyNormal, Status())
    End Sub

    <Fact>
    Public Sub RemoteF1AndF2StepEnvironmentAndEQ()
        Idle()
        Dim env As Integer = Ui(Function() CMAudio_GetEnvMode())
        ' On the remote, each key follows ControlKey. Two F1 presses step the environment mode
        ' twice.
        Key(Keys.ControlKey, Keys.F1, Keys.ControlKey, Keys.F1)
        Assert.Equal(env + 2, Ui(Function() CMAudio_GetEnvMode()))
        Assert.Equal(txt_Env & EnvName(env + 2), Status())
        ' Env is set directly, so the next F1 step wraps around, and the card then reports mode 0.
        Ui(Sub() mod宣告.Env = 27)
        Key(Keys.ControlKey, Keys.F1)
        Assert.Equal(0, Ui(Function() CMAudio_GetEnvMode()))
        Ui(Sub() mod宣告.EQ = 11)
        Key(Keys.ControlKey, Keys.F2)
        Assert.Equal(0, Ui(Function() CMAudio_GetEQMode()))
        Key(Keys.ControlKey, Keys.F2)
        ' From mode 0, one more F2 step gives EQ mode 1, and the status shows its name.
        Assert.Equal(txt_EQ & EQName(1), Status())
    End Sub

    <Fact>
    Public Sub AutoPlayUntilASongIsRequested()
        Idle()
        ClickRow(7)
        ' Row 7 of the main menu lists the auto-play choices. Row 1 then starts auto-play.
        Assert.Equal({"熱門歌曲", "近半年新歌"}, Rows())
        ClickRow(1)
        ' AutoPlayMode is a private field of frmMain, so it is read through Field.
        WaitFor(Function() Playing AndAlso Field(Of Boolean)("AutoPlayMode"))
        Assert.StartsWith(txt_PlayNow, Ui(Function() MainForm.labMarkee.Text))
        Assert.EndsWith(txt_AutoPlay, Ui(Function() MainForm.labMarkee.Text))
        Request("1003")
        ' The requested song starts with no Play button click, and auto-play mode ends.
        WaitPlaying("1003")
        Assert.False(Ui(Function() Field(Of Boolean)("AutoPlayMode")))
    End Sub

    <Fact>
    Public Sub RemoteNumberKeysAndOnScreenEntry()
        Idle()
        Key(Keys.ControlKey, Keys.NumPad3, Keys.ControlKey, Keys.NumPad1, Keys.ControlKey, Keys.Delete)
        ' The remote's digits 3 and 1, then Delete, leave "3": Delete removes the last digit
        ' typed.
        Assert.Equal("3", Ui(Function() Field(Of Label)("labKeyin").Text))
        Key(Keys.ControlKey, Keys.Up)
        ' ControlKey then Up is the remote's volume up, from 8 to 9. The next line turns it back
        ' down and clears the entry.
        Assert.Equal(9S, Ui(Function() Volume))
        Key(Keys.ControlKey, Keys.Down, Keys.ControlKey, Keys.Delete)
        ' Zoomed while playing, numbers go to the on-screen entry and Enter queues the song.
        Request("6001")
        Button(15)
        WaitPlaying("6001")
        Key(Keys.F12)
        ' Delete with no digits typed only closes the entry.
        Key(Keys.ControlKey, Keys.Delete)
        For Each digit As Keys In {Keys.NumPad4, Keys.NumPad0, Keys.NumPad0, Keys.NumPad1}
            Key(Keys.ControlKey, digit)
        Next
        ' While zoomed, the four digits go to the on-screen entry instead of the window's own.
        Assert.Equal("4001", Ui(Function() OSD_Keyin.labMsg.Text))
        Key(Keys.ControlKey, Keys.Enter)
        ' Enter queues 4001 behind 6001, which is still playing.
        Assert.Equal({"6001", "4001"}, Queued())
        ' F12 ends zoom before the next test.
        Key(Keys.F12)
    End Sub
End Class
