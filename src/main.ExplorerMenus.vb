' Handles the main form's menu and toolbar actions for the file explorer: opening, copying and
' opening-with the file chosen in the Files list, opening the folder chosen in the Folders tree,
' and updating the application. Each file action creates a CDFileOptions form and lets
' initFileOption fill it. It then reads the path from that form's controls and closes the form at
' the exit_sub label, which is also where a False result from initFileOption jumps. Some handlers
' are empty and one only shows a notice.
Partial Public Class main
    Inherits System.Windows.Forms.Form

    Private Sub DownloadLatestVersionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DownloadLatestVersionToolStripMenuItem.Click
        ' MsgBox returns a MsgBoxResult, which is stored in an Int16 and compared with vbYes; any
        ' other answer leaves the application running.
        Dim s As Int16 = MsgBox("CallaTia.Net will need to shutdown in order to download and install the current version." & vbCrLf & "Are you sure you want to do this?", MsgBoxStyle.YesNo, "CallaTia.Net")
        If s = vbYes Then
            ' The download address is handed to the shell, and End then stops the whole process at
            ' once, so the form's closing events do not run.
            Shell("explorer http://www.CallaTia.example/Download/Setup.exe", AppWinStyle.MinimizedFocus)
            End
        End If
    End Sub

    Private Sub OpenFileOptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenFileOptionsToolStripMenuItem.Click
        Dim strFile As String
        Dim fileOptions As New CDFileOptions
        If Not initFileOption(fileOptions, "") Then GoTo exit_sub
        strFile = fileOptions.SourceFile.Text
        Dim StartInfo As New System.Diagnostics.ProcessStartInfo
        StartInfo.FileName = strFile
        ' With UseShellExecute set, Windows picks the program registered for the file's extension,
        ' and a file with no association throws, which the Catch below reports.
        StartInfo.UseShellExecute = True

        Try
            'This will start the program linked to the extension
            System.Diagnostics.Process.Start(StartInfo)
        Catch
            MsgBox("This file is not associated with any windows application on your system.", MsgBoxStyle.Information)
        End Try
exit_sub:
        ' This runs after a normal finish and after the GoTo from a failed initFileOption.
        fileOptions.Close()
        fileOptions = Nothing
    End Sub

    Private Sub ExploreFolderMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ExploreFolderMenu.Opening
        If Files.Items.Count = 0 Then
            ' The second menu item is disabled while the Files list is empty and enabled again
            ' once it has items.
            ExploreFolderMenu.Items.Item(1).Enabled = False
        Else
            ExploreFolderMenu.Items.Item(1).Enabled = True
        End If

    End Sub

    Private Sub CopyFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyFileToolStripMenuItem.Click

        Dim fileOptions As New CDFileOptions
        If Not initFileOption(fileOptions, "") Then GoTo exit_sub
        Dim DestFldr As New FolderBrowserDialog
        DestFldr.Description = "Selected destination folder:"
        DestFldr.ShowNewFolderButton = True
        DestFldr.RootFolder = Environment.SpecialFolder.DesktopDirectory
        'make CD Files directory
        Try
            ' MkDir throws when the folder already exists, and the empty Catch ignores that, so
            ' this only makes sure the default destination is there.
            MkDir(CallaTiaPath & "\CD files")
        Catch ex As Exception
        End Try
        'give them default destination folder
        DestFldr.SelectedPath = CallaTiaPath & "\CD files"
        If DestFldr.ShowDialog() = DialogResult.OK Then
            Try
                ' DoEvents lets the form repaint after the dialog closes, before the copy blocks
                ' the UI thread.
                Application.DoEvents()
                ' The destination file name comes from the first selected item's text in Files,
                ' not from the source path.
                FileCopy(fileOptions.SourceFile.Text, DestFldr.SelectedPath & "\" & Files.SelectedItems(0).Text)
                MsgBox("Successfully copied file.")
            Catch ex As Exception
                MsgBox("Failed to copy file to destination folder. " & vbNewLine & "Reason : " & ex.Message)
            End Try
        End If
        DestFldr = Nothing
exit_sub:
        fileOptions.Close()
        fileOptions = Nothing

    End Sub

    Private Sub OpenFolderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenFolderToolStripMenuItem.Click
        Dim fileOptions As New CDFileOptions
        Dim goback As Object
        goback = Folders.SelectedNode.Tag
        ' For example, a root tag "\" becomes "\\", so dropping the last character leaves "\",
        ' while "Docs\" becomes "Docs".
        If goback = "\" Then goback = "\\"

        If Not initFileOption(fileOptions, Strings.Left(goback, Len(goback) - 1)) Then GoTo exit_sub
        ' The quotes keep a path with spaces as one argument.
        Shell("EXPLORER.EXE " & Chr(34) & fileOptions.CDFilePath.Text & Chr(34), AppWinStyle.MaximizedFocus)
exit_sub:
        fileOptions.Close()
        fileOptions = Nothing
    End Sub

    Private Sub SearchFolderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchFolderToolStripMenuItem.Click
        StartExplorerFolderSurfing()
    End Sub

    Private Sub OpenWithToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenWithToolStripMenuItem.Click
        Dim strFile As String
        Dim fileOptions As New CDFileOptions
        If Not initFileOption(fileOptions, "") Then GoTo exit_sub
        strFile = fileOptions.SourceFile.Text
        Try
            ' Any failure here shows a support message asking the user to check the CD.
            DisplayOpenWith(strFile)
        Catch
            MsgBox("Please check your CD and try again. If this problem continues please contact Support@CallaTia.example", MsgBoxStyle.Information)
        End Try
exit_sub:
        fileOptions.Close()
        fileOptions = Nothing
    End Sub

    Public Sub DisplayOpenWith(ByVal strFile As String)
        On Error Resume Next
        ' rundll32 shows the Windows Open With dialog for the path, and On Error Resume Next hides
        ' any Shell failure from the caller.
        Shell("rundll32.exe shell32.dll, OpenAs_RunDLL " & strFile, AppWinStyle.MinimizedFocus)
    End Sub

    Private Sub ToolStrip3_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip3.ItemClicked

    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        ' This button only shows an information message.
        MsgBox("This feature will be available once www.discshare.example comes on-line ;-)", MsgBoxStyle.Information, "CallaTia.Net")
    End Sub

    ''' <summary>
    ''' This handler is empty, so nothing runs when the browser finishes loading a document.
    ''' </summary>
    Private Sub browser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles browser.DocumentCompleted

    End Sub
End Class
