' Searches the disc catalogues in CallaTiaPath\CDXML for image files whose name or path contains
' the search text, writes the matches as numbered HTML result pages built from header.htm, and
' builds a statistics page from the statistics.html template; toolbar handlers, a tree helper and
' the search dispatcher sit alongside. initSearch resets paging and abortSearch, then calls the
' start method for the current searchMode, such as StartImageSurfing. The search shares form
' fields with the rest of main: currentPage, abortSearch, totalResults and maxPageFound. Both the
' search and the statistics walk the catalogues with Dir and use file numbers 1 and 2, so no other
' Dir call or use of those numbers may come between their steps.
Imports System.IO
Imports System.Threading
Imports System.Xml

Partial Public Class main
    Inherits System.Windows.Forms.Form

    '***********************
    'search mode

    ''' <summary>
    ''' Writes one Results(n).html per page, each up to rowsPerPage thumbnails, until the index
    ''' files run out, the search is aborted or CallaTiaMaxPage is reached. It then shows the
    ''' first page.
    ''' </summary>
    Sub StartImageSurfing()
        browser.Hide()
        searchPanel.Show()

        currentPage = 1
        Dim recCount As Boolean = False

        Dim searchString As String = SearchBox.Text
        Dim timer As System.Diagnostics.Stopwatch
        Dim allfound As Long = 0
        Dim totalDiscsScanned As Integer = 0
        Dim header As String = ""
        Dim pictureGallery As String = ""

        timer = New System.Diagnostics.Stopwatch
        timer.Start()
        totalSearchResults = 0
        totalResults = 0
        Dim resultSize As Long = 0
        Dim resultsOnPage As Long = 5
        Dim searchPageCounter As Short = 0
        Dim pageCounter As Short = 0
        Dim Done As Boolean = False
        Dim cdxfileCount As Short = 0

        ' Counts the catalogue files for the time estimate. Dir with no argument continues the
        ' last pattern, so the call that follows the count restarts the walk from the first file.
        Dim filCDX As String = Dir(CallaTiaPath & "\CDXML\*.CDX")

        Do While filCDX <> ""
            cdxfileCount = cdxfileCount + 1
            filCDX = Dir()
        Loop

        filCDX = Dir(CallaTiaPath & "\CDXML\*.CDX")

        Dim inflater As System.IO.Compression.DeflateStream
        Dim cdxStream As FileStream
        Dim firstRowOnPage As Long
        Dim CallaTia2XMLDoc As XmlDocument
        Dim summaryXML As XmlNode
        Dim recXML As XmlNodeList
        Dim thumbpath As String
        Dim thumbnailCell As String
        Dim fileCount As Long
        Dim hitsBeforeDisc As Long = 0

        Try
            ' File numbers 1 and 2 are used below for templates and result pages; any left open
            ' are closed first, and an error from a number that is not open is ignored.
            FileClose(1)
        Catch
        End Try
        Try
            FileClose(2)
        Catch
        End Try

        fileCount = 0
        ' Each pass writes one result page. For example, with rowsPerPage 16 and currentPage 2,
        ' firstRowOnPage is 17, so hits 1 to 16 are counted but not shown.
        Do
            pageCounter = pageCounter + 1

            header = ""
            pictureGallery = ""
            firstRowOnPage = (currentPage * rowsPerPage) + 1 - rowsPerPage
            ' A page that filled up stopped inside a disc; the next page reads that disc again from its start.
            fileCount = hitsBeforeDisc
            resultSize = 0

            FileOpen(2, Application.StartupPath & "\header.htm", OpenMode.Input)

            ' LineInput drops line ends, so the template becomes a single line; the body runs once
            ' before EOF is tested.
            Do
                header = header + LineInput(2)
            Loop Until EOF(2)
            FileClose(2)
            CallaTia2XMLDoc = New XmlDocument
            recXML = Nothing

            If filCDX <> "" Then
                Do
                    ' Each .CDX holds the catalogue XML as raw deflate data, read through
                    ' DeflateStream straight into the XmlDocument.
                    cdxStream = New FileStream(CallaTiaPath & "\CDXML\" & filCDX, FileMode.Open, FileAccess.Read)
                    inflater = New System.IO.Compression.DeflateStream(cdxStream, System.IO.Compression.CompressionMode.Decompress, False)

                    Try
                        CallaTia2XMLDoc.Load(inflater)
                    Finally
                        ' Closed also when the file is not a catalogue.
                        inflater.Close()
                        cdxStream.Close()
                    End Try

                    ' Leaving the disc loop here skips the Dir() advance, so filCDX still names
                    ' this disc.
                    If abortSearch = True Then Exit Do

                    summaryXML = CallaTia2XMLDoc.SelectSingleNode("/CallaTia/CDVolume/@TotalFiles")
                    ' recCount is True only for a disc read again because the previous page filled
                    ' inside it, so that disc's TotalFiles and disc count are added only once.
                    If recCount = False Then allfound = allfound + CLng(summaryXML.InnerXml)

                    If recCount = False Then totalDiscsScanned = totalDiscsScanned + 1 Else recCount = False

                    ' XPath 1.0 contains() is case-sensitive. The term is upper-cased before
                    ' it is inserted as a quoted XPath literal.
                    recXML = CallaTia2XMLDoc.SelectNodes("/CallaTia/CDVolume/FileInfo[FilePreviewCd='Y'][FileExt='.BMP' or FileExt='.GIF' or FileExt='.JPG'][FileName[contains(., " & XPathLiteral(UCase(searchString)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(searchString)) & ")]]")
                    ' Keeps the hit number reached before this disc, so the next page can restart
                    ' counting from it.
                    hitsBeforeDisc = fileCount

                    ' Every match on this disc falls before row firstRowOnPage, so only the count is
                    ' carried forward and no result nodes are visited.
                    If fileCount + recXML.Count < firstRowOnPage Then
                        fileCount = fileCount + recXML.Count 'Jump loop by result count
                        summaryXML = CallaTia2XMLDoc.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle")

                        Dim discTitle As String = summaryXML.InnerXml
                        summaryXML = CallaTia2XMLDoc.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")

                        Dim volumeLabel As String = summaryXML.InnerXml

                        TotalScanned.Text = allfound
                        totalFileResults.Text = totalResults

                        elaspedTime.Text = CInt(timer.Elapsed.TotalSeconds) & " seconds"
                        Try
                            ' Remaining time is the average seconds per disc times the discs left;
                            ' 10 seconds over 5 of 20 discs gives 2 × 15 = 30. With no disc
                            ' counted yet the division gives an infinite or NaN value, CInt
                            ' throws, and 0 is shown.
                            PendTime.Text = CInt(CSng(timer.Elapsed.TotalSeconds / totalDiscsScanned) * (cdxfileCount - totalDiscsScanned)) & " seconds"
                        Catch
                            PendTime.Text = "0 seconds"
                        End Try
                        totalDiscScans.Text = totalDiscsScanned
                        ' Discs per second rounded to a whole number; 3 discs in 10 seconds rounds
                        ' to 0 and shows N/A.
                        If CStr(CInt(CSng(totalDiscsScanned / timer.Elapsed.TotalSeconds))) <> "0" Then
                            DiscPerSec.Text = CInt(CSng(totalDiscsScanned / timer.Elapsed.TotalSeconds))
                        Else
                            DiscPerSec.Text = "N/A"
                        End If

                        ' Lets the form repaint these labels and handle queued input between
                        ' discs.
                        Application.DoEvents()
                    Else
                        summaryXML = CallaTia2XMLDoc.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle")

                        Dim discTitle As String = summaryXML.InnerXml
                        summaryXML = CallaTia2XMLDoc.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")

                        Dim volumeLabel As String = summaryXML.InnerXml

                        TotalScanned.Text = allfound
                        totalFileResults.Text = totalResults

                        elaspedTime.Text = CInt(timer.Elapsed.TotalSeconds) & " seconds"
                        If CStr(CInt(CSng(totalDiscsScanned / timer.Elapsed.TotalSeconds))) <> "0" Then
                            DiscPerSec.Text = CInt(CSng(totalDiscsScanned / timer.Elapsed.TotalSeconds))
                        Else
                            DiscPerSec.Text = "N/A"
                        End If
                        Try
                            PendTime.Text = CInt(CSng(timer.Elapsed.TotalSeconds / totalDiscsScanned) * (cdxfileCount - totalDiscsScanned)) & " seconds"
                        Catch
                            PendTime.Text = "0 seconds"
                        End Try
                        totalDiscScans.Text = totalDiscsScanned
                        Application.DoEvents()

                        ' This disc holds at least one row of the current page; a page that fills
                        ' up leaves the loop, so resultSize is still below rowsPerPage here.
                        If fileCount + recXML.Count >= firstRowOnPage And resultSize <= rowsPerPage Then

                            'get just what we need
                            For Each summaryXML In recXML
                                ' fileCount is the running 1-based hit number across all discs,
                                ' compared with firstRowOnPage to pass over hits that belong to
                                ' earlier pages.
                                fileCount = fileCount + 1
                                If abortSearch = True Then Exit Do
                                If fileCount >= firstRowOnPage And resultSize <= rowsPerPage Then
                                    totalResults = totalResults + 1
                                    resultsOnPage = resultsOnPage + 1

                                    summaryXML("FileHits").InnerXml = CLng(summaryXML("FileHits").InnerXml) + 1

                                    thumbnailCell = ""
                                    ' Four cells per row: resultsOnPage is 6 on the first hit,
                                    ' then 2, 3 and 4; the fifth hit reaches 5 and opens the next
                                    ' table. resultsOnPage is not reset between pages.
                                    If resultsOnPage >= 5 Then
                                        thumbnailCell = "<br><table cellSpacing=""0"" cellPadding=""2"" width=""100%"" align=""center"" border=""0"" id=""table1""><tr>"
                                        resultsOnPage = 1
                                    End If
                                    thumbnailCell = thumbnailCell & "<td style=""color: #000; font-family: arial,sans-serif; padding-bottom: 1px"" vAlign=""top"" align=""middle"" width=""23%"">"
                                    thumbnailCell = thumbnailCell & "<p style=""margin-top: 0; margin-bottom: 0"">"
                                    ' Without a FileID the link carries OldFormat; otherwise it
                                    ' carries the FileID and the catalogue file name, separated by
                                    ' *\*.
                                    If summaryXML("FileID") Is Nothing Then
                                        thumbnailCell = thumbnailCell & "<a class=""l"" href=""CDCommand||OldFormat=""" & ">"
                                    Else
                                        thumbnailCell = thumbnailCell & "<a class=""l"" href=""CDCommand||OpenCDFile=" & summaryXML("FileID").InnerXml & "*\*" & filCDX & """>"
                                    End If
                                    thumbnailCell = thumbnailCell & "<img src=""_ThumbPath""></a></p>"
                                    thumbnailCell = thumbnailCell & "<p style=""margin-top: 0; margin-bottom: 0""><font size=""-1"">_FileName</font></p>"
                                    thumbnailCell = thumbnailCell & "<p style=""margin-top: 0; margin-bottom: 0""><font size=""-1"">"
                                    thumbnailCell = thumbnailCell & "_fileSize bytes&nbsp;-&nbsp;_fileExt<br>"
                                    thumbnailCell = thumbnailCell & "<font color=""#008000"">_filePath</font></font></td>"

                                    'replace to our needs
                                    thumbnailCell = Replace(thumbnailCell, "_CDTitle", discTitle)
                                    ' Values are HTML-encoded before they are inserted. The path
                                    ' shows only its last 15 characters after \..., so \PICS\
                                    ' becomes \...\PICS\.
                                    thumbnailCell = Replace(thumbnailCell, "_fileSize", System.Net.WebUtility.HtmlEncode(summaryXML("FileSize").InnerText))
                                    thumbnailCell = Replace(thumbnailCell, "_fileExt", System.Net.WebUtility.HtmlEncode(summaryXML("FileExt").InnerText))
                                    thumbnailCell = Replace(thumbnailCell, "_filePath", System.Net.WebUtility.HtmlEncode("\..." & Strings.Right(summaryXML("FilePath").InnerText, 15)))
                                    thumbnailCell = Replace(thumbnailCell, "_FileDate", System.Net.WebUtility.HtmlEncode(summaryXML("FileCreationTime").InnerText))
                                    thumbnailCell = Replace(thumbnailCell, "_FileName", System.Net.WebUtility.HtmlEncode(summaryXML("FileName").InnerText))
                                    ' Thumbnails sit in a folder named after the index file
                                    ' without ".CDX", with "\" in the path turned into "-".
                                    ' For example, DISC1.CDX, "\PICS\", ".JPG" and "CAT.JPG"
                                    ' give DISC1\-PICS-_callaTia_JPG-callaTia_CAT.gif. A FileName
                                    ' with no dot makes the Left length -1, which throws.
                                    thumbpath = CallaTiaPath & "\CDXML\" & Strings.Left(filCDX, Len(filCDX) - 4) & "\" & Replace(Mid(summaryXML("FilePath").InnerText, 1), "\", "-") & "_callaTia_" & Mid(summaryXML("FileExt").InnerText, 2) & "-callaTia_" & Strings.Left(summaryXML("FileName").InnerText, InStrRev(summaryXML("FileName").InnerText, ".") - 1) & ".gif"

                                    ' The thumbnail path is encoded because it lands in the img
                                    ' src attribute.
                                    thumbnailCell = Replace(thumbnailCell, "_ThumbPath", System.Net.WebUtility.HtmlEncode(thumbpath))

                                    resultSize = resultSize + 1
                                    ' Closes the row after every fourth cell, up to 16 cells,
                                    ' matching the table opened when resultsOnPage reaches 5.
                                    If resultSize = 4 Or resultSize = 8 Or resultSize = 12 Or resultSize = 16 Then
                                        thumbnailCell = thumbnailCell & "</tr></table><br><table>"
                                    End If

                                    pictureGallery = pictureGallery & thumbnailCell

                                    ' Exit Do leaves the whole disc loop, not only the For Each,
                                    ' and skips the advance to the next file, so filCDX stays on
                                    ' this disc for the next page.
                                    If resultSize = rowsPerPage Then Exit Do

                                End If
                            Next

                        Else
                            ' Reached only when resultSize exceeds rowsPerPage; the disc's hits
                            ' are counted without being visited.
                            fileCount = fileCount + recXML.Count
                            recCount = False
                        End If
                    End If

                    summaryXML = Nothing

                    recXML = Nothing
                    ' Moves to the next catalogue file of the pattern set before the loop; an
                    ' empty string ends the disc loop.
                    filCDX = Dir()
                    recCount = False
                Loop While filCDX <> ""
                CallaTia2XMLDoc = Nothing
            End If

            ' After a full page recCount becomes True, so the next pass reads the current disc
            ' again without adding its totals. The advance branch runs when an abort stopped the
            ' loop with files left.
            If recCount = False Then
                If resultSize < rowsPerPage And filCDX <> "" Then
                    filCDX = Dir()
                Else
                    recCount = True
                End If
            Else
                recCount = False
            End If

            ' On abort both file numbers are released; the current page is still written below
            ' before the loop ends.
            If abortSearch = True Then
                Try
                    FileClose(1)
                Catch
                End Try
                Try
                    FileClose(2)
                Catch
                End Try
            End If

            ' A later pass that finds no hit writes no page, so the last page written holds the last hits.
            If resultSize = 0 And pageCounter > 1 Then Exit Do
            header = Replace(header, "_SearchText", System.Net.WebUtility.HtmlEncode(searchString))

            ' Index of the first result on this page, at rowsPerPage thumbnails a page. For example,
            ' pageCounter 3 with rowsPerPage 16 gives 33; the last one shown is the count so far.
            header = Replace(header, "_minPage", CStr(pageCounter * rowsPerPage - rowsPerPage) + 1)
            ' _maxPerPage gets the running hit total, which is the number of the last result on
            ' this page.
            header = Replace(header, "_maxPerPage", totalResults)
            ' The gallery is raw HTML and goes in unencoded.
            header = Replace(header, "_resultsData", pictureGallery)

            ' Counts only pages that hold hits; exactly 100 such pages sets maxPageFound to 100
            ' after the loop.
            If resultSize > 0 Then searchPageCounter = searchPageCounter + 1

            FileOpen(1, Application.StartupPath & "\Results" & pageCounter & ".html", OpenMode.Output)
            Print(1, "<BODY>")
            ' When the search finds no hit at all, notfound.htm is appended to the header of page
            ' 1.
            If resultSize = 0 And pageCounter = 1 Then

                FileOpen(2, Application.StartupPath & "\notfound.htm", OpenMode.Input)

                Do
                    header = header + LineInput(2)
                Loop Until EOF(2)
                FileClose(2)
            End If
            Print(1, header)
            Print(1, "</BODY>")
            FileClose(1)
            Try
                ' Deletes the next page's file if an earlier search left one; the error raised
                ' when none exists is ignored.
                Kill(Application.StartupPath & "\Results" & (pageCounter + 1) & ".html")
            Catch
            End Try
            searchTime = CInt(timer.Elapsed.TotalSeconds)
            ' maxPageFound follows the last page written, so paging stops there.
            maxPageFound = pageCounter
            currentPage = currentPage + 1
            Thread.Sleep(50)
            totalSearchResults = totalResults
            ' And binds tighter than Or, so the page limit applies only when CallaTiaMaxPage is
            ' non-zero. Zero means no limit.
            If Done = True Or filCDX = "" Or abortSearch = True Or currentPage - 1 = CallaTiaMaxPage And CallaTiaMaxPage <> 0 Then Exit Do
        Loop

        If searchPageCounter = 100 Then
            maxPageFound = 100
        End If

        ' Clears the abort flag for the next search and points paging back at page 1 before the
        ' results are shown.
        abortSearch = False
        currentPage = 1

        browser.Stop()
        Application.DoEvents()
        browser.Show()
        searchPanel.Hide()

        gotoResultPage()

    End Sub

    ''' <summary>
    ''' Sums sizes and file counts over every .CDX file, fills the statistics.html placeholders with
    ''' them and shows the result in the browser.
    ''' </summary>
    Private Sub updateStatistics()

        Dim fA As String
        Dim rs1 As String
        Dim htmfile As String = Application.StartupPath & "\statistics.html"
        Dim htmfileTemp As String = Application.StartupPath & "\statistics.tmp"
        Dim htmsampleIndex As String = Application.StartupPath & "\statistics.htm"
        Dim totalDiscs As Integer = 0
        Dim totalFiles As Long = 0
        Dim totalSize As Long = 0
        Dim totalCallaTiaSize As Long = 0

        fA = Dir(CallaTiaPath & "\CDXML\*.CDX")

        If fA <> "" Then
            Do
                Dim CallaTia2XMLDoc As XmlDocument = New XmlDocument
                Dim myFileSearch As FileSearch = New FileSearch
                ' loadCDXML fills the passed document; TotalFileMB and TotalFiles must both be
                ' present, since InnerXml is read from each.
                myFileSearch.loadCDXML(CallaTiaPath & "\CDXML\" & fA, CallaTia2XMLDoc)
                myFileSearch = Nothing

                Dim summaryNode As XmlNode = CallaTia2XMLDoc.SelectSingleNode("/CallaTia/CDVolume/@TotalFileMB")
                totalSize = totalSize + CLng(summaryNode.InnerXml)
                summaryNode = CallaTia2XMLDoc.SelectSingleNode("/CallaTia/CDVolume/@TotalFiles")

                totalFiles = totalFiles + CLng(summaryNode.InnerXml)
                CallaTia2XMLDoc = Nothing
                ' FileLen gives the size in bytes of the compressed catalogue file itself.
                totalCallaTiaSize = totalCallaTiaSize + FileLen(CallaTiaPath & "\CDXML\" & fA)
                totalDiscs = totalDiscs + 1
                fA = Dir()
            Loop While fA <> ""
        End If

        ' Converts bytes to decimal megabytes; the assignment to Long rounds, so 2,600,000 bytes
        ' gives 3, and 1,000,000 or less gives 0.
        If totalCallaTiaSize > 1000000 Then
            totalCallaTiaSize = totalCallaTiaSize / 1000000
        Else
            totalCallaTiaSize = 0
        End If

        ' The filled copy goes to statistics.tmp and then to statistics.htm, so statistics.html
        ' keeps its placeholders for the next run.
        FileOpen(1, htmfile, OpenMode.Input)
        FileOpen(2, htmfileTemp, OpenMode.Output)
        Do

            rs1 = LineInput(1)
            rs1 = Replace(rs1, "_totalDiscs", totalDiscs)
            rs1 = Replace(rs1, "_totalFiles", totalFiles)
            ' _totalPreviews is always filled with 0.
            rs1 = Replace(rs1, "_totalPreviews", "0")
            rs1 = Replace(rs1, "_totalMBs", totalSize & "mb")
            rs1 = Replace(rs1, "_totalCallaTiaMB", totalCallaTiaSize & "mb")

            Print(2, rs1)

        Loop Until EOF(1)
        FileClose(2)
        FileClose(1)
        FileCopy(htmfileTemp, htmsampleIndex)
        browser.Navigate(htmsampleIndex)

    End Sub

    '***********************
    Private Sub ViewStatisticsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewStatisticsToolStripMenuItem.Click
        updateStatistics()
    End Sub

    Private Sub HomeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeButton.Click
        gotoHome()
    End Sub

    ''' <summary>
    ''' Leaves Explorer mode for All, clears the search text and the explorer view, and returns
    ''' home.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ExplorerFileIndex = 0
        If CDExplore.Visible = True Then searchMode = "All"
        CDExplore.Visible = False
        CDExploreHolder.Visible = False
        SearchBox.Text = ""
        ' Set to 0 here, unlike the 1 set when a search starts.
        currentPage = 0
        gotoHome()
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until scanCD closes, so the second gotoHome runs after the scan and shows
    ''' the home page again.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        scanCD.status.Text = ""
        gotoHome()
        scanCD.StartScan.Enabled = True
        Application.DoEvents()
        scanCD.ShowDialog()
        gotoHome()
    End Sub

    '***********************
    Public Sub EnsureNodeIsVisible(ByVal node As TreeNode)

        ' node must already belong to a TreeView, whose TreeView property supplies the view.
        Dim view As TreeView
        view = node.TreeView
        view.SelectedNode = node

        ' Expands each ancestor up to the root; node is reused for this walk, so the view's
        ' selected node is used afterwards to scroll.
        While node.Parent IsNot Nothing
            node = node.Parent
            node.Expand()
        End While

        view.SelectedNode.EnsureVisible()

    End Sub

    ''' <summary>
    ''' Decides whether this is a repeated explorer search, resets paging and then runs the start
    ''' method that matches searchMode.
    ''' </summary>
    Private Sub initSearch()
        ' searchagain is True when the text matches the last search; new text restarts
        ' ExplorerFileIndex and shownfolder.
        searchagain = (lastExplorerSearch = SearchBox.Text)
        If searchagain = False Then
            ExplorerFileIndex = 0
            shownfolder = False
        Else
            lastExplorerSearch = SearchBox.Text
        End If

        ' Modes other than Explorer clear the explorer panel, its file list and its folder tree.
        If searchMode <> "Explorer" Then
            CDExplore.Visible = False
            CDExploreHolder.Visible = False

            CDTitle.Text = "N/A"
            Files.Items.Clear()
            Folders.Nodes.Clear()

        End If

        Try

            abortSearch = False
            currentPage = 1

        Catch ex As System.Exception

        Finally
            ' Runs whether or not the Try raised: pb1 and pb5 become the previous-page and
            ' next-page buttons.
            currentPage = 1
            pb1.Visible = True
            pb1.ToolTipText = "Previous Page"
            pb5.Visible = True
            pb5.ToolTipText = "Next Page"

            lastExplorerSearch = SearchBox.Text
            ' Each mode string starts one search and any other value starts none; the text box is
            ' cleared afterwards except in Explorer mode.
            If searchMode = "All" Then StartCDSurfing()
            If searchMode = "Images" Then StartImageSurfing()
            If searchMode = "Documents" Then StartDocSurfing()
            If searchMode = "Sounds" Then StartSoundSurfing()
            If searchMode = "Explorer" Then StartExplorerSurfing()
            If searchMode <> "Explorer" Then SearchBox.Text = ""

        End Try
    End Sub
    '***********************

End Class
