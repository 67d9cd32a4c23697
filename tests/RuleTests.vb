Imports JetKTV2010.Tests.ProgramFixture

<Collection("Program")>
Public Class RuleTests
    <Fact>
    Public Sub AutoPlaySetSql()
        ' The expected text shows how jetSQL builds its query: Top becomes "TOP n" after Select,
        ' Include becomes an instr test on Title that must be above 0, and Order is appended after
        ' "Order by".
        Dim sql As String = New jetSQL With {.Top = 20, .Include = "Love", .Order = "CreateDate DESC"}.SQL
        Assert.Equal("Select TOP 20 * From qty_SongNew Where (instr(1,Title,'Love',0) >0)  Order by CreateDate DESC", sql)
        ' With several filters set, each condition is wrapped in parentheses and joined with
        ' "and", starting with the CreateDate cutoff that Month produces.
        sql = New jetSQL With {.Month = 3, .Include = "It's", .Exclude = "x", .Where = "TypeID=1 or TypeID=2"}.SQL
        Assert.StartsWith("Select * From qty_SongNew Where (CreateDate >= #", sql)
        ' The quote in "It's" is doubled to 'It''s' so it stays inside the SQL literal, Exclude
        ' becomes an instr test equal to 0, and the Where text is wrapped as given.
        Assert.EndsWith("#)  and (instr(1,Title,'It''s',0) >0)  and (instr(1,Title,'x',0) =0)  and (TypeID=1 or TypeID=2) ", sql)
        ' The date is written year first under a day-first culture too.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' en-GB formats dates day first, so this checks that the cutoff literal is still written
        ' as yyyy-MM-dd; Finally puts the thread's culture back so later tests are not affected.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            ' Month = 3 puts the cutoff three months before now, and the test builds the same date
            ' to look for it between the # marks.
            Assert.Contains("#" & Now.AddMonths(-3).ToString("yyyy-MM-dd") & "#", New jetSQL With {.Month = 3}.SQL)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' Through the program's query: new songs of six months without "歌曲", and TOP.
        Assert.Equal(5, Ui(Function() getAutoPlaySong(New jetSQL With {.Month = 6, .Exclude = "歌曲"}.SQL)))
        ' TOP 2 caps the rows, so getAutoPlaySong returns 2 for this query.
        Assert.Equal(2, Ui(Function() getAutoPlaySong(New jetSQL With {.Top = 2, .Include = "歌曲"}.SQL)))
    End Sub

    <Fact>
    Public Sub DroppedFileNames()
        ' GetFilename keeps the folder with its trailing separator, takes the name without
        ' extension, lower-cases the extension and marks SongID as "file".
        Dim song As jetSong = GetFilename("D:\KTV\Song.MPG")
        Assert.Equal({"D:\KTV\", "Song", ".mpg", "file"}, {song.Path, song.Filename, song.Ext, song.SongID})
        ' An .mpg file gets music channel 1 and vocal channel 2, while the .avi below gets 3 for
        ' both.
        Assert.Equal({1, 2}, {CInt(song.MusicChannel), CInt(song.VocalChannel)})
        ' Only the last dot splits off the extension, so "a.b.avi" gives the name "a.b"; forward
        ' slashes work as separators too.
        song = GetFilename("/srv/ktv/a.b.avi")
        Assert.Equal({"/srv/ktv/", "a.b", ".avi"}, {song.Path, song.Filename, song.Ext})
        Assert.Equal({3, 3}, {CInt(song.MusicChannel), CInt(song.VocalChannel)})
        ' A dot in the name leaves the extension and its channels alone.
        song = GetFilename("/srv/ktv/v1.0.mpg")
        Assert.Equal({1, 2}, {CInt(song.MusicChannel), CInt(song.VocalChannel)})
    End Sub

    <Fact>
    Public Sub QueuePagesAndDeleteBounds()
        Idle()
        ' Twenty-three entries at ten rows a page make three pages, and the view opens on the last
        ' one, 3/3.
        For i As Integer = 1 To 23
            Request("1001")
        Next
        Ui(Sub() MainForm.MenuKey("Menu_9"))
        ClickRow(1)
        Assert.Equal("3/3", Ui(Function() Field(Of Label)("labPage").Text))
        Key(Keys.PageUp)
        Assert.Equal("2/3", Ui(Function() Field(Of Label)("labPage").Text))
        ' Entries up to QuePoint have played: delete mode leaves them, and Insert goes after it.
        QuePoint = 12
        QueCount = 13

        Key(Keys.Delete)
        ClickRow(2)
        Assert.Equal(13, Ui(Function() QueCount))
        Key(Keys.Delete)
        ClickRow(3)
        Assert.Equal(12, Ui(Function() QueCount))
        ' Insert mode places the new song right after QuePoint, at position 13.
        Key(Keys.Insert)
        Request("1003")
        Key(Keys.Insert)
        Assert.Equal("1003", Ui(Function() Que(13).SongID))
        Idle()
    End Sub

    <Fact>
    Public Sub PlayerFadesStepToTheirTargets()
        ' FadeTo takes percent, so 45 steps Opacity towards 0.45.
        Ui(Sub() FadeEffect = True)
        Dim video As Func(Of Double) = Function() JetKTV2010.My.MyProject.Forms.frmExt.Opacity
        Ui(Sub() JetKTV2010.My.MyProject.Forms.frmExt.FadeTo(45, 20))
        WaitFor(Function() video() = 0.45)
        ' Checking again after a pause shows that the fade stops at its target.
        Threading.Thread.Sleep(200)
        Assert.Equal(0.45, Ui(video))
        ' A fade that runs is taken over by the next call.
        Ui(Sub()
               ' The fade towards 100 has only just begun when the second call starts, and opacity
               ' must end at that second call's target of 0.
               JetKTV2010.My.MyProject.Forms.frmExt.FadeTo(100, 1)
               JetKTV2010.My.MyProject.Forms.frmExt.FadeTo(0, 20)
           End Sub)
        WaitFor(Function() video() = 0)
    End Sub

    <Fact>
    Public Sub OnScreenMessageShowsAndClears()
        Dim opacity As Func(Of Double) = Function() OSD_Keyin.Opacity
        Ui(Sub()
               ' With FadeEffect off, ShowMsg sets the text, the colour from the HTML code and
               ' opacity_OSDMsg / 100 at once, and ClearMsg drops Opacity straight to 0.
               FadeEffect = False
               OSD_Keyin.ShowMsg("123", 20, "#80c0ff")
               Assert.Equal({"123", ColorTranslator.FromHtml("#80c0ff").ToArgb().ToString}, {OSD_Keyin.labMsg.Text, OSD_Keyin.labMsg.ForeColor.ToArgb().ToString})
               Assert.Equal(opacity_OSDMsg / 100, OSD_Keyin.Opacity)
               OSD_Keyin.ClearMsg(20)
               Assert.Equal(0, OSD_Keyin.Opacity)
               FadeEffect = True
               ' With FadeEffect on, the same opacity is reached over time, so the test polls with
               ' WaitFor.
               OSD_Keyin.ShowMsg("456", 7, "#ffffff")
           End Sub)
        WaitFor(Function() opacity() = opacity_OSDMsg / 100)
        ' ClearMsgNow ends a fade-in that runs.
        Ui(Sub()
               ' ClearMsg starts a fade-out and ShowMsg a fade-in; ClearMsgNow must end that
               ' fade-in, and the pause and second check show Opacity stays at 0.
               OSD_Keyin.ClearMsg(7)
               OSD_Keyin.ShowMsg("789", 1, "#ffffff")
               OSD_Keyin.ClearMsgNow(20)
           End Sub)
        WaitFor(Function() opacity() = 0)
        Threading.Thread.Sleep(200)
        Assert.Equal(0, Ui(opacity))
    End Sub

    <Fact>
    Public Sub LogoFadesInDimsAndClears()
        Dim logo As Func(Of Double) = Function() JetKTV2010.My.MyProject.Forms.frmLogo.Opacity
        Ui(Sub()
               FadeEffect = True
               ' opacity_LogoShow and opacity_LogoDimm are percentages, so each is divided by 100
               ' before it is compared with Opacity.
               JetKTV2010.My.MyProject.Forms.frmLogo.FadeTo(opacity_LogoShow, 15)
           End Sub)
        WaitFor(Function() logo() = opacity_LogoShow / 100)
        Ui(Sub() JetKTV2010.My.MyProject.Forms.frmLogo.FadeTo(opacity_LogoDimm, 15))
        WaitFor(Function() logo() = opacity_LogoDimm / 100)
        Ui(Sub()
               ' ClearNow takes over a fade-in that is already running and brings the logo down to
               ' 0.
               JetKTV2010.My.MyProject.Forms.frmLogo.FadeTo(100, 1)
               JetKTV2010.My.MyProject.Forms.frmLogo.ClearNow(20)
           End Sub)
        WaitFor(Function() logo() = 0)
    End Sub

    <Fact>
    Public Sub FullCropsANarrowVideoOnAWideWindow()
        Ui(Sub()
               Dim video As frmExt = JetKTV2010.My.MyProject.Forms.frmExt
               Dim place As Rectangle = video.Bounds
               video.player.URL = IO.Path.Combine(SongDir, "s6001.mpg")
               video.Size = New Size(1200, 600)
               Assert.Equal(New Size(1200, 600), video.Size)
               MainForm.PlayerFullSetting(True)
               ' 352x240 fills 2:1: 880 wide at 600 high, so 1200 + 320 = 1520 by 760, centred and raised 600 / 38.
               Assert.Equal(New Rectangle(-160, -96, 1520, 760), video.player.Bounds)
               ' At 840x600 the window is narrower than the 880 the clip needs at 600 high, and
               ' the player then just fills the window; switching full mode off and on makes it
               ' lay out again.
               video.Size = New Size(840, 600)
               MainForm.PlayerFullSetting(False)
               MainForm.PlayerFullSetting(True)
               Assert.Equal(New Rectangle(0, 0, 840, 600), video.player.Bounds)
               ' The window, full mode and URL go back as they were, so later tests start from the
               ' same player state.
               video.Bounds = place
               MainForm.PlayerFullSetting(False)
               video.player.URL = ""
           End Sub)
    End Sub

    <Fact>
    Public Sub SettingsFiles()
        ' The key is lower-cased and padded with spaces, so reading "SPACE" shows that KeyValue
        ' trims the value, upper-cases it and matches the key name regardless of case.
        Dim keyDef As String = IO.Path.Combine(AppDir, "KeyDef.ini")
        File.WriteAllText(keyDef, "[keyboard]" & vbLf & "  k_enter =  Space  " & vbLf)
        Try
            Ui(Sub()
                   Assert.Equal("SPACE", KeyValue("K_Enter", "Return"))
                   ' A key absent from KeyDef.ini falls back to the default passed in, upper-cased
                   ' as well.
                   Assert.Equal(UCase(Keys.PageUp.ToString), KeyValue("K_PgUp", "PageUp"))
                   Assert.Equal("CHT", SysValue("option", "LANGUAGE", "x"))
                   Assert.Equal("26", SkinValue("markee", "size"))
                   ' Section names match regardless of case, and a missing key returns the given
                   ' default "x".
                   Assert.Equal("x", SkinValue("Markee", "Missing", "x"))
                   StoreValue("Test", "Value", "1")
                   ' This write differs only in case from the one before it, so it overwrites the
                   ' same entry, and SysValue reads "2".
                   StoreValue("test", "value", "2")
                   Assert.Equal({"2", "JetKtv2010"}, {SysValue("Test", "Value"), SysValue("Option", "Skin")})
                   ' LoadSetting read the prepared JetKTV.ini at the start.
                   Assert.Equal({SongDir, "ㄐㄑㄒ", "熱門歌曲", ".dat"}, {Path(1).FullPath, JuyinCode(4), AutoPlay(1).Title, Ext(2)})
                   Assert.Equal(1S, PathCount)
               End Sub)
        Finally
            ' The file is removed even when an assertion fails, so other tests read the default
            ' keys.
            File.Delete(keyDef)
        End Try
    End Sub
End Class
