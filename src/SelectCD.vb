' Lists every saved CD scan (.CDX files in the CDXML folder under main.CallaTiaPath) with title,
' scan date, file count and bytes used, and hands the chosen one to the main form. On load, each
' file is read through FileSearch.loadCDXML into an XmlDocument, and attributes of its CDVolume
' element fill one list row. The OK button's handler (OK_Button_Click_1) and a double-click both
' show main's CDExplore panels and then call OK_Button_Click, which copies the choice into
' main.ExploreFile and main.CDTitle. Cancel returns through main.gotoHome.
Option Explicit On
Public Class SelectCD

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' With no focused row, the dialog closes as Cancel and main is left unchanged.
        If CDTitles.FocusedItem Is Nothing Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        ' The tag holds the bare .CDX file name as returned by Dir, not the full path.
        main.ExploreFile = CDTitles.FocusedItem.Tag
        main.CDTitle.Text = CDTitles.FocusedItem.Text


        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SelectCD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Shows and paints the form before the loop below reads every scan file.
        Me.Show()
        System.Windows.Forms.Application.DoEvents()

        Dim tempStr As String = ""
        Dim totalfiles As Long

        'clear anything in the tree node


        CDTitles.Items.Clear()
        ' OK stays off until CDTitles_SelectedIndexChanged sees a selected row.
        OK_Button.Enabled = False

        CDTitles.Columns.Clear()
        ' A width of -2 auto-sizes to the header, but the fixed widths set below replace it.
        CDTitles.Columns.Add("Phsyical CD Label / Description", -2, HorizontalAlignment.Left)
        CDTitles.Columns.Add("Date Scanned", -2, HorizontalAlignment.Left)
        CDTitles.Columns.Add("Total Files", -2, HorizontalAlignment.Left)
        CDTitles.Columns.Add("Bytes Used", -2, HorizontalAlignment.Left)

        CDTitles.Columns(0).Width = 260
        CDTitles.Columns(1).Width = 140
        CDTitles.Columns(2).Width = 80
        CDTitles.Columns(3).Width = 75


        'Load in all teh pre-existing CDXML scans


        tempStr = Dir(main.CallaTiaPath & "\CDXML\*.CDX", vbNormal)
        ' Dir returns an empty string when no .CDX file matches, leaving only the column headers.
        If tempStr = "" Then
            Exit Sub
        End If


        Dim cdxFiles() As String

        ' Slot 0 is never filled, so entries run from 1 and totalfiles ends as the file count.
        ' With three files, cdxFiles spans 0 to 3, GetLength is 4 and totalfiles is 3.
        Do
            totalfiles = totalfiles + 1
            ReDim Preserve cdxFiles(totalfiles)
            cdxFiles(totalfiles) = tempStr
            ' Dir with no arguments continues the search started with the pattern above.
            tempStr = Dir()  ' Get next entry
        Loop While tempStr <> ""
        totalfiles = cdxFiles.GetLength(0) - 1

        ' Walks from the last entry down to 1, so rows are added in reverse Dir order; with three
        ' files, cdxFiles(3), then (2), then (1).
        Do While totalfiles >= 1
            Dim tempDoc As System.Xml.XmlDocument
            tempDoc = New System.Xml.XmlDocument

            Dim fs As FileSearch
            fs = New FileSearch
            fs.loadCDXML(main.CallaTiaPath & "\CDXML\" & cdxFiles(totalfiles), tempDoc)
            fs = Nothing

            Dim item As ListViewItem
            item = New ListViewItem

            Dim ReturnNode As System.Xml.XmlNode

            ' Each value is read from an attribute of the CDVolume element under the CallaTia
            ' root.
            ReturnNode = tempDoc.SelectSingleNode("//CallaTia/CDVolume/@GivenDiscTitle")
            item.Text = ReturnNode.InnerXml


            item.Tag = cdxFiles(totalfiles)

            ReturnNode = tempDoc.SelectSingleNode("//CallaTia/CDVolume/@DateGenerated")
            item.SubItems.Add(ReturnNode.InnerXml)


            ReturnNode = tempDoc.SelectSingleNode("//CallaTia/CDVolume/@TotalFiles")
            item.SubItems.Add(ReturnNode.InnerXml)

            ReturnNode = tempDoc.SelectSingleNode("//CallaTia/CDVolume/@VolumeSize")
            ' A stored volume size of exactly "0" is shown as N/A.
            If ReturnNode.InnerXml = "0" Then
                item.SubItems.Add("N/A")
            Else
                item.SubItems.Add(ReturnNode.InnerXml)
            End If



            item.ImageIndex = 0

            CDTitles.Items.Add(item)

            tempDoc = Nothing
            totalfiles = totalfiles - 1
        Loop

        'Erase the array
        cdxFiles = Nothing

    End Sub

    Private Sub CDTitles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CDTitles.DoubleClick
        main.CDExplore.Visible = True
        main.CDExploreHolder.Visible = True
        OK_Button_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Runs on an OK click, since OK_Button_Click has no Handles clause and is only called from
    ''' here and from the double-click handler.
    ''' </summary>
    Private Sub OK_Button_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        main.CDExplore.Visible = True
        main.CDExploreHolder.Visible = True
        OK_Button_Click(sender, e)

    End Sub

    Private Sub CDTitles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CDTitles.SelectedIndexChanged
        ' Keeps OK enabled only while at least one row is selected.
        If CDTitles.SelectedItems.Count = 0 Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub Cancel_Button_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        main.gotoHome()
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub
End Class
