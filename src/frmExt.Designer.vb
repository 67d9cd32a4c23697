<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExt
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

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExt))
        Me.player = New AxWMPLib.AxWindowsMediaPlayer
        Me.timerFade = New System.Windows.Forms.Timer(Me.components)
        Me.playerEffect = New AxWMPLib.AxWindowsMediaPlayer
        CType(Me.player, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.playerEffect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'player
        '
        Me.player.Enabled = True
        Me.player.Location = New System.Drawing.Point(1, 0)
        Me.player.Name = "player"
        Me.player.OcxState = CType(resources.GetObject("player.OcxState"), System.Windows.Forms.AxHost.State)
        Me.player.Size = New System.Drawing.Size(303, 193)
        Me.player.TabIndex = 0
        '
        'timerFade
        '
        Me.timerFade.Interval = 30
        '
        'playerEffect
        '
        Me.playerEffect.Enabled = True
        Me.playerEffect.Location = New System.Drawing.Point(32, 259)
        Me.playerEffect.Name = "playerEffect"
        Me.playerEffect.OcxState = CType(resources.GetObject("playerEffect.OcxState"), System.Windows.Forms.AxHost.State)
        Me.playerEffect.Size = New System.Drawing.Size(32, 27)
        Me.playerEffect.TabIndex = 25
        '
        'frmExt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(531, 319)
        Me.Controls.Add(Me.playerEffect)
        Me.Controls.Add(Me.player)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmExt"
        Me.Opacity = 0
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.player, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.playerEffect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents player As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents timerFade As System.Windows.Forms.Timer
    Friend WithEvents playerEffect As AxWMPLib.AxWindowsMediaPlayer
End Class
