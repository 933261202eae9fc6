' Offers three actions on the single file named in SourceFile: open it with its registered
' application, show its folder in Explorer, or copy it into a chosen folder. Every action except a
' failed open ends by hiding and closing the dialog, and the copy reports its progress through
' main.status.
Option Strict On
Public Class CDFileOptions
    Public fullfilepath As String

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Hide()
        Me.Close()
    End Sub
    Public Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim file As String = SourceFile.Text
        Dim processS As New ProcessStartInfo
        processS.FileName = file
        ' Going through the shell lets Windows pick the program registered for the file's
        ' extension, so documents open as well as executables.
        processS.UseShellExecute = True
        Try
            Process.Start(processS)
            Me.Hide()
            Me.Close()
        Catch
            ' Any failure to start is reported as a missing file association, and the button is
            ' disabled so the same failing open cannot be retried.
            MsgBox("This file is not associated with any windows application on your system.", MsgBoxStyle.Information)
            Me.Button1.Enabled = False
        End Try
    End Sub
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The path is quoted so that a folder containing spaces reaches Explorer as one argument.
        Shell("EXPLORER.EXE """ + CDFilePath.Text + """", AppWinStyle.MaximizedFocus)
        Me.Hide()
        Me.Close()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim folderDialog As New FolderBrowserDialog
        folderDialog.Description = "Selected destination folder:"
        folderDialog.ShowNewFolderButton = True
        folderDialog.RootFolder = Environment.SpecialFolder.DesktopDirectory

        Try
            ' The default folder is created so the dialog can start there; the error raised when
            ' it already exists is swallowed.
            MkDir(main.CallaTiaPath + "\CD files")
        Catch ex As Exception
        End Try
        folderDialog.SelectedPath = main.CallaTiaPath + "\CD files"

        Dim ret As DialogResult = folderDialog.ShowDialog
        If ret = Windows.Forms.DialogResult.OK Then
            Try

                main.status.Text = "Copying File..."
                ' Lets the status label repaint before the copy, which blocks until it finishes.
                Application.DoEvents()
                ' The destination name comes from the filename box, not from the source path.
                FileCopy(SourceFile.Text, folderDialog.SelectedPath + "\" + Me.filename.Text)
                MsgBox("Successfully copied file.")
                main.status.Text = ""
            Catch ex As Exception
                main.status.Text = ""
                MsgBox("Failed to copy file to destination folder. " + vbNewLine + "Reason : " + ex.Message)
            End Try

        End If

        Me.Hide()
        Me.Close()
        main.status.Text = ""

        folderDialog = Nothing
    End Sub
End Class
