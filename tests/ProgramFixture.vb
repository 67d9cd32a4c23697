Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' Prepares the program's folder (its JetKTV.ini, a song database and song files) and starts the
''' program once for all tests as the program starts itself: frmStartup shown in a message loop of
''' its own, which runs init(). Tests act on the program's thread through Ui.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable
    Public Shared ReadOnly AppDir As String = Application.StartupPath
    Public Shared ReadOnly SongDir As String = IO.Path.Combine(AppDir, "ktv", "songs")
    Public Shared ReadOnly OwnDir As String = IO.Path.Combine(AppDir, "ktv", "own")
    ''' <summary>A song of 6 s at the player's 176,400 bytes a second, longer than the player's fade-in.</summary>
    Public Const SongBytes As Integer = 1058400
    Public Shared Errors As New List(Of Exception)
    ''' <summary>The menu rows and the LCD when the start ended.</summary>
    Public Shared StartRows() As String, StartLcd As String
    Private Shared startup As Form, programThread As Thread

    Public Sub New()
        If startup Is Nothing Then Prepare() : Start()
    End Sub

    ''' <summary>Ends the program's message loop, so that the test process can end.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui(Sub() Application.Exit())
        programThread.Join(10000)
    End Sub

    Public Shared Sub Prepare()
        Dim ini As String = IO.Path.Combine(AppDir, "JetKTV.ini")
        Dim text As String = File.ReadAllText(ini)
        For Each setting As String In {"Path_1=" & SongDir, "ExtendMode=No", "AutoStart=No", "Volume=8", "BackQue=60"}
            text = Regex.Replace(text, "(?m)^" & setting.Split("="c)(0) & "=.*$", setting)
        Next
        File.WriteAllText(ini, text)
        Directory.CreateDirectory(SongDir) : Directory.CreateDirectory(OwnDir)
        For Each name As String In {"s1001.mpg", "s1003.mpg", "s1004.dat", "s2001.mpg", "s3001.mpg", "s4001.mpg", "s4002.mpg"}
            File.WriteAllBytes(IO.Path.Combine(SongDir, name), New Byte(SongBytes - 1) {})
        Next
        File.WriteAllBytes(IO.Path.Combine(SongDir, "s6001.mpg"), New Byte(SongBytes * 5 - 1) {})
        File.WriteAllBytes(IO.Path.Combine(OwnDir, "s1002.mpg"), New Byte(SongBytes - 1) {})
        Dim db As String = IO.Path.Combine(AppDir, "song.mdb")
        File.Delete(db)
        Using conn As New SqliteConnection("Data Source=" & db)
            conn.Open()
            Sql(conn, File.ReadAllText(IO.Path.Combine(AppDir, "song.sql")))
            Sql(conn, "INSERT INTO Tbl_Singer VALUES (1,'周杰倫',1,8,'ㄓㄐㄌ'),(2,'蔡依林',0,14,'ㄘㄧㄌ'),(3,'五月天',2,4,'ㄨㄩㄊ'),(4,'張惠妹',0,11,'ㄓㄏㄇ')")
            Dim recent As Date = Now.AddMonths(-1), old As New Date(2020, 1, 1)
            ' ID, word count, title, language, singer, singer list, path, file, count, created, Juyin
            AddSong(conn, "1001", 2, "晴天", 1, 1, "周杰倫", "", "s1001", 5, recent, "ㄑㄊ")
            AddSong(conn, "1002", 3, "七里香", 1, 1, "周杰倫", OwnDir, "s1002.mpg", 0, old, "ㄑㄌㄒ")
            AddSong(conn, "1003", 2, "倒帶", 1, 2, "蔡依林", "", "s1003", 2, recent, "ㄉㄉ")
            AddSong(conn, "1004", 2, "倔強", 1, 3, "五月天", "<EXT>", "s1004.dat", 1, old, "ㄐㄐ")
            AddSong(conn, "2001", 6, "不能說的秘密", 1, 1, "周杰倫、蔡依林", "", "s2001", 3, recent, "ㄅㄋㄕㄉㄇㄇ")
            AddSong(conn, "3001", 2, "家後", 2, 4, "張惠妹", "", "s3001", 4, recent, "ㄐㄏ")
            AddSong(conn, "4001", 4, "聽海", 3, 4, "張惠妹", "", "s4001", 2, old, "ㄊㄏ")
            AddSong(conn, "4002", 4, "原來你什麼都不要", 3, 4, "張惠妹", "", "s4002", 1, recent, "ㄩㄌㄋ")
            AddSong(conn, "6001", 2, "長歌", 5, 1, "周杰倫", "", "s6001", 0, old, "ㄔㄍ")
            For i As Integer = 1 To 12
                AddSong(conn, (5000 + i).ToString, 4, "歌曲" & i.ToString("00"), 4, 4, "張惠妹", "", "missing" & i, 0, old, "ㄍㄑ")
            Next
        End Using
    End Sub

    Private Shared Sub Sql(ByVal conn As SqliteConnection, ByVal text As String, ParamArray values() As Object)
        Using command As New SqliteCommand(text, conn)
            For Each value As Object In values
                command.Parameters.Add(New SqliteParameter With {.Value = value})
            Next
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A value read from the song database as the program left it.</summary>
    Public Shared Function DbValue(ByVal text As String) As Object
        Using conn As New SqliteConnection("Data Source=" & IO.Path.Combine(AppDir, "song.mdb")), command As New SqliteCommand(text, conn)
            conn.Open()
            Return command.ExecuteScalar()
        End Using
    End Function

    Private Shared Sub AddSong(ByVal conn As SqliteConnection, ByVal id As String, ByVal word As Integer, ByVal title As String, ByVal type As Integer, ByVal singer As Integer, ByVal singerList As String, ByVal songPath As String, ByVal file As String, ByVal count As Integer, ByVal created As Date, ByVal juyin As String)
        Sql(conn, "INSERT INTO Tbl_Song VALUES (?,?,?,?,100,1,?,?,?,?,?,?,0,?)", id, word, title, type, singer, singerList, songPath, file, count, created.ToString("yyyy-MM-dd HH:mm:ss"), juyin)
    End Sub

    ''' <summary>Shows frmStartup in a message loop on a thread of its own and waits for the main window.</summary>
    Public Shared Sub Start()
        programThread = New Thread(Sub()

                                 AddHandler Application.ThreadException, Sub(s, e) Errors.Add(e.Exception)
                                 startup = JetKTV2010.My.MyProject.Forms.frmStartup
                                 Application.Run(startup)
                             End Sub)
        programThread.SetApartmentState(ApartmentState.STA)
        programThread.IsBackground = True
        programThread.Start()
        Do Until startup IsNot Nothing AndAlso startup.IsHandleCreated
            Thread.Sleep(50)
        Loop
        WaitFor(Function() MainForm.Visible AndAlso MainForm.Opacity = 1, 60)
        StartRows = Rows()
        StartLcd = Ui(Function() MainForm.lcdDisplay.Text)
    End Sub

    Public Shared Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return startup.Invoke(f)
    End Function

    Public Shared Sub Ui(ByVal a As Action)
        startup.Invoke(a)
    End Sub

    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 15)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until Ui(condition)
            If Errors.Count > 0 Then Throw New Exception("The program failed", Errors(0))
            If Now > limit Then Throw New TimeoutException("Condition not met in " & seconds & " s")
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>The program's main window; on the program's thread only.</summary>
    Public Shared ReadOnly Property MainForm As frmMain
        Get
            Return JetKTV2010.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>A private field of the main window.</summary>
    Public Shared Function Field(Of T)(ByVal name As String) As T
        Return GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(MainForm)
    End Function

    ''' <summary>Raises an event of a control the way Windows Forms does, through its protected On... method.</summary>
    Public Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ''' <summary>The texts of the menu's ten rows.</summary>
    Public Shared Function Rows() As String()
        WaitFor(Function() Not Field(Of Boolean)("inShowMenu"))
        Return Ui(Function() Field(Of Label())("labTitle").Skip(1).Take(10).Select(Function(l) l.Text).Where(Function(t) t <> "").ToArray())
    End Function

    ''' <summary>Clicks row n of the menu (its title label).</summary>
    Public Shared Sub ClickRow(ByVal n As Integer)
        Ui(Sub() Raise(Field(Of Label())("labTitle")(n), "OnClick", EventArgs.Empty))
    End Sub

    Public Shared Sub Key(ByVal ParamArray codes() As Keys)
        For Each code As Keys In codes
            Ui(Sub() Raise(MainForm, "OnKeyUp", New KeyEventArgs(code)))
        Next
    End Sub

    ''' <summary>Clicks one of the window's buttons (cmdNum): 12 Back, 15 Play/Cut, 16 Channel, 17 Func.</summary>
    Public Shared Sub Button(ByVal n As Integer)
        Ui(Sub() Raise(Field(Of Button())("cmdNum")(n), "OnClick", EventArgs.Empty))
    End Sub

    ''' <summary>Requests songs by number, as a click on a song row does.</summary>
    Public Shared Sub Request(ByVal ParamArray ids() As String)
        For Each id As String In ids
            Ui(Sub() MainForm.MenuKey("S_" & id))
        Next
    End Sub

    ''' <summary>Waits until the song with this number plays.</summary>
    Public Shared Sub WaitPlaying(ByVal id As String)
        WaitFor(Function() Playing AndAlso Song_Now.SongID = id AndAlso Not Loading)
    End Sub

    Public Shared ReadOnly Property Player As AxWMPLib.AxWindowsMediaPlayer
        Get
            Return JetKTV2010.My.MyProject.Forms.frmExt.player
        End Get
    End Property

    Public Shared Function Status() As String
        Return Ui(Function() OSD_Status.labMsg.Text)
    End Function

    Public Shared Function Queued() As String()
        Return Ui(Function() Que.Skip(1).Take(QueCount).Select(Function(song) song.SongID).ToArray())
    End Function

    ''' <summary>Stops playback and empties the queue, so a test starts from an idle program.</summary>
    Public Shared Sub Idle()
        Ui(Sub()
               If Playing Then MainForm.playFunc("STOP")
           End Sub)
        WaitFor(Function() Not Playing AndAlso Not Loading)
        Ui(Sub()
               QueCount = 0 : QuePoint = 0 : RepeatMode = 0
               MainForm.StartPlay()
               MainForm.BuildMenu("Menu_1")
           End Sub)
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
