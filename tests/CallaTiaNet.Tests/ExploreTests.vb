''' <summary>
''' Drives the main form's disc explorer end to end. OpenDisc saves a catalogue with nested folders,
''' registers a SelectCD handler and a message handler that records each message text in Ui.Shown,
''' then clicks Explore. The tests then check several results. The folder tree is flattened by the
''' recursive Tags helper, and each folder's file list is read. The tree must be saved to a .CDT
''' file and read back from it. Cancelling the build must leave no tree, repeated searches must step
''' from match to match, and opening a file must prompt for the disc by title.
''' </summary>
Public Class ExploreTests

    ''' <summary>Chooses the listed disc in the SelectCD dialog when it opens.</summary>
    Private Shared Sub PickTheDisc()
        ' The callback returns False for any other form, or when the dialog lists no disc. It
        ' returns True only after choosing the first row and pressing OK.
        Ui.WhenOpen(Function(f)
                        Dim pick = TryCast(f, CallaTia.Net.SelectCD)
                        If pick Is Nothing OrElse pick.CDTitles.Items.Count = 0 Then Return False
                        pick.CDTitles.Items(0).Selected = True
                        pick.CDTitles.Items(0).Focused = True
                        pick.OK_Button.PerformClick()
                        Return True
                    End Function)
    End Sub

    ''' <summary>A disc with nested folders; opened through the Explore button and the SelectCD dialog.</summary>
    Private Shared Function OpenDisc(ByVal m As CallaTia.Net.main, Optional ByVal cancelBuild As Boolean = False) As String
        Dim data = Ui.FreshData(m)
        Dim disc As New Catalogue With {.Title = "Family archive", .Label = "ARCHIVE_01"}
        ' The disc covers several cases: folders three levels deep, a \BACKUP folder with no files
        ' of its own, two DOCS folders at different depths, and names holding an apostrophe or an
        ' ampersand. Sizes 10 to 110 tell the rows apart.
        disc.Add("\", "README.TXT", 10).Add("\PHOTOS", "BEACH.JPG", 20).Add("\PHOTOS\2006", "BEACH PARTY.JPG", 30) _
            .Add("\PHOTOS\2006", "SNOW.JPG", 40).Add("\PHOTOS\2006\SUMMER", "SUN.GIF", 50).Add("\MUSIC", "SONG.MP3", 60) _
            .Add("\BACKUP\DOCS", "OLD.DOC", 70).Add("\DOCS", "NEW.DOC", 80).Add("\KID'S PHOTOS", "ZOO.JPG", 90).Add("\R&B", "SOUL.MP3", 100) _
            .Add("\PHOTOS", "OLD PHOTOS.TXT", 110).Save(data, "ARCHIVE.CDX")
        ' Shown is cleared so that index 0 is this build's upgrade notice and index 1 its
        ' completion or abort notice.
        Ui.Shown.Clear()
        Ui.Run(Sub()
                   PickTheDisc()
                   ' Only forms whose type name contains MessageBox are handled. With cancelBuild,
                   ' the main form's cancel button is clicked while the message is still open.
                   Ui.WhenOpen(Function(f)
                                   If Not f.GetType().FullName.Contains("MessageBox") Then Return False
                                   Ui.Shown.Add(Ui.MessageText(f))
                                   If cancelBuild Then m.exploreCancel.PerformClick()
                                   f.DialogResult = DialogResult.OK
                                   Ui.AnswerMessages(DialogResult.OK)
                                   Return True
                               End Function)
                   m.ToolStripButton7.PerformClick()
               End Sub)
        Return data
    End Function

    ''' <summary>
    ''' Walks depth first, each parent before its children, and writes each node as Tag=Text. For
    ''' example, the node tagged \PHOTOS\2006\ gives \PHOTOS\2006\=2006.
    ''' </summary>
    Private Shared Function Tags(ByVal nodes As TreeNodeCollection) As List(Of String)
        Dim all As New List(Of String)
        For Each n As TreeNode In nodes
            all.Add(n.Tag & "=" & n.Text)
            all.AddRange(Tags(n.Nodes))
        Next
        Return all
    End Function

    <Fact>
    Public Sub ExploreBuildsTheFolderTreeSavesItAndLoadsItAgain()
        Dim m = Ui.MainForm()
        Dim data = OpenDisc(m)
        Assert.Contains("upgraded", Ui.Shown(0))
        Assert.Contains("completed", Ui.Shown(1))
        ' Tags end in a backslash. Both DOCS nodes differ only by tag. \BACKUP appears though it
        ' holds no file directly, so every level of a path gets a node.
        Dim expected = {"\=\", "\PHOTOS\=PHOTOS", "\PHOTOS\2006\=2006", "\PHOTOS\2006\SUMMER\=SUMMER", "\MUSIC\=MUSIC",
                          "\BACKUP\=BACKUP", "\BACKUP\DOCS\=DOCS", "\DOCS\=DOCS", "\KID'S PHOTOS\=KID'S PHOTOS", "\R&B\=R&B"}
        Assert.Equal(expected, Ui.Run(Function() Tags(m.Folders.Nodes)))
        Assert.True(File.Exists(Path.Combine(data, "CDXML", "ARCHIVE.CDT")))
        Assert.Equal("Family archive", Ui.Run(Function() m.CDTitle.Text))

        ' The second time the tree comes from the .CDT file, with no upgrade.
        Ui.Shown.Clear()
        Ui.Run(Sub()
                   PickTheDisc()
                   m.ToolStripButton14.PerformClick()
               End Sub)
        Assert.Empty(Ui.Shown)
        Assert.Equal(expected, Ui.Run(Function() Tags(m.Folders.Nodes)))
    End Sub

    <Fact>
    Public Sub CancellingTheBuildDeletesThePartialTree()
        Dim m = Ui.MainForm()
        Dim data = OpenDisc(m, cancelBuild:=True)
        ' The abort text is the second message. No .CDT may exist and the tree must hold no nodes.
        Assert.Contains("aborted", Ui.Shown(1))
        Assert.False(File.Exists(Path.Combine(data, "CDXML", "ARCHIVE.CDT")))
        Assert.Equal(0, Ui.Run(Function() m.Folders.Nodes.Count))
    End Sub

    <Fact>
    Public Sub AFolderListsExactlyItsFilesWithIcons()
        Dim m = Ui.MainForm()
        OpenDisc(m)
        ' The folder is selected through getTreeNodeByText, whose search text starts with two
        ' backslashes. Each row is returned as name|size|image key.
        Dim listed = Function(folder As String) Ui.Run(Function()
                                m.Folders.SelectedNode = m.getTreeNodeByText(m.Folders.Nodes, folder)
                                Return m.Files.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "|" & i.SubItems(1).Text & "|" & i.ImageKey).ToArray()
                            End Function)
        ' Only a folder's own files are listed. \PHOTOS\2006 shows two files but not SUN.GIF from
        ' SUMMER, and \DOCS shows NEW.DOC but not \BACKUP\DOCS\OLD.DOC. The image key is the
        ' upper-case extension.
        Assert.Equal({"BEACH PARTY.JPG|30|.JPG", "SNOW.JPG|40|.JPG"}, listed("\\PHOTOS\2006"))
        Assert.Equal({"NEW.DOC|80|.DOC"}, listed("\\DOCS"))
        Assert.Equal({"ZOO.JPG|90|.JPG"}, listed("\\KID'S PHOTOS"))
        Assert.Equal({"SOUL.MP3|100|.MP3"}, listed("\\R&B"))
        Assert.NotNull(Ui.Run(Function() m.CDExplorerIcons.Images(".JPG")))
    End Sub

    <Fact>
    Public Sub SearchingTheSameTextAgainStepsToTheNextMatch()
        Dim m = Ui.MainForm()
        ' The same text searched on all discs first does not count as a repeat inside the disc.
        Ui.Run(Sub()
                   m.SearchBox.Text = "beach"
                   m.SearchButton.PerformClick()
               End Sub)
        OpenDisc(m)
        Dim selected = Function() Ui.Run(Function() m.Folders.SelectedNode.Tag & m.Files.SelectedItems(0).Text)
        ' With the disc open, each click moves to the next match and wraps after the last. The
        ' matches run BEACH.JPG, then BEACH PARTY.JPG, then BEACH.JPG again.
        Ui.Run(Sub()
                   m.SearchBox.Text = "beach"
                   m.SearchButton.PerformClick()
               End Sub)
        Assert.Equal("\PHOTOS\BEACH.JPG", selected())
        Ui.Run(Sub() m.SearchButton.PerformClick())
        Assert.Equal("\PHOTOS\2006\BEACH PARTY.JPG", selected())
        Ui.Run(Sub() m.SearchButton.PerformClick())
        Assert.Equal("\PHOTOS\BEACH.JPG", selected())

        ' A text found first in folder names: the first search shows the folder, the next one
        ' steps over every file whose name lacks the text, one at a time, to the next match.
        Ui.Run(Sub()
                   ' \PHOTOS lists BEACH.JPG before OLD PHOTOS.TXT, so exactly one file is stepped
                   ' over on the second click.
                   m.SearchBox.Text = "photos"
                   m.SearchButton.PerformClick()
                   m.SearchButton.PerformClick()
               End Sub)
        Assert.Equal("\PHOTOS\OLD PHOTOS.TXT", selected())
        ' The same inside one folder, from its menu.
        Ui.Run(Sub()
                   m.Folders.SelectedNode = m.getTreeNodeByText(m.Folders.Nodes, "\\PHOTOS")
                   m.SearchFolderToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Equal("\PHOTOS\OLD PHOTOS.TXT", selected())

        ' A double quote in the text is searched for like any other character.
        Ui.Shown.Clear()
        ' Messages are answered before the click because the not-found message opens during it.
        Ui.Run(Sub()
                   Ui.AnswerMessages(DialogResult.OK)
                   m.SearchBox.Text = "say ""hi"
                   m.SearchButton.PerformClick()
               End Sub)
        Assert.Contains("No folders/files", Ui.Shown(0))
    End Sub

    <Fact>
    Public Sub OpeningAFileAsksForTheDiscByItsLabel()
        Dim m = Ui.MainForm()
        OpenDisc(m)
        Ui.Shown.Clear()
        Dim options = Ui.Run(Function()
                                 m.Folders.SelectedNode = m.getTreeNodeByText(m.Folders.Nodes, "\\PHOTOS\2006")
                                 ' Items(1) is SNOW.JPG, the second file of \PHOTOS\2006.
                                 m.Files.Items(1).Selected = True
                                 Dim o As New CallaTia.Net.CDFileOptions
                                 Ui.AnswerMessages(DialogResult.Cancel)
                                 Assert.False(m.initFileOption(o, ""))
                                 Return o
                             End Function)
        ' The prompt names the disc by its title, while the volume label ARCHIVE_01 goes into the
        ' options.
        Assert.Equal("Please insert the CD labeled Family archive and hit OK", Ui.Shown(0))
        Assert.Equal("\PHOTOS\2006\SNOW.JPG", options.fullfilepath)
        Assert.Equal("ARCHIVE_01", options.volumeLabel.Text)

        ' The result link of a search, the file menu and the folder menu reach the same prompt.
        Ui.Run(Sub()
                   ' Each of the three routes meets one prompt, answered Cancel. Together with the
                   ' first prompt that makes four texts.
                   Ui.AnswerMessages(DialogResult.Cancel, 3)
                   Ui.ClickLink(m, "CDCommand||OpenCDFile=4*\*ARCHIVE.CDX")
                   m.OpenFileOptionsToolStripMenuItem.PerformClick()
                   m.Folders.SelectedNode = m.getTreeNodeByText(m.Folders.Nodes, "\\KID'S PHOTOS")
                   m.OpenFolderToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Equal(4, Ui.Shown.Count)
        Assert.All(Ui.Shown, Sub(s) Assert.Contains("Family archive", s))
    End Sub

End Class
