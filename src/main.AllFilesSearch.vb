Imports Freedb, System.Net
Imports System.Threading
Imports System.IO
Imports Microsoft.Win32
Imports System.Xml
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Imports System.Runtime.Remoting.Messaging

Partial Public Class main
    Inherits System.Windows.Forms.Form


  
   


    ''' <summary>
    ''' Searches every .CDX catalogue for files whose name or path contains the search text and
    ''' writes the hits as numbered pages, Results1.html, Results2.html and so on. Each pass of the
    ''' outer loop builds one page of up to resultsPerPage hits and carries the Dir enumeration on
    ''' from the catalogue where the last page stopped. At the end it clears abortSearch, resets
    ''' currentPage and shows the browser through gotoResultPage.
    ''' </summary>
    Sub StartCDSurfing()
        Me.browser.Hide()
        Me.searchPanel.Show()
    
        Dim startLoc As Long
        Dim currentFound As Short
        Dim found As Boolean
        Dim resultLines As String
        Dim adder As String
        Dim currentMainXml As String
        Dim totalFiles As Long

        Dim savedResultsData As String

        currentPage = 1
        Dim findText As String = SearchBox.Text
        Dim thisPageFiles As Long
        Dim hitsBeforeDisc As Long = 0

        Dim totalFilesScanned As Integer = 0

        thisPageFiles = 0

        resultLines = ""
        savedResultsData = ""

        Dim masterWatch As New Stopwatch
        masterWatch.Start()

        totalSearchResults = 0
        totalResults = 0

        found = False
        currentFound = 0

        Dim currentSearchPage As Short = 0
        Dim currentFileCount As Short = 0

        Dim currentFoundCount As Long = 0

        Dim OverPage As Boolean

        ' This first Dir pass only counts the .CDX files into currentFileCount for the time
        ' estimate.
        currentMainXml = Dir(Me.CallaTiaPath & "\CDXML\" & "*.CDX", FileAttribute.Normal)

        Do While currentMainXml <> ""
            currentFileCount = currentFileCount + 1
            currentMainXml = Dir()
        Loop

        ' The count used up the Dir enumeration, so it is restarted. From here, Dir() with no
        ' argument steps through the catalogues across all pages.
        currentMainXml = Dir(Me.CallaTiaPath & "\CDXML\" & "*.CDX", FileAttribute.Normal)

        ' File numbers 1 and 2 may still be open from an aborted search. The error raised when
        ' they are not open is ignored.
        Try
            FileClose(1)
        Catch
        End Try

        Try
            FileClose(2)
        Catch
        End Try

        Do

            currentSearchPage = currentSearchPage + 1

            resultLines = ""
            savedResultsData = ""
            ' First result number of this page. For page 3 at 20 per page, 3*20+1-20 = 41.
            startLoc = (currentPage * resultsPerPage) + 1 - resultsPerPage
            ' A page that filled up stopped inside a disc; the next page reads that disc again from its start.
            thisPageFiles = hitsBeforeDisc
            currentFoundCount = 0
            ' header.htm is joined line by line with no line breaks, since LineInput drops them.
            FileOpen(2, Application.StartupPath & "\header.htm", OpenMode.Input)
            Do
                resultLines = resultLines & LineInput(2)
            Loop While Not EOF(2)
            FileClose(2)

            Dim tempXml As New XmlDocument
            ' With no resolver, Load does not fetch external resources that a catalogue refers to.
            tempXml.XmlResolver = Nothing
            Dim foundNodes As XmlNodeList = Nothing

            If currentMainXml <> "" Then
                Do
                    ' Each .CDX holds raw Deflate-compressed XML. One XmlDocument is reused for
                    ' every catalogue of this page.
                    Dim fs As New FileStream(Me.CallaTiaPath & "\CDXML\" & currentMainXml, System.IO.FileMode.Open, _
                                System.IO.FileAccess.Read)
                    Dim decompress As New System.IO.Compression.DeflateStream(fs, _
                                        System.IO.Compression.CompressionMode.Decompress, False)

                    Try
                        tempXml.Load(decompress)
                    Finally
                        ' Closed also when the file is not a catalogue.
                        decompress.Close()
                        fs.Close()
                    End Try


                    ' Exit Do leaves the catalogue loop with currentMainXml still naming this
                    ' file.
                    If abortSearch = True Then
                        Exit Do
                    End If
                    Dim mediatitlenode As XmlNode = Nothing

                    mediatitlenode = tempXml.SelectSingleNode("/CallaTia/CDVolume/@TotalFiles")

                    ' OverPage is True when this disc was already opened by the previous page, so
                    ' its file count and disc count are not added again.
                    If OverPage = False Then
                        totalFiles = totalFiles + CLng(mediatitlenode.InnerXml)

                    End If


                    If OverPage = False Then
                        totalFilesScanned = totalFilesScanned + 1
                    Else
                        OverPage = False
                    End If

                    ' Selects FileInfo entries whose FileName or FilePath contains the upper-cased
                    ' search text. XPathLiteral passes that text as an XPath string literal,
                    ' whatever quote marks it holds.
                    foundNodes = tempXml.SelectNodes("/CallaTia/CDVolume/FileInfo[FileName[contains(., " & XPathLiteral(UCase(findText)) & ")] or FilePath[contains(., " & XPathLiteral(UCase(findText)) & ")]]")
                    hitsBeforeDisc = thisPageFiles

                    ' Every hit on this disc numbers below startLoc. For example, with startLoc
                    ' 41, 30 hits so far and 8 here, 38 < 41, so the disc is only counted and the
                    ' progress figures are refreshed.
                    If thisPageFiles + foundNodes.Count < startLoc Then
                        thisPageFiles = thisPageFiles + foundNodes.Count

                        mediatitlenode = tempXml.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle")
                        Dim currentCDTitle As String = mediatitlenode.InnerXml
                        mediatitlenode = tempXml.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")
                        Dim currentVolumeTitle As String = mediatitlenode.InnerXml

                        Me.TotalScanned.Text = totalFiles
                        Me.totalFileResults.Text = totalResults
                        Me.elaspedTime.Text = CInt(masterWatch.Elapsed.TotalSeconds) & " seconds"
                        Try
                            ' Seconds per disc times the discs still left. For example, 10 s after
                            ' 5 of 20 discs gives 2 * 15 = 30 s. If the conversion fails, 0
                            ' seconds is shown.
                            Me.PendTime.Text = CInt(CSng(masterWatch.Elapsed.TotalSeconds / totalFilesScanned) * (currentFileCount - totalFilesScanned)) & " seconds"

                        Catch
                            Me.PendTime.Text = "0 seconds"
                        End Try

                        Me.totalDiscScans.Text = totalFilesScanned
                        Dim filesPerSec As String

                        ' CInt rounds half to even, so a rate of 0.5 discs per second or less
                        ' becomes 0 and is shown as N/A.
                        filesPerSec = CInt(CSng(totalFilesScanned / masterWatch.Elapsed.TotalSeconds))

                        If filesPerSec <> "0" Then
                            Me.DiscPerSec.Text = CInt(CSng(totalFilesScanned / masterWatch.Elapsed.TotalSeconds))
                        Else
                            Me.DiscPerSec.Text = "N/A"
                        End If


                        ' Lets the form repaint and handle a stop request while the search runs on
                        ' the UI thread.
                        Application.DoEvents()
                    Else
                        ' The first result of the page lies within this disc's hits, or the page
                        ' has already started.
                        mediatitlenode = tempXml.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle")
                        Dim currentCDTitle As String = mediatitlenode.InnerXml
                        mediatitlenode = tempXml.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")
                        Dim currentVolumeTitle As String = mediatitlenode.InnerXml

                        Me.TotalScanned.Text = totalFiles
                        Me.totalFileResults.Text = totalResults
                        Me.elaspedTime.Text = CInt(masterWatch.Elapsed.TotalSeconds) & " seconds"

                        Dim filesPerSec As String

                        filesPerSec = CInt(CSng(totalFilesScanned / masterWatch.Elapsed.TotalSeconds))

                        If filesPerSec <> "0" Then
                            Me.DiscPerSec.Text = CInt(CSng(totalFilesScanned / masterWatch.Elapsed.TotalSeconds))
                        Else
                            Me.DiscPerSec.Text = "N/A"
                        End If

                        Try
                            Me.PendTime.Text = CInt(CSng(masterWatch.Elapsed.TotalSeconds / totalFilesScanned) * (currentFileCount - totalFilesScanned)) & " seconds"

                        Catch
                            Me.PendTime.Text = "0 seconds"

                        End Try
                        Me.totalDiscScans.Text = totalFilesScanned

                        Application.DoEvents()

                        If thisPageFiles + foundNodes.Count >= startLoc And currentFoundCount <= resultsPerPage Then

                            For Each datanode As XmlNode In foundNodes

                                ' thisPageFiles becomes the running number of this hit, and only
                                ' hits numbered startLoc or above are written. For example, with
                                ' 38 hits before this disc and startLoc 41, the third hit here is
                                ' number 41 and is the first one written.
                                thisPageFiles = thisPageFiles + 1

                                If abortSearch = True Then
                                    Exit Do
                                End If

                                If thisPageFiles >= startLoc And currentFoundCount <= resultsPerPage Then
                                    totalResults = totalResults + 1
                               

                                   ' The counter is raised in the loaded document only. Nothing in
                                   ' this method saves tempXml back to the .CDX.
                                   datanode("FileHits").InnerXml = CLng(datanode("FileHits").InnerXml) + 1


                                    adder = ""

                                    adder = "<p style=""margin-top: 0; margin-bottom: 0""><b><u><font face=""MS Sans Serif"" color=""#0000FF"" size=""2"">"

                                    ' Entries lacking a FileID get the OldFormat link. For the
                                    ' others, the href joins FileID and the catalogue file name
                                    ' with *\*.
                                    If datanode("FileID") Is Nothing Then
                                        adder = adder & "<a class=""l"" href=""CDCommand||OldFormat="">" & datanode("FileName").InnerXml & "</a>"
                                    Else
                                        adder = adder & "<a class=""l"" href=""CDCommand||OpenCDFile=" & _
                                        datanode("FileID").InnerXml & "*\*" & currentMainXml & """>" & datanode("FileName").InnerXml & "</a>"

                                    End If

                               
                                    adder = adder & "<table cellSpacing=""0"" cellPadding=""0"" border=""0"" id=""table1"" width=""780"">"
                                    adder = adder & "<tr>"
                                    adder = adder & "<td class=""j"" width=""780"">"
                                    adder = adder & "<p style=""margin-top: 0; margin-bottom: 0""><font size=""-1""><b>Media Title : </b>"
                                    adder = adder & "_CDTitle</font></p>"
                                    adder = adder & "<p style=""margin-top: 0; margin-bottom: 0"">"
                                    adder = adder & "<p style=""margin-top: 0; margin-bottom: 0"">"
                                    adder = adder & "<font size=""-2"" color=""#008000"">_Fullpath - _FileSize bytes - _FileDate</font><font size=""-1""><font color=""#008000"">"
                                    adder = adder & "</font>"
                                    adder = adder & "</font></td>"
                                    adder = adder & "</tr>"
                                    adder = adder & "</table>"
                                    adder = adder & "</div><br>"

                                    ' InnerXml keeps the entity escapes as they are stored in the
                                    ' catalogue, so these values enter the HTML in their
                                    ' XML-escaped form.
                                    adder = Replace(adder, "_CDTitle", currentCDTitle)
                                    adder = Replace(adder, "_FileSize", datanode("FileSize").InnerXml)
                                    adder = Replace(adder, "_Fullpath", datanode("FilePath").InnerXml)
                                    adder = Replace(adder, "_FileDate", datanode("FileCreationTime").InnerXml)
                                    savedResultsData = savedResultsData & adder
                                    currentFoundCount = currentFoundCount + 1

                                    ' The page is full. Leaving the catalogue loop here keeps this
                                    ' disc as currentMainXml, so the next page starts by reloading
                                    ' it.
                                    If currentFoundCount = resultsPerPage Then
                                        Exit Do
                                    End If
                                End If
                            Next
                        Else

                            thisPageFiles = thisPageFiles + foundNodes.Count
                            OverPage = False
                        End If
                    End If

                    mediatitlenode = Nothing
                    foundNodes = Nothing
                    ' Moves to the next catalogue. An empty string ends the loop.
                    currentMainXml = Dir()
                    OverPage = False

                Loop Until currentMainXml = ""
                tempXml = Nothing
            End If

            ' A full page or used-up catalogues set OverPage to True, so the next pass reloads the
            ' current disc without counting it twice. The Dir() branch is reached only after an
            ' abort, because the inner loop otherwise ends only when full or out of files.
            If OverPage = False Then
                If currentFoundCount < resultsPerPage And currentMainXml <> "" Then
                    currentMainXml = Dir()


                Else
                    OverPage = True
                End If
            Else
                OverPage = False

            End If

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
            If currentFoundCount = 0 And currentSearchPage > 1 Then Exit Do
            ' The search text is escaped by HtmlText. savedResultsData is inserted exactly as
            ' built.
            resultLines = Replace(resultLines, "_SearchText", HtmlText(findText))
            resultLines = Replace(resultLines, "_resultsData", savedResultsData)
            ' For page 3 at 20 per page, 60 - 20 = 40 becomes the string "40", and + 1 converts it
            ' back to a number, giving 41.
            resultLines = Replace(resultLines, "_minPage", CStr((currentSearchPage * resultsPerPage) - resultsPerPage) + 1)
            resultLines = Replace(resultLines, "_maxPerPage", currentSearchPage * resultsPerPage)

            ' currentFound counts the pages that got hits. At 100, maxPageFound is fixed to 100
            ' after the loop.
            If currentFoundCount > 0 Then
                currentFound = currentFound + 1
            End If

            FileOpen(1, Application.StartupPath & "\Results" & currentSearchPage & ".html", OpenMode.Output)

            Print(1, "<BODY>")

            ' The not-found notice is added only when the first page is empty.
            If currentFoundCount = 0 And currentSearchPage = 1 Then
                FileOpen(2, Application.StartupPath & "\notfound.htm", OpenMode.Input)
                Do
                    resultLines = resultLines & LineInput(2)
                Loop While Not EOF(2)
                FileClose(2)
            End If

            Print(1, resultLines)

            Print(1, "</BODY>")
            FileClose(1)

            Try
                ' Deletes the following page's file so that a longer earlier search leaves no
                ' stale page after the last one. The error when the file is absent is ignored.
                Kill(Application.StartupPath & "\Results" & currentSearchPage + 1 & ".html")
            Catch
            End Try

            searchTime = CInt(masterWatch.Elapsed.TotalSeconds)

            maxPageFound = currentSearchPage

            currentPage = currentPage + 1

            System.Threading.Thread.Sleep(50)

            ' And binds tighter than Or, so the page limit applies only when CallaTiaMaxPage is
            ' not 0.
            totalSearchResults = totalResults
        Loop Until found = True Or currentMainXml = "" Or abortSearch = True Or currentPage - 1 = CallaTiaMaxPage And CallaTiaMaxPage <> 0

        If currentFound = 100 Then
            maxPageFound = 100
        End If


        ' Cleared so that the next search does not stop at once.
        abortSearch = False

        currentPage = 1
        Me.browser.Stop()
        Application.DoEvents()
        Me.browser.Show()
        Me.searchPanel.Hide()
        gotoResultPage()
    End Sub

    ''' <summary>
    ''' Wraps value in double quotes when it holds none, otherwise in single quotes when it holds
    ''' none of those. Otherwise it builds concat() pieces: a"b gives concat("a",'"',"b").
    ''' </summary>
    Private Shared Function XPathLiteral(ByVal value As String) As String
        If value.IndexOf(""""c) < 0 Then Return """" & value & """"
        If value.IndexOf("'"c) < 0 Then Return "'" & value & "'"
        Return "concat(""" & value.Replace("""", """,'""',""") & """)"
    End Function

    ''' <summary>
    ''' &amp; is replaced first so that the entities added afterwards are not escaped a second time.
    ''' Nothing gives an empty string.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&#39;")
    End Function


End Class
