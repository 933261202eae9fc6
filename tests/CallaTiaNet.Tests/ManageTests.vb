Imports System.Drawing
Imports System.Reflection

Public Class ManageTests

    ''' <summary>Opens Manage CDs from its button and hands the open dialog to act.</summary>
    Private Shared Sub WithManageCDs(ByVal m As CallaTia.Net.main, ByVal act As Action(Of CallaTia.Net.ManageCDs))
        ' The handler runs act, then cancels the dialog if act left it open, so ToolStripButton9's
        ' click returns. The handler is registered before the click that opens the dialog.
        Ui.Run(Sub()
                   Ui.WhenOpen(Of CallaTia.Net.ManageCDs)(Sub(manage)
                                                               act(manage)
                                                               If manage.Visible Then manage.CancelBut.PerformClick()
                                                           End Sub)
                   m.ToolStripButton9.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Opens Preferences from the home page's command and hands the open dialog to act.</summary>
    Private Shared Sub WithPreferences(ByVal m As CallaTia.Net.main, ByVal act As Action(Of CallaTia.Net.Preferences))
        ' The home page command CDCommand||OPTIONS opens Preferences. The handler must be set
        ' before the link is clicked.
        Ui.Run(Sub()
                   Ui.WhenOpen(act)
                   Ui.ClickLink(m, "CDCommand||OPTIONS")
               End Sub)
    End Sub

    Private Shared Sub SelectDisc(ByVal manage As CallaTia.Net.ManageCDs, ByVal title As String)
        ' First throws when no row has the title, so a missing disc fails the test at this point.
        Dim item = manage.CDTitles.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = title)
        item.Selected = True
        item.Focused = True
    End Sub

    <Fact>
    Public Sub RenameWritesTheNewTitleIntoTheCatalogue()
        Dim m = Ui.MainForm()
        Dim data = Ui.FreshData(m)
        Dim path = New Catalogue With {.Title = "Old name"}.Add("\", "NOTES.TXT").Save(data, "DISC.CDX")
        Dim listed As String() = Nothing
        WithManageCDs(m, Sub(manage)
                             SelectDisc(manage, "Old name")
                             manage.SelectedCD.Text = "New name"
                             ' The new title is typed into SelectedCD and RenameCD applies it to
                             ' the selected row. The list must then hold only New name, with Old
                             ' name gone rather than kept beside it.
                             manage.RenameCD.PerformClick()
                             listed = manage.CDTitles.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                         End Sub)
        Assert.Equal({"New name"}, listed)
        Dim doc As New XmlDocument
        Dim reader As New CallaTia.Net.FileSearch
        reader.loadCDXML(path, doc)
        Assert.Equal("New name", doc.SelectSingleNode("/CallaTia/CDVolume/@GivenDiscTitle").Value)
        ' The search for notes reaches NOTES.TXT on the renamed disc, so the first result page
        ' must carry the new title, not the old one.
        Ui.Search(m, " All Files", "notes")
        Assert.Contains("New name", Ui.StartupFile("Results1.html"))
    End Sub

    <Fact>
    Public Sub RemoveDeletesTheCatalogueItsTreeAndItsThumbnails()
        Dim m = Ui.MainForm()
        Dim data = Ui.FreshData(m)
        Call New Catalogue With {.Title = "Keep"}.Add("\", "A.TXT").Save(data, "KEEP.CDX")
        Call New Catalogue With {.Title = "Drop"}.Add("\", "B.TXT").Save(data, "DROP.CDX")
        ' The tree file and the thumbnail folder share the catalogue's base name, DROP, and sit in
        ' CDXML beside it. This is the layout Remove is expected to clear.
        File.WriteAllText(IO.Path.Combine(data, "CDXML", "DROP.CDT"), "tree")
        Directory.CreateDirectory(IO.Path.Combine(data, "CDXML", "DROP"))
        File.WriteAllText(IO.Path.Combine(data, "CDXML", "DROP", "-_callaTia_JPG-callaTia_B.gif"), "gif")
        Ui.Shown.Clear()
        WithManageCDs(m, Sub(manage)
                             SelectDisc(manage, "Drop")
                             ' Yes answers the confirmation, whose text names the disc. Afterwards
                             ' CDXML must hold only KEEP.CDX, so DROP.CDX, DROP.CDT and the DROP
                             ' folder with its file must all be gone, and the Keep disc untouched.
                             Ui.AnswerMessages(DialogResult.Yes)
                             manage.RemoveCD.PerformClick()
                         End Sub)
        Assert.Contains("Drop", Ui.Shown(0))
        Assert.Equal({"KEEP.CDX"}, Directory.GetFileSystemEntries(IO.Path.Combine(data, "CDXML")).Select(Function(p) IO.Path.GetFileName(p)).ToArray())
    End Sub

    <Fact>
    Public Sub ExploreFromManageOpensTheSelectedDisc()
        Dim m = Ui.MainForm()
        Dim data = Ui.FreshData(m)
        Call New Catalogue With {.Title = "First"}.Add("\", "FIRST.TXT").Save(data, "FIRST.CDX")
        Call New Catalogue With {.Title = "Second"}.Add("\", "SECOND.TXT").Save(data, "SECOND.CDX")
        ' The third time the tree comes from First's .CDT, and its files must not be Second's.
        For Each title In {"First", "Second", "First"}
            ' firstTime is worked out before each click. With no .CDT yet, the build shows two
            ' messages, answered OK. The last pass, for First again, finds FIRST.CDT, so no
            ' answers are queued.
            Dim firstTime = Not File.Exists(IO.Path.Combine(data, "CDXML", UCase(title) & ".CDT"))
            WithManageCDs(m, Sub(manage)
                                 SelectDisc(manage, title)
                                 If firstTime Then Ui.AnswerMessages(DialogResult.OK, 2)
                                 manage.ExploreCD.PerformClick()
                             End Sub)
            ' Selecting the root node fills the file list. It must show FIRST.TXT only, not
            ' SECOND.TXT from the pass before, and CDTitle must read First.
            Ui.Run(Sub() m.Folders.SelectedNode = m.Folders.Nodes(0))
        Next
        Assert.Equal("First", Ui.Run(Function() m.CDTitle.Text))
        Assert.Equal({"FIRST.TXT"}, Ui.Run(Function() m.Files.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()))
    End Sub

    <Fact>
    Public Sub StatisticsTotalTheCatalogues()
        Dim m = Ui.MainForm()
        Dim data = Ui.FreshData(m)
        ' Sizes of 5, 2 and 4 million bytes total 11, which the page writes as 11mb. There are two
        ' catalogues and three files.
        Call New Catalogue().Add("\", "A.TXT", 5000000).Add("\", "B.TXT", 2000000).Save(data, "ONE.CDX")
        Call New Catalogue().Add("\", "C.TXT", 4000000).Save(data, "TWO.CDX")
        Ui.Run(Sub() m.ViewStatisticsToolStripMenuItem.PerformClick())
        Dim page = Ui.StartupFile("statistics.htm")
        Assert.Contains("Catalogued CDs: <b>2</b>", page)
        Assert.Contains("Catalogued files: <b>3</b>", page)
        Assert.Contains("Data catalogued: <b>11mb</b>", page)
        ' Besides statistics.htm with the figures, statistics.html in the startup folder must
        ' contain the _totalDiscs marker.
        Assert.Contains("_totalDiscs", Ui.StartupFile("statistics.html"))
    End Sub

    <Fact>
    Public Sub MaxPagesChoiceIsSavedAndBoundsTheNextSearch()
        Dim m = Ui.MainForm()
        Dim data = Ui.FreshData(m)
        Dim many As New Catalogue
        ' Thirty files named LOG1 to LOG30 all hold the text log.
        For i = 1 To 30 : many.Add("\", "LOG" & i & ".TXT") : Next
        many.Save(data, "LOGS.CDX")
        Ui.Run(Sub()
                   Ui.WhenOpen(Of CallaTia.Net.Preferences)(Sub(prefs)
                                                                 ' The item text begins with a space and must match
                                                                 ' exactly. OK saves the choice as MaxPage 1 under
                                                                 ' the CallaTia.Net 2006 Config settings.
                                                                 prefs.MaxResults.SelectedItem = " 1 Page Maximum"
                                                                 prefs.OK_Button.PerformClick()
                                                             End Sub)
                   m.PreferencesToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Equal("1", GetSetting("CallaTia.Net 2006", "Config", "MaxPage", ""))
        Ui.Search(m, " All Files", "log")
        Assert.True(File.Exists(IO.Path.Combine(Application.StartupPath, "Results1.html")))
        ' With the limit at one page, only the first result page may be written, however many
        ' matches remain.
        Assert.False(File.Exists(IO.Path.Combine(Application.StartupPath, "Results2.html")))
        ' The form's CallaTiaMaxPage is reset to 0 after the check, while the saved MaxPage
        ' setting stays 1.
        Ui.Run(Sub() m.CallaTiaMaxPage = 0)
    End Sub

    <Fact>
    Public Sub AudioServersComeFromTheTrackTitleServiceAndAreSaved()
        Dim m = Ui.MainForm()
        ' Yes at the first start's prompt enables the look-up and stores its server.
        DeleteSetting("CallaTia.Net 2006", "Config", "GetAudioTracks")
        Ui.Run(Sub()
                   Ui.AnswerMessages(DialogResult.Yes)
                   m.SearchCMB.Items.Clear()
                   GetType(CallaTia.Net.main).GetMethod("main_Load", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(m, {m, EventArgs.Empty})
               End Sub)
        Assert.Equal("True", GetSetting("CallaTia.Net 2006", "Config", "GetAudioTracks", ""))
        ' GetSites adds only the site given to SetDefaultSiteAddress, so the stored server is that
        ' one site in lower case.
        Assert.Equal("us.freedb.org", GetSetting("CallaTia.Net 2006", "Config", "AudioTrackURL", ""))

        ' A saved server that the list no longer has falls back to the first one, address included.
        SaveSetting("CallaTia.Net 2006", "Config", "AudioTrackServer", "1")
        Dim servers As String() = Nothing
        Dim address As String = Nothing
        WithPreferences(m, Sub(prefs)
                               prefs.GetTrackNames.Checked = True
                               servers = prefs.AudioServers.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                               address = prefs.TheAudioServer.Text
                               prefs.OK_Button.PerformClick()
                           End Sub)
        Assert.Equal({"us.freedb.org"}, servers)
        Assert.Equal("http://us.freedb.org", address)
        Assert.Equal("True", GetSetting("CallaTia.Net 2006", "Config", "GetAudioTracks", ""))
        Assert.Equal("0", GetSetting("CallaTia.Net 2006", "Config", "AudioTrackServer", ""))
        ' After OK the saved URL is the upper-cased site name, US.FREEDB.ORG, not the http address
        ' shown in the box, and the index becomes 0.
        Assert.Equal("US.FREEDB.ORG", GetSetting("CallaTia.Net 2006", "Config", "AudioTrackURL", ""))

        ' OK with no server selected keeps the saved one.
        Dim failure As Exception = Nothing
        ' An exception from OK is caught and stored, and the dialog closed, so the test can still
        ' finish. failure must stay Nothing and the saved URL unchanged.
        WithPreferences(m, Sub(prefs)
                               prefs.AudioServers.SelectedItems.Clear()
                               Try
                                   prefs.OK_Button.PerformClick()
                               Catch ex As Exception
                                   failure = ex
                                   prefs.Close()
                               End Try
                           End Sub)
        Assert.Null(failure)
        Assert.Equal("US.FREEDB.ORG", GetSetting("CallaTia.Net 2006", "Config", "AudioTrackURL", ""))
        ' The look-up is switched off again both in the settings and on the shared Preferences
        ' form's check box, so what runs afterwards starts with it off.
        SaveSetting("CallaTia.Net 2006", "Config", "GetAudioTracks", "False")
        Ui.Run(Sub() CallaTia.Net.My.MyProject.Forms.Preferences.GetTrackNames.Checked = False)
    End Sub

    <Fact>
    Public Sub ScanDialogListsNoDriveHereAndCancelGoesHome()
        Dim m = Ui.MainForm()
        Dim startEnabled As Boolean = True
        Dim failure As Exception = Nothing
        ' homepage.htm is deleted first, so finding it again after Cancel shows that the form went
        ' back home.
        File.Delete(IO.Path.Combine(Application.StartupPath, "homepage.htm"))
        Ui.Run(Sub()
                   Ui.WhenOpen(Of CallaTia.Net.scanCD)(Sub(scan)
                                                            scan.Button6.PerformClick()
                                                            ' After Button6's click StartScan must stay
                                                            ' disabled, because no drive is listed on this
                                                            ' machine.
                                                            startEnabled = scan.StartScan.Enabled
                                                            ' Enter in the title box with no drive listed starts nothing.
                                                            Try
                                                                ' OnKeyUp is protected on Control, so it is raised
                                                                ' on DiscTitle by reflection. An exception lands in
                                                                ' failure and the dialog is closed so the test can
                                                                ' continue.
                                                                GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic) _
                                                                    .Invoke(scan.DiscTitle, {New KeyEventArgs(Keys.Enter)})
                                                            Catch ex As Exception
                                                                failure = ex
                                                                scan.Close()
                                                            End Try
                                                            If scan.Visible Then scan.Cancel.PerformClick()
                                                        End Sub)
                   m.ToolStripButton5.PerformClick()
               End Sub)
        Assert.False(startEnabled)
        Assert.Null(failure)
        Assert.True(File.Exists(IO.Path.Combine(Application.StartupPath, "homepage.htm")))
    End Sub

    <Fact>
    Public Sub ScanSkipsAnUnreadableCatalogueAndTakesImagesInAnyCase()
        Dim m = Ui.MainForm()
        Dim data = Ui.FreshData(m)
        Call New Catalogue().Add("\", "A.TXT").Save(data, "OTHER.CDX")
        File.WriteAllText(IO.Path.Combine(data, "CDXML", "HALF.CDX"), "<CallaTia><CDVolume>")
        Dim scanned = GetType(CallaTia.Net.scanCD)
        Dim found = Ui.Run(Function()
                               ' The duplicate check on the first drive of this machine, as if it were listed.
                               Dim scan = CallaTia.Net.My.MyProject.Forms.scanCD
                               ' The private drives field gets this machine's drives. driveIds
                               ' gets the single value 1, and one Drivelist entry is selected, so
                               ' checkIfDuplicateCd runs as if a drive were chosen.
                               scanned.GetField("drives", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(scan, DriveInfo.GetDrives())
                               scan.driveIds.Items.Clear()
                               scan.driveIds.Items.Add(1)
                               scan.Drivelist.Items.Clear()
                               scan.Drivelist.Items.Add("/: disc")
                               scan.Drivelist.SelectedIndex = 0
                               Return scanned.GetMethod("checkIfDuplicateCd", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(scan, Nothing)
                           End Function)
        ' An empty result means no duplicate. OTHER.CDX does not match, and HALF.CDX, cut off
        ' inside CDVolume, is passed over instead of stopping the check.
        Assert.Equal("", found)
        Dim isImage = scanned.GetMethod("isImage", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' isImage decides by file name: beach.jpg counts as an image, notes.txt does not.
        Assert.True(isImage.Invoke(CallaTia.Net.My.MyProject.Forms.scanCD, {"beach.jpg"}))
        Assert.False(isImage.Invoke(CallaTia.Net.My.MyProject.Forms.scanCD, {"notes.txt"}))
    End Sub

    <Fact>
    Public Sub ThumbnailIsWrittenAsGif()
        Dim folder = Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim source = IO.Path.Combine(folder, "photo.png")
        ' The source is a 64 by 48 PNG with one red pixel. The 32 by 24 box gives the thumbnail
        ' size, half the source in each direction.
        Using picture As New Bitmap(64, 48)
            picture.SetPixel(1, 1, Color.Red)
            picture.Save(source, Imaging.ImageFormat.Png)
        End Using
        Dim thumb = IO.Path.Combine(folder, "photo.gif")
        Dim box As New PictureBox With {.Width = 32, .Height = 24}
        Assert.True(CallaTia.Net.Thumbnails.MakeThumbnail(box, source, thumb))
        Using made = Image.FromFile(thumb)
            ' The thumbnail must be a GIF whatever the source format, at exactly the box's size.
            Assert.Equal(Imaging.ImageFormat.Gif.Guid, made.RawFormat.Guid)
            Assert.Equal(New Size(32, 24), made.Size)
        End Using
        ' A missing source makes MakeThumbnail return False rather than throw.
        Assert.False(CallaTia.Net.Thumbnails.MakeThumbnail(box, IO.Path.Combine(folder, "missing.png"), thumb))
    End Sub

End Class
