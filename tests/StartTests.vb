''' <summary>
''' Starts the built ResetSpooler.exe under mono and passes only if it is still running after four
''' seconds, killing it before asserting.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub WindowOpensAndStaysUp()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ResetSpooler.exe")
        Using p As Process = Process.Start("mono", """" & exe & """")
            Threading.Thread.Sleep(4000)
            Dim running As Boolean = Not p.HasExited
            If running Then p.Kill()
            Assert.True(running, "the program ended during start")
        End Using
    End Sub

End Class
