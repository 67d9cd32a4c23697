' Declares the main form's state: a set of function labels wired with WithEvents, label arrays for
' a paged list display with colour and page fields, mode flags and countdown values, and Win32
' declarations for finding windows and sending them data. The constructor builds the designer
' controls through InitializeComponent. Dispose releases the designer's component container before
' the base form is disposed.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach to these labels once
    ''' InitializeComponent assigns them.
    ''' </summary>
    Friend WithEvents func_Stop As System.Windows.Forms.Label
    Friend WithEvents func_Ins As System.Windows.Forms.Label
    Friend WithEvents func_Exit As System.Windows.Forms.Label
    Friend WithEvents func_Rep As System.Windows.Forms.Label
    Friend WithEvents func_AB As System.Windows.Forms.Label
    Friend WithEvents func_Volup As System.Windows.Forms.Label
    Friend WithEvents func_Voldn As System.Windows.Forms.Label

    '----------變數---------
    Dim clear_OSD As Boolean = False

    '----------Dim變數-----------
    Dim Channel As Byte
    Dim myX As Integer
    Dim myY As Integer
    Dim osdSwap As Integer = 0
    Dim osdReady As Boolean = True
    Dim queEmpty As Boolean = True
    Dim Message_Next As String = ""
    Dim Message_Now As String = ""
    Dim InClearOSD As Boolean = False
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 8 labels (indices 0 to 7), and the size-11
    ''' arrays below hold 12 each, one per list row.
    ''' </summary>
    Dim labLevel(7) As Label 'Label上的星星等級
    Dim labSpace(7) As Label 'Label上的分隔線
    Dim labNum(11) As Label 'Label上的編號
    Dim labSinger(11) As Label '歌星1
    Dim labID(11) As Label
    Dim labSingerExt(11) As Label '歌星2
    Dim labTitle(11) As Label '歌名
    Dim labPage As Label '頁數
    Dim labKeyin As Label 'keyin標籤
    Dim colorMale As Color
    Dim colorFemale As Color
    Dim colorGroup As Color
    Dim PageCurrent As Short
    Dim PageTotal As Short
    Dim labNumLoc As Point
    Dim Remaining As Boolean = False
    Dim isStart As Boolean = False
    ''' <summary>
    ''' Starts on the menu value held in JET_menuSONG.
    ''' </summary>
    Dim MenuList As Integer = JET_menuSONG
    Dim quePlayed As String = ""
    Dim AutoPlayMode As Boolean = False
    Dim UserStop As Boolean = False
    Dim inShowMenu As Boolean = False
    Dim StatusTime As Integer = 30
    Dim inJuyin As Boolean = False
    Dim jetRM As Boolean = False
    Dim jetMode As Byte = 2
    Dim waitTime As Integer = 300
    Dim LastVolume As Integer = 0
    Dim sizeMenuStandard, sizeMenuVS As Double
    ''' <summary>
    ''' The counter starts at JET_JuyinTimeOut, and inScreenCount likewise starts at
    ''' JET_ScreenCount.
    ''' </summary>
    Dim JuyinK As Integer = JET_JuyinTimeOut
    Dim Juyin As Boolean = False
    Dim JuyinPos As Integer = 0
    Dim LastJuyinKey As Integer = 0
    Dim inScreenText As String = ""
    Dim inScreen As Boolean = False
    Dim inScreenCount As Integer = JET_ScreenCount

    Dim MenuArea As mod宣告.jetLocation
    Dim InsertMode As Boolean = False
    Dim DeleteMode As Boolean = False
    Dim xMouseOver As Color
    Dim xMouseDown As Color

    Dim FadeSpeed As Integer = 2
    Dim InFade As Boolean = False
    Dim xOpacity As Integer
    ''' <summary>
    ''' Bound 20 gives 21 button slots, 0 through 20.
    ''' </summary>
    Dim cmdNum(20) As Button

    '----------Const-------------
    Private Const WM_COPYDATA As Short = &H4A

    '----------Win Function-----------
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal Hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As COPYDATASTRUCT) As Integer
    ''' <summary>
    ''' Returns a window handle as a 32-bit Integer, or 0 when no matching window exists; such a
    ''' handle can be passed to SendMessage above.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    ''' <summary>
    ''' The child title is marshalled as an ANSI string to match the A-suffixed entry point.
    ''' </summary>
    Private Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hWnd1 As Integer, ByVal hWnd2 As Integer, ByVal lpsz1 As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpsz2 As String) As Integer

    Dim funcColor As Color

    ''' <summary>
    ''' InitializeComponent must run first, since every control field stays Nothing until it is
    ''' created there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is still disposed even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
