<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartup
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.labStatus = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'labStatus
        '
        Me.labStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.labStatus.ForeColor = System.Drawing.Color.White
        Me.labStatus.Name = "labStatus"
        Me.labStatus.Size = New System.Drawing.Size(400, 30)
        Me.labStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmStartup
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(400, 120)
        Me.Controls.Add(Me.labStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmStartup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "JetKTV2010"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents labStatus As System.Windows.Forms.Label
End Class
