' Drives a ten-row paged list on the main form, which shows fixed menus, song lists, singer lists
' or the play queue, together with a breadcrumb of menu levels above it. BuildMenu dispatches on a
' menu key. It either runs a query against qty_SongNew through qtySong and draws the result with
' ShowSongs, loads singers for ShowSinger, or pages through the queue with ShowQue. Each Show
' routine sets inShowMenu while it fills rows through MenuText and records the list kind in
' MenuList, which PutInTheQue later checks to redraw the visible list. PutInTheQue resolves a
' song's file and appends it to Que or inserts it there, and DeleteFromQue removes one entry.
' PageCurrent, PageTotal and menuNow are shared by all of these routines.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing
Imports WMPLib
Imports System.Media
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Treats labJuyin's text without its first and last characters as the search key. At level 2
	''' it lists up to Rec songs whose Juyin contains the key. At any other level it counts matching
	''' singers and pages them, so 23 singers give 2 full pages plus 1.
	''' </summary>
	Sub CheckJuyin(Optional ByVal Rec As Integer = 100)
		' The label must hold at least two characters. With only its two framing characters the
		' key is empty, and like '%%' then matches every row.
		Dim theKey As String = Mid(labJuyin.Text, 2, Len(labJuyin.Text) - 2)
		If menuNow = 2 Then
			Dim theSQL As String = "Select Top " & Rec & " * From qty_SongNew Where Juyin like '%" & Replace(theKey, "'", "''") & "%' Order by Word, Stroke, Title"
			qtySong(theSQL, menuNow)
			ShowSongs()
		Else
			PageCurrent = 1
			Dim n As Integer = getdbSinger(3, theKey)
			PageTotal = n \ 10
			If n Mod 10 > 0 Then PageTotal += 1
			For i As Short = 1 To menuNow
				ReSetMenuLevel(i)
			Next
			ShowSinger()
		End If
	End Sub
	''' <summary>
	''' Makes Level the current breadcrumb level. It stores the menu ID and the page then in effect,
	''' and clears any chosen Value and Title. Its label is placed just after the separator that
	''' follows the previous level's label, and its own trailing separator is hidden because it is
	''' now the last crumb.
	''' </summary>
	Sub SetMenuLevel(ByVal Level As Byte, ByVal ID As String, ByVal Title As String)
		menuNow = Level
		menuLevel(Level).Menu = ID
		menuLevel(Level).Page = PageCurrent
		menuLevel(Level).Value = ""
		menuLevel(Level).Title = ""
		menuLevelTitle(Level) = Title
		labLevel(Level).Text = Title
		If Level > 1 Then
			labSpace(Level - 1).Left = labLevel(Level - 1).Left + labLevel(Level - 1).Width
			labLevel(Level).Left = labSpace(Level - 1).Left + labSpace(Level - 1).Width
			labSpace(Level - 1).Visible = True
		End If
		labLevel(Level).Visible = True
		labSpace(Level).Visible = False
	End Sub
	''' <summary>
	''' Redraws one breadcrumb label, preferring a stored Title over the menu's default title. Each
	''' label's position depends on the previous label's Left and Width, so callers walk the levels
	''' from 1 upward.
	''' </summary>
	Sub ReSetMenuLevel(ByVal Level As Byte)
		Dim a As String = menuLevel(Level).Title
		If a = "" Then
			labLevel(Level).Text = menuLevelTitle(Level)
		Else
			labLevel(Level).Text = a
		End If
		If Level > 1 Then
			labSpace(Level - 1).Left = labLevel(Level - 1).Left + labLevel(Level - 1).Width
			labLevel(Level).Left = labSpace(Level - 1).Left + labSpace(Level - 1).Width
			labSpace(Level - 1).Visible = True
		End If
	End Sub
	''' <summary>
	''' Fills row n of the list, and a blank Title blanks the row. SingerSex 0, 1 and 2 select the
	''' female, male and group colours. Func, when given, is stored as the Name of the number and
	''' title labels, and the singer label's Name encodes the first singer, SingerID and SingerSex.
	''' </summary>
	Sub MenuText(ByVal n As Short, Optional ByVal ID As String = "", Optional ByVal SingerID As Integer = 0, Optional ByVal SingerList As String = "", Optional ByVal SingerSex As Byte = 0, Optional ByVal Title As String = "", Optional ByVal Func As String = "")
		Dim exBool As Boolean = False
		Dim firstSinger As String
		Dim otherSingers As String
		Dim MultiSinger As Boolean
		exBool = Title <> ""
		If exBool Then
			labNum(n).Text = n.ToString
			If SingerID > 0 Then
				Select Case SingerSex
					Case 0 : labSinger(n).ForeColor = colorFemale
					Case 1 : labSinger(n).ForeColor = colorMale
					Case 2 : labSinger(n).ForeColor = colorGroup
				End Select
				labSinger(n).Cursor = Cursors.Hand
			Else
				labSinger(n).Cursor = Cursors.Default
			End If
			' Splits at the first separator. For "A·B·C" the first singer is "A" and the title
			' becomes "Title(vsB·C)" in the smaller sizeMenuVS font.
			Dim a As Integer = InStr(SingerList, txt_Dot)
			If a > 0 Then
				firstSinger = Mid(SingerList, 1, a - 1)
				otherSingers = Mid(SingerList, a + 1)
				MultiSinger = True
			Else
				firstSinger = SingerList
				otherSingers = ""
				MultiSinger = False
			End If
			labSinger(n).Name = "SingerList_" & firstSinger & "_" & SingerID.ToString & "_" & SingerSex
			labSinger(n).Text = firstSinger
			labID(n).Text = ID
			If MultiSinger Then
				labTitle(n).Text = Title & "(vs" & otherSingers & ")"
				labTitle(n).Font = New Font(labTitle(n).Font.FontFamily, sizeMenuVS, labTitle(n).Font.Style, GraphicsUnit.Pixel)
			Else

				labTitle(n).Font = New Font(labTitle(n).Font.FontFamily, sizeMenuStandard, labTitle(n).Font.Style, GraphicsUnit.Pixel)
				labTitle(n).Text = Title
			End If
			' Rows with neither singer nor ID, such as plain menu entries, start their number at
			' the singer column.
			labNum(n).Left = IIf(firstSinger = "" And ID = "", labSinger(n).Left, labNumLoc.X)
			labNum(n).Cursor = Cursors.Hand
			labTitle(n).Cursor = Cursors.Hand
			If Func <> "" Then
				labNum(n).Name = Func
				labTitle(n).Name = Func
			End If
		Else
			labNum(n).Cursor = System.Windows.Forms.Cursors.Default
			labTitle(n).Cursor = System.Windows.Forms.Cursors.Default
			labSinger(n).Cursor = System.Windows.Forms.Cursors.Default
			labNum(n).Text = "" : labTitle(n).Text = "" : labID(n).Text = "" : labSinger(n).Text = ""
		End If
		' Lets pending window messages run after each row, so the list paints progressively while
		' inShowMenu stays set by the caller.
		Application.DoEvents()
	End Sub
	''' <summary>
	''' Draws fixed menu ID from menuTitle(ID, 1..10), using menuID(ID, i) as each row's Func. Index
	''' 0 of menuTitle holds the menu's own title. MenuList 0 marks the list as neither songs nor
	''' queue.
	''' </summary>
	Public Sub ShowMenu(ByVal ID As Short)
		inShowMenu = True
		For i As Short = 1 To 10
			labTitle(i).ForeColor = colorNormal
			MenuText(i, "", 0, "", 0, menuTitle(ID, i), menuID(ID, i))
		Next
		labPage.Text = PageCurrent.ToString & "/" & PageTotal.ToString
		MenuList = 0
		inShowMenu = False
	End Sub
	Sub ShowSinger(Optional ByVal Page As Integer = 1)
		inShowMenu = True
		' Singer(0).ID holds the singer count. Row i of page p shows entry (p-1)*10+i, so page 3,
		' row 4 is entry 24.
		For i As Integer = 1 To 10
			Dim I2 As Integer = (Page - 1) * 10 + i
			If I2 <= Singer(0).ID Then
				labTitle(i).ForeColor = colorNormal
				' The ID column shows the singer's stroke count followed by txt_Stroke.
				MenuText(i, Singer(I2).Stroke & txt_Stroke, , , , Singer(I2).Name, "SSong_" & Singer(I2).ID & "_" & Singer(I2).Name)
			Else
				MenuText(i, , , , , "")
			End If
		Next
		' PageCurrent only changes when Page is within PageTotal; the page label always shows
		' PageCurrent.
		If Page <= PageTotal Then PageCurrent = Page
		labPage.Text = PageCurrent.ToString & "/" & PageTotal.ToString
		MenuList = JET_menuSINGER
		inShowMenu = False
	End Sub
	''' <summary>
	''' Song(0).SingerID holds the loaded song count. Titles of songs already queued are coloured
	''' colorQue, and the song now playing is coloured colorPlaying.
	''' </summary>
	Sub ShowSongs(Optional ByVal Page As Integer = 1)
		inShowMenu = True
		For i As Integer = 1 To 10
			Dim I2 As Integer = (Page - 1) * 10 + i
			If I2 <= Song(0).SingerID Then
				If InStr("|" & quePlayed, "|" & Song(I2).SongID & "|") > 0 Then
					If Playing And Song(I2).SongID = Song_Now.SongID Then
						labTitle(i).ForeColor = colorPlaying
					Else
						labTitle(i).ForeColor = colorQue
					End If
				Else
					labTitle(i).ForeColor = colorNormal
				End If
				MenuText(i, Song(I2).SongID, Song(I2).SingerID, Song(I2).SingerList, Song(I2).SingerSex, Song(I2).SongName, "S_" & Song(I2).SongID)
			Else
				MenuText(i, , , , , "")
			End If
		Next
		If Page <= PageTotal Then PageCurrent = Page
		labPage.Text = PageCurrent.ToString & "/" & PageTotal.ToString
		MenuList = JET_menuSONG
		inShowMenu = False
	End Sub
	''' <summary>
	''' Loads songs for SQL, starts at page 1 and computes the page count as n divided by 10,
	''' rounded up. For example, 95 songs give 9 + 1 = 10 pages and 0 songs give 0 pages. It then
	''' redraws breadcrumb levels 1 to theLevel.
	''' </summary>
	Sub qtySong(ByVal SQL As String, ByVal theLevel As Short)
		PageCurrent = 1
		Dim n As Integer = getdbSong(SQL)
		PageTotal = n \ 10
		If n Mod 10 > 0 Then PageTotal += 1
		For i As Short = 1 To theLevel
			ReSetMenuLevel(i)
		Next
	End Sub
	''' <summary>
	''' Entries before QuePoint are drawn in colorVoid. The entry at QuePoint is drawn in
	''' colorPlaying only while playing. The Func carries the queue position as well as the song ID,
	''' so a song queued twice gives distinct rows.
	''' </summary>
	Sub ShowQue(Optional ByVal Page As Short = 1)
		inShowMenu = True
		' An empty queue leaves PageCurrent and PageTotal at 0, so 0 is drawn as page 1.
		If Page = 0 Then Page = 1
		For i As Integer = 1 To 10
			Dim I2 As Integer = (Page - 1) * 10 + i
			If I2 <= QueCount Then
				If I2 < QuePoint Then
					labTitle(i).ForeColor = colorVoid
				ElseIf I2 = QuePoint Then
					If Playing Then labTitle(i).ForeColor = colorPlaying Else labTitle(i).ForeColor = colorVoid
				Else
					labTitle(i).ForeColor = colorNormal
				End If
				MenuText(i, Que(I2).SongID, Que(I2).SingerID, Que(I2).SingerList, Que(I2).SingerSex, Que(I2).SongName, "Q_" & Que(I2).SongID & "_" & I2)
			Else
				MenuText(i, , , , , "")
			End If
		Next
		If Page <= PageTotal Then PageCurrent = Page
		labPage.Text = PageCurrent.ToString & "/" & PageTotal.ToString
		MenuList = JET_menuQUE
		inShowMenu = False
	End Sub
	Sub BuildMenu(ByVal MenuNo As String, Optional ByVal theOption As String = "")
		Dim theSQL As String
		Dim tmpInt As Integer
		Select Case MenuNo
			Case "SSong"
				' The separator on both sides lets the first and last names in SingerList match
				' the same pattern as the others, and only as whole names.
				theSQL = "Select * From qty_SongNew Where '" & txt_Dot & "'+SingerList+'" & txt_Dot & "' like '%" & txt_Dot & Replace(theOption, "'", "''") & txt_Dot & "%' Order by Word, Stroke, Title"
				qtySong(theSQL, menuNow)
				ShowSongs()
			Case "New"
				' theOption is the numeric TypeID and is joined into the SQL text as it stands.
				theSQL = "Select TOP 500 * from qty_SongNew Where TypeID=" & theOption & " Order by CreateDate DESC"
				qtySong(theSQL, menuNow)
				ShowSongs()
			Case "Que"
				' Option 1 opens the queue on its last page, so QueCount 23 shows page 3 of 3. Any
				' other option lists up to 500 recently played songs.
				If CDbl(theOption) = 1 Then
					tmpInt = QueCount
					PageTotal = tmpInt \ 10
					If tmpInt Mod 10 > 0 Then PageTotal += 1
					PageCurrent = PageTotal
					For i As Short = 1 To menuNow
						ReSetMenuLevel(i)
					Next
					ShowQue(PageCurrent)
				Else
					theSQL = "Select TOP 500 * From qty_SongNew Where LastPlay > #2005/1/1# Order by LastPlay DESC"
					qtySong(theSQL, menuNow)
					ShowSongs()
				End If
			Case "Singer"
				' PageCurrent is not reset here, so the singer list reopens at the page that was
				' current.
				tmpInt = getdbSinger(CByte(theOption), "")
				PageTotal = tmpInt \ 10
				If tmpInt Mod 10 > 0 Then PageTotal += 1
				For i As Short = 1 To menuNow
					ReSetMenuLevel(i)
				Next
				ShowSinger(PageCurrent)
			Case "Order"
				' Lists up to 200 songs of the type that have been played at least once, most
				' played first.
				theSQL = "Select TOP 200 * From qty_SongNew Where TypeID=" & theOption & " and Count>0 Order by Count Desc, Title"
				qtySong(theSQL, 3)
				ShowSongs()
			Case "OrderNew"
				' Limits the list to songs created within the last ten months. The date is written
				' year first, which Jet reads the same under any culture.
				theSQL = "Select TOP 200 * From qty_SongNew Where CreateDate > #" & Format(DateAdd(DateInterval.Month, -10, Now), "yyyy-MM-dd") & "# and TypeID=" & theOption & " and Count>0 Order by Count Desc, Title"
				qtySong(theSQL, 3)
				ShowSongs()
			Case "Word"
				theSQL = "Select * From qty_SongNew Where "
				' With Option Strict Off the string theOption is compared as a number. Values 1 to
				' 8 select that exact Word, 9 selects 9 and above, and larger values add no Word
				' filter.
				If theOption < 9 Then
					theSQL += "Word=" & theOption.ToString & " and "
				ElseIf theOption = 9 Then
					theSQL += "Word>=9 and "
				End If
				' The part of menuLevel(3).Value after its first five characters selects the list.
				' The value 10 means multi-singer songs, found by a separator in SingerList, and
				' any other value is used as the TypeID.
				If CInt(Mid(menuLevel(3).Value, 6)) = 10 Then
					theSQL += " SingerList like '%" & txt_Dot & "%'"
				Else
					theSQL += " TypeID=" & CInt(Mid(menuLevel(3).Value, 6)).ToString
				End If
				For i As Short = 1 To 4
					ReSetMenuLevel(i)
				Next
				theSQL += " Order by Word,Title"
				qtySong(theSQL, 4)
				ShowSongs()
			Case Else
				' Menu_1 clears every level and shows the root. Menu 2, 4, 7, 8, 9 and 13 become
				' level 2 under it. Menu_3 redraws menu 3 without changing levels. Menu_6 opens
				' the Juyin input panel. Other numbers do nothing.
				If Mid(MenuNo, 1, 5) = "Menu_" Then
					Dim tmpMenuNo As Short = CInt(Mid(MenuNo, 6))
					Select Case tmpMenuNo
						Case 1
							clearMenuLevel()
							PageCurrent = 1 : PageTotal = 1
							SetMenuLevel(1, "Menu_1", menuTitle(1, 0))
							menuNow = 1
							ShowMenu(1)
						Case 2, 4, 7, 8, 9, 13
							PageCurrent = 1 : PageTotal = 1
							menuNow = 2
							ReSetMenuLevel(menuNow - 1)
							SetMenuLevel(menuNow, "Menu_" & tmpMenuNo.ToString, menuTitle(tmpMenuNo, 0))
							ShowMenu(tmpMenuNo)
						Case 3
							PageCurrent = 1 : PageTotal = 1
							For i As Short = 1 To 3
								ReSetMenuLevel(i)
							Next
							ShowMenu(tmpMenuNo)
						Case 6
							PageCurrent = 1 : PageTotal = 1
							' Back and the breadcrumb rebuild the Juyin level where it stands.
							If menuLevel(menuNow).Menu <> "Menu_6" Then menuNow += 1
							For i As Short = 1 To menuNow - 1
								ReSetMenuLevel(i)
							Next
							SetMenuLevel(menuNow, "Menu_6", menuTitle(tmpMenuNo, 0))
							ShowMenu(6)
							' Resets labJuyin to just its two framing characters, so CheckJuyin's
							' key starts empty.
							labJuyin.Text = "　＿" : panel_JuyinShadow.Visible = True : panel_JuyinShadow.BringToFront()
							panel_Juyin.Visible = True : panel_Juyin.BringToFront()
							LastJuyinKey = 999
							inJuyin = True
					End Select
				End If
		End Select
	End Sub
	''' <summary>
	''' Looks up SongID with a parameterised query and builds a jetSong from the row. If the file
	''' exists, the song is appended to Que, inserted right after QuePoint when Inc is set, or
	''' stored in AutoPlayQue(0) when SongQue is false. Otherwise a red status message is shown.
	''' </summary>
	Sub PutInTheQue(ByVal SongID As String, Optional ByVal SongQue As Boolean = True, Optional ByVal Inc As Boolean = False)
		Dim FoundFile As Boolean = False
		Dim songPath As String = ""
		Dim SongFullName As String = ""

		cmd.Parameters.Clear()
		cmd.CommandText = "Select * From qty_SongNew Where ID=?" : cmd.Connection = conn
		cmd.Parameters.AddWithValue("@ID", SongID)
		rs1 = cmd.ExecuteReader
		If rs1.Read Then
			Dim tmpSong As jetSong : Dim tmpPath As jetPath
			With tmpSong
				.Ext = "" : .FullName = "" : .Path = ""
				.SongID = rs1.Item("ID")
				.Word = rs1.Item("Word")
				.SongName = rs1.Item("Title")
				.Volume = rs1.Item("Volume")
				Dim tmpCh As Object = rs1.Item("Channel")
				' Channel 1 or 2 names the music channel and the vocal channel takes the other
				' one. Any other value plays all three as stereo.
				If tmpCh = 1 Then
					.VocalChannel = 2 : .MusicChannel = 1 : .StereoChannel = 3
				ElseIf tmpCh = 2 Then
					.VocalChannel = 1 : .MusicChannel = 2 : .StereoChannel = 3
				Else
					.VocalChannel = 3 : .MusicChannel = 3 : .StereoChannel = 3
				End If
				tmpPath.FullPath = rs1.Item("Path")
				.Filename = rs1.Item("Filename")
				.SingerID = rs1.Item("SingerID")
				.Singer = rs1.Item("Singer")
				.SingerList = rs1.Item("SingerList")
				.SingerSex = rs1.Item("Sex")
				.Count = rs1.Item("Count")
				' An empty Path means the file name lacks its extension, so every Ext is tried in
				' every search Path. "<EXT>" means the name already carries its extension and only
				' the search paths vary.
				If tmpPath.FullPath = "<EXT>" Or tmpPath.FullPath = "" Then
					For p As Integer = 1 To PathCount
						songPath = Path(p).FullPath
						If tmpPath.FullPath = "" Then
							For e As Integer = 1 To ExtCount
								SongFullName = songPath & "/" & .Filename & Ext(e)
								' Exit For here leaves only the extension loop, and the FoundFile
								' check below then leaves the path loop.
								If File.Exists(SongFullName) Then FoundFile = True : Exit For
							Next
						Else
							SongFullName = songPath & "/" & .Filename
							FoundFile = File.Exists(SongFullName)
						End If
						If FoundFile Then Exit For
					Next
				Else
					' When DrivePath is set, it is prefixed to tmpPath.Path in place of the stored
					' full path.
					If DrivePath.Length > 0 Then
						SongFullName = DrivePath & tmpPath.Path & "/" & .Filename
					Else
						SongFullName = tmpPath.FullPath & "/" & .Filename
					End If
					FoundFile = File.Exists(SongFullName)
				End If
				If FoundFile Then
					.FullName = SongFullName
					If SongQue Then
						If Inc Then
							' Shifts entries after QuePoint up by one, working from the end so
							' that none is overwritten. With QueCount 5 and QuePoint 2, entries 5,
							' 4 and 3 move to 6, 5 and 4, and the new song lands at 3. Que needs
							' room for QueCount+1.
							For i As Integer = QueCount To QuePoint + 1 Step -1
								Que(i + 1) = Que(i)
							Next
							QueCount += 1
							Que(QuePoint + 1) = tmpSong
							ShowStatus(txt_Ins & .SongID & "-" & .OSDTitle, 50, "#ffffff")
						Else
							QueCount += 1 : Que(QueCount) = tmpSong
							ShowStatus(txt_Que & .SongID & "-" & .OSDTitle, 50, "#ffffff")
						End If
						' quePlayed is an ID list where each ID ends in "|" and IDs are only ever
						' added, so the lists are recoloured only the first time a song is queued.
						' The leading "|" keeps 12 from matching the end of 112.
						If InStr("|" & quePlayed, "|" & .SongID & "|") = 0 Then
							quePlayed += .SongID & "|"
							If MenuList = JET_menuSONG Then ChangeSongList()
							If MenuList = JET_menuQUE Then ChangeQueList()
						End If
						' When the new entry is the only one after QuePoint, or was inserted next,
						' the next-song state and the marquee are refreshed.
						If (QueCount - QuePoint) = 1 Or Inc Then checkNextSong() : SetMarkeeString("")
						If MenuList = JET_menuQUE Then
							PageTotal = QueCount \ 10
							If QueCount Mod 10 > 0 Then PageTotal += 1
							ShowQue(PageCurrent)
						End If
						' Queuing a song while auto-play is running ends auto-play and cuts the
						' current track.
						If Playing And AutoPlayMode Then AutoPlayMode = False : playFunc("CUT", "")
					Else
						AutoPlayQue(0) = tmpSong
					End If
				Else
					ShowStatus(txt_File & " " & .OSDTitle & " " & txt_NotFound, 50, "#ff0000")
				End If
			End With
		Else
			ShowStatus(txt_NotFound & txt_Song, 50, "#ff0000")
		End If
		' Closing the reader and clearing the parameters leaves the shared cmd and rs1 ready for
		' the next query.
		rs1.Close()
		cmd.Parameters.Clear()
	End Sub
	''' <summary>
	''' Closes the gap at position n by moving later entries down, then recomputes the page count.
	''' It pulls PageCurrent back when it now lies past the last page, so going from 21 to 20
	''' entries moves page 3 back to page 2.
	''' </summary>
	Sub DeleteFromQue(ByVal n As Integer)
		For i As Integer = n + 1 To QueCount
			Que(i - 1) = Que(i)
		Next
		QueCount -= 1
		PageTotal = QueCount \ 10
		If QueCount Mod 10 > 0 Then PageTotal += 1
		If PageCurrent > PageTotal Then
			PageCurrent = PageTotal
		End If
		ShowQue(PageCurrent)
	End Sub
End Class
