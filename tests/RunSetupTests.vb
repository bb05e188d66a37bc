''' <summary>
''' Tests the "Run Setup Again" flow of Form1 and its WriteTextToFile helper. Each setup test first
''' calls NewDrive for a fresh temp folder laid out by the stubs/drive script and made current.
''' Relative paths such as C:/... and setup.log then resolve inside that folder. ClickRun then
''' drives the form and returns the status label text.
''' </summary>
Public Class RunSetupTests

    ''' <summary>
    ''' Four directory levels above the test output folder; the stubs/drive script is looked up
    ''' under it.
    ''' </summary>
    Private Shared ReadOnly Top As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
    Private Const DesktopFile As String = "C:/Users/Public/Desktop/Reset Print Spooler.bat"

    ' Lays out the stand-in drive C: in a new folder and makes it the current one.
    Private Shared Sub NewDrive()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        ' Both paths are quoted so spaces survive, and WaitForExit makes sure the layout exists
        ' before the form runs.
        Process.Start(New ProcessStartInfo("sh", """" & Top & "/stubs/drive"" """ & dir & """") With {.UseShellExecute = False}).WaitForExit()
        Environment.CurrentDirectory = dir
    End Sub

    ' Shows Form1 and clicks "Run Setup Again", closing each message box as it opens.
    Private Shared Function ClickRun() As String
        Using form As New Reset_Spooler.Form1(), closer As New Timer With {.Interval = 200}
            ' The Forms timer ticks on the UI thread while a modal box pumps messages, so each
            ' tick closes every form except Form1.
            AddHandler closer.Tick, Sub()
                                        ' ToList copies the collection first, because closing a
                                        ' form removes it from OpenForms mid-loop.
                                        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If open IsNot form Then open.Close()
                                        Next
                                    End Sub
            form.Show()
            closer.Start()
            ' PerformClick runs the handler synchronously, so the status is read after the whole
            ' sequence returns.
            CType(form.Controls("cmdRun"), Button).PerformClick()
            Return form.Controls("lblStatus").Text
        End Using
    End Function

    <Fact>
    Public Sub RunSetupRunsBothScriptsAndWritesTheDesktopFile()
        NewDrive()
        Dim status As String = ClickRun()
        Assert.Equal("Created the Scheduled Task." & vbCrLf & vbCrLf & "Allowed User to Run Task." & vbCrLf & vbCrLf &
                     "Created BAT File on Desktop." & vbCrLf & vbCrLf & vbCrLf &
                     "Look for 'Reset Print Spooler' on the Desktop" & vbCrLf & vbCrLf & "You may close this application" & vbCrLf, status)
        Assert.Equal("schtasks /run /tn reset_print_spooler" & vbCrLf, File.ReadAllText(DesktopFile))
        Dim log As String() = {}
        ' The scripts may log after the click returns, so poll up to 50 × 100 ms = 5 seconds for
        ' both lines.
        For i As Integer = 1 To 50
            If File.Exists("setup.log") Then log = File.ReadAllLines("setup.log")
            If log.Length >= 2 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(2, log.Length)
        Assert.StartsWith("schtasks /create /f /tn reset_print_spooler /ru SYSTEM", log(0))
        Assert.StartsWith("icacls %windir%\System32\Tasks\reset_print_spooler /grant Users:RX", log(1))
    End Sub

    <Fact>
    Public Sub MissingScriptSkipsTheRemainingStepsAndShowsTheFailure()
        NewDrive()
        ' With the second script gone, only the first success line precedes "Setup failed: ".
        File.Delete("C:/Zaldatia/ResetPrintSpooler/2.AllowRunByUsers.bat")
        Assert.StartsWith("Created the Scheduled Task." & vbCrLf & vbCrLf & "Setup failed: ", ClickRun())
        Assert.False(File.Exists(DesktopFile))
    End Sub

    <Fact>
    Public Sub WriteTextToFileAppendsOrOverwrites()
        Dim file As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Using form As New Reset_Spooler.Form1()
            Assert.True(form.WriteTextToFile("one", file))
            ' Without the third argument each write appends a line ending in CRLF; True
            ' overwrites.
            Assert.True(form.WriteTextToFile("two", file))
            Assert.Equal("one" & vbCrLf & "two" & vbCrLf, IO.File.ReadAllText(file))
            Assert.True(form.WriteTextToFile("three", file, True))
            Assert.Equal("three" & vbCrLf, IO.File.ReadAllText(file))
            ' The parent folder does not exist, so the write reports False instead of throwing.
            Assert.False(form.WriteTextToFile("four", Path.Combine(file & ".missing", "x.bat")))
        End Using
    End Sub

End Class
