''' <summary>
''' The program's exit ends the process (End), so the exit test runs it in a process of its own:
''' "JetKTV2010.Tests.exe exit" starts the program on the folder the test run prepared, changes the
''' sound card, clicks exit and, as the process ends, prints what the card and the database hold.
''' </summary>
Public Module ExitChild
    Public Sub Main(ByVal args() As String)
        ProgramFixture.Start()
        Threading.Thread.Sleep(500)

        AddHandler AppDomain.CurrentDomain.ProcessExit,
            Sub() Console.WriteLine("key={0} env={1} eq={2} db={3}", CMAudio_GetKeyShift(), CMAudio_GetEnvMode(), CMAudio_GetEQMode(), conn.State)
        ProgramFixture.Ui(Sub()
                              ProgramFixture.MainForm.playFunc("KEYUP")
                              ProgramFixture.MainForm.playFunc("ENV")
                              ProgramFixture.MainForm.playFunc("EQ")
                              Console.WriteLine("before key={0} env={1} eq={2}", CMAudio_GetKeyShift(), CMAudio_GetEnvMode(), CMAudio_GetEQMode())
                              ProgramFixture.Raise(ProgramFixture.MainForm.cmdExit, "OnClick", EventArgs.Empty)
                          End Sub)
        Threading.Thread.Sleep(30000)
    End Sub
End Module
