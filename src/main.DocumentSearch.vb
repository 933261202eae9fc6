' Searches every compressed .CDX catalogue in the CDXML folder for .TXT, .DOC and .XLS entries
' whose name or path contains the search text, and writes the hits as numbered HTML pages
' Results1.html, Results2.html and so on. Each pass of the outer loop in StartDocSurfing builds
' one page: it reads header.htm, walks the catalogues with the Dir enumeration, skips hits that
' belong to earlier pages and formats up to resultsPerPage hits into the header's placeholders.
' Form fields such as currentPage, abortSearch, totalResults and maxPageFound are shared with the
' rest of the form. abortSearch is checked after each catalogue loads and before each hit, and
' Application.DoEvents lets the form process its messages mid-search.
Imports System.io
Imports System.Runtime.InteropServices
Imports System.IO.Compression
Imports System.Math
Imports System.Xml
Partial Public Class main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ends by showing the browser and calling gotoResultPage. The pair hitsSoFar and
    ''' hitsBeforeDisc lets each page skip the hits of earlier pages without keeping them.
    ''' </summary>
    Public Sub StartDocSurfing()
        Dim cdxFile As String
        Dim hitsSoFar As Long
        ' hitsBeforeDisc holds the running hit count as it stood before the latest disc was
        ' opened. A page that stops partway through a disc can then be resumed by replaying that
        ' disc.
        Dim hitsBeforeDisc As Long = 0
        Dim totalPage As Short
        Dim badEntry As Boolean
        Dim CDXMLresults As String
        Dim i As Long
        Dim discCount As Short
        Dim resultData As String

        Dim resultAdd As String
        Dim firstHitOnPage As Long

        Dim discTitle1 As String
        Dim discTitle2 As String
        Dim searchText As String
        Dim totalCDs As Integer
        Dim totalFiles As Long
        ' True while a pass resumes a disc that the previous page already counted, so that disc's
        ' files and the disc itself are not added to totalFiles and totalCDs again.
        Dim multipageSearch As Boolean
        browser.Hide()
        searchPanel.Show()
        currentPage = 1
        multipageSearch = False
        searchText = SearchBox.Text
        Dim stopWatch As Stopwatch
        Dim relativeDisc As Short
        totalFiles = 0
        totalCDs = 0
        CDXMLresults = ""
        resultData = ""
        stopWatch = New Stopwatch()
        stopWatch.Start()
        totalSearchResults = 0
        totalResults = 0
        i = 0
        discCount = 0
        totalPage = 0
        badEntry = False
        relativeDisc = 0
        ' Counts the .CDX files for the time estimate. relativeDisc starts at 0 and gains one per
        ' file, so it ends as the file count.
        cdxFile = Dir(CallaTiaPath & "\CDXML\" & "*.CDX", vbNormal)
        Do While cdxFile <> ""
            relativeDisc = relativeDisc + 1
            cdxFile = Dir()
        Loop
        ' Restarts the Dir enumeration at the first catalogue. From here each Dir() call without
        ' arguments moves to the next one, and an empty string means none are left.
        cdxFile = Dir(CallaTiaPath & "\CDXML\" & "*.CDX", vbNormal)
        Try
            ' File numbers 1 and 2 are reused for the results page and the HTML templates. Closing
            ' them first clears any left open, and the empty Catch ignores the error when they are
            ' not open.
            FileClose(1)
        Catch
        End Try
        Try
            FileClose(2)
        Catch
        End Try
        hitsSoFar = 0
        ' Each pass produces one results page. totalPage and currentPage both grow by one per
        ' pass, so they are equal during a pass.
        Do
            totalPage = totalPage + 1
            CDXMLresults = ""
            resultData = ""
            ' Position of this page's first hit among all hits, counted from 1. For example, page
            ' 3 with 10 results per page gives 3*10+1-10 = 21.
            firstHitOnPage = ((currentPage * resultsPerPage + 1) - resultsPerPage)
            ' A page that filled up stopped inside a disc; the next page reads that disc again from its start.
            hitsSoFar = hitsBeforeDisc
            ' i counts the entries written to this page.
            i = 0
            ' Get header

            FileOpen(2, Application.StartupPath + "\header.htm", OpenMode.Input)
            Do

                ' LineInput drops the line breaks, so the template's lines are joined without
                ' them.
                CDXMLresults = CDXMLresults & LineInput(2)

            Loop Until EOF(2)
            FileClose(2)

            Dim oXmlDoc As XmlDocument
            Dim cdxStream As System.IO.FileStream
            Dim inflater As DeflateStream
            Dim xmlElement As XmlNode
            Dim resultsList As XmlNodeList

            oXmlDoc = New XmlDocument()
            resultsList = Nothing
            ' With no catalogue left, the pass goes straight to writing the page, which then holds
            ' no entries.
            If cdxFile <> "" Then
                Do
                    ' open CDXML file
                    cdxStream = New IO.FileStream(CallaTiaPath + "\CDXML\" + cdxFile, IO.FileMode.Open, IO.FileAccess.Read)
                    ' Each .CDX file is a raw Deflate stream holding one XML document.
                    inflater = New IO.Compression.DeflateStream(cdxStream, CompressionMode.Decompress)
                    ' Load file into XML parser
                    Try
                        oXmlDoc.Load(inflater)
                    Finally
                        ' Close CDXML file, also when it is not a catalogue
                        inflater.Close()
                        cdxStream.Close()
                    End Try
                    If abortSearch = True Then Exit Do
                    ' Get total file count on media
                    xmlElement = oXmlDoc.SelectSingleNode("/CallaTia/CDVolume/@TotalFiles")
                    ' The catalogue must carry a numeric TotalFiles attribute on CDVolume for the
                    ' CLng conversion to succeed.
                    If multipageSearch = False Then totalFiles = totalFiles + CLng(xmlElement.InnerXml)
                    If multipageSearch = False Then totalCDs = totalCDs + 1
                    ' The flag only shields the first disc of a resumed pass and is cleared once
                    ' that disc has been counted or skipped.
                    If multipageSearch = True Then multipageSearch = False
                    ' Fetch results on the current page
                    resultsList = oXmlDoc.SelectNodes("/CallaTia/CDVolume/FileInfo" & "[FileExt='.TXT' or" & _
                                           " FileExt='.DOC' or" & _
                                           " FileExt='.XLS'" & _
                                           "][" & "FileName" & "[contains(." & ", " & XPathLiteral(UCase(searchText)) & ")]" & " or FilePath" & "[contains(." & ", " & XPathLiteral(UCase(searchText)) & ")]" & "]")
                    ' This snapshot is taken before the disc's hits are added. If the page fills
                    ' inside this disc, the next pass restarts its count from here.
                    hitsBeforeDisc = hitsSoFar

                    ' All of this disc's matches fall before the first result of the current page.
                    ' They are only counted into hitsSoFar and the progress figures are refreshed.
                    If (hitsSoFar + resultsList.Count) < firstHitOnPage Then

                        ' For example, with 15 hits so far, 4 on this disc and a first hit of 21,
                        ' 19 < 21, so the disc is passed over with hitsSoFar at 19.
                        hitsSoFar = hitsSoFar + resultsList.Count

                        xmlElement = oXmlDoc.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle")
                        discTitle1 = xmlElement.innerXml

                        xmlElement = oXmlDoc.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")
                        discTitle2 = xmlElement.innerXml

                        ' These totals only grow when a pass reaches a disc for the first time, so
                        ' resumed discs do not inflate them.
                        TotalScanned.Text = totalFiles
                        totalFileResults.Text = totalResults

                        elaspedTime.Text = CInt(stopWatch.Elapsed.TotalSeconds) & " seconds"
                        Try
                            ' Estimate is seconds per disc times discs left. For example, 10 s
                            ' over 5 discs with 20 files gives 2 * (20 - 5) = 30 s. With no disc
                            ' counted yet the conversion fails and "0 seconds" is shown.
                            PendTime.Text = CInt(CSng(stopWatch.Elapsed.TotalSeconds / totalCDs) * (relativeDisc - totalCDs)) & " seconds"
                        Catch
                            PendTime.Text = "0 seconds"
                        End Try
                        totalDiscScans.Text = totalCDs

                        ' Rounded discs per second. When the rate rounds to 0, as with 3 discs in
                        ' 10 s giving 0.3, N/A is shown instead.
                        If CStr(CInt(CSng(totalCDs / stopWatch.Elapsed.TotalSeconds))) <> "0" Then
                            DiscPerSec.Text = CInt(CSng(totalCDs / stopWatch.Elapsed.TotalSeconds))
                        Else
                            DiscPerSec.Text = "N/A"
                        End If
                        Application.DoEvents()
                    Else
                        xmlElement = oXmlDoc.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle")
                        discTitle1 = xmlElement.InnerText

                        xmlElement = oXmlDoc.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")
                        discTitle2 = xmlElement.innerXml

                        TotalScanned.Text = totalFiles
                        totalFileResults.Text = totalResults


                        elaspedTime.Text = CInt(stopWatch.Elapsed.TotalSeconds) & " seconds"
                        If CStr(CInt(CSng(totalCDs / stopWatch.Elapsed.TotalSeconds))) <> "0" Then
                            DiscPerSec.Text = CInt(CSng(totalCDs / stopWatch.Elapsed.TotalSeconds))
                        Else
                            DiscPerSec.Text = "N/A"
                        End If
                        Try
                            PendTime.Text = CInt(CSng(stopWatch.Elapsed.TotalSeconds / totalCDs) * (relativeDisc - totalCDs)) & " seconds"
                        Catch
                            PendTime.Text = "0 seconds"
                        End Try
                        totalDiscScans.Text = totalCDs

                        Application.DoEvents()
                        ' Only reached when this disc holds at least the page's first hit, so the
                        ' inner test drops hits that still fall before it. With hitsSoFar at 19
                        ' and a first hit of 21, the disc's first match becomes hit 20 and is
                        ' skipped, and the second becomes hit 21 and opens the page.
                        If (hitsSoFar + resultsList.Count) >= firstHitOnPage And i <= resultsPerPage Then
                            For Each xmlElement In resultsList
                                ' hitsSoFar now gives this match's position among all hits.
                                hitsSoFar = hitsSoFar + 1
                                ' Exit Do leaves the loop over files, not just this For Each, so
                                ' cdxFile still names this disc.
                                If abortSearch = True Then
                                    Exit Do
                                End If
                                If hitsSoFar >= firstHitOnPage And i <= resultsPerPage Then
                                    totalResults = totalResults + 1
                                    ' Raises the entry's FileHits value in the in-memory document;
                                    ' the entry needs a numeric FileHits child.
                                    xmlElement.Item("FileHits").InnerXml = CLng(xmlElement.Item("FileHits").InnerXml) + 1

                                    resultAdd = ""

                                    ' The entry is built with placeholder tokens such as _CDTitle
                                    ' and _FileSize, which are swapped for escaped catalogue
                                    ' values once the markup is complete.
                                    resultAdd = "<p style=" & Chr(34) & "margin-top: 0; margin-bottom: 0" & Chr(34) & "><b><u><font face=" & Chr(34) & "MS Sans Serif" & Chr(34) & " color=" & Chr(34) & "#0000FF" & Chr(34) & " size=" & Chr(34) & "2" & Chr(34) & ">"
                                    If xmlElement.Item("FileID") Is Nothing Then
                                        ' Entries without a FileID get a link that carries no file
                                        ' reference.
                                        resultAdd = resultAdd & "<a class=" & Chr(34) & "l" & Chr(34) & " href=" & Chr(34) & "CDCommand||OldFormat=" & Chr(34) & ">" & System.Security.SecurityElement.Escape(xmlElement.Item("FileName").InnerText) & "</a>"
                                    Else
                                        ' The link carries the FileID and the catalogue's file
                                        ' name joined by *\*, escaped together for the attribute
                                        ' value.
                                        resultAdd = resultAdd & "<a class=" & Chr(34) & "l" & Chr(34) & " href=" & Chr(34) & "CDCommand||OpenCDFile=" & System.Security.SecurityElement.Escape(xmlElement.Item("FileID").InnerText & "*\*" & cdxFile) & Chr(34) & ">" & System.Security.SecurityElement.Escape(xmlElement.Item("FileName").InnerText) & "</a>"
                                    End If
                                    resultAdd = resultAdd & "<table cellSpacing=" & Chr(34) & "0" & Chr(34) & " cellPadding=" & Chr(34) & "0" & Chr(34) & " border=" & Chr(34) & "0" & Chr(34) & " id=" & Chr(34) & "table1" & Chr(34) & " width=" & Chr(34) & "780" & Chr(34) & ">"

                                    resultAdd = resultAdd & "<tr>"
                                    resultAdd = resultAdd & "<td class=" & Chr(34) & "j" & Chr(34) & " width=" & Chr(34) & "780" & Chr(34) & ">"
                                    resultAdd = resultAdd & "<p style=" & Chr(34) & "margin-top: 0; margin-bottom: 0" & Chr(34) & "><font size=" & Chr(34) & "-1" & Chr(34) & "><b>Media Title : </b>"
                                    resultAdd = resultAdd & "_CDTitle</font></p>"
                                    resultAdd = resultAdd & "<p style=" & Chr(34) & "margin-top: 0; margin-bottom: 0" & Chr(34) & ">"
                                    resultAdd = resultAdd & "<p style=" & Chr(34) & "margin-top: 0; margin-bottom: 0" & Chr(34) & ">"
                                    resultAdd = resultAdd & "<font size=" & Chr(34) & "-2" & Chr(34) & " color=" & Chr(34) & "#008000" & Chr(34) & ">" & "_Fullpath - " & "_FileSize bytes" & " - " & "_FileDate" & "</font><font size=" & Chr(34) & "-1" & Chr(34) & "><font color=" & Chr(34) & "#008000" & Chr(34) & ">"
                                    resultAdd = resultAdd & "</font>"
                                    resultAdd = resultAdd & "</font></td>"
                                    resultAdd = resultAdd & "</tr>"
                                    resultAdd = resultAdd & "</table>"
                                    resultAdd = resultAdd & "</div><br>"
                                    ' SecurityElement.Escape replaces the XML special characters,
                                    ' so catalogue text is inserted as text rather than as markup.
                                    resultAdd = Replace(resultAdd, "_CDTitle", System.Security.SecurityElement.Escape(discTitle1))
                                    resultAdd = Replace(resultAdd, "_FileSize", System.Security.SecurityElement.Escape(xmlElement.Item("FileSize").InnerText))
                                    resultAdd = Replace(resultAdd, "_Fullpath", System.Security.SecurityElement.Escape(xmlElement.Item("FilePath").InnerText))
                                    resultAdd = Replace(resultAdd, "_FileDate", System.Security.SecurityElement.Escape(xmlElement.Item("FileCreationTime").InnerText))
                                    resultData = resultData & resultAdd

                                    i = i + 1
                                    ' The page is full. Leaving the file loop here keeps the
                                    ' current .CDX as cdxFile, so the next page resumes from
                                    ' this disc.
                                    If i = resultsPerPage Then

                                        Exit Do
                                    End If

                                End If
                            Next xmlElement
                        Else
                            hitsSoFar = hitsSoFar + resultsList.Count
                            multipageSearch = False
                        End If
                    End If

                    ' Reset vars
                    xmlElement = Nothing
                    resultsList = Nothing
                    ' Moves on to the next catalogue; the loop ends when Dir returns an empty
                    ' string.
                    cdxFile = Dir()
                    multipageSearch = False
                Loop Until cdxFile = ""
                oXmlDoc = Nothing
            End If


            ' See if multipage search has finished
            If multipageSearch = False Then
                ' Search each CDXML file until a file has been exhast or the results page is filled up
                If i < resultsPerPage And cdxFile <> "" Then
                    ' Look in next CDXML file
                    cdxFile = Dir()

                Else
                    ' Reached both when the catalogues ran out and when the page filled. In the
                    ' second case the next pass begins with the resumed disc, which must not be
                    ' counted again.
                    multipageSearch = True
                End If
            Else
                multipageSearch = False
            End If

            ' Exit from the search because the user has pressed a stop button or the program is terminating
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
            If i = 0 And totalPage > 1 Then Exit Do
            ' The header's placeholder tokens are filled with the escaped search text, this page's
            ' entries and its hit range. For page 3 at 10 per page, the range is 21 to 30.
            CDXMLresults = Replace(CDXMLresults, "_SearchText", System.Security.SecurityElement.Escape(searchText))
            CDXMLresults = Replace(CDXMLresults, "_resultsData", resultData)
            CDXMLresults = Replace(CDXMLresults, "_minPage", CDbl(CStr(totalPage * resultsPerPage - resultsPerPage)) + 1)
            CDXMLresults = Replace(CDXMLresults, "_maxPerPage", CStr(totalPage * resultsPerPage))
            ' Save results page
            If i > 0 Then
                ' discCount counts the pages that received at least one entry.
                discCount = discCount + 1
            End If
            ' Output mode creates or overwrites Results<n>.html in the application's folder.
            FileOpen(1, Application.StartupPath & "\Results" & CStr(totalPage) & ".html", OpenMode.Output)
            Print(1, "<BODY>")
            ' The not-found notice is added only when the first page is empty.
            If i = 0 And totalPage = 1 Then
                ' Get not found notice
                FileOpen(2, Application.StartupPath + "\notfound.htm", OpenMode.Input)
                Do
                    ' The notice is appended after the already filled header text.
                    CDXMLresults = CDXMLresults & LineInput(2)
                Loop Until EOF(2)
                FileClose(2)

            End If
            Print(1, CDXMLresults)
            Print(1, "</BODY>")

            FileClose(1)
            Try
                ' Removes a page numbered one past this one, if one exists, so the page sequence
                ' ends here. The error raised when it does not exist is ignored.
                Kill(Application.StartupPath & "\Results" & CStr(totalPage + 1) & ".html")
            Catch
            End Try
            ' The whole search time in seconds, minutes included.
            searchTime = CInt(stopWatch.Elapsed.TotalSeconds)
            ' maxPageFound follows the last page written so far.
            maxPageFound = totalPage

            currentPage = currentPage + 1
            Threading.Thread.Sleep(50)
            totalSearchResults = totalResults

        Loop Until badEntry = True Or (cdxFile = "" Or abortSearch = True Or (currentPage - 1 = CallaTiaMaxPage And CallaTiaMaxPage <> 0))
        ' The loop stops when the catalogues run out, on a stop request, or once CallaTiaMaxPage
        ' pages are written while that limit is non-zero, since currentPage - 1 is the number of
        ' pages written. If exactly 100 pages received entries, maxPageFound is set to 100.
        If discCount = 100 Then maxPageFound = 100
        ' Resets the shared state so the next search starts at page 1 with no stop request
        ' pending.
        abortSearch = False
        currentPage = 1
        browser.Stop()
        Application.DoEvents()
        browser.Show()
        searchPanel.Hide()

        gotoResultPage()

    End Sub


End Class
