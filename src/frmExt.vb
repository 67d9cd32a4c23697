' Hosts a media player that fills the form, and shows or hides the form by moving its opacity
' between 0 and 100 percent. FadeTo applies the target at once when UseTextLogo is set or
' FadeEffect is off. Otherwise it stores the target and a signed step, and timerFade's ticks move
' the opacity there, then stop the timer.
Imports WMPLib

Public Class frmExt
    Private FadeSpeed As Integer
    Private InFade As Boolean = False
    Private xOpacity As Integer

    Public Sub SetChannel(ByVal Channel As Integer)
        ' The value shifts up by one and 4 wraps to 1, so 0 gives 1 and 3 gives 1. The index is
        ' set only when at least two audio languages exist.
        Channel += 1
        If Channel = 4 Then
            Channel = 1
        End If

        Dim xObj As IWMPControls3
        xObj = player.Ctlcontrols

        If xObj.audioLanguageCount >= 2 Then
            xObj.currentAudioLanguageIndex = Channel
        End If

    End Sub
    Public Sub ShowPlayer(ByVal Showing As Boolean)
        If Showing = True Then
            Call FadeTo(100)
        Else
            Call FadeTo(0)
        End If
    End Sub
    Public Sub SetPlayerSize()
        player.Left = 0
        player.Top = 0
        player.Height = Me.Height
        player.Width = Me.Width
    End Sub
    Private Sub frmExt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call SetPlayerSize()
    End Sub
    Private Sub player_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles player.PlayStateChange
        Call frmMain.PlayerStatusChange()
    End Sub

    Private Sub frmExt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call SetPlayerSize()
    End Sub

    Private Sub player_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles player.GotFocus
        frmLogo.BringToFront()
        OSD_Message.BringToFront()
        frmMain.BringToFront()
    End Sub

    Sub FadeTo(ByVal theOpacity As Integer, Optional ByVal FadeSpd As Integer = 2)

        ' In text logo mode the fade is skipped: the player is hidden at zero and the form jumps
        ' straight to the target.
        If UseTextLogo = True Then
            If theOpacity = 0 Then
                player.Visible = False
            Else
                player.Visible = True
            End If

            Me.Opacity = theOpacity / 100

            Exit Sub

        End If

        If FadeEffect = False Then
            Me.Opacity = theOpacity / 100
            Exit Sub
        End If

        ' A call while a fade runs takes it over, so PlayerFadeout's wait for its target ends.

            xOpacity = theOpacity

            FadeSpeed = FadeSpd

            timerFade.Enabled = True

            InFade = True

            ' The step's sign follows the direction: at 40 percent, a target of 100 gives +2 per
            ' tick and a target of 0 gives -2.
            If Me.Opacity * 100 > theOpacity Then

                FadeSpeed = -FadeSpd

            Else

                FadeSpeed = FadeSpd

            End If




    End Sub

    Private Sub timerFade_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerFade.Tick

        Dim nowOpacity As Double = Me.Opacity * 100

        If nowOpacity = xOpacity Then
            timerFade.Enabled = False
            InFade = False
            Exit Sub
        End If

        nowOpacity += FadeSpeed

        ' Clamping lets the equality check above end the fade: from 99 with step 2, 101 is cut to
        ' 100 and the next tick stops the timer.
        If FadeSpeed > 0 Then

            If nowOpacity > xOpacity Then nowOpacity = xOpacity

        Else

            If nowOpacity < xOpacity Then nowOpacity = xOpacity

        End If


        Me.Opacity = nowOpacity / 100

    End Sub

    Private Sub player_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles player.Enter

    End Sub

End Class
