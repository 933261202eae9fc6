Imports System.Reflection
Imports System.Text.RegularExpressions

Public Class SearchTests

    ''' <summary>
    ''' Counts the result links in a page written to the startup folder; the tests take each
    ''' "OpenCDFile=" link as one listed file.
    ''' </summary>
    Private Shared Function Hits(ByVal page As String) As Integer
        Return Regex.Matches(Ui.StartupFile(page), "OpenCDFile=").Count
    End Function

    ''' <summary>
    ''' Takes each result link up to its closing double quote, so two pages compare equal only when
    ''' they list the same files in the same order.
    ''' </summary>
    Private Shared Function Links(ByVal html As String) As String()
        Return Regex.Matches(html, "OpenCDFile=[^""]*").Cast(Of Match)().Select(Function(x) x.Value).ToArray()
    End Function

    ''' <summary>
    ''' Sets the text and raises KeyPress with a carriage return through the protected OnKeyPress,
    ''' as the Enter key would, without a real keyboard; this runs on the UI thread.
    ''' </summary>
    Private Shared Sub PressEnter(ByVal m As CallaTia.Net.main, ByVal text As String)
        Ui.Run(Sub()
                   m.SearchBox.Text = text
                   GetType(ToolStripControlHost).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic) _
                       .Invoke(m.SearchBox, New Object() {New KeyPressEventArgs(ChrW(13))})
               End Sub)
    End Sub

    ''' <summary>Three catalogues: a picture disc, an office disc and a music disc.</summary>
    Private Shared Function ThreeDiscs(ByVal m As CallaTia.Net.main) As String
        ' FreshData gives an empty data folder, so only the catalogues saved below are searched,
        ' and CallaTiaMaxPage is reset before they are written.
        Dim data = Ui.FreshData(m)
        Ui.Run(Sub() m.CallaTiaMaxPage = 0)
        Dim pictures As New Catalogue With {.Title = "Holiday pictures"}
        ' CAT.JPG and DOG.GIF carry preview flag Y and NOPREVIEW.BMP carries N; the image-mode
        ' test expects only the two Y pictures in the gallery.
        pictures.Add("\", "CAT.JPG", 1200, "Y").Add("\PETS", "DOG.GIF", 800, "Y").Add("\PETS", "NOPREVIEW.BMP", 10, "N") _
                .Add("\PETS", "CATS.TXT", 5).Save(data, "PICTURES.CDX")
        Dim office As New Catalogue With {.Title = "Office backup"}
        office.Add("\LETTERS", "CAT LETTER.DOC", 300).Add("\SHEETS", "BUDGET.XLS", 400).Add("\CATALOGUE", "INDEX.HTM", 50) _
              .Save(data, "OFFICE.CDX")
        Dim music As New Catalogue With {.Title = "Music"}
        music.Add("\", "TRACK01.CDA", 44).Add("\MP3", "CAT SONG.MP3", 4000).Add("\WAVES", "MEOW.WAV", 700).Save(data, "MUSIC.CDX")
        Return data
    End Function

    <Fact>
    Public Sub AllFilesSearchFromTheSearchBoxListsEveryMatchingFile()
        Dim m = Ui.MainForm()
        ThreeDiscs(m)
        Ui.Run(Sub() m.SearchCMB.SelectedItem = " All Files")
        ' "cat" matches CAT.JPG and CATS.TXT, CAT LETTER.DOC and INDEX.HTM, and CAT SONG.MP3,
        ' which makes 5, fewer than a page, so only Results1.html is written.
        PressEnter(m, "cat")
        Dim page = Ui.StartupFile("Results1.html")
        ' Name matches in all three discs, and INDEX.HTM through its path \CATALOGUE only.
        Assert.Equal(5, Hits("Results1.html"))
        Assert.Contains("INDEX.HTM", page)
        Assert.Contains("Office backup", page)
        ' A result link holds digits, then "*\*", then the catalogue file name.
        Assert.Matches("OpenCDFile=\d+\*\\\*OFFICE\.CDX", page)
        Assert.DoesNotContain("BUDGET.XLS", page)
        Assert.False(File.Exists(Path.Combine(Application.StartupPath, "Results2.html")))
        Dim shown = Ui.StartupFile("ResultsCD.html")
        ' ResultsCD.html is the page the browser shows, and "of <b>5</b>" is its total.
        Assert.Contains("of <b>5</b>", shown)
        Assert.Equal("", Ui.Run(Function() m.SearchBox.Text))
    End Sub

    <Fact>
    Public Sub EachModeKeepsToItsKindOfFile()
        Dim m = Ui.MainForm()
        Dim data = ThreeDiscs(m)

        ' An empty text in image mode lists every picture with a preview; the thumbnail names turn
        ' the folder "\" into "-" and "\PETS" into "-PETS".
        Ui.Search(m, " Image Files", "")
        Dim gallery = Ui.StartupFile("Results1.html")
        Assert.Equal(2, Hits("Results1.html"))
        Assert.Contains(data & "\CDXML\PICTURES\-_callaTia_JPG-callaTia_CAT.gif", gallery)
        Assert.Contains(data & "\CDXML\PICTURES\-PETS_callaTia_GIF-callaTia_DOG.gif", gallery)
        Assert.DoesNotContain("NOPREVIEW", gallery)

        ' The document hits are CATS.TXT, CAT LETTER.DOC and BUDGET.XLS; INDEX.HTM is not counted
        ' as a document.
        Ui.Search(m, " Document Files", "")
        Dim docs = Ui.StartupFile("Results1.html")
        Assert.Equal(3, Hits("Results1.html"))
        Assert.Contains("CATS.TXT", docs)
        Assert.Contains("BUDGET.XLS", docs)
        Assert.DoesNotContain("INDEX.HTM", docs)

        ' The sound hits are TRACK01.CDA, CAT SONG.MP3 and MEOW.WAV.
        Ui.Search(m, " Sound Files", "")
        Dim sounds = Ui.StartupFile("Results1.html")
        Assert.Equal(3, Hits("Results1.html"))
        Assert.Contains("TRACK01.CDA", sounds)
        Assert.Contains("MEOW.WAV", sounds)
        Assert.DoesNotContain("CAT.JPG", sounds)
    End Sub

    <Fact>
    Public Sub NoHitShowsTheNotFoundNotice()
        Dim m = Ui.MainForm()
        ThreeDiscs(m)
        Ui.Search(m, " All Files", "zebra")
        Assert.Equal(0, Hits("Results1.html"))
        Assert.Contains("did not match", Ui.StartupFile("ResultsCD.html"))
        ' A double quote in the text is searched for like any other character, in every mode.
        For Each mode In {" Image Files", " Document Files", " Sound Files"}
            ' The text contains a double quote, and each mode must still finish with the not-found
            ' notice.
            Ui.Search(m, mode, "say ""hi")
            Assert.Contains("did not match", Ui.StartupFile("ResultsCD.html"))
        Next
    End Sub

    <Fact>
    Public Sub ManyHitsArePagedAndEveryPageCanBeShown()
        Dim m = Ui.MainForm()
        Dim data = Ui.FreshData(m)
        Ui.Run(Sub() m.CallaTiaMaxPage = 0)
        Dim few As New Catalogue With {.Title = "Few"}
        ' There are 5 REPORT files here and 40 more below, so 45 match "report".
        For i = 1 To 5 : few.Add("\", "REPORT" & i & ".TXT") : Next
        few.Save(data, "FEW.CDX")
        Dim many As New Catalogue With {.Title = "Many"}
        For i = 1 To 40 : many.Add("\OLD", "REPORT" & (100 + i) & ".TXT") : Next
        many.Save(data, "MANY.CDX")

        ' Documents are paged the same way: a page that fills inside a disc goes on from there.
        Ui.Search(m, " Document Files", "report")
        ' The document pages are read now, before the all-files search below rewrites the Results
        ' files.
        Dim docs = String.Join("", {1, 2, 3}.Select(Function(p) Ui.StartupFile("Results" & p & ".html")))
        Ui.Search(m, " All Files", "report")
        ' At 20 hits a page, 45 hits split into 20, 20 and 5.
        Assert.Equal(20, Hits("Results1.html"))
        Assert.Equal(20, Hits("Results2.html"))
        Assert.Equal(5, Hits("Results3.html"))
        Dim all = String.Join("", {1, 2, 3}.Select(Function(p) Ui.StartupFile("Results" & p & ".html")))
        For i = 1 To 40
            Assert.Contains("REPORT" & (100 + i) & ".TXT", all)
            Assert.Contains("REPORT" & (100 + i) & ".TXT", docs)
        Next
        Assert.Contains("CDCommand||GotoPage=3", Ui.StartupFile("ResultsCD.html"))

        ' After this click, the shown page must list the same links as page 2.
        Ui.Run(Sub() m.pb5.PerformClick())
        Assert.Equal(Links(Ui.StartupFile("Results2.html")), Links(Ui.StartupFile("ResultsCD.html")))
        ' Going to the last page shows its 5 links, and NextPage there leaves the same 5 in place.
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand||GotoPage=3"))
        Assert.Contains("of <b>45</b>", Ui.StartupFile("ResultsCD.html"))
        Assert.Equal(5, Links(Ui.StartupFile("ResultsCD.html")).Length)
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand||NextPage"))
        Assert.Equal(5, Links(Ui.StartupFile("ResultsCD.html")).Length)
        ' PrevPage from page 3 returns to page 2, which still offers the jump to page 3.
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand||PrevPage"))
        Assert.Contains("CDCommand||GotoPage=3", Ui.StartupFile("ResultsCD.html"))
        Assert.Equal(Links(Ui.StartupFile("Results2.html")), Links(Ui.StartupFile("ResultsCD.html")))
        ' The first page shows no PrevPage link.
        Ui.Run(Sub() m.pb1.PerformClick())
        Assert.Equal(Links(Ui.StartupFile("Results1.html")), Links(Ui.StartupFile("ResultsCD.html")))
        Assert.DoesNotContain("CDCommand||PrevPage", Ui.StartupFile("ResultsCD.html"))

        ' Hits that fill the pages exactly (60 files, 40 documents, 20 sounds in \OLD) leave no empty page.
        Dim tunes As New Catalogue With {.Title = "Tunes"}
        ' "old" matches the 40 reports and these 20 tunes in \OLD, so all files give 3 full pages,
        ' documents give 2 and sounds give 1; FEW's files lie in "\" and do not match.
        For i = 1 To 20 : tunes.Add("\OLD", "TUNE" & i & ".MP3") : Next
        tunes.Save(data, "TUNES.CDX")
        For Each full In {Tuple.Create(" All Files", 3), Tuple.Create(" Document Files", 2), Tuple.Create(" Sound Files", 1)}
            Ui.Search(m, full.Item1, "old")
            Assert.Equal(20, Hits("Results" & full.Item2 & ".html"))
            Assert.False(File.Exists(Path.Combine(Application.StartupPath, "Results" & (full.Item2 + 1) & ".html")))
            Assert.DoesNotContain("GotoPage=" & (full.Item2 + 1), Ui.StartupFile("ResultsCD.html"))
            ' NextPage on the last full page must not move to an empty page.
            Ui.Run(Sub() Ui.ClickLink(m, "CDCommand||GotoPage=" & full.Item2))
            Ui.Run(Sub() Ui.ClickLink(m, "CDCommand||NextPage"))
            Assert.Equal(Links(Ui.StartupFile("Results" & full.Item2 & ".html")), Links(Ui.StartupFile("ResultsCD.html")))
        Next
    End Sub

    <Fact>
    Public Sub TheGalleryShowsSixteenThumbnailsAPage()
        Dim m = Ui.MainForm()
        Dim data = Ui.FreshData(m)
        Ui.Run(Sub() m.CallaTiaMaxPage = 0)
        Dim album As New Catalogue
        ' 20 matching pictures split into 16 on page 1 and 4 on page 2.
        For i = 1 To 20 : album.Add("\ALBUM", "IMG" & i & ".JPG", 10, "Y") : Next
        album.Save(data, "ALBUM.CDX")
        Ui.Search(m, " Image Files", "img")
        Assert.Equal(16, Hits("Results1.html"))
        Assert.Equal(4, Hits("Results2.html"))
        Assert.Contains("Results <b>17</b> - <b>20</b>", Ui.StartupFile("Results2.html"))
        ' 32 pictures fill two pages exactly: no empty third page.
        Dim party As New Catalogue
        ' "jpg" matches the 20 album pictures and these 12, 32 in all, which is exactly two
        ' gallery pages.
        For i = 1 To 12 : party.Add("\PARTY", "PARTY" & i & ".JPG", 10, "Y") : Next
        party.Save(data, "PARTY.CDX")
        Ui.Search(m, " Image Files", "jpg")
        Assert.Equal(16, Hits("Results2.html"))
        Assert.False(File.Exists(Path.Combine(Application.StartupPath, "Results3.html")))
        Assert.DoesNotContain("GotoPage=3", Ui.StartupFile("ResultsCD.html"))
    End Sub

    <Fact>
    Public Sub HomePageCommandsSearchAndSwitchMode()
        Dim m = Ui.MainForm()
        ThreeDiscs(m)
        ' Each mode command changes what the following search=cat link finds: all files give 5,
        ' images give CAT.JPG only, and documents give CATS.TXT and CAT LETTER.DOC.
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand||ALLFILESMODE"))
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand?search=cat"))
        Assert.Equal(5, Hits("Results1.html"))
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand||IMAGEMODE"))
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand?search=cat"))
        Assert.Equal(1, Hits("Results1.html"))
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand||SOUNDMODE"))
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand?search=cat"))
        Assert.Contains("CAT SONG.MP3", Ui.StartupFile("Results1.html"))
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand||DOCMODE"))
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand?search=cat"))
        Assert.Equal(2, Hits("Results1.html"))
        ' The page is deleted first, so the assert shows that HOME writes it again.
        File.Delete(Path.Combine(Application.StartupPath, "homepage.htm"))
        Ui.Run(Sub() Ui.ClickLink(m, "CDCommand||HOME"))
        Assert.Contains("<b>3</b>", Ui.StartupFile("homepage.htm"))
        File.Delete(Path.Combine(Application.StartupPath, "homepage.htm"))
        ' ToolStripButton3 must clear the search box and write the home page again.
        Ui.Run(Sub()
                   m.SearchBox.Text = "left over"
                   m.ToolStripButton3.PerformClick()
               End Sub)
        Assert.Equal("", Ui.Run(Function() m.SearchBox.Text))
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "homepage.htm")))
    End Sub

    <Fact>
    Public Sub StopEndsARunningSearch()
        Dim m = Ui.MainForm()
        ThreeDiscs(m)
        ' VisibleChanged is raised on the UI thread, so the handler clicks Button1 in the middle
        ' of the running search, once searchPanel appears.
        Dim stopIt As EventHandler = Sub() If m.searchPanel.Visible Then m.Button1.PerformClick()
        Ui.Run(Sub() AddHandler m.searchPanel.VisibleChanged, stopIt)
        Try
            Ui.Search(m, " All Files", "cat")
        Finally
            ' The handler is removed even if the search throws, so later searches run without
            ' being stopped.
            Ui.Run(Sub() RemoveHandler m.searchPanel.VisibleChanged, stopIt)
        End Try
        Assert.Equal(0, Hits("Results1.html"))
        ' The stop is not left behind for the next search.
        Ui.Search(m, " All Files", "cat")
        Assert.Equal(5, Hits("Results1.html"))
    End Sub

End Class
