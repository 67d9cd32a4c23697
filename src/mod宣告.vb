''' <summary>
''' Holds the shared state of a song player that plays songs on vocal and music channels: mode
''' codes, setting defaults, key bindings, on-screen text, and the structures for songs, singers,
''' paths and song queries. Songs, singers and the play queue live in fixed-size arrays, and
''' separate counters track how many slots are in use. The database connection, command and readers
''' are single shared objects. jetSQL turns a set of filter fields into query text against
''' qty_SongNew, and AutoPlay holds up to eleven such filters.
''' </summary>
Friend Module mod宣告
    ''' <summary>
    ''' Two separate code sets reuse the values 1 and 2: the fade and stereo codes here, and the
    ''' MUSIC and VOCAL channel codes below. A Byte taken from one set must not be tested against
    ''' the other.
    ''' </summary>
    Public Const JET_FADEOUT As Byte = 1
    Public Const JET_FADEIN As Byte = 2
    Public Const JET_STEREO As Byte = 3
    Public Const JET_MUSIC As Byte = 1
    Public Const JET_VOCAL As Byte = 2
    ''' <summary>
    ''' The menu kind codes are numbered from 1, so 0 matches none of them.
    ''' </summary>
    Public Const JET_menuSONG As Byte = 1
    Public Const JET_menuSINGER As Byte = 2
    Public Const JET_menuQUE As Byte = 3
    Public Const JET_JuyinTimeOut As Integer = 8
    Public Const JET_ScreenCount As Integer = 25
    Public Const JET_PASSWORD As String = "YOUR_DB_PASSWORD"
    Public DBPath As String
    Public DrivePath As String = ""
    Public myPath As jetPath
#Region "設定參數"
    Public UseTextLogo As Boolean = False
    ''' <summary>
    ''' The table has 21 entries, so indices 0 to 20 give levels from 0 to 100. The steps widen from
    ''' 2 or 3 at the low end to 8 at the top, which makes the low levels finer.
    ''' </summary>
    Public JET_VOLUME() As Short = New Short() {0, 2, 5, 8, 11, 14, 18, 22, 26, 30, 35, 40, 45, 50, 56, 62, 69, 76, 84, 92, 100}
    Public NumLockStatus As Boolean
    Public PathCount As Short
    Public ExtCount As Short
    Public ExtMode As Boolean = True
    Public AutoZoom As Boolean = True
    Public PlayerFull As Boolean = True
    Public AutoStart As Boolean = True
    Public backQueTime As Integer = 60
    Public DefaultChannel As String = "VOCAL"
    Public ScreenMenu As Integer = 0
    Public ScreenExt As Integer = 1
    Public menuNow As Byte
    Public colorNormal As Color
    Public colorPlaying As Color
    Public colorVoid As Color
    Public colorQue As Color
    Public Skin As String
    Public rs As OleDb.OleDbDataReader
    Public dbSinger As OleDb.OleDbDataReader
    Public rs1 As OleDb.OleDbDataReader
    ''' <summary>
    ''' VB bounds are upper indices, so Singer holds 3001 entries (0 to 3000) and Song holds 10001.
    ''' </summary>
    Public Singer(3000) As jetSinger
    Public Song(10000) As jetSong
    Public Que(3000) As jetSong
    ''' <summary>
    ''' QueLimit equals the upper bound of Que (3000). QuePoint and QueCount start at 0 for an empty
    ''' queue.
    ''' </summary>
    Public QueLimit As Short = 3000
    Public QuePoint As Short = 0
    Public QueCount As Short = 0
    ''' <summary>
    ''' Path, Ext and Effect each have 101 slots; PathCount and ExtCount are kept apart from the
    ''' array sizes.
    ''' </summary>
    Public Path(100) As jetPath
    Public Ext(100) As String
    Public Effect(100) As jetEffect
    Public menuLevel(6) As jetOprate
    Public menuLevelTitle(6) As String
    ''' <summary>
    ''' menuID and menuTitle are parallel 21 by 12 grids, so one index pair addresses an ID and its
    ''' title together.
    ''' </summary>
    Public menuID(20, 11) As String
    Public menuTitle(20, 11) As String
    Public JuyinCode(10) As String
    Public Language As String = "CHT"
    ''' <summary>
    ''' The connection and command are created once when the module is first used, and every caller
    ''' shares them.
    ''' </summary>
    Public conn As New OleDb.OleDbConnection
    Public cmd As New OleDb.OleDbCommand
    Public PlayerPosition As jetLocation
    Public ScreenSize As jetLocation
    Public Song_Now As jetSong
    Public Song_Next As jetSong
    Public AutoPlayItem As Integer
    Public PlayerZoom As Boolean = False
#End Region
#Region "播放系統參數"
    Public OrgEQ As Integer
    Public OrgEnv As Integer
    Public Playing As Boolean = False
    Public Loading As Boolean = False
    Public playerReady As Boolean = True
    Public FirstPlaying As Boolean = True
    Public Play_Time As Integer = 0
    Public Play_Length As Integer = 0
    Public RepeatMode As Byte = 0
    Public Volume As Short = 8
    Public AutoPlayDefault As Integer = 1
    Public AutoPlayVolume As Integer = 100
    Public AutoPlayCountdown As Integer = 0
    ''' <summary>
    ''' AutoPlay has 11 filter slots (0 to 10); AutoPlayQue has 10001 song slots.
    ''' </summary>
    Public AutoPlay(10) As jetSQL
    Public AutoPlayQue(10000) As jetSong
    Public Markee_Speed As Byte = 3
    Public CMAudio8 As Boolean = False
    Public Key_Now As Integer = 0
    Public EQ As Integer = 0
    Public Env As Integer = 0
    Public FadeEffect As Boolean = False
#End Region
#Region "OSD及回饋"
    ''' <summary>
    ''' These are three separate instances of one form class, each shared by the whole program.
    ''' </summary>
    Public OSD_Status As New frmMsg
    Public OSD_Message As New frmMsg
    Public OSD_Keyin As New frmMsg
    Public time_OSDCurrent As Short = 3
    Public time_OSDLogo As Short = 5
    Public time_OSDFade As Short = 60
    Public time_OSDClear As Short = 10
    Public time_OSDNext As Short = 40
    Public time_Now As Short = 5
    Public time_Next As Short = 3
    Public opacity_OSDMsg As Short = 80
    Public opacity_LogoShow As Short = 80
    Public opacity_LogoDimm As Short = 40
    Public spd_MsgShow As Short = 10
    Public spd_MsgClear As Short = 2
    Public spd_MsgSwap As Short = 15
    Public spd_LogoShow As Short = 5
    Public spd_LogoDimm As Short = 2
    Public spd_LogoClear As Short = 2
    Public spd_Status As Short = 2000
#End Region
#Region "按鍵設定"
    ''' <summary>
    ''' Each binding is the name of a System.Windows.Forms.Keys member, so the spelling must match
    ''' that enum exactly. For example, the digit row uses D0 to D9 rather than 0 to 9.
    ''' </summary>
    Public K_0 As String = "D0"
    Public K_1 As String = "D1"
    Public K_2 As String = "D2"
    Public K_3 As String = "D3"
    Public K_4 As String = "D4"
    Public K_5 As String = "D5"
    Public K_6 As String = "D6"
    Public K_7 As String = "D7"
    Public K_8 As String = "D8"
    Public K_9 As String = "D9"
    Public K_Enter As String = "Return"
    Public K_Back As String = "Back"
    Public K_Menu As String = "Escape"
    Public K_PgUp As String = "PageUp"
    ''' <summary>
    ''' Next is the Keys name that shares its value with PageDown, and Return likewise shares its
    ''' value with Enter.
    ''' </summary>
    Public K_PgDn As String = "Next"
    Public K_Channel As String = "Home"
    Public K_Stereo As String = "End"
    Public K_Start As String = "OemPeriod"
    Public K_FF As String = "Right"
    Public K_FR As String = "Left"
    Public K_Replay As String = "R"
    Public K_Play As String = "P"
    Public K_Pause As String = "L"
    Public K_Stop As String = "S"
    Public K_Cut As String = "Z"
    Public K_VolumeUp As String = "Up"
    Public K_VolumeDown As String = "Down"
    Public K_Mute As String = "X"
    Public K_Insert As String = "Insert"
    Public K_Delete As String = "Delete"
    Public K_Juyin As String = "F1"
    Public K_Language As String = "F2"
    Public K_Singer As String = "F3"
    Public K_Order As String = "F4"
    Public K_New As String = "F5"
    Public K_Effect As String = "F6"
    Public K_Env As String = "E"
    Public K_EQ As String = "Q"
    Public K_KeyUp As String = "Oemplus"
    Public K_KeyDown As String = "OemMinus"
    Public K_Key As String = "Oem5"
    Public K_Rec As String = "F8"
    Public K_Zoom As String = "F12"
    Public K_Full As String = "F11"
    Public K_Rep As String = "F10"
    Public K_Func As String = "F9"
#End Region
#Region "語系設定"
    ''' <summary>
    ''' Only this entry is a constant; the other text fields are plain variables and can be
    ''' reassigned at run time.
    ''' </summary>
    Public Const txt_Name As String = "JetKTV"
    Public txt_LoadSetting As String = "載入系統資訊..."
    Public txt_LoadSkin As String = "載入Skin資訊..."
    Public txt_LoadDatabase As String = "載入資料庫中..."
    Public txt_btnPlay As String = "播放"
    Public txt_btnCut As String = "切歌"
    Public txt_btnVocal As String = "導唱"
    Public txt_btnMusic As String = "伴唱"
    Public txt_btnStereo As String = "立體"
    Public txt_btnFix As String = "固定"
    Public txt_btnFunc As String = "功能"
    Public txt_Welcome As String = "歡迎使用 JetKTV 點播系統"
    Public txt_PlayNow As String = "目前播放-"
    Public txt_PlayNext As String = "下首-"
    Public txt_Empty As String = "已無待播歌曲，請繼續點歌，謝謝"
    Public txt_PlayPrepare As String = " 請準備"
    Public txt_AutoPlay As String = "系統自動播放中，請繼續點歌"
    Public txt_AutoPlayMSN As String = "自播"
    Public txt_Volume As String = "音量："
    Public txt_Mute As String = "＊＊ 靜音 ＊＊"
    Public txt_Pause As String = "＊＊ 暫停 ＊＊"
    Public txt_EQ As String = "等化器："
    Public txt_Env As String = "環場音效："
    Public txt_Key As String = "調"
    Public txt_KeyUp As String = "升"
    Public txt_KeyDn As String = "降"
    Public txt_KeyNormal As String = "恢復原調"
    Public txt_File As String = "檔案"
    Public txt_Dot As String = "、"
    Public txt_Stroke As String = "劃"
    Public txt_Que As String = "點播："
    Public txt_Ins As String = "插播："
    Public txt_NotFound As String = "找不到"
    Public txt_Song As String = "歌曲"
    Public txt_Happy As String = "帶給您快樂歡唱的每一天"
    Public txt_Delete As String = "刪歌"
    Public txt_Insert As String = "插歌"
    Public txt_AB As String = "A/B循環"
    Public txt_RepMode As String = "播放模式："
    Public txt_RepNormal As String = "正常模式"
    Public txt_RepOne As String = "單曲重覆"
    Public txt_RepAll As String = "全部重覆"
    Public txt_RepSuffer As String = "亂數點播"
    Public txt_Add As String = "加到最愛"
    Public txt_MainFunc As String = "回主功能"
    Public txt_Vocal As String = "切換為導唱聲道"
    Public txt_Music As String = "切換為伴唱聲道"
    Public txt_Stereo As String = "切換為立體聲"
    Public txt_Fix As String = "設定為固定立體聲輸出"
#End Region
#Region "Define Struct "
    Structure jetLocation
        Public Left, Top, Width, Height As Integer
        ''' <summary>
        ''' Assigns into the implicit return value, which starts as an empty Point; Left=10, Top=20
        ''' gives Point(10, 20).
        ''' </summary>
        Public Function Location() As Point
            Location.X = Left
            Location.Y = Top
        End Function
        ''' <summary>
        ''' Inside this function, Size names the return variable, not the Size type, so the two
        ''' lines set the returned Width and Height.
        ''' </summary>
        Public Function Size() As Size
            Size.Width = Width
            Size.Height = Height
        End Function
    End Structure
    Structure jetSong
        Public SongID As String
        Public SongName As String
        Public SingerList As String
        Public Singer As String
        Public SingerID As Integer
        Public MusicChannel As Byte
        Public VocalChannel As Byte
        Public StereoChannel As Byte
        Public SingerSex As Byte
        Public Volume As Byte
        Public Word As Byte
        Public FullName As String
        Public Path As String
        Public Filename As String
        Public Ext As String
        Public Count As Integer
        ''' <summary>
        ''' SongName "Rain" with SingerList "A/B" gives "Rain(A/B)". String + treats a Nothing field
        ''' as empty, so a song with no singers gives "Rain()".
        ''' </summary>
        Public Function OSDTitle() As String
            OSDTitle = SongName + "(" + SingerList + ")"
        End Function
    End Structure
    Structure jetFont
        Public Family As String
        Public Size As Double
        Public Style As FontStyle
        Public Color As String
        Public Function Font() As Font
            ' GraphicsUnit.Pixel makes Size a pixel height rather than a point size, so the same
            ' value draws the same height at any screen DPI.
            Font = New Font(Family, Size, Style, GraphicsUnit.Pixel)
        End Function
        Public Function Forecolor() As System.Drawing.Color
            ' Color holds HTML color notation, such as a #RRGGBB value or a known color name, and
            ' is parsed on each call.
            Forecolor = System.Drawing.ColorTranslator.FromHtml(Color)
        End Function
    End Structure
    Structure jetPath
        Public FullPath As String
        Public Function Drive() As String
            ' InStr is 1-based and finds only the first ":\". For "D:\Songs\a.mp3", Pos is 2. A
            ' path without a drive letter, such as a network path, gives 0.
            Dim Pos As Integer = InStr(FullPath, ":\")
            ' IIf evaluates both branches, so Mid also runs when Pos is 0; a start of 1 and a
            ' length of 0 keep that call valid and give "". For the example above, the result is
            ' "D:".
            Return IIf(Pos > 0, Mid(FullPath, 1, Pos), "")
        End Function
        Public Function Path() As String
            Dim Pos As Integer = InStr(FullPath, ":\")
            ' For "D:\Songs\a.mp3" this gives "\Songs\a.mp3", the text after the colon. With no
            ' drive letter, FullPath comes back unchanged.
            Return IIf(Pos > 0, Mid(FullPath, Pos + 1), FullPath)
        End Function
    End Structure
    Structure jetSQL
        Public Title As String
        Public Top As Integer
        Public Month As Short
        Public Include As String
        Public Exclude As String
        Public Where As String
        Public Order As String
        ''' <summary>
        ''' Each filter that is set adds one clause. The first clause opens with "Where " and later
        ''' ones are joined with " and ", tracked by flag. Len of an unset (Nothing) field is 0, so
        ''' that filter is skipped. Top=50, Include="love" and Order="Hits desc" give "Select TOP 50
        ''' * From qty_SongNew Where (instr(1,Title,'love',0) &gt;0)  Order by Hits desc".
        ''' </summary>
        Public Function SQL() As String
            Dim flag As Boolean = False
            ' With Top at 0 or below, no TOP limit is added and every matching row is returned.
            If Me.Top > 0 Then
                SQL = "Select TOP " + Me.Top.ToString + " * From qty_SongNew "
            Else
                SQL = "Select * From qty_SongNew "
            End If
            ' Month=3 keeps songs whose CreateDate is on or after the date three months before
            ' now. The date is written year first (yyyy-MM-dd), which Jet reads the same under any
            ' culture, inside Jet's # delimiters.
            If Me.Month > 0 Then
                SQL = SQL + "Where (CreateDate >= #" + Format(DateAdd(DateInterval.Month, -Me.Month, Now), "yyyy-MM-dd") + "#) "
                flag = True
            End If
            If Len(Me.Include) > 0 Then
                SQL = SQL & IIf(flag, " and ", "Where ")
                ' Single quotes in the text are doubled so that it stays one SQL string literal.
                ' The final instr argument 0 asks for a binary, case-sensitive match inside Title.
                SQL = SQL + "(instr(1,Title,'" + Replace(Me.Include, "'", "''") + "',0) >0) "
                flag = True
            End If
            If Len(Me.Exclude) > 0 Then
                SQL = SQL & IIf(flag, " and ", "Where ")
                ' Exclude keeps only the rows where the text does not occur in Title, so instr
                ' must return 0.
                SQL = SQL + "(instr(1,Title,'" + Replace(Me.Exclude, "'", "''") + "',0) =0) "
                flag = True
            End If
            If Len(Me.Where) > 0 Then
                ' The free-form condition is wrapped in parentheses so that any OR inside it stays
                ' grouped before it is ANDed with the earlier clauses.
                SQL = SQL & IIf(flag, " and ", "Where ") & "(" & Me.Where & ") "
                flag = True
            End If
            ' Order is added last, after all the Where clauses, as the SQL syntax requires. Its
            ' text is placed as written, so it must already be valid column and direction syntax.
            If Len(Me.Order) > 0 Then
                SQL = SQL + " Order by " + Me.Order
            End If
        End Function
    End Structure
    Structure jetEffect
        Public Title As String
        Public Filename As String
    End Structure
    Structure jetOprate
        Public Menu As String
        Public Page As Short
        Public Value As String
        Public Title As String
    End Structure
    Structure jetSinger
        Public ID As Long
        Public Name As String
        Public Sex As Byte
        Public Juyin As String
        Public Stroke As Byte
    End Structure

#End Region
End Module
