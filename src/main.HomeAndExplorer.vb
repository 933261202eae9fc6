' Drives the main window's home page, search-result paging and CD explorer. gotoHome totals every
' catalogue file found as .CDX under CallaTiaPath\CDXML, shows the disc count in five digit images
' and fills placeholders in a local HTML template. gotoResultPage does the same kind of
' substitution on a pre-built results page, using the shared currentPage and maxPageFound, and
' appends page links. Opening a disc sets searchMode to "Explorer" and loads or rebuilds its
' folder tree. Selecting a folder lists its files from the disc's compressed XML, which is cached
' in exploreXML. initFileOption maps a catalogued file back to a physical drive and prompts until
' the disc is found or the user cancels.
Imports System.IO
Imports System.IO.Compression
Imports System.Xml

Partial Public Class main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the explorer controls, sums the totals over all catalogues, draws the disc count and
    ''' writes homepage.htm from the homepage.html template before navigating. Other menu handlers
    ''' call it first and then navigate elsewhere, so its page write and reset still happen.
    ''' </summary>
    Sub gotoHome()
        Dim fileSourcePath As String
        Dim fileDestPath As String

        Dim fP As String = ""

        fileSourcePath = "\homepage.html"
        fileDestPath = "\homepage.html"

        Dim totalMB As Long
        Dim totalcds As Long
        Dim totalfile As Long

        Dim i As Short
        Dim digitPos As Short

        ' Only these four exact texts, each with a leading space, change searchMode. Any other
        ' combo text leaves the previous mode in place, including "Explorer".
        If SearchCMB.Text = " All Files" Then
            searchMode = "All"
        End If
        If SearchCMB.Text = " Image Files" Then
            searchMode = "Images"
        End If
        If SearchCMB.Text = " Document Files" Then
            searchMode = "Documents"
        End If
        If SearchCMB.Text = " Sound Files" Then
            searchMode = "Sounds"
        End If

        Folders.Nodes.Clear()
        CDExplore.Visible = False
        CDExploreHolder.Visible = False
        CDTitle.Text = "N/A"
        Files.Items.Clear()
        Folders.Nodes.Clear()

        totalMB = 0
        totalcds = 0
        totalfile = 0

        ' Dir with a pattern returns the first match, and each later Dir() returns the next one
        ' until it gives an empty string. The loop relies on that sequence, so no other Dir call
        ' may run inside it.
        If Dir(CallaTiaPath + "\CDXML\*.CDX") <> "" Then
            fP = Dir(CallaTiaPath + "\CDXML\*.CDX")
            Do While fP <> ""
                If fP <> "" Then
                    totalcds = totalcds + 1
                End If

                Dim CDXML As New XmlDocument
                Dim nodeFS As XmlNode
                Dim fs As New FileSearch
                fs.loadCDXML(CallaTiaPath + "\CDXML\" + fP, CDXML)
                fs = Nothing
                ' A document that comes back as Nothing is taken back out of the disc count and
                ' adds nothing to the file and size totals.
                If CDXML Is Nothing Then
                    totalcds = totalcds - 1
                Else
                    ' TotalFiles and TotalFileMB are CDVolume attributes summed with CLng, so each
                    ' loaded catalogue needs both, as whole numbers.
                    nodeFS = CDXML.SelectSingleNode("/CallaTia/CDVolume/@TotalFiles")
                    totalfile = totalfile + CLng(nodeFS.InnerXml)
                    nodeFS = CDXML.SelectSingleNode("/CallaTia/CDVolume/@TotalFileMB")
                    totalMB = totalMB + CLng(nodeFS.InnerXml)
                End If
                CDXML = Nothing
                fP = Dir()
            Loop
        End If

        TotalMedia = totalcds

        If Len(CStr(i)) > 5 Then
            TotalMedia = 99999
        End If
        Dim TotalMediaSmall As String
        ' Digit images left over from a longer count are cleared first.
        dd1.Image = Nothing
        dd2.Image = Nothing
        dd3.Image = Nothing
        dd4.Image = Nothing
        dd5.Image = Nothing
        ' i is still 0 here and steps from 1 to the digit count. Mid takes one digit per pass, and
        ' CInt of it indexes the Digits image list, which therefore needs images for 0 to 9.
        For digitPos = 1 To Len(CStr(TotalMedia))
            i = i + 1
            TotalMediaSmall = Mid(CStr(TotalMedia), i, 1)

            ' This right-aligns the count into the five digit images. For 42, Len is 2, so "4"
            ' goes to dd4 and "2" goes to dd5. Digit images to the left of the number stay
            ' cleared.
            Select Case 5 - Len(CStr(TotalMedia)) + i
                Case 1
                    dd1.Image = Digits.Images(CInt(TotalMediaSmall))
                Case 2
                    dd2.Image = Digits.Images(CInt(TotalMediaSmall))
                Case 3
                    dd3.Image = Digits.Images(CInt(TotalMediaSmall))
                Case 4
                    dd4.Image = Digits.Images(CInt(TotalMediaSmall))
                Case 5
                    dd5.Image = Digits.Images(CInt(TotalMediaSmall))
            End Select
        Next

        fileDestPath = "\homepage.html"

        FileOpen(1, Application.StartupPath + fileSourcePath, OpenMode.Input)
        ' Cutting the last character turns \homepage.html into \homepage.htm. The template is read
        ' from one file and the filled page is written to the other, which is the local page
        ' opened below when no network is available.
        FileOpen(2, Application.StartupPath + Microsoft.VisualBasic.Left(fileDestPath, Len(fileDestPath) - 1), OpenMode.Output)

        Dim textline As String

        ' Each template line has its four placeholders replaced before Print writes it to file
        ' number 2. String.Replace is case-sensitive, so the placeholders must match exactly.
        Do
            textline = LineInput(1)
            textline = textline.Replace("_HomeCDTotal", CStr(totalcds))
            textline = textline.Replace("_HomeCDFileTotal", CStr(totalfile))
            textline = textline.Replace("_HomeCDFilesMB", CStr(totalMB))
            textline = textline.Replace("_version", Application.ProductVersion)
            Print(2, textline)
        Loop Until EOF(1)

        FileClose(1)
        FileClose(2)

        CDStats.Text = "Statistics: Total CDs: " + CStr(totalcds) + " / Total Files: " + CStr(totalfile) + " / Total Size of Data Scanned: " + CStr(totalMB) + "mb"
        status.Text = "CallaTia.Net 2006 Release Version " + Application.ProductVersion

        ' With a network the browser opens an online page that carries the product version;
        ' without one it falls back to the local file just written.
        If My.Computer.Network.IsAvailable Then
            browser.Navigate("http://www.cdcatalog.example/MyCDSpace/Default.aspx?ClientVersion=" + Application.ProductVersion)
        Else
            browser.Navigate(Application.StartupPath + "\homepage.htm")
        End If

        browser.Show()

    End Sub

    Private Sub SearchButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        initSearch()
    End Sub

    ''' <summary>
    ''' A currentPage of 0 means no result pages exist yet, so paging does nothing. Otherwise the
    ''' page moves forward and is clamped at maxPageFound.
    ''' </summary>
    Private Sub pb5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb5.Click
        If currentPage = 0 Then Exit Sub
        currentPage = currentPage + 1
        If currentPage >= maxPageFound Then currentPage = maxPageFound
        gotoResultPage()
    End Sub

    Private Sub pb1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb1.Click

        ' Same guard as pb5_Click; here the page moves back and is clamped at 1.
        If currentPage = 0 Then Exit Sub
        currentPage = currentPage - 1
        If currentPage <= 1 Then currentPage = 1
        gotoResultPage()
    End Sub

    ''' <summary>
    ''' Loads Results&lt;currentPage&gt;.html from the startup folder (for example Results3.html),
    ''' with its lines joined and no breaks between them. It fills the placeholders, appends the
    ''' page links and shows the outcome through ResultsCD.html.
    ''' </summary>
    Private Sub gotoResultPage()
        FileOpen(1, Application.StartupPath + "\Results" + CStr(currentPage) + ".html", OpenMode.Input)
        Dim resulthtml As String
        Dim resulthtmlTotal = ""
        Do
            resulthtml = LineInput(1)
            resulthtmlTotal = resulthtmlTotal + resulthtml
        Loop Until EOF(1)
        Dim i As Short
        Dim pageTotal As Object

        FileClose(1)

        pageLinkHTML = ""

        ' Links are built only when more than one page exists. pageLinkHTML is reset just above,
        ' so a single-page result gets none.
        If maxPageFound > 1 Then
            ' At most five forward page links follow the current one. With currentPage 3 and
            ' maxPageFound 10, pageTotal is 7, capped to 5, giving links 4 to 8. On page 9 of 10
            ' it is 1, giving only page 10.
            pageTotal = maxPageFound - currentPage
            If pageTotal > 5 Then pageTotal = 5


            pageLinkHTML = "</table><table align=""center"" border=""0"" cellpadding=""0"" cellspacing=""0"">"
            pageLinkHTML = pageLinkHTML + "<tr align=""middle"" valign=""top"">"
            ' Page 1 gets no Previous link. The hrefs carry a CDCommand|| prefix followed by
            ' PrevPage, NextPage or GotoPage=n rather than a file address.
            If currentPage = 1 Then
            Else
                pageLinkHTML = pageLinkHTML + "<td class=""b"" nowrap=""nowrap"">"
                pageLinkHTML = pageLinkHTML + "<a href=""CDCommand||PrevPage"">"
                pageLinkHTML = pageLinkHTML + "<br />"
                pageLinkHTML = pageLinkHTML + "<strong>Previous</strong></a>&nbsp;&nbsp;&nbsp;"
                pageLinkHTML = pageLinkHTML + "</td>"
            End If

            For i = 1 To pageTotal
                pageLinkHTML = pageLinkHTML + "<td width=""85"">"
                pageLinkHTML = pageLinkHTML + "       <img border=""0"" src=""CDRPage.gif"" width=""35"" height=""35""><a href=""CDCommand||GotoPage=" + CStr(i + currentPage) + """>"
                pageLinkHTML = pageLinkHTML + "<span style=""font-size: 10pt; color: #000000"">" + CStr(i + currentPage) + "</span></a>"
                pageLinkHTML = pageLinkHTML + "</td>"
            Next
            If currentPage < maxPageFound Then
                pageLinkHTML = pageLinkHTML + "<td class=""b"" nowrap=""nowrap"">"
                pageLinkHTML = pageLinkHTML + "&nbsp;&nbsp;&nbsp;<a href=""CDCommand||NextPage"">"
                pageLinkHTML = pageLinkHTML + "<strong><br>Next</strong></a></td>"
                pageLinkHTML = pageLinkHTML + "</tr></table><br>"
            End If

        End If
        ' Binary comparison makes these replacements case-sensitive, and a count of -1 replaces
        ' every occurrence.
        resulthtmlTotal = Replace(resulthtmlTotal, "_TotalFiles", CStr(totalResults), 1, -1, CompareMethod.Binary)

        resulthtmlTotal = Replace(resulthtmlTotal, "_searchTime", CStr(searchTime), 1, -1, CompareMethod.Binary)

        resulthtmlTotal = resulthtmlTotal + pageLinkHTML

        ' File number 1 is free again after the FileClose above. It is reused for ResultsCD.html,
        ' which is overwritten on each page change.
        FileOpen(1, Application.StartupPath + "\ResultsCD.html", OpenMode.Output)
        Print(1, resulthtmlTotal)
        FileClose(1)
        browser.Navigate(Application.StartupPath + "\ResultsCD.html")

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only sets abortSearch; nothing in this handler stops a search directly.
        abortSearch = True
    End Sub

    Private Sub PreferencesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreferencesToolStripMenuItem.Click
        Preferences.ShowDialog()
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        ManageCDs.initVisibleControls()
        ManageCDs.ShowDialog()
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        browser.Navigate(Application.StartupPath + "\FAQ.html")
    End Sub

    Private Sub SearchButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        ' ExplorerFileIndex grows by one with every search started in Explorer mode; other modes
        ' leave it alone.
        If searchMode = "Explorer" Then
            ExplorerFileIndex = ExplorerFileIndex + 1
            initSearch()
        Else
            initSearch()
        End If
    End Sub

    ''' <summary>
    ''' In the Enter branch below, Explorer mode bumps ExplorerFileIndex before initSearch, the same
    ''' way a button press does.
    ''' </summary>
    Private Sub SearchBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SearchBox.KeyPress
        ' Enter must behave like the Search button, so keep this in step with
        ' SearchButton_Click_1.
        If e.KeyChar = ControlChars.Cr Then
            If searchMode = "Explorer" Then
                ExplorerFileIndex = ExplorerFileIndex + 1
                initSearch()
            Else
                initSearch()
            End If
        End If
    End Sub

    Private Sub SearchCMB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchCMB.Click
        ' While a disc is being explored the combo cannot change searchMode.
        If searchMode = "Explorer" Then Exit Sub
        If SearchCMB.Text = " All Files" Then
            searchMode = "All"
        End If
        If SearchCMB.Text = " Image Files" Then
            searchMode = "Images"
        End If
        If SearchCMB.Text = " Document Files" Then
            searchMode = "Documents"
        End If
        If SearchCMB.Text = " Sound Files" Then
            searchMode = "Sounds"
        End If
    End Sub

    Private Sub SearchCMB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchCMB.SelectedIndexChanged
        ' Applies the same mapping as SearchCMB_Click, so either event can set the mode.
        If searchMode = "Explorer" Then Exit Sub
        If SearchCMB.Text = " All Files" Then
            searchMode = "All"
        End If
        If SearchCMB.Text = " Image Files" Then
            searchMode = "Images"
        End If
        If SearchCMB.Text = " Document Files" Then
            searchMode = "Documents"
        End If
        If SearchCMB.Text = " Sound Files" Then
            searchMode = "Sounds"
        End If
    End Sub

    Private Sub AboutCallaTiaNetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutCallaTiaNetToolStripMenuItem.Click
        MsgBox("All Copyrights Protected 2006. Sample Developer. CallaTia.Net (tm) Homepage http://www.cdcatalog.example Developed by http://www.developer.example", MsgBoxStyle.Information, "CallaTia.Net")
    End Sub

    Private Sub SoftwareAwardsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftwareAwardsToolStripMenuItem.Click
        ' gotoHome still rewrites the home page and resets the explorer controls; its own
        ' navigation is replaced by the one that follows.
        gotoHome()
        browser.Navigate("http://www.cdcatalog.example/CDSurfers/Awards/Awards.html")
    End Sub

    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click, ToolStripButton14.Click
        ' Dropping exploreXML makes updateExplorerFiles load a fresh document for the chosen disc
        ' instead of reusing the previous one.
        searchMode = "Explorer"
        Files.Items.Clear()
        Folders.Nodes.Clear()
        CDTitle.Text = "N/A"
        Files.Items.Clear()
        Folders.Nodes.Clear()
        exploreXML = Nothing
        ' Only an OK result opens a disc. On cancel, the mode stays "Explorer" with empty lists.
        If SelectCD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            initCDExplore()
        End If
    End Sub

    ''' <summary>
    ''' Fills the folder tree for ExploreFile, either from its saved .CDT tree file or by building
    ''' the tree and saving it. Setting the selected node raises Folders.AfterSelect, which lists
    ''' the root's files.
    ''' </summary>
    Public Sub initCDExplore()

        exploreCancel.Enabled = True
        ExploreClass.cancelTree = False
        ' A search in the newly opened disc starts at its first match, whatever was searched before.
        lastExplorerSearch = ""

        Files.Items.Clear()
        ' DoEvents lets the cleared list repaint before the tree load, which can be long.
        Application.DoEvents()

        Folders.Enabled = False

        Dim cdtLen As Integer = 0
        Try
            ' The .CDT name is ExploreFile cut at its first dot, so Disc1.CDX gives Disc1.CDT.
            ' FileLen throws for a missing file, and the empty Catch leaves cdtLen at 0. An empty
            ' .CDT gives 0 too, and both send the code to the rebuild branch.
            cdtLen = FileLen(CallaTiaPath + "\CDXML\" + Microsoft.VisualBasic.Left(ExploreFile, InStr(ExploreFile, ".") - 1) + ".CDT")
        Catch
        End Try

        If cdtLen > 0 Then
            Folders.Nodes.Clear()
            TreeMaster.LoadTreeViewData(Folders, CallaTiaPath + "\CDXML\" + Microsoft.VisualBasic.Left(ExploreFile, InStr(ExploreFile, ".") - 1) + ".CDT")
            Folders.Nodes(0).Expand()
            Folders.Nodes(0).Text = "\"
            Folders.SelectedNode = Folders.Nodes(0)
        Else
            '-- wont work if there is no cdt built.
            '-- reconstruct tvw
            MsgBox("The selected CD will be upgraded to support current CallaTia.Net features.", MsgBoxStyle.Information, "CallaTia.Net")
            ' SaveTreeViewData writes the tree even when the build was cancelled. The cancelled
            ' .CDT is then deleted below, so the next opening rebuilds it rather than loading what
            ' was saved after the cancel.
            ExploreClass.BuildTree(Folders, Nothing, 0)
            TreeMaster.SaveTreeViewData(Folders, CallaTiaPath + "\CDXML\" + Microsoft.VisualBasic.Left(ExploreFile, InStr(ExploreFile, ".") - 1) + ".CDT")
            If ExploreClass.cancelTree = False Then
                MsgBox("Upgrade process completed!", MsgBoxStyle.Information, "CallaTia.Net")
            Else
                If ExploreClass.cancelTree Then
                    '-- kill cdt if process is cancelled
                    Try
                        Kill(CallaTiaPath + "\CDXML\" + Microsoft.VisualBasic.Left(ExploreFile, InStr(ExploreFile, ".") - 1) + ".CDT")
                    Catch ex As Exception

                    End Try
                End If
                MsgBox("Upgrade process aborted by the user.", MsgBoxStyle.Critical, "CallaTia.Net")
            End If
        End If

        ' Both controls return to their idle state whether the tree was loaded, built or
        ' cancelled.
        exploreCancel.Enabled = False
        Folders.Enabled = True


    End Sub

    ''' <summary>
    ''' Lists the files of the selected folder. The catalogue is Deflate-compressed XML that is read
    ''' once into exploreXML and reused for every folder until ToolStripButton14_Click sets it back
    ''' to Nothing.
    ''' </summary>
    Private Sub updateExplorerFiles()

        Dim exploreCD As FileStream
        Dim exploreUncompressed As DeflateStream
        Dim exploreCallaTiaNode As XmlNode
        Dim exploreNode As XmlNodeList = Nothing

        Dim exploreListItem As New ListViewItem
        Dim exploreFileIndex As Int16


        If exploreXML Is Nothing Then

            exploreXML = New XmlDocument
            exploreCD = New System.IO.FileStream(CallaTiaPath + "\CDXML\" + ExploreFile, FileMode.Open, FileAccess.Read)
            exploreUncompressed = New System.IO.Compression.DeflateStream(exploreCD, System.IO.Compression.CompressionMode.Decompress, False)
            exploreXML.Load(exploreUncompressed)
            exploreUncompressed.Close()
            exploreCD.Close()

        End If


        If Not (Folders.SelectedNode Is Nothing) Then
            ' Folder tags end in a backslash that catalogue paths lack, so a tag of \Photos\ is
            ' matched as FilePath \Photos. XPathLiteral quotes the path for the expression. The
            ' root tag, or no selection at all, matches FilePath '\'.
            If Folders.SelectedNode.Tag <> "\" Then
                exploreNode = exploreXML.SelectNodes("/CallaTia/CDVolume/FileInfo[FilePath=" + XPathLiteral(Microsoft.VisualBasic.Left(CStr(Folders.SelectedNode.Tag), (Len(Folders.SelectedNode.Tag)) - 1)) + "]")
            Else
                exploreNode = exploreXML.SelectNodes("/CallaTia/CDVolume/FileInfo[FilePath='\']")
            End If
        Else
            exploreNode = exploreXML.SelectNodes("/CallaTia/CDVolume/FileInfo[FilePath='\']")
        End If

        Files.Items.Clear()

        exploreListItem = New ListViewItem
        exploreFileIndex = 0
        ' The counter makes DoEvents run once every 201 rows, keeping the window responsive on
        ' large folders.
        For Each exploreCallaTiaNode In exploreNode
            exploreFileIndex = exploreFileIndex + 1
            If exploreFileIndex > 200 Then
                exploreFileIndex = 0
                Application.DoEvents()
            End If
            exploreListItem = New ListViewItem
            ' Each FileInfo node needs FileName, FileSize, FileCreationTime, FileID and FileExt
            ' children. The FileID kept in Tag is what initFileOption looks up later.
            exploreListItem.Text = exploreCallaTiaNode("FileName").InnerXml
            exploreListItem.SubItems.Add(exploreCallaTiaNode("FileSize").InnerXml)
            exploreListItem.SubItems.Add(exploreCallaTiaNode("FileCreationTime").InnerXml)

            exploreListItem.Tag = exploreCallaTiaNode("FileID").InnerXml

            Files.Items.Add(exploreListItem)

            ' Icons are cached in CDExplorerIcons by extension, so getFileIcon runs only the first
            ' time an extension appears, and ImageKey then points at that entry.
            If CDExplorerIcons.Images(exploreCallaTiaNode("FileExt").InnerXml) Is Nothing Then FileIconClass.getFileIcon(CDExplorerIcons, exploreCallaTiaNode("FileExt").InnerXml)
            exploreListItem.ImageKey = exploreCallaTiaNode("FileExt").InnerXml
            exploreListItem = Nothing

        Next

        exploreUncompressed = Nothing
        exploreCD = Nothing
        exploreCallaTiaNode = Nothing

    End Sub

    Private Sub Folders_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Folders.AfterSelect
        updateExplorerFiles()
    End Sub

    ''' <summary>
    ''' Once initFileOption finds the disc and adds the drive prefix, SourceFile.Text is a full path
    ''' the shell can open with its associated program. The options form is closed whether or not
    ''' the disc was found.
    ''' </summary>
    Private Sub Files_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Files.DoubleClick

        Dim cdoptions As New CDFileOptions

        If Me.initFileOption(cdoptions, "") Then
            Dim StrFileName As String
            StrFileName = cdoptions.SourceFile.Text
            Dim StartInfo As New System.Diagnostics.ProcessStartInfo()
            StartInfo.FileName = StrFileName
            StartInfo.UseShellExecute = True
            Try
                System.Diagnostics.Process.Start(StartInfo)
            Catch
                MsgBox("This file is not associated with any windows application on your system.", MsgBoxStyle.Information)
            End Try
        End If

        cdoptions.Close()
        cdoptions = Nothing

    End Sub

    ''' <summary>
    ''' Fills cdfile from the catalogue for a folder path (folderOnly) or for the FileID of the
    ''' first selected item in Files, then searches the CD drives for the disc. It returns True with
    ''' the drive prefix added, or False when the user cancels. With folderOnly empty, an item must
    ''' be selected.
    ''' </summary>
    Public Function initFileOption(ByRef cdfile As CDFileOptions, Optional ByVal folderOnly As String = "") As Boolean
        Dim cdxmlfile As String
        Dim fs As FileSearch
        Dim tracked As String = ""
        If folderOnly <> "" Then

        Else
            tracked = CStr(Files.SelectedItems.Item(0).Tag)
        End If

        ' The catalogue read is ExploreFile, the disc currently open in the explorer.
        cdxmlfile = ExploreFile

        Dim CDXML As New XmlDocument
        fs = New FileSearch
        fs.loadCDXML(CallaTiaPath + "\CDXML\" + cdxmlfile, CDXML)
        fs = Nothing

        Dim nodeFS As XmlNode
        Dim selectCD_AudioCD As String = ""

        Dim cdFound As Boolean
        If folderOnly <> "" Then
            nodeFS = CDXML.SelectSingleNode("/CallaTia/CDVolume/FileInfo[FilePath=" & XPathLiteral(folderOnly) & "]")
        Else
            nodeFS = CDXML.SelectSingleNode("/CallaTia/CDVolume/FileInfo[FileID=" & (tracked) & "]")
        End If
        ' With no matching node, fullfilepath is folderOnly without its first character, so
        ' \Photos becomes Photos.
        If nodeFS Is Nothing Then
            cdfile.fullfilepath = Mid(folderOnly, 2)
        Else
            ' Audio tracks at the root are named from the FileID, padded to two digits: FileID 7
            ' gives Track07.CDA and 12 gives Track12.CDA.
            If nodeFS("FileExt").InnerXml = ".CDA" And nodeFS("FilePath").InnerXml = "\" Then
                cdfile.SourceFile.Text = "Track" & IIf(Len(tracked) = 1, "0", "") & tracked & ".CDA"
                cdfile.fullfilepath = nodeFS("FilePath").InnerXml + "\" + "Track" & IIf(Len(tracked) = 1, "0", "") & tracked & ".CDA"
                cdfile.CDFilePath.Text = nodeFS("FilePath").InnerXml
                cdfile.filename.Text = "Track" & IIf(Len(tracked) = 1, "0", "") & tracked & ".CDA"
            Else
                cdfile.SourceFile.Text = nodeFS("FileName").InnerText
                cdfile.fullfilepath = nodeFS("FilePath").InnerText + "\" & nodeFS("FileName").InnerText
                cdfile.CDFilePath.Text = nodeFS("FilePath").InnerText
                cdfile.filename.Text = nodeFS("FileName").InnerText
            End If
        End If

        nodeFS = CDXML.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")
        cdfile.volumeLabel.Text = nodeFS.InnerXml
        nodeFS = CDXML.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle")
        cdfile.GivenLabel.Text = nodeFS.InnerXml

        selectCD_AudioCD = ""
        ' AudioCD is optional. When it is missing, SelectSingleNode returns Nothing and reading
        ' InnerXml throws, so the Catch leaves the value empty and the disc is matched as a data
        ' disc.
        Try
            nodeFS = CDXML.SelectSingleNode("/CallaTia/CDVolume/@AudioCD")
            selectCD_AudioCD = nodeFS.InnerXml
        Catch
            selectCD_AudioCD = ""
        End Try
        ' This replaces both SourceFile assignments above, so SourceFile.Text and fullfilepath
        ' hold the same path and get the same drive prefix below.
        cdfile.SourceFile.Text = cdfile.fullfilepath

        CDXML = Nothing

        Dim applyNextCD As Int16

        Do

            cdFound = False

            ' Drives are listed afresh on every pass, so a disc inserted after the prompt is seen.
            ' Only CD-ROM drives are checked, and any exception on a drive, such as ChDir to an
            ' empty one, just skips it.
            drives = System.IO.DriveInfo.GetDrives()
            For Each drive In drives
                If drive.DriveType = DriveType.CDRom Then
                    Try
                        ChDir(drive.RootDirectory.Name)
                        If selectCD_AudioCD <> "" Then
                            Dim CDRipper As New Ripper.CDDrive
                            ' An audio disc matches when the drive's CDDB query string equals the
                            ' AudioCD value saved in the catalogue. If reading the query fails,
                            ' selectCD_AudioCD is cleared, so later drives and passes use the
                            ' data-disc checks.
                            If CDRipper.Open(CChar(Microsoft.VisualBasic.Left(drive.RootDirectory.Name, 1))) Then
                                CDRipper.LockCD()
                                CDRipper.Refresh()
                                CDRipper.UnLockCD()
                                Dim selectCD_AudioCD_Reading As String
                                selectCD_AudioCD_Reading = ""
                                Try
                                    selectCD_AudioCD_Reading = CDRipper.GetCDDBQuery()
                                    If selectCD_AudioCD_Reading = selectCD_AudioCD Then
                                        ' Left of the root name keeps the drive letter and colon,
                                        ' so E:\ gives E:, which is put in front of the stored
                                        ' path.
                                        cdfile.fullfilepath = Microsoft.VisualBasic.Left(drive.RootDirectory.Name, 2) + cdfile.fullfilepath
                                        cdfile.SourceFile.Text = Microsoft.VisualBasic.Left(drive.RootDirectory.Name, 2) + cdfile.SourceFile.Text
                                        cdFound = True
                                        Exit For
                                    End If
                                Catch ex As Exception
                                    selectCD_AudioCD = ""
                                End Try

                            End If
                            CDRipper = Nothing
                        Else
                            ' A volume label match counts only in folder mode. A single file is
                            ' found by FileLen, which throws for a missing file and sends the
                            ' drive to the empty Catch; a zero-length file is not counted as
                            ' found.
                            If drive.VolumeLabel = cdfile.volumeLabel.Text And Not (folderOnly = "") Then
                                cdfile.fullfilepath = Microsoft.VisualBasic.Left(drive.RootDirectory.Name, 2) + cdfile.fullfilepath
                                cdfile.SourceFile.Text = Microsoft.VisualBasic.Left(drive.RootDirectory.Name, 2) + cdfile.SourceFile.Text
                                cdFound = True
                                Exit For
                            Else
                                If FileLen(drive.RootDirectory.Name + cdfile.fullfilepath) > 0 Then
                                    cdfile.fullfilepath = Microsoft.VisualBasic.Left(drive.RootDirectory.Name, 2) + cdfile.fullfilepath
                                    cdfile.SourceFile.Text = Microsoft.VisualBasic.Left(drive.RootDirectory.Name, 2) + cdfile.SourceFile.Text
                                    cdFound = True
                                    Exit For
                                End If
                            End If
                        End If
                    Catch exp As Exception

                    End Try
                End If

            Next

            ' Exit For leaves only the drive loop, so the function returns from here.
            If cdFound = True Then
                Return True
            End If

            ' OK rescans every drive. Cancel ends the loop, and the function returns False.
            applyNextCD = MsgBox("Please insert the CD labeled " + cdfile.GivenLabel.Text + " and hit OK", MsgBoxStyle.OkCancel)

        Loop While applyNextCD = vbOK

    End Function


    ''' <summary>
    ''' gotoHome runs first, and the browser then shows History.html in place of the home page.
    ''' </summary>
    Private Sub UpdateHistoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateHistoryToolStripMenuItem.Click
        gotoHome()
        browser.Navigate(Application.StartupPath + "\History.html")
    End Sub

    Private Sub exploreCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exploreCancel.Click
        ' initCDExplore checks this flag after BuildTree returns to decide whether to delete the
        ' saved .CDT.
        ExploreClass.cancelTree = True
    End Sub

    Private Sub Folders_AfterSelect_1(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Folders.AfterSelect

    End Sub

    Private Sub CDExploreHolder_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles CDExploreHolder.Paint

    End Sub

End Class
