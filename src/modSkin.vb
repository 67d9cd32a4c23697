' Reads the current skin's Skin.ini through SkinValue, converts the entries into fonts, locations
' and colors held in this module's fields, and applies them to frmMain's controls and the OSD
' objects. initSkin runs the sections in a fixed order and then, on older Windows, turns off the
' fade and opacity effects and installs a bundled font.
Imports JetKTV2010.mod宣告
Module modSkin
    Public OSDNow_Font As jetFont
    Public OSDNext_Font As jetFont
    Public OSDStatus_Font As jetFont
    Public OSDInput_Font As jetFont
    Public OSDMenu_Font As jetFont
    Public playerLoc As jetLocation
    Public colorCut As Color
    Public colorChannel As Color
    Public colorFunc As Color
    Public btnMain_Font As jetFont
    Public labLevelLoc As jetLocation
    Public labLevelColor As Color
    Public labLevelFont As jetFont
    Public Markee_Location As jetLocation
    Public Markee_Font As jetFont
    Public Welcome_Font As jetFont
    Public size_OSDMessage As Double = 1
    Public size_OSDStatus As Double = 1
    Public size_OSDInput As Double = 1
    Public sysFont As String = "微軟正黑體"
    Public color_OSDEmpty As String = "#ff4040"
    Public color_OSDAutoplay As String = "#a0ffa0"
    Public Sub InitSkin_OSD()
        OSDNow_Font = GetSkinFont("OSD_Now")
        OSDNext_Font = GetSkinFont("OSD_Next")
        OSDStatus_Font = GetSkinFont("OSD_Status")
        ' Only the Now and Status fonts reach the OSD objects here. OSD_Next's font is loaded but
        ' only kept in its field.
        OSD_Message.msgSize = OSDNow_Font.Size
        OSD_Status.msgSize = OSDStatus_Font.Size
        OSD_Message.msgFont = OSDNow_Font.Family
        OSD_Status.msgFont = OSDStatus_Font.Family
    End Sub
    Public Sub InitSkin_Markee()
        Markee_Font = GetSkinFont("Markee")
        Markee_Location = GetSkinLocation("Markee")
        ' The welcome text starts from the Markee font settings; only its Color is replaced, with
        ' the WelcomeColor entry.
        Welcome_Font = Markee_Font
        Welcome_Font.Color = SkinValue("Markee", "WelcomeColor")
        frmMain.panelMarkee.Location = Markee_Location.Location
        frmMain.panelMarkee.Size = Markee_Location.Size
        frmMain.panelMarkee.BackColor = GetSkinColor("Markee", "BackColor")
        frmMain.labMarkee.Font = Markee_Font.Font
        frmMain.labMarkee.BackColor = GetSkinColor("Markee", "BackColor")
        frmMain.labMarkee.ForeColor = Markee_Font.Forecolor
        frmMain.labWelcome.Font = Welcome_Font.Font
        frmMain.labWelcome.ForeColor = Welcome_Font.Forecolor
        frmMain.labWelcome.BackColor = GetSkinColor("Markee", "BackColor")
    End Sub
    Public Sub InitSkin_Player()
        playerLoc = GetSkinLocation("Player")
    End Sub
    Public Sub InitSkin_Image()
        Dim strTemp As String = myPath.FullPath & "/Skin/" & Skin & "/"
        frmMain.BackgroundImage = Image.FromFile(strTemp & SkinValue("Setting", "Image", "Screen.bmp"))
        ' The twelve number images fill imageNum indexes 0–11, so Back, PgUp and PgDn land at 12,
        ' 13 and 14. In imageFunc, Cut, Channel and Func take indexes 0, 1 and 2.
        For i As Int16 = 0 To 11
            frmMain.imageNum.Images.Add(Image.FromFile(strTemp & "B_" & i.ToString & ".png"))
        Next
        frmMain.imageNum.ImageSize = New Size(SkinValue("NumButton", "Width"), SkinValue("NumButton", "Height"))
        frmMain.imageNum.Images.Add(Image.FromFile(strTemp & "B_Back.png"))
        frmMain.imageNum.Images.Add(Image.FromFile(strTemp & "B_PgUp.png"))
        frmMain.imageNum.Images.Add(Image.FromFile(strTemp & "B_PgDn.png"))
        frmMain.imageFunc.Images.Add(Image.FromFile(strTemp & "B_Cut.png"))
        frmMain.imageFunc.Images.Add(Image.FromFile(strTemp & "B_Channel.png"))
        frmMain.imageFunc.Images.Add(Image.FromFile(strTemp & "B_Func.png"))
        frmMain.imageFunc.ImageSize = New Size(SkinValue("MainButton", "Width"), SkinValue("MainButton", "Height"))
        '====
        colorCut = GetSkinColor("MainButton", "ColorCut")
        colorChannel = GetSkinColor("MainButton", "ColorChannel")
        colorFunc = GetSkinColor("MainButton", "ColorFunc")
        btnMain_Font = GetSkinFont("MainButton")
    End Sub
    Public Sub initSkin_labLevel()
        ' INI section lookups ignore case, so "MenuTItle" and "MenuTitle" read the same section.
        labLevelLoc = GetSkinLocation("MenuTItle")
        labLevelFont = GetSkinFont("MenuTitle")
        labLevelColor = GetSkinColor("MenuTItle")
    End Sub
    Public Sub initSkin()
        Main.startStatus(txt_LoadSkin)
        InitSkin_OSD()
        InitSkin_Markee()
        InitSkin_Player()
        InitSkin_Image()
        initSkin_labLevel()
        ' Only the major part of the OS version string is compared. For example, "5.1.2600" gives
        ' 5 and takes this branch, while "6.1.7601" gives 6 and keeps the skin settings.
        If CInt(Split(My.Computer.Info.OSVersion, ".")(0)) <= 5 Then
            UseTextLogo = True
            FadeEffect = False
            opacity_OSDMsg = 100
            opacity_LogoShow = 100
            opacity_LogoDimm = 100
            modAPI.InstallFont(myPath.FullPath & "\repet___.ttf")
        End If
    End Sub
    Public Function GetSkinColor(AppName As String, Optional KeyName As String = "Color") As Color
        ' Accepts "#rrggbb" or named colors; an empty entry gives Color.Empty. With no key name,
        ' the entry called Color is read.
        Return System.Drawing.ColorTranslator.FromHtml(SkinValue(AppName, KeyName))
    End Function
    Public Function GetSkinLocation(AppName As String) As jetLocation
        Dim tLocation As jetLocation
        tLocation.Left = SkinValue(AppName, "Left")
        tLocation.Top = SkinValue(AppName, "Top")
        tLocation.Width = SkinValue(AppName, "Width")
        tLocation.Height = SkinValue(AppName, "Height")
        Return tLocation
    End Function
    Public Function GetSkinFont(AppName As String) As jetFont
        Dim jF As jetFont
        jF.Family = modAPI.SkinValue(AppName, "FontFace")
        If jF.Family = "" Then
            jF.Family = sysFont
        End If
        jF.Size = modAPI.SkinValue(AppName, "Size")
        jF.Color = modAPI.SkinValue(AppName, "Color")
        ' Bold is set only when the Bold entry reads Yes. Any other value, or none, gives Regular.
        jF.Style = IIf(modAPI.SkinValue(AppName, "Bold") = "Yes", Drawing.FontStyle.Bold, Drawing.FontStyle.Regular)
        Return jF
    End Function

End Module
