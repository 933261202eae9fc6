''' <summary>
''' Checks the home page's totals: catalogues, files and megabytes, with an unreadable catalogue
''' left out and the disc count shown in digit images. ScanPartsTests works below the forms. It
''' scans a temporary folder tree with FileSearch and reads a saved catalogue back with loadCDXML.
''' It also builds a tree from hand-made catalogue XML, which is saved to a .CDT file and loaded
''' into a new TreeView. MakeTree supplies the same small disc to both scan tests, and Describe
''' flattens a tree, expansion included, into one string.
''' </summary>
Public Class FoundationTests

    <Fact>
    Public Sub HomePageCarriesTheCatalogueTotals()
        Dim m = Ui.MainForm()
        Dim data = Ui.FreshData(m)
        Dim one As New Catalogue
        ' Sizes of 3, 2 and 4 million bytes add to 9 MB across two discs and three files.
        ' BROKEN.CDX is not a catalogue and must add nothing.
        one.Add("\", "A.TXT", 3000000).Add("\DOCS", "B.DOC", 2000000).Save(data, "ONE.CDX")
        Dim two As New Catalogue
        two.Add("\", "C.MP3", 4000000).Save(data, "TWO.CDX")
        File.WriteAllText(Path.Combine(data, "CDXML", "BROKEN.CDX"), "not a catalogue")
        Ui.Run(Sub() m.gotoHome())
        Dim page = Ui.StartupFile("homepage.htm")
        Assert.Contains("<b>2</b>", page)
        Assert.Contains("<b>3</b>", page)
        Assert.Contains("<b>9</b> MB", page)
        Assert.Contains("Total CDs: 2 / Total Files: 3", Ui.Run(Function() m.CDStats.Text))
        ' The disc count in the digit images: 10, then 9 with no digit left over in front.
        For i = 3 To 10 : Call New Catalogue().Add("\", "F.TXT").Save(data, "D" & i & ".CDX") : Next
        Ui.Run(Sub() m.gotoHome())
        ' With ten discs dd4 holds a digit. Once D10.CDX is deleted, nine remain: dd4 is empty and
        ' dd5 holds the single digit.
        Assert.NotNull(Ui.Run(Function() m.dd4.Image))
        File.Delete(Path.Combine(data, "CDXML", "D10.CDX"))
        Ui.Run(Sub() m.gotoHome())
        Assert.Null(Ui.Run(Function() m.dd4.Image))
        Assert.NotNull(Ui.Run(Function() m.dd5.Image))
    End Sub

End Class

Public Class ScanPartsTests

    ''' <summary>
    ''' Each call gives a new uniquely named root. It holds a file at the root, a nested
    ''' Photos\2006, a file named notes with no extension, and an Empty folder.
    ''' </summary>
    Private Shared Function MakeTree() As String
        Dim root = Path.Combine(Path.GetTempPath(), "callatia-disc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "Photos", "2006"))
        Directory.CreateDirectory(Path.Combine(root, "Empty"))
        File.WriteAllText(Path.Combine(root, "readme.txt"), "r")
        File.WriteAllText(Path.Combine(root, "Photos", "beach.jpg"), "b")
        File.WriteAllText(Path.Combine(root, "Photos", "2006", "snow.jpg"), "s")
        File.WriteAllText(Path.Combine(root, "Photos", "2006", "notes"), "n")
        Return root
    End Function

    <Fact>
    Public Sub FileSearchFindsEveryFileAndFolderBelowTheRoot()
        Dim root = MakeTree()
        Dim search As New CallaTia.Net.FileSearch(New DirectoryInfo(root), "*.*", "*")
        search.Search(Nothing, Nothing, Nothing)
        ' Paths are compared relative to the root and sorted, so search order does not matter. The
        ' *.* pattern still finds notes.
        Assert.Equal({"readme.txt", "Photos/2006/notes", "Photos/2006/snow.jpg", "Photos/beach.jpg"}.OrderBy(Function(x) x),
                     search.Files.Select(Function(f) f.FullName.Substring(root.Length + 1)).OrderBy(Function(x) x))
        Assert.Equal({"Empty", "Photos", "Photos/2006"}, search.Directories.Select(Function(d) d.FullName.Substring(root.Length + 1)).OrderBy(Function(x) x))
    End Sub

    <Fact>
    Public Sub CatalogueReadsBackAndAnythingElseGivesNothing()
        Dim folder = Path.Combine(Path.GetTempPath(), "callatia-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "CDXML"))
        Dim cdx = New Catalogue With {.Title = "Read me"}.Add("\DOCS", "A.TXT").Save(folder, "A.CDX")
        Dim reader As New CallaTia.Net.FileSearch
        Dim doc As New XmlDocument
        reader.loadCDXML(cdx, doc)
        Assert.Equal("Read me", doc.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle").Value)
        Assert.Equal("\DOCS", doc.SelectSingleNode("/CallaTia/CDVolume/FileInfo/FilePath").InnerText)
        Dim plain = Path.Combine(folder, "plain.CDX")
        ' A well-formed XML file that is not a catalogue sets the ByRef document to Nothing.
        File.WriteAllText(plain, "<CallaTia/>")
        Dim other As New XmlDocument
        reader.loadCDXML(plain, other)
        Assert.Null(other)
    End Sub

    <Fact>
    Public Sub ScannedFoldersBecomeATreeThatIsSavedAndLoadedAgain()
        Dim m = Ui.MainForm()
        Dim root = MakeTree()
        Dim search As New CallaTia.Net.FileSearch(New DirectoryInfo(root), "*.*", "*")
        search.Search(Nothing, Nothing, Nothing)
        ' The catalogue as scanCD writes it before compressing: one FileInfo a file, paths from the disc root.
        Dim doc As New XmlDocument
        doc.LoadXml("<CallaTia><CDVolume/></CallaTia>")
        For Each f In search.Files
            Dim info = doc.CreateElement("FileInfo")
            ' For example, readme.txt gets \ and snow.jpg gets \PHOTOS\2006.
            Dim folderPath = UCase(f.DirectoryName.Substring(root.Length))
            info.AppendChild(doc.CreateElement("FilePath")).InnerText = If(folderPath = "", "\", folderPath.Replace("/", "\"))
            doc.DocumentElement.FirstChild.AppendChild(info)
        Next
        Dim cdt = Path.Combine(root, "DISC.CDT")
        Dim tags = Ui.Run(Function()
                              ' cancelTree is shared, so it is reset before BuildTree, or a cancel
                              ' left earlier could stop this build.
                              CallaTia.Net.ExploreClass.cancelTree = False
                              CallaTia.Net.ExploreClass.BuildTree(m.Folders, doc, search.Directories.Count)
                              m.Folders.Nodes(0).Expand()
                              CallaTia.Net.TreeMaster.SaveTreeViewData(m.Folders, cdt)
                              Dim loaded As New TreeView
                              CallaTia.Net.TreeMaster.LoadTreeViewData(loaded, cdt)
                              Return {Describe(m.Folders.Nodes), Describe(loaded.Nodes)}
                          End Function)
        ' The root still reads Loading Please Wait... and is expanded. Empty is absent because no
        ' FileInfo names it.
        Assert.Equal("[\:Loading Please Wait...+[\PHOTOS\:PHOTOS[\PHOTOS\2006\:2006]]]", tags(0))
        Assert.Equal(tags(0), tags(1))
        Assert.Contains("Optimizing Data", Ui.Run(Function() CallaTia.Net.My.MyProject.Forms.scanCD.status.Text))
    End Sub

    Private Shared Function Describe(ByVal nodes As TreeNodeCollection) As String
        ' Each level is bracketed, with Tag:Text, a + for an expanded node, and the children's
        ' brackets right after their parent.
        Return "[" & String.Join(",", nodes.Cast(Of TreeNode)().Select(Function(n) n.Tag & ":" & n.Text & If(n.IsExpanded, "+", "") & If(n.Nodes.Count > 0, Describe(n.Nodes), ""))) & "]"
    End Function

End Class
