' Runs a paged search over deflate-compressed disc catalogues for .WAV, .MP3 and .CDA entries
' whose name or path contains the search text, and writes each page of hits to a Results<n>.html
' file in the startup folder. StartSoundSurfing first counts the catalogues, then builds one page
' per pass. Each pass reads the catalogues in Dir order into an XmlDocument, skips discs whose
' hits all come before the page's first hit, and appends one HTML block per hit to a header
' template. Progress labels are refreshed per disc with Application.DoEvents, so abortSearch can
' be raised during a scan. When the run ends, the search panel is hidden and gotoResultPage is
' called.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.ComponentModel
Imports System.Security
Imports System.IO.Compression
Imports System.Xml
Imports System.Xml.Xsl

Partial Public Class main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the form's thread and does all scanning itself, so the form only stays responsive
    ''' through the DoEvents calls inside the scan.
    ''' </summary>
    Public Sub StartSoundSurfing()
        browser.Hide()
        searchPanel.Show()

        ' currentPage rises by one with each pass together with requestedPage, and it is set back
        ' to 1 once all pages are written.
        currentPage = 1
        Dim redo As Boolean = False

        Dim SearchText As String = SearchBox.Text

        Dim fileScanned As Long = 0
        Dim discCount As Integer = 0
        Dim mainTemplate As String = ""
        Dim SoundFilesResults As String = ""
        Dim soundFileResult As String
        Dim stopWatchForTime As New Stopwatch
        Dim firstHitOnPage As Long
        stopWatchForTime.Start()

        ' totalResults counts every hit written to any page in this run, and totalSearchResults
        ' copies it after each page.
        totalSearchResults = 0
        totalResults = 0

        Dim partialHits As Long = 0

        Dim lastPage As Short = 0
        Dim requestedPage As Short = 0

        Dim Result As Boolean = False


        Dim FName As String


        Dim currentCount As Short = 0


        ' Dir keeps one shared enumeration state. This pass only counts the CDX files, and the Dir
        ' call with the pattern below restarts it. Any other Dir call made during the scan would
        ' reset the listing. currentCount starts at 0, so it ends as the file count, and it is a
        ' Short.
        FName = Dir(CallaTiaPath & "\CDXML\" & "*.CDX")

        Do While FName <> ""
            currentCount += 1
            FName = Dir()
        Loop

        FName = Dir(CallaTiaPath & "\CDXML\" & "*.CDX")


        Try
            ' File numbers 1 and 2 may still be open from an earlier run that stopped part way,
            ' and closing a number that is not open raises an error, which is ignored here.
            FileClose(1)
        Catch
        End Try
        Try
            FileClose(2)
        Catch
        End Try

        Dim fComp As DeflateStream
        Dim fs As FileStream

        Dim xmlDoc As XmlDocument
        Dim scanNode As XmlNode
        Dim scanNodeList As XmlNodeList
        Dim discTitle As String
        Dim volumeLabel As String
        Dim cdDiscTitle As String
        Dim cdVolumeLabel As String

        ' Go thru the for pages
        Dim totalHits As Long = 0
        Dim hitsBeforeDisc As Long = 0

        ' Each pass writes one page. The passes stop when the catalogue listing is used up, when
        ' abortSearch is set, or when CallaTiaMaxPage is non-zero and that many pages are done,
        ' because And binds tighter than Or.
        Do 'Start of pages
            requestedPage = requestedPage + 1

            SoundFilesResults = ""
            mainTemplate = ""
            ' This is the 1-based index of the first hit for the page, so with resultsPerPage = 10
            ' and currentPage = 3 it is 30 + 1 - 10 = 21.
            firstHitOnPage = (currentPage * resultsPerPage) + 1 - resultsPerPage
            partialHits = 0
            ' A page that filled up stopped inside a disc; the next page reads that disc again from its start.
            totalHits = hitsBeforeDisc

            'Read the Header File


            FileOpen(2, Application.StartupPath & "\header.htm", OpenMode.Input)
            ' The header is read again for each page because the Replace calls below use up its
            ' placeholders. LineInput drops the line breaks, so the lines are joined end to end.
            Do
                mainTemplate = mainTemplate & LineInput(2)
            Loop Until EOF(2) = True
            FileClose(2)


            ' One document is reused for all catalogues in this pass, and each Load replaces what
            ' the previous file held.
            xmlDoc = New XmlDocument()


            'Process the files

            scanNodeList = Nothing

                ' FName is still on the disc where the last page stopped, or on the first
                ' catalogue for page one.
                Do While FName <> "" 'goes thru the scanPath

                    fs = New FileStream(CallaTiaPath & "\CDXML\" & FName, FileMode.Open, FileAccess.Read)
                    ' Passing False lets closing the DeflateStream close the FileStream too, so
                    ' the explicit fs.Close afterwards does nothing more.
                    fComp = New DeflateStream(fs, CompressionMode.Decompress, False)

                    Try
                        xmlDoc.Load(fComp)
                    Finally
                        ' Closed also when the file is not a catalogue.
                        fComp.Close()
                        fs.Close()
                    End Try

                    If abortSearch = True Then Exit Do

                    ' TotalFiles counts every file on the disc, not only matches, so fileScanned
                    ' is the number of catalogued files looked at.
                    scanNode = xmlDoc.SelectSingleNode("/CallaTia/CDVolume/@TotalFiles")

                    ' A disc read again for a following page is not counted a second time, and the
                    ' Else arm clears the flag after that first re-read.
                    If redo = False Then
                        fileScanned = fileScanned + CLng(scanNode.InnerXml)
                    End If
                    If redo = False Then
                        discCount = discCount + 1
                    Else
                        redo = False
                    End If
                    ' XPath contains is case-sensitive and the search text is upper-cased, so only
                    ' stored names and paths that hold the text in upper case match. XPathLiteral
                    ' quotes the text for use inside the expression.
                    scanNodeList = xmlDoc.SelectNodes("/CallaTia/CDVolume/FileInfo[FileExt='.WAV' or FileExt='.MP3' or FileExt='.CDA'][FileName[contains(., " & XPathLiteral(UCase(SearchText)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(SearchText)) & ")]]")
                    ' Saves the hit count reached before this disc, so a page that fills inside
                    ' this disc can restart the next page at this disc with the right count.
                    hitsBeforeDisc = totalHits




                    ' All of this disc's hits come before the page. For example, with 15 hits so
                    ' far, 4 here and a first hit of 21, 19 < 21, so the disc only adds to the
                    ' count and updates the progress labels.
                    If totalHits + scanNodeList.Count < firstHitOnPage Then
                        totalHits = totalHits + scanNodeList.Count 'Add the total matches found to my total hits so far. (See below why I need it)
                        scanNode = xmlDoc.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle")
                        discTitle = scanNode.InnerXml
                        scanNode = xmlDoc.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")
                        volumeLabel = scanNode.InnerXml

                        TotalScanned.Text = fileScanned
                        totalFileResults.Text = totalResults

                        elaspedTime.Text = CInt(stopWatchForTime.Elapsed.TotalSeconds) & " seconds"

                        Try
                            ' Estimates the time left as the average seconds per disc times the
                            ' discs left. For example, 20 s over 4 discs with 10 catalogues gives
                            ' 5 * 6 = 30. If discCount is 0, the division gives infinity, CInt
                            ' throws, and the label shows 0 seconds.
                            PendTime.Text = CInt(CSng(stopWatchForTime.Elapsed.TotalSeconds / discCount) * (currentCount - discCount)) & " seconds"
                        Catch
                            PendTime.Text = "0 seconds"
                        End Try
                        totalDiscScans.Text = (discCount)
                        ' The rate is rounded to a whole number, so 3 discs in 10 s (0.3) shows
                        ' N/A.
                        If CStr(CInt(CSng(discCount / stopWatchForTime.Elapsed.TotalSeconds))) <> "0" Then DiscPerSec.Text = CInt(CSng(discCount / stopWatchForTime.Elapsed.TotalSeconds)) Else DiscPerSec.Text = "N/A"

                        Application.DoEvents()

                    Else 'Now the page contains file results
                        scanNode = xmlDoc.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle")
                        ' The title is encoded here because it is put unchanged into the _CDTitle
                        ' slot of each hit's block.
                        cdDiscTitle = WebUtility.HtmlEncode(scanNode.InnerText)
                        scanNode = xmlDoc.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")
                        cdVolumeLabel = scanNode.InnerXml

                        TotalScanned.Text = fileScanned
                        totalFileResults.Text = totalResults
                        elaspedTime.Text = CInt(stopWatchForTime.Elapsed.TotalSeconds) & " seconds"
                        If CStr(CInt(CSng(discCount / stopWatchForTime.Elapsed.TotalSeconds))) <> "0" Then DiscPerSec.Text = CInt(CSng(discCount / stopWatchForTime.Elapsed.TotalSeconds)) Else DiscPerSec.Text = "N/A"

                        Try
                            PendTime.Text = CInt(CSng(stopWatchForTime.Elapsed.TotalSeconds / discCount) * (currentCount - discCount)) & " seconds"
                        Catch
                            PendTime.Text = "0 seconds"
                        End Try
                        totalDiscScans.Text = (discCount)

                        Application.DoEvents()

                        If (totalHits + scanNodeList.Count) >= firstHitOnPage And partialHits <= resultsPerPage Then ' start of processing

                            For Each scanNode In scanNodeList

                                ' totalHits counts every match across discs in catalogue order,
                                ' including those before this page, so it is compared with
                                ' firstHitOnPage.
                                totalHits = totalHits + 1

                                If abortSearch = True Then Exit Do


                                If totalHits >= firstHitOnPage And partialHits <= resultsPerPage Then 'Start of matching for hits... when notmatching it passes through


                                    totalResults = totalResults + 1

                                    ' Raises the hit counter only in the loaded document. Nothing
                                    ' in this method saves the document, and the next Load
                                    ' discards the change.
                                    scanNode("FileHits").InnerXml = CLng(scanNode("FileHits").InnerXml) + 1
                                    soundFileResult = ""
                                    soundFileResult = "<p style=""margin-top: 0; margin-bottom: 0""><b><u><font face=""MS Sans Serif"" color=""#0000FF"" size=""2"">"

                                    ' Entries without FileID get a link with the OldFormat
                                    ' command. Otherwise the link carries the FileID and the
                                    ' catalogue file name, split by "*\*".
                                    If scanNode("FileID") Is Nothing Then
                                        soundFileResult = soundFileResult & "<a class=""l"" href=""CDCommand||OldFormat="">" & WebUtility.HtmlEncode(scanNode("FileName").InnerText) & "</a>"
                                    Else
                                        soundFileResult = soundFileResult & "<a class=""l"" href=""CDCommand||OpenCDFile=" & WebUtility.HtmlEncode(scanNode("FileID").InnerText) & "*\*" & WebUtility.HtmlEncode(FName) & """>" & WebUtility.HtmlEncode(scanNode("FileName").InnerText) & "</a>"
                                    End If

                                    soundFileResult = soundFileResult & "<table cellSpacing=""0"" cellPadding=""0"" border=""0"" id=""table1"" width=""780"">"
                                    soundFileResult = soundFileResult & "<tr>"
                                    soundFileResult = soundFileResult & "<td class=""j"" width=""780"">"
                                    soundFileResult = soundFileResult & "<p style=""margin-top: 0; margin-bottom: 0""><font size=""-1""><b>Media Title : </b>"
                                    soundFileResult = soundFileResult & "_CDTitle</font></p>"
                                    soundFileResult = soundFileResult & "<p style=""margin-top: 0; margin-bottom: 0"">"
                                    soundFileResult = soundFileResult & "<p style=""margin-top: 0; margin-bottom: 0"">"
                                    soundFileResult = soundFileResult & "<font size=""-2"" color=""#008000"">_Fullpath - _FileSize bytes - _FileDate</font><font size=""-1""><font color=""#008000"">"
                                    soundFileResult = soundFileResult & "</font>"
                                    soundFileResult = soundFileResult & "</font></td>"
                                    soundFileResult = soundFileResult & "</tr>"
                                    soundFileResult = soundFileResult & "</table>"

                                    soundFileResult = soundFileResult & "</div><br>"

                                    ' The placeholders are filled after the block is assembled,
                                    ' and each value is HTML-encoded before it goes in.
                                    soundFileResult = Replace(soundFileResult, "_CDTitle", cdDiscTitle)
                                    soundFileResult = Replace(soundFileResult, "_FileSize", WebUtility.HtmlEncode(scanNode("FileSize").InnerText))
                                    soundFileResult = Replace(soundFileResult, "_Fullpath", WebUtility.HtmlEncode(scanNode("FilePath").InnerText))
                                    soundFileResult = Replace(soundFileResult, "_FileDate", WebUtility.HtmlEncode(scanNode("FileCreationTime").InnerText))
                                    SoundFilesResults = SoundFilesResults & soundFileResult
                                    partialHits = partialHits + 1

                                    ' Exit Do leaves the whole catalogue loop, not only the For
                                    ' Each, so FName stays on the disc that filled the page.
                                    If partialHits = resultsPerPage Then Exit Do


                                End If

                            Next
                        Else
                            totalHits = totalHits + scanNodeList.Count
                            redo = False

                        End If

                    End If

                    scanNode = Nothing
                    scanNodeList = Nothing

                    ' Only this call moves to the next catalogue, and a page that fills first
                    ' skips it.
                    FName = Dir()
                    redo = False
                Loop


                xmlDoc = Nothing

            ' When the page filled or the listing ran out, redo is set, and FName is left as it
            ' is. The other branch is reached when an abort leaves the loop on a half-filled page,
            ' and it steps past that catalogue.
            If redo = False Then
                If partialHits < resultsPerPage And FName <> "" Then
                    FName = Dir()
                Else
                    redo = True
                End If
            Else
                redo = False
            End If
            ' An abort can leave the loop between an open and a close, so both file numbers are
            ' closed here and errors are ignored.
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
            If partialHits = 0 And requestedPage > 1 Then Exit Do
            mainTemplate = Replace(mainTemplate, "_SearchText", WebUtility.HtmlEncode(SearchText))
            mainTemplate = Replace(mainTemplate, "_resultsData", SoundFilesResults)

            ' CStr(...) + 1 adds as numbers, so with resultsPerPage = 10 and requestedPage = 2 the
            ' range shown is 11 to 20.
            mainTemplate = Replace(mainTemplate, "_minPage", CStr((requestedPage * resultsPerPage) - resultsPerPage) + 1)
            mainTemplate = Replace(mainTemplate, "_maxPerPage", CStr(requestedPage * resultsPerPage))

            ' lastPage counts only pages that hold at least one hit. When this count is exactly
            ' 100, maxPageFound is set to 100 after the loop.
            If partialHits > 0 Then
                lastPage = lastPage + 1

            End If

            'Send the complete results html file

            FileOpen(1, Application.StartupPath & "\Results" & requestedPage & ".html", OpenMode.Output)
            Print(1, "<BODY>")

            ' The not-found text is appended only when the first page has no hits.
            If partialHits = 0 And requestedPage = 1 Then
                ' The not-found text goes after the filled template, inside the same BODY.
                FileOpen(2, Application.StartupPath & "\notfound.htm", OpenMode.Input)
                Do
                    mainTemplate = mainTemplate & LineInput(2)
                Loop Until EOF(2) = True
                FileClose(2)


            End If
            Print(1, mainTemplate)
            Print(1, "</BODY>")
            FileClose(1)

            Try
                ' Removes the file for the next page number if one already exists, so a longer
                ' earlier search does not leave that page behind. An error when there is no such
                ' file is ignored.
                Kill(Application.StartupPath & "\Results" & requestedPage + 1 & ".html")
            Catch
            End Try


            searchTime = CInt(stopWatchForTime.Elapsed.TotalSeconds)

            ' maxPageFound ends as the last page file written in this run.
            maxPageFound = requestedPage

            currentPage = currentPage + 1

            Thread.Sleep(50)
            totalSearchResults = totalResults
        Loop Until Result = True Or FName = "" Or abortSearch = True Or (currentPage - 1) = CallaTiaMaxPage And CallaTiaMaxPage <> 0

        ' lastPage = 100 sets maxPageFound to 100 even if a later pass ran.
        If lastPage = 100 Then
            maxPageFound = 100
        End If

        ' The flag is cleared so the next search does not stop at once.
        abortSearch = False

        currentPage = 1

        browser.Stop()
        Application.DoEvents()
        browser.Show()
        searchPanel.Hide()

        ' Shows the results once the scan has ended, after the browser is stopped and shown again.
        gotoResultPage()

    End Sub

End Class
