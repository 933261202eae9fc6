' Lists catalogued discs, one row per .CDX file in the CDXML folder under main.CallaTiaPath, and
' lets the user rename, remove or explore the selected disc. loadCDList rebuilds the rows from
' those files and keeps each bare file name in the item's Tag. The rename, remove and explore
' handlers all rebuild full paths from that Tag. Renaming goes through updateCDXML and then a full
' reload, and initVisibleControls must follow every reload or selection change so the buttons
' match the selection.
Option Explicit On

Imports System.IO
Imports System.IO.Compression
Imports System.Xml

Public Class ManageCDs

#Region "Form Events"
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Columns are built before loading so each item's three subitems fall under Date Scanned,
    ''' Total Files and Bytes Used in that order.
    ''' </summary>
    Private Sub ManageCDs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Application.DoEvents()
        'PHYSICAL LABEL / DESCRIPTION	DATE SCANNED	TOTAL FILES	SIZE Used/Available
        CDTitles.Columns.Clear()
        CDTitles.Columns.Add("Phsyical CD Label / Description", -2, HorizontalAlignment.Left)
        CDTitles.Columns.Add("Date Scanned", -2, HorizontalAlignment.Left)
        CDTitles.Columns.Add("Total Files", -2, HorizontalAlignment.Left)
        CDTitles.Columns.Add("Bytes Used", -2, HorizontalAlignment.Left)
        CDTitles.Columns(0).Width = 380
        CDTitles.Columns(1).Width = 140
        CDTitles.Columns(2).Width = 80
        CDTitles.Columns(3).Width = 75
        loadCDList()
        initVisibleControls()
        Me.Show()
    End Sub

#End Region


#Region "Subs / Methods"
    Private Sub loadCDList()
        Dim fn As String = ""
        Dim x As Long
        Dim tempDir() As String

        CDTitles.Items.Clear()

        ' Dir returns bare file names with no folder, so every later use rebuilds the path from
        ' main.CallaTiaPath.
        fn = Dir(main.CallaTiaPath & "\CDXML\*.CDX")
        If fn = "" Then Exit Sub

        ' x is incremented before the first store, so slot 0 stays empty and names fill 1..x; for
        ' example, three files give a length-4 array with names at 1, 2 and 3.
        Do
            x = x + 1
            ReDim Preserve tempDir(x)
            tempDir(x) = fn
            fn = Dir()
        Loop Until fn = ""

        'load that stuff
        x = tempDir.GetLength(0) - 1 'reset cnt
        While x >= 1

            Dim XMLDOC As XmlDocument
            Dim SearchCDFile As FileSearch
            Dim li As ListViewItem
            Dim cNode As XmlNode

            XMLDOC = New XmlDocument()
            SearchCDFile = New FileSearch()
            SearchCDFile.loadCDXML(main.CallaTiaPath & "\CDXML\" & tempDir(x), XMLDOC)
            SearchCDFile = Nothing

            li = New ListViewItem()

            cNode = XMLDOC.SelectSingleNode("//CallaTia/CDVolume/@GivenDiscTitle")
            li.ToolTipText = "Description:" & vbCrLf & cNode.InnerXml
            li.Text = cNode.InnerXml
            ' Tag keeps only the file name, such as "disc.CDX", which the rename, remove and
            ' explore handlers append to the CDXML folder path.
            li.Tag = tempDir(x)

            cNode = XMLDOC.SelectSingleNode("//CallaTia/CDVolume/@DateGenerated")
            li.SubItems.Add(cNode.InnerXml)

            cNode = XMLDOC.SelectSingleNode("//CallaTia/CDVolume/@TotalFiles")
            li.SubItems.Add(cNode.InnerXml)

            cNode = XMLDOC.SelectSingleNode("//CallaTia/CDVolume/@TotalFileBytes")

            ' A byte total of "0" is shown as N/A instead of a zero size.
            If cNode.InnerXml = "0" Then
                li.SubItems.Add("N/A")
            Else
                li.SubItems.Add(cNode.InnerXml)
            End If

            li.SubItems.Add(cNode.InnerXml)
            li.ImageIndex = 0

            CDTitles.Items.Add(li)

            XMLDOC = Nothing

            x = x - 1
        End While

        tempDir = Nothing

    End Sub

    ''' <summary>
    ''' Deletes everything under dir_name depth first and then the folder itself. Names are gathered
    ''' before any deletion because Dir$ keeps one shared enumeration, which the recursive call
    ''' would restart.
    ''' </summary>
    Private Sub DeleteDirectory(ByVal dir_name As String)
        Dim fname As String
        Dim files As New Collection
        ' Collect all of the files.
        fname = Dir$(dir_name & "\*.*", vbReadOnly Or vbHidden Or vbSystem Or vbDirectory)
        Do While Len(fname) > 0
            ' Ignore the current and parent directory names.
            If (fname <> "..") And (fname <> ".") Then
                files.Add(dir_name & "\" & fname)
            End If
            fname = Dir$()
        Loop
        ' Delete the files.
        For i As Integer = 1 To files.Count
            fname = files(i)
            ' Directories recurse; files get their attributes reset to normal first so that
            ' read-only, hidden or system files can be killed.
            If (GetAttr(fname) And vbDirectory) <> 0 Then
                ' Recursively delete subdirectory.
                DeleteDirectory(fname)
            Else
                ' Delete file.
                SetAttr(fname, vbNormal)
                Kill(fname)
            End If
        Next i
        ' Remove the directory.
        On Error Resume Next
        RmDir(dir_name)
        On Error GoTo 0
    End Sub


#End Region


    Private Sub CDTitles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CDTitles.Click
        SelectedCD.SelectAll()
    End Sub

    Private Sub CDTitles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CDTitles.SelectedIndexChanged
        initVisibleControls()
        SelectedCD.SelectAll()
    End Sub

    ''' <summary>
    ''' The name box and the three action buttons are enabled only while a row is selected, and the
    ''' box then shows that row's title.
    ''' </summary>
    Public Sub initVisibleControls()
        If CDTitles.SelectedItems.Count = 0 Then
            RemoveCD.Enabled = False
            RenameCD.Enabled = False
            ExploreCD.Enabled = False
            SelectedCD.Text = ""
            SelectedCD.Enabled = False
        Else
            SelectedCD.Text = CDTitles.SelectedItems(0).Text
            ExploreCD.Enabled = True
            RemoveCD.Enabled = True
            RenameCD.Enabled = True
            SelectedCD.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Rewrites one XPath target in a catalogue file. The file is loaded, deleted, saved as plain
    ''' XML with the new value, read into a DataSet, and written Deflate-compressed to a side file
    ''' with "ENC" appended. That side file is then copied over the original and deleted. The xpath
    ''' must select a node whose Value can be set, such as an attribute.
    ''' </summary>
    Public Sub updateCDXML(ByVal CallaTiaFilename As String, ByVal xpath As String, ByVal newValue As String)
        Dim XMLDOC As XmlDocument
        Dim SearchCDFile As FileSearch
        XMLDOC = New XmlDocument()
        Dim CDSET As DataSet
        SearchCDFile = New FileSearch()
        CDSET = New DataSet()

        SearchCDFile.loadCDXML(CallaTiaFilename, XMLDOC)
        SearchCDFile = Nothing

        Kill(CallaTiaFilename)

        'change value
        XMLDOC.SelectSingleNode(xpath).Value = newValue
        XMLDOC.Save(CallaTiaFilename)
        XMLDOC = Nothing


        CDSET.ReadXml(CallaTiaFilename)

        Dim objfs As FileStream = New FileStream(CallaTiaFilename & "ENC", FileMode.Create, FileAccess.Write)
        Dim objzipstream As DeflateStream = New DeflateStream(objfs, CompressionMode.Compress, False)
        CDSET.WriteXml(objzipstream)
        CDSET = Nothing
        ' Closing objzipstream writes the last compressed block, and because leaveOpen was False
        ' it also closes objfs.
        objzipstream.Close()
        objfs.Close()
        objfs = Nothing
        objzipstream = Nothing

        Kill(CallaTiaFilename)
        FileCopy(CallaTiaFilename & "ENC", CallaTiaFilename)
        Kill(CallaTiaFilename & "ENC")


    End Sub

    ''' <summary>
    ''' Pressing Enter in the name box commits the rename just as the button does.
    ''' </summary>
    Private Sub SelectedCD_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SelectedCD.KeyUp
        If e.KeyCode = Keys.Enter Then
            RenameCD_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The list is reloaded, and the reload clears the selection, so initVisibleControls disables
    ''' the buttons again.
    ''' </summary>
    Private Sub RenameCD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameCD.Click
        'update CDXML
        updateCDXML(main.CallaTiaPath & "\CDXML\" & CDTitles.SelectedItems(0).Tag, "//CallaTia/CDVolume/@GivenDiscTitle", SelectedCD.Text)
        loadCDList()
        initVisibleControls()
    End Sub

    ''' <summary>
    ''' After Yes, the folder named by the Tag without ".CDX" is removed, so "disc.CDX" gives folder
    ''' "disc". The .CDX file and its matching .CDT file follow, with errors ignored if either is
    ''' absent. The row is dropped without a reload.
    ''' </summary>
    Private Sub RemoveCD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveCD.Click
        If MsgBox("Are you sure you want to PERMANANTLY REMOVE the cd labeled """ & CDTitles.SelectedItems(0).Text & """ from CallaTia.Net?", MsgBoxStyle.YesNo, "CallaTia.Net 2006") = MsgBoxResult.Yes Then
            'remove the dir!
            DeleteDirectory(main.CallaTiaPath & "\CDXML\" & Microsoft.VisualBasic.Left(CDTitles.SelectedItems(0).Tag, InStr(CDTitles.SelectedItems(0).Tag, ".CDX") - 1))
            On Error Resume Next
            Kill(main.CallaTiaPath & "\CDXML\" & CDTitles.SelectedItems(0).Tag)
            Kill(main.CallaTiaPath & "\CDXML\" & Replace(CDTitles.SelectedItems(0).Tag, ".CDX", ".CDT"))
            On Error GoTo 0
            CDTitles.SelectedItems(0).Remove()
        End If
    End Sub

    ''' <summary>
    ''' The focused item's file name and title go to the main form, and its explore panels are shown
    ''' before this dialog closes and main.initCDExplore runs.
    ''' </summary>
    Private Sub ExploreCD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExploreCD.Click
        main.ExploreFile = CDTitles.FocusedItem.Tag
        main.CDTitle.Text = CDTitles.FocusedItem.Text
        ' A disc explored before stays cached until cleared, as the Explore button does.
        main.exploreXML = Nothing
        main.CDExplore.Visible = True
        main.CDExploreHolder.Visible = True
        'Close
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
        main.initCDExplore()
        CDTitles.Items.Clear()
    End Sub

    ''' <summary>
    ''' Cancel closes the dialog and sends the main form back to its home view.
    ''' </summary>
    Private Sub CancelBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelBut.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
        main.gotoHome()
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub
End Class
