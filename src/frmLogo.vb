''' <summary>
''' The logo over the video. No logo art exists, so it shows the program's name.
''' </summary>
Public Class frmLogo
    Inherits frmMsg

    Public Sub New()
        theAlign(ContentAlignment.MiddleCenter)
    End Sub

    Private Sub frmLogo_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        labMsg.Font = New Font(sysFont, Math.Max(1, Height \ 3), FontStyle.Bold, GraphicsUnit.Pixel)
        labMsg.ForeColor = Color.White
        labMsg.Text = txt_Name
    End Sub

    ''' <summary>
    ''' Stops a fade that is running and fades out (FadeTo takes over).
    ''' </summary>
    Public Sub ClearNow(Optional ByVal Speed As Integer = 10)
        FadeTo(0, Speed)
    End Sub
End Class
