Imports JetKTV2010.Tests.ProgramFixture

<Collection("Program")>
Public Class ScreenAndExitTests
    <Fact>
    Public Sub ExtendedModePutsTheVideoOnTheSecondScreenAndSingleModeFollowsTheWindow()
        Idle()
        Ui(Sub()
               Dim video As frmExt = JetKTV2010.My.MyProject.Forms.frmExt
               ' ScreenExt picks the screen from Screen.AllScreens; in extended mode InitForms
               ' puts the video at that screen's origin and gives it that screen's width.
               Dim second As Rectangle = Screen.AllScreens(ScreenExt).Bounds
               ExtMode = True
               InitForms()
               Assert.True(ExtMode)
               Assert.Equal(second.Location, video.Location)
               Assert.Equal(second.Width, video.Width)
               ExtMode = False
               InitForms()
               Assert.Equal(MainForm.Left + playerLoc.Left, video.Left)
               ' Dragging the window moves the player with it.
               Raise(MainForm, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
               Raise(MainForm, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 130, 90, 0))
               Assert.Equal(MainForm.Left + playerLoc.Left, video.Left)
               Assert.Equal(MainForm.Top + playerLoc.Top, video.Top)
               MainForm.Left -= 30 : MainForm.Top += 10
           End Sub)
    End Sub

    <Fact>
    Public Sub OsdShownAgainAfterAStatusKeepsItsPlaceAndTheKeys()
        Idle()
        ' Activating first lets the check below show that showing the status does not take focus
        ' from the main form.
        Ui(Sub() MainForm.Activate())
        Dim place As Point = Ui(Function() OSD_Message.Location)
        Ui(Sub() MainForm.ShowStatus("status", 1))
        WaitFor(Function() OSD_Message.Visible)
        Threading.Thread.Sleep(1000)
        Ui(Sub()
               Assert.Same(MainForm, Form.ActiveForm)
               Assert.Equal(place, OSD_Message.Location)
               Player_Move(JetKTV2010.My.MyProject.Forms.frmExt.Left, JetKTV2010.My.MyProject.Forms.frmExt.Top)
               Assert.Equal(place, OSD_Status.Location)
               ' The key-in OSD sits directly below the message OSD.
               Assert.Equal(place.Y + OSD_Message.Height, OSD_Keyin.Top)
           End Sub)
    End Sub

    <Fact>
    Public Sub ExitRestoresTheSoundCardAndClosesTheDatabase()
        ' The exit path runs in a separate mono process started with "exit"; its output is read to
        ' the end before WaitForExit so the wait cannot stall on a full pipe.
        Dim child As New Process With {.StartInfo = New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDir, "JetKTV2010.Tests.exe") & """ exit") With {.UseShellExecute = False, .RedirectStandardOutput = True}}
        child.Start()
        Dim output As String = child.StandardOutput.ReadToEnd()
        Assert.True(child.WaitForExit(30000))
        Assert.Contains("before key=1 env=1 eq=1", output)
        ' After exit, the child must print zeros for key, env and eq and a Closed database,
        ' against the ones it printed before.
        Assert.Contains("key=0 env=0 eq=0 db=Closed", output)
    End Sub
End Class
