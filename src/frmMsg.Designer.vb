<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsg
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
        Me.components = New System.ComponentModel.Container
        Me.labMsg = New System.Windows.Forms.Label
        Me.timerFade = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'labMsg
        '
        Me.labMsg.BackColor = System.Drawing.Color.Black
        Me.labMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labMsg.Name = "labMsg"
        Me.labMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'timerFade
        '
        Me.timerFade.Interval = 30
        '
        'frmMsg
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(400, 40)
        Me.Controls.Add(Me.labMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMsg"
        Me.Opacity = 0
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents labMsg As System.Windows.Forms.Label
    Friend WithEvents timerFade As System.Windows.Forms.Timer
End Class
