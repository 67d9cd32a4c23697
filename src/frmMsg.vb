''' <summary>
''' An on-screen display over the video: one line of text that fades in and out.
''' </summary>
Public Class frmMsg
    ''' <summary>
    ''' The window's height in twentieths of the video width (Player_Resize), and the font family.
    ''' </summary>
    Public msgSize As Double = 1
    Public msgFont As String
    Private FadeSpeed As Integer
    Private xOpacity As Integer
    Private placed As Point

    ''' <summary>
    ''' n is a System.Drawing.ContentAlignment value: 2 is TopCenter, 4 is TopRight.
    ''' </summary>
    Public Sub theAlign(ByVal n As Integer)
        labMsg.TextAlign = n
    End Sub

    ''' <summary>
    ''' Shows Msg in the HTML colour given and fades in to opacity_OSDMsg by steps of Speed.
    ''' </summary>
    Public Sub ShowMsg(ByVal Msg As String, Optional ByVal Speed As Integer = 10, Optional ByVal Color As String = "#ffffff")
        labMsg.Font = New Font(If(msgFont, sysFont), Math.Max(1, ClientSize.Height * 0.6), FontStyle.Bold, GraphicsUnit.Pixel)
        labMsg.ForeColor = theColor(Color)
        labMsg.Text = Msg
        FadeTo(opacity_OSDMsg, Speed)
    End Sub

    ''' <summary>
    ''' Under Mono the window manager's keep-above hint does not outlast a hide (ShowStatus hides
    ''' OSD_Message), so it is set again when the window shows, as Windows keeps it.
    ''' </summary>
    Private Sub frmMsg_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Visible Then TopMost = False : TopMost = True
    End Sub

    ''' <summary>
    ''' A display only: its window takes no input, so showing it leaves the keyboard with the
    ''' main window (Mono gives the X window no input hint for WS_DISABLED).
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.Style = cp.Style Or &H8000000 ' WS_DISABLED
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Under Mono a borderless form shown again reports (0,0) while its window stays where it
    ''' was; the window keeps the place the program gave it, so Player_Move's offsets hold.
    ''' </summary>
    Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As BoundsSpecified)
        placed = New Point(x, y)
        MyBase.SetBoundsCore(x, y, width, height, specified)
    End Sub

    Protected Overrides Sub OnLocationChanged(ByVal e As EventArgs)
        If Location <> placed Then Location = placed
        MyBase.OnLocationChanged(e)
    End Sub

    Public Sub ClearMsg(Optional ByVal Speed As Integer = 10)
        FadeTo(0, Speed)
    End Sub

    ''' <summary>
    ''' Ends a fade that is running and fades out from where it stands (FadeTo takes over).
    ''' </summary>
    Public Sub ClearMsgNow(Optional ByVal Speed As Integer = 10)
        ClearMsg(Speed)
    End Sub

    ''' <summary>
    ''' Steps the opacity towards theOpacity percent by timer, or sets it at once when FadeEffect
    ''' is off. A later call takes over from a fade that is running.
    ''' </summary>
    Public Sub FadeTo(ByVal theOpacity As Integer, Optional ByVal FadeSpd As Integer = 2)
        If FadeEffect = False Then
            timerFade.Enabled = False
            Me.Opacity = theOpacity / 100
            Exit Sub
        End If
        xOpacity = theOpacity
        FadeSpeed = IIf(Me.Opacity * 100 > theOpacity, -FadeSpd, FadeSpd)
        timerFade.Enabled = True
    End Sub

    Private Sub timerFade_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timerFade.Tick
        Dim nowOpacity As Double = Me.Opacity * 100
        If nowOpacity = xOpacity Then
            timerFade.Enabled = False
            Exit Sub
        End If
        nowOpacity += FadeSpeed
        ' Clamping lands on the target exactly, so the check above stops the timer.
        If FadeSpeed > 0 Then
            If nowOpacity > xOpacity Then nowOpacity = xOpacity
        Else
            If nowOpacity < xOpacity Then nowOpacity = xOpacity
        End If
        Me.Opacity = nowOpacity / 100
    End Sub
End Class
