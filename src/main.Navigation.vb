' Turns navigations in the embedded browser into application commands: a link carries a search
' term after "?", or a command after "||" such as a mode switch, a dialog, result paging or
' opening a catalogued file. browser_Navigating stops each command navigation and dispatches it.
' Opening a file reads the disc's XML catalogue, fills a CDFileOptions dialog, then polls CD-ROM
' drives for the matching disc until it is found or the user cancels. StartExplorerSurfing and
' StartExplorerFolderSurfing search a deflate-compressed catalogue and step ExplorerFileIndex
' through the matches, selecting each in the Folders tree and Files list; getTreeNodeByText
' resolves the tree node. Paging uses the shared currentPage and maxPageFound, and stepping keeps
' ExplorerFileIndex and shownfolder between calls.
#Region "Imports"

Imports System.IO
Imports System.Xml
Imports Ripper

#End Region

Partial Public Class main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs before every browser navigation and decides whether the URL is an ordinary page load or
    ''' a command.
    ''' </summary>
    Private Sub browser_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) _
            Handles browser.Navigating
        'ignore SysImages on the CallaTia.Net Interface
        If (InStr(e.Url.LocalPath.ToUpper, "CDCOMMAND") = 0) AndAlso (Strings.Left(e.Url.LocalPath, 1) = "/") Then
            ' A path that starts with "/" and has no CDCOMMAND in it is left to load normally.
            ' Every other path is handled here as a command.
            Exit Sub
        End If

        ' Stopping first keeps the command URL from loading. The page is then redrawn by gotoHome,
        ' by gotoResultPage or by navigating to the current URL again.
        browser.Stop()
        Dim UserInput As Object
        Dim answer As Short

        If InStr(e.Url.LocalPath, "?") > 0 Then
            ' The key is the text between "?" and the next "=", in uppercase. For example,
            ' "x?search=cats" gives "SEARCH".
            Select Case UCase(Strings.Left(Mid(e.Url.LocalPath, InStr(e.Url.LocalPath, "?") + 1), InStr(Mid(e.Url.LocalPath, InStr(e.Url.LocalPath, "?") + 1), "=") - 1))
                Case "SEARCHBOX", "SEARCH"
                    ' The term is everything after the first "=" in the path, trimmed. For
                    ' example, "?search= cats " gives "cats".
                    UserInput = Trim(Mid(e.Url.LocalPath, InStr(e.Url.LocalPath, "=") + 1))
                    SearchBox.Text = UserInput
                    ' DoEvents lets the box repaint with the term before initSearch runs. The
                    ' second Stop cancels anything the browser started during those pumped
                    ' messages.
                    Application.DoEvents()
                    browser.Stop()
                    initSearch()
            End Select
        End If

        ' Only the "||" commands below are matched exactly against the uppercased text after "||".
        ' GotoPage, OldFormat, OpenCDFile, NextPage and PrevPage are found with a case-sensitive
        ' InStr on the whole path, so they can carry arguments.
        If InStr(e.Url.LocalPath, "||") > 0 Then

            Dim LookingFor2 As String
            LookingFor2 = UCase(Mid(e.Url.LocalPath, InStr(e.Url.LocalPath, "||") + 2))
            Select Case LookingFor2
                ' The modes are set through the mode list, which gotoHome reads the mode from.
                Case "UPDATESOFTWARE"
                    ' On Yes, the download is launched and End stops the whole process at once, so
                    ' gotoHome only runs after No.
                    answer = MsgBox("CallaTia.Net will need to shutdown in order to download and install the current version." & vbCrLf & "Are you sure you want to do this?", MsgBoxStyle.YesNo, "CallaTia.Net")
                    If answer = vbYes Then
                        Shell("explorer http://downloads.example/Download/Setup.exe", AppWinStyle.MinimizedFocus)
                        End
                    End If
                    gotoHome()
                Case "CDSCAN"
                    ' StartScan is enabled before the modal scan dialog opens. The home page is
                    ' redrawn once the dialog closes.
                    scanCD.StartScan.Enabled = True
                    scanCD.ShowDialog()
                    gotoHome()
                Case "ALLFILESMODE"
                    ' The leading space is part of each item's text. The explorer searches compare
                    ' SearchCMB.Text against these same four strings.
                    SearchCMB.SelectedItem = " All Files"
                    gotoHome()
                Case "IMAGEMODE"
                    SearchCMB.SelectedItem = " Image Files"
                    gotoHome()
                Case "SOUNDMODE"
                    SearchCMB.SelectedItem = " Sound Files"
                    gotoHome()
                Case "DOCMODE"
                    SearchCMB.SelectedItem = " Document Files"
                    gotoHome()
                Case "OPTIONS"
                    Preferences.ShowDialog()
                    gotoHome()
                Case "HOME"
                    gotoHome()
            End Select


            ' The page number is everything after "GotoPage=", which is 9 characters. For example,
            ' "||GotoPage=3" sets currentPage to 3. The uppercased "GOTOPAGE=3" matches no case
            ' above, so only this test acts on it.
            If InStr(e.Url.LocalPath, "GotoPage") > 0 Then
                'GotoPage=12312312341234
                currentPage = Mid(e.Url.LocalPath, InStr(e.Url.LocalPath, "GotoPage=") + 9)
                gotoResultPage()
            End If

            ' OldFormat marks a catalogue made before this feature existed. The user is told to
            ' rescan, and the current page is shown again.
            If InStr(e.Url.LocalPath, "OldFormat=") > 0 Then
                'This BAD scan. Must Warn and Rescan
                MsgBox("This feature was added after you scanned this CD. Please re-scan the CD to use this feature. Thank you.")
                ' Navigating to the current path again redraws the page the command came from. A
                ' browser with no engine behind it (Mono) has no current page.
                If browser.Url IsNot Nothing Then browser.Navigate(browser.Url.LocalPath)
            End If

            'Begin code to open/save files
            If InStr(e.Url.LocalPath, "OpenCDFile=") > 0 Then
                ' The dialog's fields are filled from the catalogue first. It is shown only once
                ' the disc has been located.
                Dim fileInfo As New CDFileOptions

                Dim locateString As String
                Dim FileID As String
                Dim CDReqd As String
                ' The command is "OpenCDFile=<FileID>*\*<catalogue name>". For example,
                ' "OpenCDFile=7*\*disc1" gives FileID "7" and CDReqd "disc1", which is read from
                ' CallaTiaPath\CDXML\disc1.
                locateString = Mid(e.Url.LocalPath, InStr(e.Url.LocalPath, "OpenCDFile=") + 11)
                ' A local path keeps "/" where Windows shows "\" (Mono on Linux), so "*/*" is read as "*\*".
                locateString = Replace(locateString, "/", "\")
                ' FileID is the text before the first "*\*", and the remainder after it names the
                ' catalogue file.
                FileID = Strings.Left(locateString, InStr(locateString, "*\*") - 1)
                locateString = Mid(locateString, InStr(locateString, "*\*") + 3)

                CDReqd = locateString

                Dim oSearch As CallaTia.Net.FileSearch
                Dim CDXMLDoc As New XmlDocument()

                oSearch = New CallaTia.Net.FileSearch
                ' loadCDXML fills CDXMLDoc from the named catalogue. The FileSearch object is not
                ' needed after that.
                oSearch.loadCDXML(CallaTiaPath & "\CDXML\" & CDReqd, CDXMLDoc)
                oSearch = Nothing

                Dim foundDoc As XmlNode
                Dim AUDIOCD As String
                AUDIOCD = ""
                Try
                    ' When the AudioCD attribute is missing, SelectSingleNode returns Nothing and
                    ' InnerXml throws. The Catch then leaves AUDIOCD empty, which selects the
                    ' data-disc matching below.
                    foundDoc = CDXMLDoc.SelectSingleNode("/CallaTia/CDVolume/@AudioCD")
                    AUDIOCD = foundDoc.InnerXml
                Catch
                    AUDIOCD = ""
                End Try
                ' FileID goes into the predicate unquoted, so it is compared as a number with each
                ' entry's FileID child.
                foundDoc = CDXMLDoc.SelectSingleNode("/CallaTia/CDVolume/" & "FileInfo[FileID=" & FileID & "]")
                ' An audio track entry (.CDA at root "\") gets a made-up name with a two-digit
                ' track number. FileID "7" gives "Track07.CDA", and "12" gives "Track12.CDA".
                If (foundDoc("FileExt").InnerXml = ".CDA") And (foundDoc("FilePath").InnerXml = "\") Then
                    fileInfo.SourceFile.Text = "Track" & IIf(Len(FileID) = 1, "0", "") & FileID & ".CDA"
                    fileInfo.fullfilepath = foundDoc("FilePath").InnerXml & "\" & "Track" & IIf(Len(FileID) = 1, "0", "") & FileID & ".CDA"
                    fileInfo.CDFilePath.Text = foundDoc("FilePath").InnerXml
                    fileInfo.filename.Text = "Track" & IIf(Len(FileID) = 1, "0", "") & FileID & ".CDA"
                Else
                    fileInfo.SourceFile.Text = foundDoc("FileName").InnerText
                    ' fullfilepath is FilePath, a "\" and then FileName. It has no drive letter;
                    ' the letter is added once the disc is found.
                    fileInfo.fullfilepath = foundDoc("FilePath").InnerText & "\" & foundDoc("FileName").InnerText
                    fileInfo.CDFilePath.Text = foundDoc("FilePath").InnerText
                    fileInfo.filename.Text = foundDoc("FileName").InnerText
                End If

                foundDoc = CDXMLDoc.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")
                fileInfo.volumeLabel.Text = foundDoc.InnerXml()

                foundDoc = CDXMLDoc.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle")
                fileInfo.GivenLabel.Text = foundDoc.InnerXml()
                ' SourceFile now shows the root-relative full path instead of the bare name set
                ' above.
                fileInfo.SourceFile.Text = fileInfo.fullfilepath

                CDXMLDoc = Nothing

                Dim foundcd As Boolean
                ' Each pass reads the drive list again, so a disc inserted after the prompt is
                ' seen. The loop ends when a match is shown or the user cancels the prompt.
                Do
                    foundcd = False
                    drives = DriveInfo.GetDrives()
                    For Each drive In drives
                        If drive.DriveType = DriveType.CDRom Then
                            Try
                                ' An audio disc is matched by its CDDB query string. The drive is
                                ' opened by letter, and lock, refresh and unlock read the disc
                                ' before the query. If the query throws, AUDIOCD is cleared, so
                                ' later drives and passes use label matching instead. Continue For
                                ' skips the label check for this drive.
                                If AUDIOCD <> "" Then
                                    Dim cdd As CDDrive = New CDDrive
                                    If cdd.Open(CChar(Strings.Left(drive.RootDirectory.Name, 1))) Then
                                        cdd.LockCD()
                                        cdd.Refresh()
                                        cdd.UnLockCD()
                                        Dim cddbdiscid As String
                                        cddbdiscid = ""
                                        Try
                                            cddbdiscid = cdd.GetCDDBQuery
                                            If cddbdiscid = AUDIOCD Then
                                                ' The first two characters of the root, such as "D:"
                                                ' from "D:\", are put in front of the root-relative
                                                ' path, giving "D:\dir\file".
                                                fileInfo.fullfilepath = Strings.Left(drive.RootDirectory.Name, 2) & fileInfo.fullfilepath
                                                fileInfo.SourceFile.Text = Strings.Left(drive.RootDirectory.Name, 2) & fileInfo.SourceFile.Text
                                                foundcd = True
                                                Exit For
                                            End If
                                        Catch ex As Exception
                                            AUDIOCD = ""
                                        End Try
                                    End If
                                    cdd = Nothing
                                    Continue For
                                End If
                                ChDir(drive.RootDirectory.Name)
                                ' A drive matches when its volume label equals the catalogue's
                                ' label and the file has a nonzero length. FileLen throws for a
                                ' missing file; the Catch below skips that drive, and a drive that
                                ' is not ready is skipped the same way.
                                If (drive.VolumeLabel = fileInfo.volumeLabel.Text) AndAlso (FileLen(drive.RootDirectory.Name & fileInfo.fullfilepath) > 0) Then
                                    fileInfo.fullfilepath = Strings.Left(drive.RootDirectory.Name, 2) & fileInfo.fullfilepath
                                    fileInfo.SourceFile.Text = Strings.Left(drive.RootDirectory.Name, 2) & fileInfo.SourceFile.Text
                                    foundcd = True
                                    Exit For
                                End If
                            Catch ex As Exception
                                'ignore
                            End Try
                        End If
                    Next

                    If foundcd = True Then
                        fileInfo.ShowDialog()
                        Exit Do
                    End If

                    ' OK runs another pass over the drives. Cancel ends the loop without showing
                    ' the dialog.
                    answer = MsgBox("Please insert the CD labeled " & fileInfo.GivenLabel.Text & " and hit OK", MsgBoxStyle.OkCancel)
                Loop While answer = vbOK

                ' The dialog is closed and released whichever way the loop ended. Navigating to
                ' the current URL then redraws the page that sent the command.
                fileInfo.Close()
                fileInfo = Nothing

                If browser.Url IsNot Nothing Then browser.Navigate(browser.Url.LocalPath)
            End If
            'End Code to Open/Save Files

            If InStr(e.Url.LocalPath, "NextPage") > 0 Then
                ' Paging forward stops at maxPageFound. For example, with currentPage 5 and
                ' maxPageFound 5 the page stays 5.
                currentPage = currentPage + 1
                If currentPage >= maxPageFound Then
                    currentPage = maxPageFound
                End If
                gotoResultPage()
            End If

            If InStr(e.Url.LocalPath, "PrevPage") > 0 Then
                ' Paging back stops at 1, so a PrevPage on page 1 shows page 1 again.
                currentPage = currentPage - 1
                If currentPage <= 1 Then
                    currentPage = 1
                End If
                gotoResultPage()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same as the CDSCAN link: it opens the scan dialog with StartScan enabled and then
    ''' redraws the home page.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        scanCD.StartScan.Enabled = True
        scanCD.ShowDialog()
        gotoHome()
    End Sub

    ''' <summary>
    ''' Searches the whole catalogue named by ExploreFile for the uppercased search term. It selects
    ''' the match at ExplorerFileIndex in the folder tree and file list, and on repeated calls moves
    ''' on to later matches.
    ''' </summary>
    Public Sub StartExplorerSurfing()
        Dim LookingFor As String
        LookingFor = UCase(SearchBox.Text)

        Dim searchDoc As New XmlDocument()
        Dim myNodes As XmlNodeList = Nothing
        Dim XMLFile As FileStream
        ' The catalogue file is a raw deflate stream. It is decompressed while being loaded, and
        ' both streams are closed once the document is in memory.
        XMLFile = New FileStream(CallaTiaPath & "\CDXML\" & ExploreFile, FileMode.Open, FileAccess.Read)
        Dim inflater As New System.IO.Compression.DeflateStream(XMLFile, IO.Compression.CompressionMode.Decompress, False)

        searchDoc.Load(inflater)
        inflater.Close()
        XMLFile.Close()
        If SearchCMB.Text = " All Files" Then
            ' XPath contains() is case-sensitive, so only uppercase text in FileName or FilePath
            ' matches the uppercased term. XPathLiteral makes the term into a quoted literal. Each
            ' mode below adds an exact, uppercase extension filter.
            myNodes = searchDoc.SelectNodes("/CallaTia/CDVolume/" & "FileInfo[FileName[contains(., " & XPathLiteral(UCase(LookingFor)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(LookingFor)) & ")]]")
        End If
        If SearchCMB.Text = " Image Files" Then
            myNodes = searchDoc.SelectNodes("/CallaTia/CDVolume/" & "FileInfo[FileExt='.BMP' or FileExt='.GIF' or FileExt='.JPG']" & "[FileName[contains(., " & XPathLiteral(UCase(LookingFor)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(LookingFor)) & ")]]")
        End If
        If SearchCMB.Text = " Sound Files" Then
            myNodes = searchDoc.SelectNodes("/CallaTia/CDVolume/" & "FileInfo[FileExt='.WAV' or FileExt='.MP3']" & "[FileName[contains(., " & XPathLiteral(UCase(LookingFor)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(LookingFor)) & ")]]")
        End If
        If SearchCMB.Text = " Document Files" Then
            myNodes = searchDoc.SelectNodes("/CallaTia/CDVolume/" & "FileInfo[FileExt='.TXT' or FileExt='.DOC' or FileExt='.XLS']" & "[FileName[contains(., " & XPathLiteral(UCase(LookingFor)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(LookingFor)) & ")]]")
        End If
        ' With no matches the user is told so, and ExplorerFileIndex keeps its value.
        If myNodes.Count = 0 Then
            MsgBox("No folders/files located on the selected media title with the criteria of '" & LookingFor & "'", MsgBoxStyle.Information, "CallaTia.Net")
            Exit Sub
        End If

        ' ExplorerFileIndex lasts between calls. XmlNodeList.Item returns Nothing past the end, so
        ' an index left over from a longer result list falls back to the first match.
        If myNodes.Item(ExplorerFileIndex) Is Nothing Then
            ExplorerFileIndex = 0
        End If

        ' The tree node chosen is the one whose FullPath equals "\" followed by the entry's
        ' FilePath. If there is none, nothing is selected in the tree. The file list is then
        ' refreshed for that folder.
        Folders.SelectedNode = getTreeNodeByText(Folders.Nodes, "\" & myNodes.Item(ExplorerFileIndex)("FilePath").InnerText)
        updateExplorerFiles()

        ' FindItemWithText matches the start of an item's text. If no item matches, nothing is
        ' selected.
        If Files.FindItemWithText(myNodes.Item(ExplorerFileIndex)("FileName").InnerXml) Is Nothing Then
        Else
            ' The shown item's text lacks the term, for example when only the folder path matched.
            ' On the first such call, shownfolder is only set, so that folder stays in view. Later
            ' calls step forward to an entry whose FileName contains the term.
            If InStr(Files.FindItemWithText(myNodes.Item(ExplorerFileIndex)("FileName").InnerXml).Text, LookingFor) = 0 Then
                If shownfolder = True Then
                    Dim fileFound As String
                    Dim firstFileFound As String
                    firstFileFound = myNodes.Item(ExplorerFileIndex)("FilePath").InnerXml
                    fileFound = ""
                    ' Each pass moves the index on and skips entries whose FileName lacks the
                    ' term. Running off the end resets the index to 0 and stops. Otherwise the
                    ' loop stops once such an entry has been selected and scrolled into view.
                    Do
                        ExplorerFileIndex = ExplorerFileIndex + 1

                        If myNodes.Item(ExplorerFileIndex) Is Nothing Then
                            ExplorerFileIndex = 0
                            Exit Do
                        End If

                        If InStr(myNodes.Item(ExplorerFileIndex)("FileName").InnerXml, LookingFor) = 0 Then
                            'move on to next; the top of the loop steps the index
                            fileFound = ""
                            Continue Do
                        End If

                        fileFound = myNodes.Item(ExplorerFileIndex)("FilePath").InnerXml & myNodes.Item(ExplorerFileIndex)("FileName").InnerXml
                        Folders.SelectedNode = getTreeNodeByText(Folders.Nodes, "\" & myNodes.Item(ExplorerFileIndex)("FilePath").InnerText)
                        updateExplorerFiles()
                        Files.FindItemWithText(myNodes.Item(ExplorerFileIndex)("FileName").InnerXml).Selected = True
                        Files.SelectedItems(0).EnsureVisible()
                    Loop Until (fileFound <> firstFileFound) And (fileFound <> "")
                Else
                    shownfolder = True
                End If
            Else
                Files.FindItemWithText(myNodes.Item(ExplorerFileIndex)("FileName").InnerXml).Selected = True
                Files.SelectedItems(0).EnsureVisible()
            End If
        End If
        SearchBox.Focus()
        searchDoc = Nothing
        myNodes = Nothing
    End Sub

    ''' <summary>
    ''' Works like StartExplorerSurfing, but only keeps entries whose FilePath contains the selected
    ''' tree node's Tag minus its last character. For example, the Tag "\DOCS\" restricts the search
    ''' to paths containing "\DOCS".
    ''' </summary>
    Public Sub StartExplorerFolderSurfing()
        Dim LookingFor As String
        LookingFor = UCase(SearchBox.Text)

        Dim searchDoc As New XmlDocument()
        Dim myNodes As XmlNodeList = Nothing
        Dim XMLFile As FileStream
        XMLFile = New FileStream(CallaTiaPath & "\CDXML\" & ExploreFile, FileMode.Open, FileAccess.Read)
        Dim inflater As New System.IO.Compression.DeflateStream(XMLFile, IO.Compression.CompressionMode.Decompress, False)

        searchDoc.Load(inflater)
        inflater.Close()
        XMLFile.Close()
        If SearchCMB.Text = " All Files" Then
            ' The folder filter is applied before the name filter. A Folders.SelectedNode is
            ' required, because its Tag is read to build the filter.
            myNodes = searchDoc.SelectNodes("/CallaTia/CDVolume/" & "FileInfo[FilePath[contains(., """ & UCase(Strings.Left(Folders.SelectedNode.Tag, Len(Folders.SelectedNode.Tag) - 1)) & """)]]" & "[FileName[contains(., " & XPathLiteral(UCase(LookingFor)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(LookingFor)) & ")]]")
        End If
        If SearchCMB.Text = " Image Files" Then
            myNodes = searchDoc.SelectNodes("/CallaTia/CDVolume/" & "FileInfo[FilePath[contains(., """ & UCase(Strings.Left(Folders.SelectedNode.Tag, Len(Folders.SelectedNode.Tag) - 1)) & """)]]" & "[FileExt='.BMP' or FileExt='.GIF' or FileExt='.JPG']" & "[FileName[contains(., " & XPathLiteral(UCase(LookingFor)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(LookingFor)) & ")]]")
        End If
        If SearchCMB.Text = " Sound Files" Then
            myNodes = searchDoc.SelectNodes("/CallaTia/CDVolume/" & "FileInfo[FilePath[contains(., """ & UCase(Strings.Left(Folders.SelectedNode.Tag, Len(Folders.SelectedNode.Tag) - 1)) & """)]]" & "[FileExt='.WAV' or FileExt='.MP3']" & "[FileName[contains(., " & XPathLiteral(UCase(LookingFor)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(LookingFor)) & ")]]")
        End If
        If SearchCMB.Text = " Document Files" Then
            myNodes = searchDoc.SelectNodes("/CallaTia/CDVolume/" & "FileInfo[FilePath[contains(., """ & UCase(Strings.Left(Folders.SelectedNode.Tag, Len(Folders.SelectedNode.Tag) - 1)) & """)]]" & "[FileExt='.TXT' or FileExt='.DOC' or FileExt='.XLS']" & "[FileName[contains(., " & XPathLiteral(UCase(LookingFor)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(LookingFor)) & ")]]")
        End If
        If myNodes.Count = 0 Then
            MsgBox("No folders/files located on the selected media title with the criteria of '" & LookingFor & "'", MsgBoxStyle.Information, "CallaTia.Net")
            Exit Sub
        End If

        ' As in StartExplorerSurfing, an index past the end of this smaller list falls back to the
        ' first match.
        If myNodes.Item(ExplorerFileIndex) Is Nothing Then
            ExplorerFileIndex = 0
        End If

        Folders.SelectedNode = getTreeNodeByText(Folders.Nodes, "\" & myNodes.Item(ExplorerFileIndex)("FilePath").InnerText)
        updateExplorerFiles()

        If Files.FindItemWithText(myNodes.Item(ExplorerFileIndex)("FileName").InnerXml) Is Nothing Then
        Else
            ' The stepping below follows the same rules as in StartExplorerSurfing, but runs over
            ' the folder-limited list.
            If InStr(Files.FindItemWithText(myNodes.Item(ExplorerFileIndex)("FileName").InnerXml).Text, LookingFor) = 0 Then
                If shownfolder = True Then
                    Dim fileFound As String
                    Dim firstFileFound As String
                    firstFileFound = myNodes.Item(ExplorerFileIndex)("FilePath").InnerXml
                    fileFound = ""
                    Do
                        ExplorerFileIndex = ExplorerFileIndex + 1

                        If myNodes.Item(ExplorerFileIndex) Is Nothing Then
                            ExplorerFileIndex = 0
                            Exit Do
                        End If

                        If InStr(myNodes.Item(ExplorerFileIndex)("FileName").InnerXml, LookingFor) = 0 Then
                            'move on to next; the top of the loop steps the index
                            fileFound = ""
                            Continue Do
                        End If

                        fileFound = myNodes.Item(ExplorerFileIndex)("FilePath").InnerXml & myNodes.Item(ExplorerFileIndex)("FileName").InnerXml
                        Folders.SelectedNode = getTreeNodeByText(Folders.Nodes, "\" & myNodes.Item(ExplorerFileIndex)("FilePath").InnerText)
                        updateExplorerFiles()
                        Files.FindItemWithText(myNodes.Item(ExplorerFileIndex)("FileName").InnerXml).Selected = True
                        Files.SelectedItems(0).EnsureVisible()
                    Loop Until (fileFound <> firstFileFound) And (fileFound <> "")
                Else
                    shownfolder = True
                End If
            Else
                Files.FindItemWithText(myNodes.Item(ExplorerFileIndex)("FileName").InnerXml).Selected = True
                Files.SelectedItems(0).EnsureVisible()
            End If
        End If
        SearchBox.Focus()
        searchDoc = Nothing
        myNodes = Nothing
    End Sub

    ''' <summary>
    ''' Searches depth-first, checking each node before its children, and returns the first node
    ''' whose FullPath equals the text exactly. FullPath joins ancestor texts with the tree's
    ''' PathSeparator. It returns Nothing if no node matches, which clears the selection when
    ''' assigned to SelectedNode.
    ''' </summary>
    Public Function getTreeNodeByText(ByVal tnc As TreeNodeCollection, ByVal text As String) As TreeNode
        For Each tn As TreeNode In tnc
            If tn.FullPath = text Then
                Return tn
            End If
            If tn.Nodes.Count > 0 Then
                Dim tn2 As TreeNode = getTreeNodeByText(tn.Nodes, text)
                If Not tn2 Is Nothing Then
                    Return tn2
                End If
            End If
        Next
        Return Nothing
    End Function
End Class
