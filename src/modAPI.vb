' Wraps the Windows INI-file API, the skin and language lookups built on it, keyboard and font
' helpers, and a set of karaoke effect calls into CmAudio8.dll. Settings are read per call from
' three INI files under myPath.FullPath (key definitions, the current Skin's Skin.ini, and the
' system INI), and text comes from the current Language's XML file. The audio wrappers share the
' module-level pInterface handle. CMAudio_CheckInterface must succeed before the other CMAudio_
' calls do anything useful, and CMAudio_ReleaseInterface ends that session. Every audio wrapper
' swallows errors, so a missing DLL or handle shows up only as default values.
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Module modAPI
    ''' <summary>
    ''' pInterface is the handle shared by every CMAudio_ wrapper and is 0 when no interface is
    ''' held. EnvName and EQName give one display name per reverb mode (0–27) and equaliser mode
    ''' (0–11); they are filled only by a successful CMAudio_CheckInterface.
    ''' </summary>
    Public EnvName(27) As String, EQName(11) As String, pInterface As Integer
    ''' <summary>
    ''' Each CMSUP_ entry point returns an Integer status, which the wrappers below ignore. Get
    ''' calls return their value through a ByRef argument, and Set calls take it ByVal.
    ''' </summary>
    Public Declare Function CMSUP_GetEnvMode Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByRef nLevel As Integer) As Integer
    Public Declare Function CMSUP_SetEnvMode Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByVal nLevel As Integer) As Integer
    Public Declare Function CMSUP_GetInterface Lib "CmAudio8.dll" (ByRef pInterface As Integer) As Integer
    Public Declare Function CMSUP_ReleaseInterface Lib "CmAudio8.dll" (ByRef pInterface As Integer) As Integer
    Public Declare Function CMSUP_GetEQMode Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByRef nMode As Integer) As Integer
    Public Declare Function CMSUP_SetEQMode Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByVal nMode As Integer) As Integer
    Public Declare Function CMSUP_GetKaraokeState Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByRef bEnable As Integer) As Integer
    Public Declare Function CMSUP_SetKaraokeState Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByVal bEnable As Integer) As Integer
    Public Declare Function CMSUP_GetKaraokeMicEffectState Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByRef bEnable As Integer) As Integer
    Public Declare Function CMSUP_SetKaraokeMicEffectState Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByVal bEnable As Integer) As Integer
    Public Declare Function CMSUP_GetMicEchoLevel Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByRef nLevel As Integer) As Integer
    Public Declare Function CMSUP_SetMicEchoLevel Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByVal nLevel As Integer) As Integer
    Public Declare Function CMSUP_GetKeyShiftState Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByRef bEnable As Integer) As Integer
    Public Declare Function CMSUP_SetKeyShiftState Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByVal bEnable As Integer) As Integer
    Public Declare Function CMSUP_GetKeyShiftLevel Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByRef nLevel As Integer) As Integer
    Public Declare Function CMSUP_SetKeyShiftLevel Lib "CmAudio8.dll" (ByVal pInterface As Integer, ByVal nLevel As Integer) As Integer
    ''' <summary>
    ''' These are the ANSI ("A") forms of the API, so INI keys and values pass through the system
    ''' code page. SaveINI is this module's name for WritePrivateProfileStringA.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As UInt32, ByVal lpFileName As String) As UInt32
    Public Declare Function SaveINI Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As StringBuilder, ByVal lpFileName As String) As UInt32
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    Private Declare Function MapVirtualKey Lib "user32" Alias "MapVirtualKeyA" (ByVal wCode As Integer, ByVal wMapType As Integer) As Integer
    Public Declare Function AddFontResource Lib "gdi32" Alias "AddFontResourceA" (ByVal lpFileName As String) As Integer
    Public Declare Function RemoveFontResource Lib "gdi32" Alias "RemoveFontResourceA" (ByVal lpFileName As String) As Integer
    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Const GWL_WNDPROC = (-4)
    Private Const HWND_Broadcast As Long = &HFFFFL
    Private Const WM_FontChange As Long = &H1DL
    Public Const WM_COPYDATA As Integer = &H4A
    Public Const WM_MOUSEWHEEL As Integer = &H20A
    Public Const WM_KEYDOWN As Integer = &H100
    Public Const WM_KEYUP As Integer = &H101
    Public Function GetINI(AppName As String, KeyName As String, Filename As String) As String
        Dim strResult As StringBuilder = New StringBuilder(512)
        ' The buffer holds 512 characters, so longer values come back cut short. A missing key or
        ' file gives the empty default.
        GetPrivateProfileString(AppName, KeyName, "", strResult, 512, Filename)
        GetINI = strResult.ToString
    End Function
    ''' <summary>
    ''' The value is trimmed, falls back to DefaultValue, is normalised through the Keys enum when
    ''' it parses, and is then upper-cased. A value that is not a Keys name, such as a typo, is kept
    ''' as written but upper-cased.
    ''' </summary>
    Public Function KeyValue(KeyName As String, Optional DefaultValue As String = "") As String
        Dim strKeyFile As String = myPath.FullPath & "\KeyDef.ini"
        KeyValue = Trim(GetINI("KeyBoard", KeyName, strKeyFile))
        If KeyValue = "" Then KeyValue = DefaultValue
        ' Keys has several names for one key (Return and Enter, PageUp and Prior); the runtime's
        ' own name is the one that KeyUp's KeyCode.ToString gives.
        Dim theKey As Keys
        If [Enum].TryParse(KeyValue, True, theKey) Then KeyValue = theKey.ToString
        KeyValue = UCase(KeyValue)
    End Function
    Public Function SkinValue(AppName As String, KeyName As String, Optional DefaultValue As String = "") As String
        ' Skin.ini is looked up in the folder named by the global Skin, so changing Skin switches
        ' every later lookup to another file.
        Dim strSkinFile As String = myPath.FullPath & "\Skin\" & Skin & "\Skin.ini"
        SkinValue = Trim(GetINI(AppName, KeyName, strSkinFile))
        If SkinValue = "" Then SkinValue = DefaultValue
        Return SkinValue
    End Function
    Public Function SysValue(AppName As String, KeyName As String, Optional DefaultValue As String = "") As String
        Dim strFile As String = myPath.FullPath & "\JetKTV.ini"
        ' An empty value and a missing key are treated alike: both return DefaultValue.
        SysValue = Trim(GetINI(AppName, KeyName, strFile))
        If SysValue = "" Then SysValue = DefaultValue
        Return SysValue
    End Function

    Public Function StoreINI(AppName As String, KeyName As String, KeyValue As String, Filename As String) As UInt32
        ' Append grows the builder past its 1024 capacity when needed, so long values are still
        ' written whole.
        Dim strTemp As StringBuilder = New StringBuilder(1024)
        strTemp.Append(KeyValue)
        Return SaveINI(AppName, KeyName, strTemp, Filename)
    End Function
    Public Sub StoreValue(AppName As String, KeyName As String, KeyValue As String)
        ' StoreValue writes to the same file that SysValue reads, so the two form a read/write
        ' pair over the system INI.
        StoreINI(AppName, KeyName, KeyValue, myPath.FullPath & "\JetKTV.ini")
    End Sub
    Public Function LangValue(KeyName As String, Optional DefaultValue As String = "") As String
        Dim strValue As String = "", myXmlDoc As New XmlDocument, itemNode As XmlNodeList
        ' The XML file is loaded again on every call, and this Load runs before On Error Resume
        ' Next. A missing or malformed language file therefore raises to the caller, while a
        ' missing element does not.
        myXmlDoc.Load(myPath.FullPath & "/lang/" & Language & ".xml")
        On Error Resume Next
        itemNode = myXmlDoc.SelectNodes("./jetktv/language")
        ' When the language element or the KeyName child is absent, SelectSingleNode yields
        ' Nothing and reading InnerText fails. The error is skipped, strValue stays empty, and
        ' DefaultValue is returned. An element with empty text also falls back to the default.
        strValue = itemNode.Item(0).SelectSingleNode("./" & KeyName).InnerText
        On Error GoTo 0
        If strValue = "" Then strValue = DefaultValue
        LangValue = strValue
    End Function
    Public Function MenuValue(PathName As String, KeyName As String, Optional DefaultValue As String = "") As String
        Dim strValue As String = "", myXmlDoc As New XmlDocument, itemNode As XmlNodeList
        myXmlDoc.Load(myPath.FullPath & "/lang/" & Language & ".xml")
        On Error Resume Next
        ' PathName is pasted into the XPath, so it may span several levels, such as "a/b". Only
        ' the first match is read.
        itemNode = myXmlDoc.SelectNodes("./jetktv/menu/" & PathName)
        strValue = itemNode.Item(0).SelectSingleNode("./" & KeyName).InnerText
        On Error GoTo 0
        If strValue = "" Then strValue = DefaultValue
        MenuValue = strValue
    End Function

    ''' <summary>
    ''' Presses and releases the Num Lock key only when the current Num Lock state differs from
    ''' Mode. Calling it again with the same Mode does nothing.
    ''' </summary>
    Public Sub NumLock(ByVal Mode As Boolean)
        ' Map type 0 turns the virtual-key code into the hardware scan code, so the synthesised
        ' key events carry the same scan code a real keypress would.
        Dim byScan As Integer = MapVirtualKey(Keys.NumLock, 0)
        If My.Computer.Keyboard.NumLock <> Mode Then
            keybd_event(Keys.NumLock, byScan, 0, 0)
            ' Flag &H2 marks a key release. The press and release pair toggles Num Lock exactly
            ' once.
            keybd_event(Keys.NumLock, byScan, &H2, 0)
        End If
    End Sub
    Public Sub InstallFont(Filename As String)
        ' The target is the Windows Fonts folder, found through the WinDir environment variable,
        ' with the source file's name.
        Dim strFontFile As String = System.Environment.GetEnvironmentVariable("WinDir") & "\Fonts\" & System.IO.Path.GetFileName(Filename)
        ' If a file with that name already exists, nothing is copied or registered. A failing
        ' copy, such as one without write access, raises to the caller.
        If Not System.IO.File.Exists(strFontFile) Then
            System.IO.File.Copy(Filename, strFontFile)
            ' WM_FONTCHANGE is broadcast only when AddFontResource reports success, so that open
            ' windows refresh their font lists.
            If AddFontResource(strFontFile) Then SendMessage(HWND_Broadcast, WM_FontChange, 0&, 0&)
        End If
    End Sub
    Public Function CMAudio_CheckInterface() As Boolean
        ' Resetting the handle first means any failure below, including a missing DLL whose error
        ' is skipped, leaves it at 0 and the function returns False.
        pInterface = 0
        On Error Resume Next
        CMSUP_GetInterface(pInterface)
        On Error GoTo 0
        If pInterface = 0 Then
            CMAudio_CheckInterface = False
            Exit Function
        End If
        ' The name tables are filled only once a handle exists. Their sizes match the clamp ranges
        ' used by CMAudio_SetEQMode (0–11) and CMAudio_SetEnvMode (0–27).
        EQName(0) = "關閉"
        EQName(1) = "低音"
        EQName(2) = "舞曲"
        EQName(3) = "高音"
        EQName(4) = "現場"
        EQName(5) = "搖滾"
        EQName(6) = "舒情搖滾"
        EQName(7) = "爵士"
        EQName(8) = "重金屬"
        EQName(9) = "饒舌"
        EQName(10) = "古典"
        EQName(11) = "聲樂"
        '0 = "Off"
        '1 = "Generic"
        '2 = "PaddedCell"
        '3 = "Room"
        '4 = "Bathroom"
        '5 = "Livingroom"
        '6 = "Stoneroom"
        '7 = "Auditorium"
        '8 = "ConcertHall"
        '9 = "Cave"
        '10 = "Arena"
        '11 = "Hangar"
        '12 = "CarpetedHallway"
        '13 = "Hallway"
        '14 = "StoneCorridor"
        '15 = "Alley"
        '16 = "Forest"
        '17 = "City"
        '18 = "Mountains"
        '19 = "Quarry"
        '20 = "Plain"
        '21 = "ParkingLot"
        '22 = "SewerPipe"
        '23 = "Underwater"
        '24 = "Drugged"
        '25 = "Dizzy"
        '26 = "Psychotic"
        '27 = "MusicBar"
        EnvName(0) = "關閉"
        EnvName(1) = "一般環境"
        EnvName(2) = "吸音室"
        EnvName(3) = "房間"
        EnvName(4) = "浴室"
        EnvName(5) = "起居室"
        EnvName(6) = "石屋"
        EnvName(7) = "大禮堂"
        EnvName(8) = "音樂廳"
        EnvName(9) = "洞穴"
        EnvName(10) = "體育館"
        EnvName(11) = "車庫"
        EnvName(12) = "舖地毯的房間"
        EnvName(13) = "大廳"
        EnvName(14) = "大理石走廊"
        EnvName(15) = "小巷"
        EnvName(16) = "森林"
        EnvName(17) = "城市"
        EnvName(18) = "高山"
        EnvName(19) = "採石場"
        EnvName(20) = "平原"
        EnvName(21) = "停車場"
        EnvName(22) = "下水道"
        EnvName(23) = "水底"
        EnvName(24) = "迷幻的"
        EnvName(25) = "暈眩的"
        EnvName(26) = "瘋狂的"
        EnvName(27) = "音樂酒吧"
        CMAudio_CheckInterface = True
    End Function
    Public Function CMAudio_ReleaseInterface() As Boolean
        On Error Resume Next
        CMSUP_ReleaseInterface(pInterface)
        On Error GoTo 0
        ' The handle is cleared even if the release call failed, so later wrappers pass 0.
        pInterface = 0
    End Function
    Public Function CMAudio_GetKaraoke() As Boolean
        ' Starting at 0 means a failed call reads as disabled. Any nonzero value the DLL returns
        ' counts as True.
        Dim bEnable As Integer = 0
        On Error Resume Next
        CMSUP_GetKaraokeState(pInterface, bEnable)
        On Error GoTo 0
        If bEnable = 0 Then
            CMAudio_GetKaraoke = False
            Exit Function
        End If
        CMAudio_GetKaraoke = True
    End Function
    Public Function CMAudio_SetKaraoke(Enable As Boolean) As Boolean
        Dim bEnable As Integer = 0
        ' The Boolean is passed to the DLL as 1 or 0. Errors are skipped, so the caller cannot
        ' tell whether the state changed.
        If Enable Then bEnable = 1
        On Error Resume Next
        CMSUP_SetKaraokeState(pInterface, bEnable)
        On Error GoTo 0
    End Function
    Public Function CMAudio_SetKeyShiftState(Enable As Boolean) As Boolean
        Dim bEnable As Integer = 0
        If Enable Then bEnable = 1
        On Error Resume Next
        CMSUP_SetKeyShiftState(pInterface, bEnable)
        On Error GoTo 0
    End Function
    Public Function CMAudio_GetKeyShiftState() As Boolean
        Dim bEnable As Integer = 0
        On Error Resume Next
        CMSUP_GetKeyShiftState(pInterface, bEnable)
        On Error GoTo 0
        If bEnable = 0 Then
            CMAudio_GetKeyShiftState = False
            Exit Function
        End If
        CMAudio_GetKeyShiftState = True
    End Function
    Public Function CMAudio_SetKeyShift(nKey As Integer) As Boolean
        Dim nLevel As Integer = nKey
        ' The level is clamped to −4..4 before the call; for example, 7 becomes 4 and −9 becomes
        ' −4.
        If nLevel > 4 Then nLevel = 4
        If nLevel < -4 Then nLevel = -4
        On Error Resume Next
        CMSUP_SetKeyShiftLevel(pInterface, nLevel)
        On Error GoTo 0
    End Function
    Public Function CMAudio_GetKeyShift() As Integer
        ' A failed call returns 0, which looks the same as no key shift.
        Dim nLevel As Integer = 0
        On Error Resume Next
        CMSUP_GetKeyShiftLevel(pInterface, nLevel)
        On Error GoTo 0
        '-4 ~ 4
        CMAudio_GetKeyShift = nLevel
    End Function
    Public Function CMAudio_SetEQMode(nMode As Integer) As Boolean
        Dim nLevel As Integer = nMode
        ' Values outside 0..11 are clamped; for example, 15 selects mode 11 and −2 selects mode 0.
        If nLevel > 11 Then nLevel = 11
        If nLevel < 0 Then nLevel = 0
        On Error Resume Next
        CMSUP_SetEQMode(pInterface, nLevel)
        On Error GoTo 0
    End Function
    Public Function CMAudio_GetEQMode() As Integer
        Dim nLevel As Integer = 0
        On Error Resume Next
        CMSUP_GetEQMode(pInterface, nLevel)
        On Error GoTo 0
        '0 ~ 11
        CMAudio_GetEQMode = nLevel
    End Function
    Public Function CMAudio_SetEnvMode(nMode As Integer) As Boolean
        Dim nLevel As Integer = nMode
        ' Values are clamped to 0..27, the same range as EnvName; for example, 30 selects mode 27.
        If nLevel > 27 Then nLevel = 27
        If nLevel < 0 Then nLevel = 0
        On Error Resume Next
        CMSUP_SetEnvMode(pInterface, nLevel)
        On Error GoTo 0
    End Function
    Public Function CMAudio_GetEnvMode() As Integer
        Dim nLevel As Integer = 0
        On Error Resume Next
        CMSUP_GetEnvMode(pInterface, nLevel)
        On Error GoTo 0
        '0 ~ 27
        CMAudio_GetEnvMode = nLevel
    End Function
End Module
