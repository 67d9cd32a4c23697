''' <summary>
''' Checks the program's state just after start-up on the shared "Program" fixture, reading form
''' controls on the UI thread through ProgramFixture.Ui. It covers the welcome text, the volume
''' display, where the player and the message OSD sit relative to the main form, the song table's
''' columns and the number getdbSong returns, and the row texts and LCD text the fixture recorded at
''' start.
''' </summary>
<Collection("Program")>
Public Class StartTests
    <Fact>
    Public Sub StartShowsTheMainMenuAndPlacesTheWindows()
        ProgramFixture.Ui(Sub()
                              Dim form As frmMain = ProgramFixture.MainForm
                              Assert.Equal(txt_Welcome, form.labWelcome.Text)
                              Assert.True(form.lcdVolume.Visible)
                              Assert.Equal(form.Left + playerLoc.Left, JetKTV2010.My.MyProject.Forms.frmExt.Left)
                              Assert.Equal(8S, Volume)
                              Assert.False(form.lcdMute.Visible)
                              ' The message OSD is inset from the player's left edge by one
                              ' eighteenth of playerLoc.Width.
                              Assert.Equal(JetKTV2010.My.MyProject.Forms.frmExt.Left + playerLoc.Width \ 18, OSD_Message.Left)
                          End Sub)
        ' The first start upgraded the 14-column Tbl_Song (initData).
        ProgramFixture.Ui(Sub()
                              cmd.CommandText = "Select * From Tbl_Song"
                              Dim reader = cmd.ExecuteReader()
                              Assert.Equal(15, reader.FieldCount)
                              reader.Close()
                              Assert.Equal(21, getdbSong())
                          End Sub)
        Assert.Equal({"語言點歌", "歌星點歌", "注音點歌", "排行榜", "新歌", "今日點播", "自動播放"}, ProgramFixture.StartRows)
        Assert.Equal("READY", ProgramFixture.StartLcd)
    End Sub
End Class
