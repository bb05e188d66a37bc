' Runs two setup batch scripts in order, logging each step to the status label and confirming it
' with a message box. It then writes a desktop batch file whose one command starts the scheduled
' task named reset_print_spooler. WriteTextToFile does that write and reports failure as False
' instead of throwing. On load, the title bar shows the assembly name and version.
Option Explicit On
Imports System.IO

Public Class Form1

    Private Sub cmdRun_Click(sender As Object, e As EventArgs) Handles cmdRun.Click

        Dim sFileName As String = ""
        Dim sContent As String = ""

        ' Any exception skips the remaining steps; the label keeps the messages already added
        ' and then shows the error.
        Try
            lblStatus.Text = ""

            ' Shell waits at most 10 milliseconds for the script and then continues. The message
            ' box after each step blocks until the user dismisses it.
            Shell("C:\Zaldatia\ResetPrintSpooler\1.CreateScheduledTask.bat", vbNormalFocus, True, 10)
            lblStatus.Text = lblStatus.Text & "Created the Scheduled Task." & Constants.vbCrLf
            lblStatus.Text = lblStatus.Text & Constants.vbCrLf
            MsgBox("Created the Scheduled Task")

            Shell("C:\Zaldatia\ResetPrintSpooler\2.AllowRunByUsers.bat", vbNormalFocus, True, 10)
            lblStatus.Text = lblStatus.Text & "Allowed User to Run Task." & Constants.vbCrLf
            lblStatus.Text = lblStatus.Text & Constants.vbCrLf
            MsgBox("Allowed User to Run Task")

            '==== writing a batch file that will have the command recorded
            sFileName = "C:\Users\Public\Desktop\Reset Print Spooler.bat"
            sContent = "schtasks /run /tn reset_print_spooler"
            ' Overwrite is True, so running setup again replaces the desktop file instead of
            ' adding a second copy of the command.
            If WriteTextToFile(sContent, sFileName, True) = True Then
                lblStatus.Text = lblStatus.Text & "Created BAT File on Desktop." & Constants.vbCrLf
                lblStatus.Text = lblStatus.Text & Constants.vbCrLf
                lblStatus.Text = lblStatus.Text & Constants.vbCrLf
                lblStatus.Text = lblStatus.Text & "Look for 'Reset Print Spooler' on the Desktop" & Constants.vbCrLf
            Else
                lblStatus.Text = lblStatus.Text & "Could not create BAT File on Desktop." & Constants.vbCrLf
            End If
            lblStatus.Text = lblStatus.Text & Constants.vbCrLf
            lblStatus.Text = lblStatus.Text & "You may close this application" & Constants.vbCrLf

        Catch ex As Exception
            lblStatus.Text = lblStatus.Text & "Setup failed: " & ex.Message & Constants.vbCrLf
        End Try

    End Sub
    ''' <summary>
    ''' With bOverwrite False, text is appended to an existing file; otherwise any existing file is
    ''' deleted first. A CRLF is always added after sText.
    ''' </summary>
    Public Function WriteTextToFile(ByVal sText As String, ByVal sFile As String, Optional ByVal bOverwrite As Boolean = False) As Boolean


        Dim bOK As Boolean = False

        Try

            If bOverwrite = True Then
                If IO.File.Exists(sFile) Then
                    IO.File.Delete(sFile)
                End If
            End If

            Dim oStreamWriter As StreamWriter
            ' After the optional delete, this branch decides between appending and creating a new
            ' file.
            If (IO.File.Exists(sFile)) Then
                oStreamWriter = IO.File.AppendText(sFile)
            Else
                oStreamWriter = File.CreateText(sFile)
            End If

            oStreamWriter.Write(sText & vbCrLf)
            oStreamWriter.Flush()
            oStreamWriter.Close()
            oStreamWriter = Nothing

            bOK = True

        Catch ex As Exception
            bOK = False
        End Try

        Return bOK

    End Function

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.AssemblyName & ", v." & My.Application.Info.Version.ToString
    End Sub
End Class
