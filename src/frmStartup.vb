''' <summary>
''' The start form: shows each load step's status while init() loads the program.
''' </summary>
Public Class frmStartup
    Private Sub frmStartup_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        init()
    End Sub
End Class
