' Dispatches menu keys and playback commands for the main form, with every member sharing the
' form's state. MenuKey splits an underscore-separated key, pushes or rewrites a level in the
' menuLevel breadcrumb at index menuNow, and then calls BuildMenu. labLevel_Click replays a saved
' level's key through MenuKey with notBack False. playFunc maps command names to player, channel,
' volume, key-shift and sound-card calls, re-entering itself for shared steps such as VOLUME and
' SETKEY, and the Status_ methods report each change on screen. Queue fields (Que, QuePoint,
' QueCount, Song_Now, Song_Next) drive the next-song OSD, the list colouring and what StopPlay
' does when a song ends.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles a menu key of the form Action_arg1_arg2, where theStr(0) selects the action. Most
    ''' actions push a breadcrumb level by incrementing menuNow and filling its Value, Title and
    ''' sometimes Menu before BuildMenu runs. With notBack False, as labLevel_Click passes it, SSong
    ''' and Singer rewrite the current level instead of pushing a new one. Any open Juyin input is
    ''' closed and the wait time reset first.
    ''' </summary>
    Public Sub MenuKey(ByVal theKey As String, Optional ByVal notBack As Boolean = True)
        If inJuyin Then
            DisableJuyin()
        End If

        resetWaitTime()

        Dim theStr() As String = Split(theKey, "_")

        Select Case theStr(0)
            Case "Auto"
                ' Auto play starts only when nothing is playing or auto play is already running,
                ' so it never interrupts a normal song.
                If Not Playing Or AutoPlayMode Then
                    StartAutoPlay(theStr(1))
                End If
            Case "New"
                menuNow += 1
                menuLevel(menuNow).Value = "New_" & theStr(1)
                ' Titles have every full-width space removed from the table entry.
                menuLevel(menuNow).Title = Replace(menuTitle(8, theStr(1)), "　", "")

                BuildMenu("New", theStr(1))
            Case "Que"
                menuNow += 1
                menuLevel(menuNow).Value = "Que_" & theStr(1)
                menuLevel(menuNow).Title = Replace(menuTitle(9, theStr(1)), "　", "")

                BuildMenu("Que", theStr(1))
            Case "S"
                PutInTheQue(theStr(1), True, InsertMode)
            Case "Q"
                ' In delete mode the entry at index theStr(2) is removed only if it lies after
                ' QuePoint, so the played and current entries stay in the queue.
                If DeleteMode Then
                    If theStr(2) > QuePoint Then
                        DeleteFromQue(theStr(2))
                    End If
                Else
                    ' The clicked entry is kept before the deletion moves the next one into its slot.
                    Dim tmpSong As jetSong = Que(theStr(2))
                    If theStr(2) > QuePoint Then
                        DeleteFromQue(theStr(2))
                    End If
                    ' A "file" entry is appended at the end of the queue as the saved copy, and
                    ' the page is redrawn; any other entry is queued again by its ID through
                    ' PutInTheQue, following insert mode.
                    If theStr(1) = "file" Then
                        QueCount += 1
                        Que(QueCount) = tmpSong
                        ShowQue(PageCurrent)
                    Else
                        PutInTheQue(theStr(1), True, InsertMode)
                    End If
                End If
                ' Both modes last for a single click and are cleared here before CheckDelMode and
                ' CheckInsMode run.
                DeleteMode = False
                InsertMode = False

                CheckDelMode()
                CheckInsMode()
            Case "SSong"
                ' When moving forward, the page of the level being left is saved, so going back to
                ' it restores that page.
                If notBack Then
                    menuLevel(menuNow).Page = PageCurrent
                    menuNow += 1
                End If
                menuLevel(menuNow).Value = "SSong_" & theStr(1)
                menuLevel(menuNow).Title = theStr(2)
                BuildMenu("SSong", theStr(2))
            Case "Singer"
                ' Going forward pushes a level and starts at page 1; a back navigation keeps
                ' menuNow and the PageCurrent already restored by labLevel_Click.
                If notBack Then
                    menuNow += 1
                    PageCurrent = 1
                End If
                menuLevel(menuNow).Value = "Singer_" & theStr(1)
                menuLevel(menuNow).Menu = theKey
                ' The category number plus one picks the title column, so category 0 reads
                ' menuTitle(4, 1). VB converts the string field to a number for the addition.
                menuLevel(menuNow).Title = Replace(menuTitle(4, theStr(1) + 1), "　", "")
                BuildMenu("Singer", theStr(1))
            ' This jumps straight to a singer's song list by writing breadcrumb levels 2 and 3
            ' directly and making level 3 the current one. Field 1 is the title, field 2 the
            ' song-list value and field 3 the singer category.
            Case "SingerList"
                ' menuNow is set to 3 before clearMenuLevel, whatever the depth was, and the
                ' Menu_4 key on level 2 lets a click on that crumb rebuild the singer menu.
                menuNow = 3 : clearMenuLevel()
                menuLevel(2).Value = "Singer_" & theStr(3)
                menuLevel(2).Menu = "Menu_4"
                menuLevel(2).Title = Replace(menuTitle(4, theStr(3) + 1), "　", "")

                menuLevel(3).Value = "SSong_" & theStr(2)
                menuLevel(3).Title = theStr(1)
                BuildMenu("SSong", theStr(1))

            Case "Order"
                menuNow += 1
                menuLevel(menuNow).Value = "Order_" & theStr(1)
                ' Order and OrderNew share row 7 of menuTitle in pairs: order n takes column 2n-1
                ' and OrderNew takes 2n, so n = 2 gives columns 3 and 4.
                menuLevel(menuNow).Title = menuTitle(7, (theStr(1) - 1) * 2 + 1)

                BuildMenu("Order", theStr(1))
            Case "OrderNew"
                menuNow += 1
                menuLevel(menuNow).Value = "OrderNew_" & theStr(1)
                menuLevel(menuNow).Title = menuTitle(7, (theStr(1) - 1) * 2 + 2)

                BuildMenu("OrderNew", theStr(1))
            Case "Lang"
                menuNow += 1
                menuLevel(menuNow).Value = "Lang_" & theStr(1)
                menuLevel(menuNow).Menu = "Menu_3"
                menuLevel(menuNow).Title = menuTitle(2, theStr(1))

                ' The chosen language is kept only in the level's Value, while the menu itself is
                ' always built from Menu_3.
                BuildMenu("Menu_3", "")
            Case "Menu"
                ' Plain menu keys rebuild in place without pushing a breadcrumb level.
                BuildMenu(theKey, "")
            Case "Word"
                menuNow += 1
                menuLevel(menuNow).Menu = theKey
                menuLevel(menuNow).Value = "Word_" & theStr(1)
                menuLevel(menuNow).Title = menuTitle(3, theStr(1))

                BuildMenu("Word", theStr(1))
            Case Else
                MsgBox(theKey)
        End Select
    End Sub

    ''' <summary>
    ''' Opacity is a percentage. The loop compares the player form's fractional Opacity with the
    ''' same value divided by 100 and pumps messages while it waits, so the fade can progress. With
    ''' the default of 0, the call returns only once the player form is fully transparent.
    ''' </summary>
    Public Sub PlayerFadeout(Optional ByVal Opacity As Short = 0)
        Dim setOpacity As Double = Opacity / 100

        frmExt.FadeTo(Opacity, 10)
        Do Until frmExt.Opacity <= setOpacity
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Moves the current list one page forward or back, but only within 1..PageTotal and only for
    ''' song, singer or queue lists. After the Show call, PageCurrent is stored in the current
    ''' breadcrumb level so that going back returns to the same page.
    ''' </summary>
    Public Function menuFunc(ByVal FuncName As String) As Short
        Select Case UCase(FuncName)
            Case "PGDN"
                If PageCurrent < PageTotal Then
                    Select Case MenuList
                        Case JET_menuSONG
                            ShowSongs(PageCurrent + 1)
                        Case JET_menuSINGER
                            ShowSinger(PageCurrent + 1)
                        Case JET_menuQUE
                            ShowQue(PageCurrent + 1)
                    End Select
                    menuLevel(menuNow).Page = PageCurrent
                End If
            Case "PGUP"
                If PageCurrent > 1 Then
                    Select Case MenuList
                        Case JET_menuSONG
                            ShowSongs(PageCurrent - 1)
                        Case JET_menuSINGER
                            ShowSinger(PageCurrent - 1)
                        Case JET_menuQUE
                            ShowQue(PageCurrent - 1)
                    End Select
                    menuLevel(menuNow).Page = PageCurrent
                End If
        End Select
    End Function

    ''' <summary>
    ''' Runs a named playback command, matched case-insensitively so that internal calls such as
    ''' playFunc("SetKey") reach SETKEY. Several commands re-enter playFunc to share one step; MUTE,
    ''' VOL_UP and VOL_DN all finish through VOLUME.
    ''' </summary>
    Public Function playFunc(ByVal FuncName As String, Optional ByVal theOption As String = "") As Short

        Select Case UCase(FuncName)
            Case "CUT"
                ' Cutting a playing song clears the OSD and, if fading is on, waits for the player
                ' to fade out before StartPlay. Loading is cleared in both branches.
                If Playing Then
                    Loading = False
                    ClearOSD()
                    If FadeEffect Then
                        PlayerFadeout()
                    End If

                    StartPlay()
                Else
                    Loading = False
                    StartPlay()
                End If
            Case "CHANNEL"
                ' CHANNEL switches vocal to music and every other channel, stereo included, to
                ' vocal.
                If Channel = JET_VOCAL Then
                    playFunc("MUSIC")
                Else
                    playFunc("VOCAL")
                End If
            Case "VOCAL"
                ' Each channel command applies the current song's own channel value and relabels
                ' button 16 to match.
                frmExt.SetChannel(Song_Now.VocalChannel)
                Channel = JET_VOCAL
                cmdNum(16).Text = txt_btnVocal
                Status_Channel()
            Case "MUSIC"
                frmExt.SetChannel(Song_Now.MusicChannel)
                Channel = JET_MUSIC
                cmdNum(16).Text = txt_btnMusic
                Status_Channel()
            Case "STEREO"
                frmExt.SetChannel(Song_Now.StereoChannel)
                Channel = JET_STEREO
                cmdNum(16).Text = txt_btnStereo
                Status_Channel()
            Case "MUTE"
                ' Muting sets Volume to 0. Unmuting restores LastVolume, which VOLUME updates only
                ' for non-zero levels.
                If Volume = 0 Then
                    Volume = LastVolume
                Else
                    Volume = 0
                End If

                playFunc("VOLUME")
            Case "VOLUME"
                ' Volume is a step from 0 to 20, looked up in JET_VOLUME and scaled by the song's
                ' own percentage. For example, a table value of 80 with a song volume of 50 gives
                ' 40, and an AutoPlayVolume of 50 in auto play halves that to 20. The main player
                ' and the effect player get the same level.
                Dim CalVolume As Double = JET_VOLUME(Volume) / 100 * (Song_Now.Volume / 100) * 100

                If AutoPlayMode Then
                    CalVolume = CalVolume * AutoPlayVolume / 100
                End If

                frmExt.player.settings.volume = CalVolume
                frmExt.playerEffect.settings.volume = CalVolume

                ' Only non-zero levels are remembered and stored, so muting never overwrites the
                ' saved volume.
                If Volume > 0 Then
                    LastVolume = Volume
                    StoreValue("Option", "Volume", Volume)
                End If

                Status_Volume()
            Case "VOL_UP"
                Volume = Volume + 1
                ' Clamped to the 0..20 step range that JET_VOLUME and Status_Volume use.
                If Volume > 20 Then Volume = 20
                playFunc("VOLUME")
            Case "VOL_DN"
                Volume = Volume - 1
                If Volume < 0 Then Volume = 0
                playFunc("VOLUME")
            Case "STOP"
                ' Stopping leaves auto play and, when zoomed, hides the zoom backdrop before the
                ' fade.
                AutoPlayMode = False

                If PlayerZoom Then
                    frmExtBack.Opacity = 0
                    Me.Opacity = 100
                End If

                PlayerFadeout()

                ' UserStop is set before StopPlayNow, which clears it again when QuePoint has
                ' reached QueCount.
                UserStop = True
                If Playing Then
                    StopPlayNow()
                End If
            Case "FULL"
                If Playing Then
                    ' Full screen toggles only while playing in external or zoom mode, and
                    ' PlayerFull is kept in step with the setting applied.
                    If ExtMode Or PlayerZoom Then
                        If PlayerFull Then
                            PlayerFullSetting(False)
                            PlayerFull = False
                        Else
                            PlayerFullSetting(True)
                            PlayerFull = True
                        End If
                    End If
                End If
            Case "ZOOM"
                ' Zoom toggles only while playing outside external mode, and AutoZoom records the
                ' latest choice.
                If Playing And Not ExtMode Then
                    If PlayerZoom Then
                        PlayerZoomSetting(False, False)
                        AutoZoom = False
                    Else
                        PlayerZoomSetting(True, False)
                        AutoZoom = True
                    End If
                End If
            Case "REPLAY"
                If Playing Then
                    frmExt.player.Ctlcontrols.currentPosition = 0
                End If
            Case "PAUSE"
                If Playing Then
                    ' PAUSE switches between paused and playing; when nothing is playing, it
                    ' starts playback instead.
                    If frmExt.player.playState = WMPLib.WMPPlayState.wmppsPaused Then
                        frmExt.player.Ctlcontrols.play()
                        ShowLCD("Play")
                    Else
                        frmExt.player.Ctlcontrols.pause()
                        Status_Pause()
                        ShowLCD("Pause")
                    End If
                Else
                    StartPlay()
                End If
            Case "FF"
                If Playing Then
                    ' Seeks 10 seconds forward on the player's position; FR does the same
                    ' backwards.
                    frmExt.player.Ctlcontrols.currentPosition = frmExt.player.Ctlcontrols.currentPosition + 10
                End If
            Case "FR"
                If Playing Then
                    frmExt.player.Ctlcontrols.currentPosition = frmExt.player.Ctlcontrols.currentPosition - 10
                End If
            Case "KEY"
                ' Key shift works only when CMAudio8 is set. KEY resets the shift to 0 and applies
                ' it only if a shift is active.
                If CMAudio8 Then
                    If Key_Now <> 0 Then
                        Key_Now = 0
                        playFunc("SetKey")
                    End If
                End If
            Case "KEYUP"
                If CMAudio8 Then
                    Key_Now += 1
                    ' The shift is held within -5..+5 before SETKEY applies and reports it.
                    If Key_Now > 5 Then Key_Now = 5
                    playFunc("SetKey")
                End If
            Case "KEYDOWN"
                If CMAudio8 Then
                    Key_Now -= 1
                    If Key_Now < -5 Then Key_Now = -5
                    playFunc("SetKey")
                End If
            Case "SETKEY"
                CMAudio_SetKeyShift(Key_Now)
                Status_Key()
            Case "REP"
                ' Cycles through 0, 1 and 2, then back to 0: normal, repeat one and repeat all, as
                ' Status_RepeatMode labels them.
                RepeatMode += 1
                If RepeatMode = 3 Then RepeatMode = 0
                Status_RepeatMode()
            Case "ENV"
                ' Steps the sound card's environment mode, back to 0 after the last (27).
                If CMAudio8 Then
                    Env += 1
                    If Env > 27 Then Env = 0
                    CMAudio_SetEnvMode(Env)
                    ShowStatus(txt_Env & EnvName(Env), 30, "#ffffff")
                End If
            Case "EQ"
                If CMAudio8 Then
                    EQ += 1
                    ' Steps the EQ mode from 0 through 11, then wraps to 0.
                    If EQ > 11 Then EQ = 0
                    CMAudio_SetEQMode(EQ)
                    ShowStatus(txt_EQ & EQName(EQ), 30, "#ffffff")
                End If
        End Select
    End Function

    ''' <summary>
    ''' Empties the label, hides both Juyin panels and resets the input flags and position. Menu
    ''' actions call it first, so a pending entry never survives navigation.
    ''' </summary>
    Public Sub DisableJuyin()
        labJuyin.Text = ""
        panel_JuyinShadow.Visible = False
        panel_Juyin.Visible = False
        inJuyin = False
        Juyin = False : JuyinPos = 0
    End Sub

    ''' <summary>
    ''' Returns to a breadcrumb level when its label is clicked; the level number is read from the
    ''' label's name starting at the seventh character.
    ''' </summary>
    Private Sub labLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If inJuyin Then
            DisableJuyin()
        End If

        Dim theID As Short = CInt(Mid(CType(sender, Label).Name, 7))
        ' Clicking the current level does nothing.
        If menuNow = theID Then Exit Sub

        menuNow = theID

        With menuLevel(theID)
            ' Only levels that stored a Menu key are rebuilt. A saved Page of 0 means the level
            ' was never paged, so it opens at page 1. The key is replayed with notBack False so
            ' that the level is rewritten rather than pushed.
            If .Menu <> "" Then
                If .Page = 0 Then
                    PageCurrent = 1
                Else
                    PageCurrent = .Page
                End If
                clearMenuLevel()
                MenuKey(.Menu, False)
            End If
        End With
    End Sub

    Public Sub Status_RepeatMode()
        Select Case RepeatMode
            Case 0
                func_Rep.Text = txt_RepNormal
                ShowStatus(txt_RepMode & " " & txt_RepNormal, 30, "#ffffff")
            Case 1
                func_Rep.Text = txt_RepOne
                ShowStatus(txt_RepMode & " " & txt_RepOne, 30, "#ffffff")
            Case 2
                func_Rep.Text = txt_RepAll
                ShowStatus(txt_RepMode & " " & txt_RepAll, 30, "#ffffff")
        End Select
    End Sub

    Public Sub Status_Key()
        Select Case Key_Now
            Case Is = 0
                ShowStatus(txt_KeyNormal, 30, "#80ff80")
            Case Is > 0
                ' Positive and negative shifts get different colours, and ToString keeps the sign,
                ' so -2 shows as -2.
                ShowStatus(txt_KeyUp & " " & Key_Now.ToString & " " & txt_Key, 30, "#8080ff")
            Case Is < 0
                ShowStatus(txt_KeyDn & " " & Key_Now.ToString & " " & txt_Key, 30, "#ff8080")
        End Select
    End Sub

    Public Sub Status_Volume()
        If Volume = 0 Then
            lcdMute.Visible = True
            lcdVolume.Visible = False
            ShowStatus(txt_Mute, 50, "#ff0000")
        Else
            If lcdVolume.Visible = False Then
                lcdVolume.Visible = True
                lcdMute.Visible = False
            End If
            ' The volume bar scales with the mute icon's width, so step 10 of 20 fills half of it.
            ' The text shows the step times 5, so step 10 reads 50%.
            lcdVolume.Width = lcdMute.Width * Volume / 20

            ShowStatus(txt_Volume + (Volume * 5).ToString & "%", 25, "#ffffff")
        End If

    End Sub

    Public Sub Status_Channel()
        Select Case Channel
            Case JET_VOCAL
                ShowStatus(txt_Vocal, 30, "#ffffff")
            Case JET_MUSIC
                ShowStatus(txt_Music, 30, "#ffffff")
            Case JET_STEREO
                ShowStatus(txt_Stereo, 30, "#ffffff")
        End Select
    End Sub

    Public Sub Status_Pause()
        ShowStatus(txt_Pause, 30, "#ffffff")
    End Sub

    ''' <summary>
    ''' Queues a song by ID with insert set, whatever the InsertMode flag is.
    ''' </summary>
    Public Sub Insert(ByVal SongID As String)
        PutInTheQue(SongID, True, True)
    End Sub

    Public Function VarPtr(ByVal o As Object) As Integer
        Dim hnd As System.Runtime.InteropServices.GCHandle
        Dim RetVal As Integer
        hnd = System.Runtime.InteropServices.GCHandle.Alloc(o, _
            System.Runtime.InteropServices.GCHandleType.Pinned)
        RetVal = hnd.AddrOfPinnedObject.ToInt32()
        hnd.Free()
        Return RetVal
    End Function

    ''' <summary>
    ''' Sends the now-playing text through WM_COPYDATA to each window of the class named in the
    ''' FindWindowEx call. The payload joins a fixed prefix, the show flag as 0 or 1, the format,
    ''' and the artist, title, album and content ID fields. These are separated by the literal two
    ''' characters \0, since VB strings have no escapes, and a real null character ends the payload.
    ''' </summary>
    Public Sub SetMsnInfo(ByRef r_sTitle As String, _
       Optional ByRef r_sArtist As String = vbNullString, _
       Optional ByRef r_sAlbum As String = vbNullString, _
       Optional ByRef r_sWMContentID As String = vbNullString, _
       Optional ByRef r_sFormat As String = "{0} - {1}", _
       Optional ByRef r_bShow As Boolean = True)

        Dim hwndMe As Integer
        Dim sMsnInfo As String
        Dim oCDS As COPYDATASTRUCT

        sMsnInfo = "\0Music\0" & _
         Math.Abs(CInt(r_bShow)) & "\0" & _
         r_sFormat & "\0" & _
         r_sArtist & "\0" & _
         r_sTitle & "\0" & _
         r_sAlbum & "\0" & _
         r_sWMContentID & "\0" & vbNullChar

        ' The text is copied to unmanaged memory, which stays in place until it is freed after the
        ' loop; SendMessage pins oCDS itself for the call.
        With oCDS
            .dwData = New IntPtr(&H547)
            .lpData = System.Runtime.InteropServices.Marshal.StringToHGlobalUni(sMsnInfo)
            ' cbData is a byte count: two bytes for each UTF-16 character, the trailing null
            ' included.
            .cbData = Len(sMsnInfo) * 2
        End With

        ' FindWindowEx starts after the previous handle, so each pass finds the next matching
        ' window. The loop ends when none is left, and the buffer is freed only after every send.
        Do
            hwndMe = FindWindowEx(0, hwndMe, "MsnMsgrUIManager", _
             vbNullString)

            If hwndMe > 0 Then
                SendMessage(hwndMe, WM_COPYDATA, 0, _
                 oCDS)
            End If
        Loop Until hwndMe = 0
        System.Runtime.InteropServices.Marshal.FreeHGlobal(oCDS.lpData)
    End Sub

    Public Sub ClearOSD(Optional ByVal Speed As Short = 10)
        OSD_Message.ClearMsgNow(Speed)
        frmLogo.ClearNow(Speed)
    End Sub

    ''' <summary>
    ''' Sets up the next-song OSD message. Auto play shows a fixed text; otherwise the message is
    ''' the next title or the empty-queue text, depending on queEmpty. Both branches restart the
    ''' swap timer from state 0 and mark the OSD as neither ready nor cleared.
    ''' </summary>
    Public Sub SetNextSong()
        If AutoPlayMode Then
            Message_Next = txt_AutoPlay
            osdSwap = 0
            timerSwap.Enabled = True
            clear_OSD = False
            osdReady = False
        Else
            Message_Next = IIf(queEmpty = False, txt_PlayNext & Song_Next.OSDTitle, txt_Empty)
            osdSwap = 0
            timerSwap.Enabled = True
            clear_OSD = False
            osdReady = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the entry after QuePoint to set Song_Next and queEmpty. The OSD message is rebuilt
    ''' only when the queue turns from empty to non-empty while a song plays past time_OSDCurrent;
    ''' otherwise only the flag changes.
    ''' </summary>
    Public Sub checkNextSong()
        Dim Empty As Boolean = True

        If QueCount - QuePoint > 0 Then
            Song_Next = Que(QuePoint + 1)
            Empty = False
        End If

        If queEmpty And Not Empty And CInt(frmExt.player.Ctlcontrols.currentPosition) > time_OSDCurrent And Playing Then
            queEmpty = Empty
            SetNextSong()
        Else
            queEmpty = Empty
        End If
    End Sub

    Public Sub SetPlayData()
        If AutoPlayMode Then
            ' Auto play tags the artist field with its own text and skips the next-song check.
            SetMsnInfo(Song_Now.OSDTitle, "[JetKTV" & txt_AutoPlayMSN & "]", , "{0}")
        Else
            SetMsnInfo(Song_Now.OSDTitle, "[JetKTV]", , "{0}")
            checkNextSong()
        End If

        SetMarkeeString("")
        ' The marquee is placed one pixel past the panel's right edge before its timer starts.
        labMarkee.Left = panelMarkee.Width + 1
        timerMarkee.Enabled = True

        osdReady = True

    End Sub

    Public Sub ChangeQueList()
        Dim i As Integer, ID As Integer

        For i = 1 To 10
            If labTitle(i).Text.Length > 0 Then
                ' Ten rows per page map to queue indices, so page 3 row 4 is entry 24. Entries
                ' before QuePoint use colorVoid, and the entry at QuePoint shows colorPlaying only
                ' while a song plays.
                ID = (PageCurrent - 1) * 10 + i

                If ID < QuePoint Then
                    labTitle(i).ForeColor = colorVoid
                ElseIf ID = QuePoint Then
                    If Playing Then
                        labTitle(i).ForeColor = colorPlaying
                    Else
                        labTitle(i).ForeColor = colorVoid
                    End If
                Else
                    labTitle(i).ForeColor = colorNormal
                End If
            End If
        Next
    End Sub

    Public Sub ChangeSongList()
        Dim i As Integer

        For i = 1 To 10
            If labTitle(i).Text.Length > 0 Then
                ' quePlayed is a |-separated list. The leading | lets the first ID match, and each
                ' ID must be followed by |, so "12|34|" finds 34 as |34|. Matched rows take
                ' colorQue, or colorPlaying for the song now playing; unmatched rows keep their
                ' colour.
                If InStr("|" & quePlayed, "|" & labID(i).Text & "|") > 0 Then
                    If labID(i).Text = Song_Now.SongID And Playing Then
                        labTitle(i).ForeColor = colorPlaying
                    Else
                        labTitle(i).ForeColor = colorQue
                    End If
                End If
            End If
        Next
    End Sub

    Public Sub StopPlay()
        ClearOSD(10)
        ' When auto play is off and nothing follows QuePoint, repeat-all rewinds QuePoint to 0.
        ' Otherwise zoom is undone, the player is hidden and both song records are cleared.
        If AutoPlayMode = False Then
            If QueCount - QuePoint = 0 Then

                If RepeatMode = 2 Then
                    QuePoint = 0

                Else
                    If PlayerZoom Then
                        PlayerZoomSetting(False, False)
                    End If

                    frmExt.ShowPlayer(False)
                    Song_Now = Nothing
                    Song_Next = Nothing
                End If
            End If
        End If

        ' These resets run in every case. The published text is withdrawn by sending an empty
        ' title with show off, and the visible list is recoloured.
        Playing = False
        playerReady = True
        FirstPlaying = True
        SetMsnInfo("", , , , "{0}", False)
        labMarkee.Text = ""
        lcdDisplay.Text = "READY"
        cmdNum(15).Text = txt_btnPlay


        If MenuList = JET_menuSONG Then ChangeSongList()
        If MenuList = JET_menuQUE Then ChangeQueList()

    End Sub

    ''' <summary>
    ''' Stops the player at once by clearing its URL and stopping it, then halts the OSD swap timer.
    ''' </summary>
    Public Sub StopPlayNow()
        ClearOSD(10)
        frmExt.player.URL = ""
        frmExt.player.Ctlcontrols.stop()
        timerSwap.Enabled = False

        ' UserStop stays set only while entries remain after QuePoint.
        If QuePoint = QueCount Then UserStop = False
    End Sub

End Class
