Imports JetKTV2010.Tests.ProgramFixture

<Collection("Program")>
Public Class MenuTests
    Private Shared Function Breadcrumbs() As String
        Return Ui(Function() String.Join(">", Field(Of Label())("labLevel").Skip(1).Take(6).Select(Function(l) l.Text).Where(Function(t) t <> "")))
    End Function

    <Fact>
    Public Sub SongsByLanguageAndWordCount()
        Idle()
        ClickRow(1)
        Assert.Equal(10, Rows().Length)
        ClickRow(1)
        Assert.Equal("一字", Rows()(0))
        ClickRow(2)
        Assert.Equal({"倒帶", "倔強", "晴天"}, Rows())
        Assert.Equal("主選單>語言>國語>二字", Breadcrumbs())
        ' The breadcrumb of level 2 goes back to the languages, Back then to the main menu.
        Ui(Sub() Raise(Field(Of Label())("labLevel")(2), "OnClick", EventArgs.Empty))
        Assert.Equal("國語", Rows()(0))
        Button(12)
        Assert.Equal("語言點歌", Rows()(0))
    End Sub

    <Fact>
    Public Sub DuetsAndPaging()
        Idle()
        Ui(Sub() MainForm.MenuKey("Menu_2"))
        ClickRow(10)
        ClickRow(10)
        Assert.Equal({"不能說的秘密(vs蔡依林)"}, Rows())
        ' Twelve songs of language 4 make two pages: PgDn key, wheel over the menu, PgUp key.
        Button(12) : Button(12)
        ClickRow(4) : ClickRow(10)
        Assert.Equal(10, Rows().Length)
        Key(Keys.PageDown)
        Assert.Equal({"歌曲11", "歌曲12"}, Rows())
        Ui(Sub() Raise(MainForm, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 100, 200, 120)))
        Assert.Equal("歌曲01", Rows()(0))
        Ui(Sub() Raise(MainForm, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 100, 200, -120)))
        Assert.Equal(2, Rows().Length)
        Key(Keys.PageUp)
        Assert.Equal(10, Rows().Length)
    End Sub

    <Fact>
    Public Sub NewSongsAndRankings()
        Idle()
        ClickRow(5)
        ClickRow(3)
        Assert.Equal({"原來你什麼都不要", "聽海"}, Rows())
        Idle()
        ClickRow(4)
        Assert.Equal("粵語排行", Ui(Function() Field(Of Label())("labTitle")(5).Text))
        ClickRow(5)
        Assert.Equal({"聽海", "原來你什麼都不要"}, Rows())
        Button(12)
        ' The new-song ranking's date holds under a day-first culture too.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            ClickRow(6)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal({"原來你什麼都不要"}, Rows())
    End Sub

    <Fact>
    Public Sub SingersAndTheirSongs()
        Idle()
        ClickRow(2)
        Assert.Equal({"女歌星", "男歌星", "團體", "全部歌星", "注音查歌星"}, Rows())
        ClickRow(1)
        Assert.Equal({"張惠妹", "蔡依林"}, Rows())
        ClickRow(2)
        Assert.Equal({"倒帶", "不能說的秘密(vs蔡依林)"}, Rows())
        Assert.Equal("主選單>歌星>女歌星>蔡依林", Breadcrumbs())
        ' The singer of a song row leads to that singer's songs.
        Ui(Sub() Raise(Field(Of Label())("labSinger")(2), "OnClick", EventArgs.Empty))
        Assert.Equal({"晴天", "長歌", "七里香", "不能說的秘密(vs蔡依林)"}, Rows())
        ' The jump makes level 3 current, so Back goes to the singer menu.
        Assert.Equal("主選單>男歌星>周杰倫", Breadcrumbs())
        Assert.Equal(3, Ui(Function() menuNow))
        Button(12)
        Assert.Equal("女歌星", Rows()(0))
        Ui(Sub() MainForm.MenuKey("Singer_2"))
        Assert.Equal({"五月天"}, Rows())
        ' A name matches whole names only: 依林 is not 蔡依林.
        Ui(Sub() MainForm.MenuKey("SSong_9_依林"))
        Assert.Empty(Rows())
    End Sub

    <Fact>
    Public Sub JuyinSearchesSongsAndSingers()
        Idle()
        ClickRow(3)
        Assert.True(Ui(Function() MainForm.panel_Juyin.Visible))
        Key(Keys.D4)
        WaitFor(Function() MainForm.labJuyin.Text = "　ㄐ＿")
        Assert.Equal({"倔強", "家後"}, Rows())
        ' Backspace (Label10) empties the list, close (Label11) hides the keypad.
        Ui(Sub() Raise(MainForm.Label10, "OnClick", EventArgs.Empty))
        Assert.Empty(Rows())
        Ui(Sub() Raise(MainForm.Label11, "OnClick", EventArgs.Empty))
        Assert.False(Ui(Function() MainForm.panel_Juyin.Visible))
        ' From the singer menu, a key pressed twice gives its second symbol and searches singers.
        Idle()
        ClickRow(2) : ClickRow(5)
        Ui(Sub() Raise(MainForm.j_5, "OnClick", EventArgs.Empty))
        WaitFor(Function() MainForm.labJuyin.Text = "　ㄓ＿")
        Assert.Equal({"周杰倫", "張惠妹"}, Rows())
        Ui(Sub() MainForm.DisableJuyin())
    End Sub

    <Fact>
    Public Sub JuyinClearOrCloseDuringASymbolAndBackToTheKeypad()
        Idle()
        ClickRow(3)
        ' C while a symbol still cycles removes it; OK then closes with no search left to run.
        Key(Keys.D4)
        Ui(Sub() Raise(MainForm.Label10, "OnClick", EventArgs.Empty))
        Assert.Equal("　＿", Ui(Function() MainForm.labJuyin.Text))
        Key(Keys.D4)
        Ui(Sub() Raise(MainForm.Label11, "OnClick", EventArgs.Empty))
        Threading.Thread.Sleep(2500)
        WaitFor(Function() MainForm.labJuyin.Text = "")
        Assert.Empty(Rows())
        ' Back from a found singer's songs reopens the keypad at its own level.
        Idle()
        ClickRow(2) : ClickRow(5)
        Ui(Sub() Raise(MainForm.j_5, "OnClick", EventArgs.Empty))
        WaitFor(Function() MainForm.labJuyin.Text = "　ㄓ＿")
        ClickRow(1)
        Button(12)
        Assert.Equal("主選單>歌星>注音", Breadcrumbs())
        Assert.True(Ui(Function() MainForm.panel_Juyin.Visible))
        Button(12)
        Assert.Equal("女歌星", Rows()(0))
    End Sub
End Class
