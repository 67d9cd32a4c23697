''' <summary>
''' Startup, screen-layout and data-loading routines for the player, all sharing module-level
''' globals. init runs the startup chain in order: LoadSetting fills the globals from settings, then
''' initCMediaAudio, initSkin, initData (which opens the database and upgrades its schema) and
''' initMenu, and finally frmMain is shown. InitForms picks a screen and calls Player_Init, which
''' hands off to Player_Resize to lay out the logo and the three OSD forms around the player frame;
''' Player_Move later shifts them while keeping their offsets. The query routines all reuse the
''' shared cmd and conn objects, and each closes its reader before returning so the next query can
''' run. ExitProc reverses startup: it closes the connection, restores the audio modes and NumLock
''' state, closes the forms and ends the process.
''' </summary>
Module Main
    'Function 取出檔案全路徑 / 回傳設定值：JetSong
    Public Function GetFilename(ByVal FullName As String) As jetSong
        'Function 功能：取出檔案全路徑 / 回傳設定值：JetSong

        Dim i As Integer
        ' GetFilename splits FullName into path, bare name and extension, then fills a jetSong
        ' with fixed defaults for a song played straight from a file. c ends as the position just
        ' after the last separator, which is where the bare name starts.
        Dim c As Integer
        ' L is the position of the extension dot, or LenName + 1 when there is none. Because the
        ' scan stops at the separator, a dot in a folder name such as "C:\a.b\song" is never seen,
        ' and Ext stays empty.
        Dim L As Integer
        Dim LenName As Integer
        Dim So As jetSong
        Dim f As String = ""

        ' FullName needs a backslash or a slash. With none, c stays 0 and Mid below throws on the
        ' invalid start and length.
        c = 0 : L = 0
        LenName = Len(FullName)
        L = LenName + 1

        i = LenName
        Do While i >= 1
            ' Scanning backwards, only the first dot found sets L, so L ends at the last dot of the
            ' name, or past the end when the name has none. The loop stops at the last backslash.
            If Mid(FullName, i, 1) = "." And L > LenName Then
                L = i
            ElseIf Mid(FullName, i, 1) = "\" Or Mid(FullName, i, 1) = "/" Then
                c = i + 1
                Exit Do
            End If
            i = i - 1
        Loop

        So.FullName = FullName
        ' Example: for "C:\Songs\Love.MPG", LenName is 17, c is 10 and L is 14. Path is the first
        ' c - 1 = 9 characters, "C:\Songs\", so it keeps its trailing separator.
        So.Path = Mid(FullName, 1, c - 1)
        ' Takes the characters from c up to the dot, not including it. In the example that is
        ' Mid(FullName, 10, 4) = "Love".
        f = Mid(FullName, c, L - c)
        So.Filename = f
        ' Ext keeps its leading dot and is lowercased, so the checks below match any case: ".MPG"
        ' becomes ".mpg". With no dot, the length is 0 and Ext is "".
        So.Ext = LCase(Mid(FullName, L, LenName - L + 1))

        So.SongName = f
        So.Volume = 80
        So.StereoChannel = 3

        ' Only these three extensions get separate music and vocal channel values (1 and 2). Every
        ' other extension, including an empty one, gets 3 for both.
        If So.Ext = ".dat" Or So.Ext = ".mpg" Or So.Ext = ".mpeg" Then
            So.MusicChannel = 1
            So.VocalChannel = 2
        Else
            So.MusicChannel = 3
            So.VocalChannel = 3
        End If

        So.SingerSex = 1
        So.SingerID = 0 'Singer_ID
        ' There is no singer record for a plain file, so SingerList and Singer both show the
        ' localized txt_File text, and SongID is the literal "file" rather than a database ID.
        So.SingerList = txt_File 'Singer_Name
        So.Word = 0
        So.SongID = "file" 'Song_ID
        So.Singer = txt_File

        Return So
    End Function

    ''' <summary>
    ''' Player_Move moves the player frame to xLeft, xTop. The logo and OSD_Message keep their
    ''' offset from frmExt, and that offset is read from frmExt's old position. Example: with
    ''' frmLogo.Left at 150, frmExt.Left at 100 and xLeft at 300, the logo moves to 350.
    ''' </summary>
    Public Sub Player_Move(ByVal xLeft As Integer, ByVal xTop As Integer)
        frmLogo.Left = xLeft + (frmLogo.Left - frmExt.Left)
        frmLogo.Top = xTop + (frmLogo.Top - frmExt.Top)


        ' OSD_Status is then placed exactly on OSD_Message, and OSD_Keyin sits directly below it.
        ' Neither is measured against frmExt.
        OSD_Message.Left = xLeft + (OSD_Message.Left - frmExt.Left)
        OSD_Message.Top = xTop + (OSD_Message.Top - frmExt.Top)
        OSD_Status.Location = OSD_Message.Location
        OSD_Keyin.Left = OSD_Message.Left
        OSD_Keyin.Top = OSD_Message.Top + OSD_Message.Height

        ' frmExt must be moved only after every offset above has been taken from it. If it moved
        ' first, each offset would be zero and every form would snap to xLeft, xTop.
        frmExt.Left = xLeft
        frmExt.Top = xTop

        ' Only the position is recorded here. PlayerPosition's width and height keep whatever
        ' Player_Init stored.
        PlayerPosition.Left = xLeft
        PlayerPosition.Top = xTop
    End Sub
    Public Sub Player_Resize(ByVal xLeft As Integer, ByVal xTop As Integer, ByVal xWidth As Integer, ByVal xHeight As Integer)
        ' The aspect ratio chooses the margins: above 1.5 (wide screens), the margin is a twelfth
        ' of the size, otherwise an eighteenth. Example: 1920x1080 gives a ratio of 1.78, so the
        ' margins are 160 and 90; 1024x768 gives 1.33, so they are 56 and 42.
        Dim scale As Double = xWidth / xHeight

        frmExt.Left = xLeft
        frmExt.Width = xWidth
        frmExt.Top = xTop
        frmExt.Height = xHeight

        ' The logo's width and height both follow xWidth alone, so the logo keeps a 3:2 shape. For
        ' a width of 1920, xWidth * 1.2 is 2304, which gives 230 by 153.
        frmLogo.Left = xLeft + (xWidth \ IIf(scale > 1.5, 12, 18))
        frmLogo.Top = xTop + (xHeight \ IIf(scale > 1.5, 12, 18))
        frmLogo.Width = xWidth * 1.2 \ 10
        frmLogo.Height = xWidth * 1.2 \ 15

        OSD_Status.Left = xLeft + (xWidth \ IIf(scale > 1.5, 12, 18))
        ' Subtracting a sixth (or a ninth) takes away two of the side margins used on the left,
        ' which centres the OSD. Example: 1920 - 320 = 1600 wide, starting 160 from the left.
        OSD_Status.Width = xWidth - (xWidth \ IIf(scale > 1.5, 6, 9))
        OSD_Status.Top = xTop + (xHeight \ 16)
        ' Each OSD height scales with the frame width times that form's own msgSize, in
        ' twentieths. A msgSize of 1 at a width of 1920 gives 96.
        OSD_Status.Height = xWidth * OSD_Status.msgSize \ 20

        OSD_Message.Left = OSD_Status.Left
        OSD_Message.Width = OSD_Status.Width
        OSD_Message.Top = OSD_Status.Top
        OSD_Message.Height = xWidth * OSD_Message.msgSize \ 20

        ' OSD_Keyin is stacked just under OSD_Message and shares its left edge and width.
        ' Player_Move keeps the same arrangement.
        OSD_Keyin.Left = OSD_Message.Left
        OSD_Keyin.Top = OSD_Message.Top + OSD_Message.Height
        OSD_Keyin.Height = xWidth * OSD_Keyin.msgSize \ 20
        OSD_Keyin.Width = OSD_Message.Width

    End Sub

    Public Sub Player_Init(ByVal xLeft As Integer, ByVal xTop As Integer, ByVal xWidth As Integer, ByVal xheight As Integer)
        ' Player_Init stores the full player rectangle in PlayerPosition before laying out.
        ' Player_Resize itself never writes PlayerPosition.
        PlayerPosition.Left = xLeft
        PlayerPosition.Top = xTop
        PlayerPosition.Width = xWidth
        PlayerPosition.Height = xheight

        Player_Resize(xLeft, xTop, xWidth, xheight)
    End Sub

    Public Sub InitForms()
        ' InitForms works with screens by zero-based index into Screen.AllScreens, using the
        ' ScreenMenu and ScreenExt values that LoadSetting converts from one-based settings.
        Dim ALLS() As Screen = Screen.AllScreens
        Dim swidth As Integer, sheight As Integer, sleft As Integer, [stop] As Integer

        ' Extended mode needs more than one screen. Otherwise everything goes on the menu screen
        ' and ExtMode is cleared, so ShowForms, CloseForms and the player setup below all act in
        ' single-screen mode.
        If ExtMode And ALLS.Count > 1 Then
            swidth = ALLS(ScreenExt).Bounds.Width
            sheight = ALLS(ScreenExt).Bounds.Height
            sleft = ALLS(ScreenExt).Bounds.Left
            [stop] = ALLS(ScreenExt).Bounds.Top
        Else
            swidth = ALLS(ScreenMenu).Bounds.Width
            sheight = ALLS(ScreenMenu).Bounds.Height
            sleft = ALLS(ScreenMenu).Bounds.Left
            [stop] = ALLS(ScreenMenu).Bounds.Top
            ExtMode = False
        End If
        '-----------------[Initial frmExtBack Position]-------------------
        frmExtBack.Top = [stop]
        ' frmExtBack covers the whole of the chosen screen, which is the extension screen in
        ' extended mode and the menu screen otherwise.
        frmExtBack.Left = sleft
        frmExtBack.Width = swidth
        frmExtBack.Height = sheight

        '-----------------[Initial Screen Size]-----------------
        ScreenSize.Top = ALLS(ScreenMenu).Bounds.Top
        ' ScreenSize always describes the menu screen, whatever mode is in use.
        ScreenSize.Left = ALLS(ScreenMenu).Bounds.Left
        ScreenSize.Width = ALLS(ScreenMenu).Bounds.Width
        ScreenSize.Height = ALLS(ScreenMenu).Bounds.Height

        '-----------------[Initial frmMain Position]-----------------
        frmMain.Left = ScreenSize.Left + ((ScreenSize.Width - frmMain.Width) \ 2)
        ' frmMain is centred on the menu screen. Example: a screen 1920 wide with an 800-wide form
        ' gives Left = screen left + 560. This must come before the player setup, because
        ' single-screen mode places the player relative to frmMain.
        frmMain.Top = ScreenSize.Top + ((ScreenSize.Height - frmMain.Height) \ 2)

        '-----------------[Initial Player]-----------------
        If ExtMode Then
            ' In extended mode, the player frame fills the whole extension screen.
            Player_Init(sleft, [stop], swidth, sheight)
        Else
            ' In single-screen mode, the player sits inside frmMain at the playerLoc offsets and
            ' uses playerLoc's size.
            Player_Init(frmMain.Left + playerLoc.Left, frmMain.Top + playerLoc.Top, playerLoc.Width, playerLoc.Height)

        End If

        OSD_Message.theAlign(ContentAlignment.TopRight)
        OSD_Status.theAlign(ContentAlignment.TopCenter)
        OSD_Keyin.theAlign(ContentAlignment.TopCenter)

    End Sub

    Public Sub startStatus(ByVal Message As String)
        frmStartup.labStatus.Text = Message
        ' DoEvents lets the startup label repaint while the rest of the loading runs synchronously
        ' on the UI thread.
        Application.DoEvents()
    End Sub

    'Procedure 進入系統前的初始設定，存入全域變數
    Public Sub LoadSetting()
        'Procedure 進入系統前的初始設定，存入全域變數

        Dim J As Short
        Dim s() As String

        '取得程式所在路徑
        myPath.FullPath = Application.StartupPath
        Language = SysValue("Option", "Language", "CHT")
        ' The language must be loaded before the first startStatus call, so that txt_LoadSetting
        ' is already in the chosen language when it appears.
        initLanguage()



        '讀取剩餘參數
        startStatus(txt_LoadSetting)
        Randomize()

        'db路徑
        DBPath = SysValue("DBPath", "Path", "{AppPath}")
        ' The "{AppPath}" token stands for the program's startup folder. The token comparison is
        ' case-sensitive.
        If DBPath = "{AppPath}" Then DBPath = myPath.FullPath
        ' The {APPDRIVE} token matches whatever case the setting uses; the path keeps its own case.
        DBPath = Replace(DBPath, "{APPDRIVE}", myPath.Drive, Compare:=CompareMethod.Text)
        'JetKtv基本設定 歌曲檔案搜尋路徑
        Dim PathCount As Short = 0
        ' Up to 50 SongPath entries are read. Empty ones are skipped and the rest are packed from
        ' index 1 with no gaps. Example: if only Path_1 and Path_3 are set, they land in Path(1)
        ' and Path(2), and the count is 2.
        For J = 1 To 50
            Dim xPath As String = SysValue("SongPath", "Path_" & J.ToString, "")
            If xPath.Length > 0 Then
                PathCount += 1
                Path(PathCount).FullPath = Replace(xPath, "{APPDRIVE}", myPath.Drive, Compare:=CompareMethod.Text)
            End If
        Next
        ' The module-qualified name is needed because the local PathCount hides the module-level
        ' variable of the same name.
        mod宣告.PathCount = PathCount

        If UCase(SysValue("SongPath", "UseDrive", "")) = "YES" Then
            Dim xDrive As String = SysValue("SongPath", "Drive", "")
            DrivePath = Replace(xDrive, "{APPDRIVE}", myPath.Drive, Compare:=CompareMethod.Text)
        End If

        '媒體檔案類型
        Dim xFormat As String = SysValue("Option", "Format", "")
        ' The comma-separated extension list is copied into Ext starting at index 1. Entries are
        ' not trimmed, so "mpg, dat" stores " dat". An empty Format setting still yields a single
        ' empty entry, giving ExtCount 1.
        s = Split(xFormat, ",")
        PathCount = 0
        For J = LBound(s) To UBound(s)
            PathCount += 1
            Ext(PathCount) = s(J)
        Next
        ExtCount = PathCount
        '-----------------[Set Font]-----------------
        sysFont = SysValue("Option", "SysFont", sysFont)

        ' Yes/no options are uppercased before comparing, so any casing of "yes" counts as true
        ' and every other value counts as false.
        ExtMode = UCase(SysValue("Option", "ExtendMode", "Yes")) = "YES"
        Skin = SysValue("Option", "Skin", "JetKtv2010")
        DefaultChannel = UCase(SysValue("Option", "DefaultChannel", "VOCAL"))
        AutoZoom = UCase(SysValue("Option", "AutoFullScreen", "")) = "YES"
        PlayerFull = UCase(SysValue("Option", "FillWideScreen", "")) = "YES"
        AutoStart = UCase(SysValue("Option", "AutoStart", "")) = "YES"
        Volume = SysValue("Option", "Volume", "8")

        RepeatMode = 0
        backQueTime = SysValue("Option", "BackQue", "60")

        Env = SysValue("Option", "ENV", "0")
        EQ = SysValue("Option", "EQ", "0")

        For J = 0 To 9
            JuyinCode(J) = SysValue("JUYIN", "Juyin_" & J.ToString, "")
        Next

        ' The defaults are spelled as System.Windows.Forms.Keys member names. Next is the Keys
        ' name for Page Down.
        K_0 = KeyValue("K_0", "D0")
        K_1 = KeyValue("K_1", "D1")
        K_2 = KeyValue("K_2", "D2")
        K_3 = KeyValue("K_3", "D3")
        K_4 = KeyValue("K_4", "D4")
        K_5 = KeyValue("K_5", "D5")
        K_6 = KeyValue("K_6", "D6")
        K_7 = KeyValue("K_7", "D7")
        K_8 = KeyValue("K_8", "D8")
        K_9 = KeyValue("K_9", "D9")
        K_Enter = KeyValue("K_Enter", "Return")
        K_Back = KeyValue("K_Back", "Back")
        K_Menu = KeyValue("K_Menu", "Escape")
        K_PgUp = KeyValue("K_PgUp", "PageUp")
        K_PgDn = KeyValue("K_PgDn", "Next")
        K_Channel = KeyValue("K_Channel", "Home")
        K_Stereo = KeyValue("K_Stereo", "End")
        K_Start = KeyValue("K_Start", "OemPeriod")
        K_FF = KeyValue("K_FF", "Right")
        K_FR = KeyValue("K_FR", "Left")
        K_Replay = KeyValue("K_Replay", "R")
        K_Play = KeyValue("K_Play", "P")
        K_Pause = KeyValue("K_Pause", "A")
        K_Stop = KeyValue("K_Stop", "S")
        K_Cut = KeyValue("K_Cut", "N")
        K_VolumeUp = KeyValue("K_VolumeUp", "Up")
        K_VolumeDown = KeyValue("K_VolumeDown", "Down")
        K_Mute = KeyValue("K_Mute", "M")
        K_Insert = KeyValue("K_Insert", "Insert")
        K_Delete = KeyValue("K_Delete", "Delete")
        K_Juyin = KeyValue("K_Juyin", "F1")
        K_Language = KeyValue("K_Language", "F2")
        K_Singer = KeyValue("K_Singer", "F3")
        K_Order = KeyValue("K_Order", "F4")
        K_New = KeyValue("K_New", "F5")
        K_Effect = KeyValue("K_Effect", "F6")
        K_Env = KeyValue("K_Env", "E")
        K_EQ = KeyValue("K_EQ", "Q")
        K_KeyUp = KeyValue("K_KeyUp", "Oemplus")
        K_KeyDown = KeyValue("K_KeyDown", "OemMinus")
        K_Key = KeyValue("K_Key", "Oem5")
        ' These five keys have no fixed default, so they keep their current values when the
        ' setting is absent.
        K_Rec = KeyValue("K_Rec", K_Rec)
        K_Zoom = KeyValue("K_Zoom", K_Zoom)
        K_Full = KeyValue("K_Full", K_Full)
        K_Rep = KeyValue("K_Rep", K_Rep)
        K_Func = KeyValue("K_Func", K_Func)

        ' The settings number screens from 1. Subtracting 1 turns the defaults 1 and 2 into
        ' indices 0 and 1.
        ScreenMenu = SysValue("Advance", "ScreenMenu", "1") - 1
        ScreenExt = SysValue("Advance", "ScreenExt", "2") - 1
        FadeEffect = UCase(SysValue("Advance", "FadeEffect", "YES")) = "YES"
        Markee_Speed = SysValue("Advance", "SpeedMarkee", Markee_Speed)
        time_OSDCurrent = SysValue("Advance", "TimingMessage", time_OSDCurrent)
        time_OSDLogo = SysValue("Advance", "TimingLogo", time_OSDLogo)
        time_OSDFade = SysValue("Advance", "TimingFade", time_OSDFade)
        time_OSDClear = SysValue("Advance", "TimingClear", time_OSDClear)
        time_OSDNext = SysValue("Advance", "TimingNext", time_OSDNext)
        time_Now = SysValue("Advance", "SwapNow", time_Now)
        time_Next = SysValue("Advance", "SwapNext", time_Next)
        opacity_OSDMsg = SysValue("Advance", "OpacityMessage", opacity_OSDMsg)
        opacity_LogoShow = SysValue("Advance", "OpacityLogoShow", opacity_LogoShow)
        opacity_LogoDimm = SysValue("Advance", "OpacityLogoDimm", opacity_LogoDimm)
        spd_MsgShow = SysValue("Advance", "SpeedOSDShow", spd_MsgShow)
        spd_MsgClear = SysValue("Advance", "SpeedOSDClear", spd_MsgClear)
        spd_MsgSwap = SysValue("Advance", "SpeedOSDSwap", spd_MsgSwap)
        spd_LogoShow = SysValue("Advance", "SpeedLogoShow", spd_LogoShow)
        spd_LogoDimm = SysValue("Advance", "SpeedLogoDimm", spd_LogoDimm)
        spd_LogoClear = SysValue("Advance", "SpeedLogoClear", spd_LogoClear)

        ' With fading turned off, the marquee speed value and the marquee timer interval are both
        ' doubled. Example: an interval of 50 ms becomes 100 ms.
        If FadeEffect = False Then
            Markee_Speed *= 2
            frmMain.timerMarkee.Interval *= 2
        End If

        ' All ten AutoPlay slots are read, whether or not they are used. initMenu later lists only
        ' the slots that have a non-empty Title.
        For J = 1 To 10
            AutoPlay(J).Title = SysValue("AUTOPLAY", "Title_" & J.ToString, "")
            AutoPlay(J).Top = SysValue("AUTOPLAY", "Top_" & J.ToString, "0")
            AutoPlay(J).Month = SysValue("AUTOPLAY", "Month_" & J.ToString, "0")
            AutoPlay(J).Include = SysValue("AUTOPLAY", "Include_" & J.ToString, "")
            AutoPlay(J).Exclude = SysValue("AUTOPLAY", "Exclude_" & J.ToString, "")
            AutoPlay(J).Where = SysValue("AUTOPLAY", "Where_" & J.ToString, "")
            AutoPlay(J).Order = SysValue("AUTOPLAY", "Order_" & J.ToString, "")
        Next
        AutoPlayDefault = SysValue("AUTOPLAY", "Default", "1")
        AutoPlayCountdown = SysValue("AUTOPLAY", "Time", "0")
        AutoPlayVolume = SysValue("AUTOPLAY", "Volume", "80")

        ' The NumLock state is saved before NumLock(True) is called, so that ExitProc can put the
        ' saved state back.
        NumLockStatus = My.Computer.Keyboard.NumLock
        NumLock(True)


    End Sub

    Public Function getdbSinger(Optional ByVal Sex As Byte = 3, Optional ByVal Juyin As String = "") As Integer
        ' The #### placeholder becomes a WHERE clause or nothing. A non-empty Juyin takes
        ' precedence over Sex, and Sex = 3 means no filter. Example: Sex 1 gives "... Where
        ' Singer_Sex=1 Order by ...".
        Dim q As String = "Select * From Tbl_Singer #### Order by Singer_Stroke, Singer_Name"
        Dim i As Integer = 0
        If Juyin <> "" Then
            q = Replace(q, "####", "Where Singer_Juyin like ?")
        Else
            If Sex = 3 Then
                q = Replace(q, "####", "")
            Else
                q = Replace(q, "####", "Where Singer_Sex=" & Sex.ToString)
            End If
        End If
        cmd.CommandText = q
        cmd.Connection = conn
        cmd.Parameters.Clear()
        ' Juyin is wrapped in % so that LIKE matches it anywhere in Singer_Juyin. OLE DB binds the
        ' ? marker by position, not by the "@Juyin" name.
        If Juyin <> "" Then cmd.Parameters.AddWithValue("@Juyin", "%" & Juyin & "%")
        dbSinger = cmd.ExecuteReader
        ' The parameters are cleared as soon as the reader is open, so the shared cmd carries no
        ' stale parameter into the next query.
        cmd.Parameters.Clear()
        While dbSinger.Read
            i += 1
            Singer(i).ID = dbSinger.Item("Singer_ID")
            Singer(i).Name = dbSinger.Item("Singer_Name")
            Singer(i).Sex = dbSinger.Item("Singer_Sex")
            Singer(i).Stroke = dbSinger.Item("Singer_Stroke")
            Singer(i).Juyin = dbSinger.Item("Singer_Juyin")
        End While
        dbSinger.Close()
        ' Rows fill Singer(1) through Singer(i), and Singer(0).ID holds the row count for callers
        ' that read the array later.
        Singer(0).ID = i
        Return i
    End Function

    Public Function getAutoPlaySong(Optional ByVal SQL As String = "") As Integer
        Dim J As Integer = 0

        ' The default query reads the whole qty_SongNew view that initData creates. Any custom SQL
        ' must return the same aliased columns (Word, Title, SingerList, Singer, Sex, SingerID,
        ' Volume, ID).
        If SQL = "" Then SQL = "Select * From qty_SongNew"
        cmd.CommandText = SQL
        cmd.Connection = conn
        rs = cmd.ExecuteReader
        While rs.Read
            J = J + 1
            AutoPlayQue(J).Word = rs.Item("Word")
            AutoPlayQue(J).SongName = rs.Item("Title")
            AutoPlayQue(J).SingerList = rs.Item("SingerList")
            AutoPlayQue(J).Singer = rs.Item("Singer")
            AutoPlayQue(J).SingerSex = rs.Item("Sex")
            AutoPlayQue(J).SingerID = rs.Item("SingerID")
            AutoPlayQue(J).Volume = rs.Item("Volume")
            AutoPlayQue(J).SongID = rs.Item("ID")
        End While
        rs.Close()
        ' Unlike getdbSong, the count is only returned and is not also stored at index 0 of
        ' AutoPlayQue.
        Return J
    End Function

    Public Function getdbSong(Optional ByVal SQL As String = "") As Integer
        Dim J As Integer = 0

        If SQL = "" Then SQL = "Select * From qty_SongNew"
        cmd.CommandText = SQL
        cmd.Connection = conn
        rs = cmd.ExecuteReader
        While rs.Read
            J = J + 1
            Song(J).Word = rs.Item("Word")
            Song(J).SongName = rs.Item("Title")
            Song(J).SingerList = rs.Item("SingerList")
            Song(J).Singer = rs.Item("Singer")
            Song(J).SingerSex = rs.Item("Sex")
            Song(J).SingerID = rs.Item("SingerID")
            Song(J).Volume = rs.Item("Volume")
            Song(J).SongID = rs.Item("ID")
        End While
        rs.Close()
        ' Song(0).SingerID is reused to hold the number of rows loaded into Song(1) through
        ' Song(J).
        Song(0).SingerID = J
        Return J
    End Function

    Public Function GetDBValue(ByVal Name As String) As String
        Dim strSQL As String = "Select * From Tbl_Value Where ID=?"
        GetDBValue = ""
        cmd.CommandText = strSQL
        cmd.Connection = conn
        cmd.Parameters.Clear()
        ' If(Name, "") turns a Nothing name into an empty string, so the parameter always has a
        ' value.
        cmd.Parameters.AddWithValue("@ID", If(Name, ""))
        rs = cmd.ExecuteReader
        cmd.Parameters.Clear()
        ' Any error raised while reading or converting the Value column is skipped. When that
        ' happens, or when no row matches, the result stays "".
        On Error Resume Next
        If rs.Read Then GetDBValue = rs.Item("Value")
        On Error GoTo 0
        rs.Close()
    End Function

    Public Sub initData()
        startStatus(txt_LoadDatabase)
        ' The Jet database file is song.mdb inside the DBPath folder that LoadSetting resolved.
        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBPath & "\song.mdb"
        conn.Open()
        '-----------------修正程式------------------
        cmd.CommandText = "Select * From tbl_Song"
        cmd.Connection = conn
        rs = cmd.ExecuteReader
        Dim columnCount As Integer = rs.FieldCount
        rs.Close()
        ' A tbl_Song with exactly 14 columns gets Song_LastPlay added and the qty_SongNew view
        ' created. After that the table has 15 columns, so later starts skip this block.
        If columnCount = 14 Then
            '更改資料表
            cmd.CommandText = "ALTER TABLE Tbl_Song ADD COLUMN Song_LastPlay DateTime"
            cmd.Connection = conn
            cmd.ExecuteNonQuery()

            ' The view joins each song to its singer through Song_Singer and renames the columns
            ' to the short names used by getdbSong and getAutoPlaySong. Count is bracketed because
            ' it is a reserved word in Jet SQL.
            cmd.CommandText = "CREATE VIEW qty_SongNew AS " &
                              "SELECT Tbl_Song.Song_ID AS ID, " &
                              "Tbl_Song.Song_Word AS Word, " &
                              "Tbl_Song.Song_Title AS Title, " &
                              "Tbl_Song.Song_Type AS TypeID, " &
                              "Tbl_Song.Song_Volume AS Volume, " &
                              "Tbl_Song.Song_Channel AS Channel, " &
                              "Tbl_Singer.Singer_ID AS SingerID, " &
                              "Tbl_Singer.Singer_Name AS Singer, " &
                              "Tbl_Song.Song_SingerList AS SingerList, " &
                              "Tbl_Song.Song_Path AS Path, " &
                              "Tbl_Song.Song_FileName AS FileName, " &
                              "Tbl_Singer.Singer_Sex AS Sex, " &
                              "Tbl_Song.Song_Count AS [Count], " &
                              "Tbl_Song.Song_CreateDate AS CreateDate, " &
                              "Tbl_Song.Song_LastPlay AS LastPlay, " &
                              "Tbl_Song.Song_Stroke AS Stroke, " &
                              "Tbl_Song.Song_Juyin AS Juyin " &
                              "FROM (Tbl_Singer INNER JOIN Tbl_Song ON Tbl_Singer.Singer_ID = Tbl_Song.Song_Singer) "


            cmd.ExecuteNonQuery()
        End If
    End Sub

    'Procedure 顯示整個系統的所有表單
    Public Sub ShowForms()

        ' In single-screen mode, frmExtBack is still shown but at zero opacity, so it stays
        ' invisible. CloseForms closes it only in extended mode.
        If Not ExtMode Then frmExtBack.Opacity = 0
        frmExtBack.Show()
        frmExt.Show()
        frmLogo.Show()

        'Status
        OSD_Message.Show()
        OSD_Status.Show()
        OSD_Keyin.Show()
        ' The OSD forms are raised in this order, which leaves OSD_Keyin on top of the other two.
        OSD_Message.BringToFront()
        OSD_Status.BringToFront()
        OSD_Keyin.BringToFront()
        '繼續顯示主畫面
        frmMain.Focus()
    End Sub

    Public Sub CloseForms()
        frmLogo.Close()
        OSD_Message.Close()
        OSD_Status.Close()
        ' The player is stopped only while the Playing flag is set, before frmExt is closed.
        If Playing = True Then frmExt.player.Ctlcontrols.stop()
        If ExtMode Then frmExtBack.Close()
        frmExt.Close()
        frmMain.Close()
        frmStartup.Close()
    End Sub

    Public Sub initCMediaAudio()
        ' The mixer calls only run when CMAudio_CheckInterface reports success, and ExitProc
        ' checks the same CMAudio8 flag.
        CMAudio8 = CMAudio_CheckInterface()

        If CMAudio8 Then
            CMAudio_SetKaraoke(True)
            CMAudio_SetKeyShiftState(True)
            '-----------儲存原始控制訊息以即復原成原設定-----------
            OrgEnv = CMAudio_GetEnvMode()
            OrgEQ = CMAudio_GetEQMode()
            CMAudio_SetEnvMode(Env)
            CMAudio_SetEQMode(EQ)
        End If
    End Sub

    Public Sub init()
        ' The order matters. LoadSetting supplies Env and EQ for initCMediaAudio, DBPath for
        ' initData, and the AutoPlay titles and language texts that initMenu and the forms use.
        Randomize()
        LoadSetting()
        initCMediaAudio()
        initSkin()
        initData()
        initMenu()
        frmMain.Show()

    End Sub
    Public Sub ExitProc()
        ' The connection is closed only if it is open, so calling ExitProc before initData
        ' succeeds does not try to close it twice.
        If conn.State = ConnectionState.Open Then conn.Close()
        If CMAudio8 Then CMAudio_SetKeyShift(0) : CMAudio_SetEnvMode(OrgEnv) : CMAudio_SetEQMode(OrgEQ) : CMAudio_ReleaseInterface()
        CloseForms()
        ' NumLock is restored after the forms close, and End then stops the process at once
        ' without running the code that follows.
        NumLock(NumLockStatus)
        End
    End Sub

    Public Sub initLanguage()
        ' Every LangValue call except the first passes the global's current text as its fallback,
        ' so a key missing from the language file keeps its built-in wording.
        txt_Welcome = LangValue("Welcome", "歡迎使用") & " JetKTV " & LangValue("System", "播放系統")
        txt_LoadSetting = LangValue("LoadSetting", txt_LoadSetting)
        txt_LoadSkin = LangValue("LoadSkin", txt_LoadSkin)
        txt_LoadDatabase = LangValue("LoadDatabase", txt_LoadDatabase)
        txt_PlayNow = LangValue("PlayNow", txt_PlayNow)
        txt_PlayNext = LangValue("PlayNext", txt_PlayNext)
        txt_Empty = LangValue("Empty", txt_Empty)
        txt_PlayPrepare = LangValue("PlayPrepare", txt_PlayPrepare)
        txt_AutoPlay = LangValue("AutoPlay", txt_AutoPlay)
        txt_Volume = LangValue("Volume", txt_Volume)
        txt_Mute = LangValue("Mute", txt_Mute)
        txt_EQ = LangValue("EQ", txt_EQ)
        txt_Env = LangValue("Env", txt_Env)
        txt_KeyUp = LangValue("KeyUp", txt_KeyUp)
        txt_KeyDn = LangValue("KeyDn", txt_KeyDn)
        txt_Key = LangValue("Key", txt_Key)
        txt_KeyNormal = LangValue("KeyNormal", txt_KeyNormal)
        txt_btnPlay = LangValue("btnPlay", txt_btnPlay)
        txt_btnCut = LangValue("btnCut", txt_btnCut)
        txt_btnMusic = LangValue("btnMusic", txt_btnMusic)
        txt_btnFix = LangValue("btnFix", txt_btnFix)
        txt_btnVocal = LangValue("btnVocal", txt_btnVocal)
        txt_btnStereo = LangValue("btnStereo", txt_btnStereo)
        txt_Music = LangValue("Music", txt_Music)
        txt_Fix = LangValue("Fix", txt_Fix)
        txt_Vocal = LangValue("Vocal", txt_Vocal)
        txt_Stereo = LangValue("Stereo", txt_Stereo)
        txt_btnFunc = LangValue("btnFunc", txt_btnFunc)
        txt_File = LangValue("File", txt_File)
        txt_Dot = LangValue("Dot", txt_Dot)
        txt_Stroke = LangValue("Stroke", txt_Stroke)
        txt_Que = LangValue("Que", txt_Que)
        txt_Ins = LangValue("Ins", txt_Ins)
        txt_Delete = LangValue("Delete", txt_Delete)
        txt_Insert = LangValue("Insert", txt_Insert)
        txt_AB = LangValue("AB", txt_AB)
        txt_RepMode = LangValue("RepMode", txt_RepMode)
        txt_RepAll = LangValue("RepAll", txt_RepAll)
        txt_RepNormal = LangValue("RepNormal", txt_RepNormal)
        txt_RepOne = LangValue("RepOne", txt_RepOne)
        txt_RepSuffer = LangValue("RepSuffer", txt_RepSuffer)
        txt_NotFound = LangValue("NotFound", txt_NotFound)
        txt_Song = LangValue("Song", txt_Song)
        txt_Happy = LangValue("Happy", txt_Happy)
    End Sub

    Public Sub initMenu()
        Dim i As Short
        ' Each row of menuID and menuTitle is one menu. Column 0 holds the menu's own ID and
        ' title, and columns 1 onward hold its entries. Some rows read entry IDs from the menu
        ' settings (f1, f2, ...), while others build them from a prefix plus the index.
        menuID(1, 0) = "menumain" : menuTitle(1, 0) = MenuValue("menumain", "name", "")
        For i = 1 To 10
            menuID(1, i) = MenuValue("menumain", "f" & i.ToString, "")
            menuTitle(1, i) = MenuValue("menumain", "n" & i.ToString, "")
        Next

        menuID(2, 0) = "menuLanguage" : menuTitle(2, 0) = MenuValue("menuLanguage", "name", "")
        For i = 1 To 10
            menuID(2, i) = "Lang_" & i.ToString
            menuTitle(2, i) = MenuValue("menuLanguage", "n" & i.ToString, "")
        Next

        menuID(3, 0) = "menuWord" : menuTitle(3, 0) = MenuValue("menuWord", "name", "")
        For i = 1 To 10
            menuID(3, i) = "Word_" & i.ToString
            menuTitle(3, i) = MenuValue("menuWord", "n" & i.ToString, "")
        Next

        menuID(4, 0) = "menuSinger" : menuTitle(4, 0) = MenuValue("menuSinger", "name", "")
        For i = 1 To 5
            menuID(4, i) = MenuValue("menuSinger", "f" & i.ToString, "")
            menuTitle(4, i) = MenuValue("menuSinger", "n" & i.ToString, "")
        Next

        menuID(5, 0) = "menuPhoto" : menuTitle(5, 0) = MenuValue("menuPhoto", "name", "")
        For i = 1 To 3
            menuID(5, i) = MenuValue("menuPhoto", "f" & i.ToString, "")
            menuTitle(5, i) = MenuValue("menuPhoto", "n" & i.ToString, "")
        Next

        menuID(6, 0) = "menuJuyin" : menuTitle(6, 0) = MenuValue("menuJuyin", "name", "")
        menuID(8, 0) = "menuNew" : menuTitle(8, 0) = MenuValue("menuNew", "name", "")
        For i = 1 To 10
            menuID(8, i) = "New_" & i.ToString
            ' Row 8 titles combine the menuNew title with the matching language title from row 2,
            ' so row 2 must be filled before this loop runs.
            menuTitle(8, i) = menuTitle(8, 0) & menuTitle(2, i)
        Next

        menuID(7, 0) = "menuOrder" : menuTitle(7, 0) = MenuValue("menuOrder", "name", "")
        For i = 1 To 4
            ' Row 7 interleaves two entries for each language i: Order_i goes in column 2i - 1 and
            ' OrderNew_i in column 2i. Example: i = 3 fills columns 5 and 6.
            menuID(7, (i - 1) * 2 + 1) = "Order_" & i.ToString
            menuTitle(7, (i - 1) * 2 + 1) = menuTitle(2, i) & menuTitle(7, 0)
            menuID(7, (i - 1) * 2 + 2) = "OrderNew_" & i.ToString
            menuTitle(7, (i - 1) * 2 + 2) = menuTitle(8, 0) & menuTitle(2, i) & menuTitle(7, 0)
        Next

        menuID(9, 0) = "menuToday" : menuTitle(9, 0) = MenuValue("menuToday", "name", "")
        For i = 1 To 2
            menuID(9, i) = MenuValue("menuToday", "f" & i.ToString, "")
            menuTitle(9, i) = MenuValue("menuToday", "n" & i.ToString, "")
        Next
        menuID(10, 0) = "menuQue" : menuTitle(10, 0) = MenuValue("menuQue", "name", "")
        menuID(11, 0) = "menuHistory" : menuTitle(11, 0) = MenuValue("menuHistory", "name", "")

        menuID(12, 0) = "menuEffect" : menuTitle(12, 0) = MenuValue("menuEffect", "name", "")


        menuID(13, 0) = "menuAutoPlay" : menuTitle(13, 0) = MenuValue("menuAutoPlay", "name", "")
        Dim j As Short = 0
        For i = 1 To 10
            ' Row 13 lists only the titled AutoPlay slots, packed from column 1, while each ID
            ' keeps the original slot number. Example: if slots 2 and 5 have titles, columns 1 and
            ' 2 get Auto_2 and Auto_5.
            If AutoPlay(i).Title.Length > 0 Then
                j += 1
                menuID(13, j) = "Auto_" & i.ToString
                menuTitle(13, j) = AutoPlay(i).Title
            End If
        Next
    End Sub
    Public Function theColor(ByVal Color As String) As Drawing.Color
        ' ColorTranslator.FromHtml accepts "#RRGGBB" strings and named colours such as "Red", and
        ' returns the matching Drawing.Color.
        theColor = System.Drawing.ColorTranslator.FromHtml(Color)
    End Function

End Module
