Imports JetKTV2010.Tests.ProgramFixture

<Collection("Program")>
Public Class QueueTests
    Private Shared Function Keyin() As String
        Return Ui(Function() Field(Of Label)("labKeyin").Text)
    End Function

    <Fact>
    Public Sub RequestByRowAndByNumber()
        Idle()
        ' A song queued before whose number ends in this one's (11003) does not count as this one.
        Ui(Sub() GetType(frmMain).GetField("quePlayed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(MainForm, "11003|"))
        ' Enter with 1 to 10 picks that row of the page.
        Key(Keys.D1, Keys.Return)
        Assert.Equal("國語", Rows()(0))
        ' Any other number is a song number; BS deletes a digit.
        Key(Keys.D1, Keys.D0, Keys.D0, Keys.D3, Keys.D9, Keys.Back)
        Assert.Equal("1003", Keyin())
        Key(Keys.Return)
        Assert.Equal("", Keyin())
        Assert.Equal({"1003"}, Queued())
        Assert.Equal(txt_Que & "1003-倒帶(蔡依林)", Status())
        Assert.Equal("11003|1003|", Ui(Function() Field(Of String)("quePlayed")))
        ' The song's own path (1002) and a file name with its extension (1004, "<EXT>") are found too.
        Request("1002", "1004")
        Assert.Equal({"1003", "1002", "1004"}, Queued())
        Assert.EndsWith("/ktv/own/s1002.mpg", Ui(Function() Que(2).FullName))
        Assert.EndsWith("/ktv/songs/s1004.dat", Ui(Function() Que(3).FullName))
    End Sub

    <Fact>
    Public Sub UnknownNumberOrMissingFileShowsRedStatus()
        Idle()
        Key(Keys.D9, Keys.D9, Keys.D9, Keys.Return)
        Assert.Equal(txt_NotFound & txt_Song, Status())
        Assert.Equal(Color.Red.ToArgb(), Ui(Function() OSD_Status.labMsg.ForeColor.ToArgb()))
        Request("5001")
        Assert.Equal(txt_File & " 歌曲01(張惠妹) " & txt_NotFound, Status())
        Assert.Empty(Queued())
    End Sub

    <Fact>
    Public Sub InsertModeQueueViewAndDeleteMode()
        Idle()
        Request("1001", "1003")
        ' Insert mode puts the song after the current one (none is playing: first).
        Key(Keys.Insert)
        Request("2001")
        Key(Keys.Insert)
        Assert.Equal({"2001", "1001", "1003"}, Queued())
        Assert.StartsWith(txt_Ins, Status())
        ClickRow(6) : ClickRow(1)
        Assert.Equal({"不能說的秘密(vs蔡依林)", "晴天", "倒帶"}, Rows())
        ' Delete mode removes the clicked entry, then ends.
        Key(Keys.Delete)
        ClickRow(2)
        Assert.Equal({"2001", "1003"}, Queued())
        Assert.Equal({"不能說的秘密(vs蔡依林)", "倒帶"}, Rows())
        Assert.False(Ui(Function() Field(Of Boolean)("DeleteMode")))
        ' Clicking an entry outside delete mode moves it to the end.
        ClickRow(1)
        Assert.Equal({"1003", "2001"}, Queued())
    End Sub

    <Fact>
    Public Sub IdleTimeReturnsToTheQueueView()
        Idle()
        Request("1001")
        backQueTime = 1
        ClickRow(1)
        Try
            WaitFor(Function() menuLevel(menuNow).Value = "Que_1")
            Assert.Equal({"晴天"}, Rows())
        Finally
            backQueTime = 60
        End Try
    End Sub

    <Fact>
    Public Sub DroppedFilesAreQueued()
        Idle()
        Dim files As New DataObject(DataFormats.FileDrop, {IO.Path.Combine(SongDir, "s4001.mpg")})
        Ui(Sub() Raise(MainForm, "OnDragDrop", New DragEventArgs(files, 0, 0, 0, DragDropEffects.All, DragDropEffects.All)))
        Assert.Equal({"file"}, Queued())
        Ui(Sub()
               Assert.Equal("s4001", Que(1).SongName)
               Assert.Equal(IO.Path.Combine(SongDir, "s4001.mpg"), Que(1).FullName)
           End Sub)
        ' Clicking the file's entry moves that file to the end.
        Request("1001", "1003")
        ClickRow(6) : ClickRow(1)
        ClickRow(1)
        Assert.Equal({"1001", "1003", "file"}, Queued())
        Assert.Equal(IO.Path.Combine(SongDir, "s4001.mpg"), Ui(Function() Que(3).FullName))
        ' Only files are taken: dragged text is refused.
        Dim text As New DragEventArgs(New DataObject(DataFormats.Text, "s4001"), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        Ui(Sub() Raise(MainForm, "OnDragEnter", text))
        Assert.Equal(DragDropEffects.None, text.Effect)
    End Sub
End Class
