Imports System.Xml
''' <summary>
''' Rebuilds the folder tree from a disc index. Node keys are paths with a leading \, such as
''' \Music\Rock\, and the root node's Tag is \.
''' </summary>
Public Class ExploreClass

  Public Shared cancelTree As Boolean

  Public Shared Sub BuildTree(ByRef Folders As TreeView, Optional ByVal xmlNewDoc As XmlDocument = Nothing, Optional ByVal totalFolders As Long = 0)
    ' Xml document with contents of a path and file
    Dim xmlDoc As New XmlDocument

    ' Without xmlNewDoc the index is read from the stored file for browsing. With one, the call is
    ' part of a scan and progress goes to scanCD instead.
    If xmlNewDoc Is Nothing Then
      main.ToolStrip4.Enabled = False
      main.ToolStrip2.Enabled = False
      main.ToolStripButton14.Enabled = False
    End If

    main.exploreXML = Nothing
    If xmlNewDoc Is Nothing Then
      Dim cdindex As New FileSearch()
      cdindex.loadCDXML(main.CallaTiaPath + "\CDXML\" + main.ExploreFile, xmlDoc)
      cdindex = Nothing
    Else
      xmlDoc = xmlNewDoc
    End If
    ' Clear the treeview before we fill it up.

    main.Folders.Nodes.Clear()

    main.Files.Items.Clear()

    Dim imNode As New TreeNode
    imNode.Text = "Loading Please Wait..."
    imNode.Tag = "\"
    imNode.ImageIndex = 2
    Folders.Nodes.Add(imNode)

    ' Lets the placeholder node paint before the slow XPath query.
    System.Windows.Forms.Application.DoEvents()

    ' Find all FilePath nodes that have no preceding sibling with the same FilePath.
    Dim dupeNodes As XmlNodeList
    ' Only siblings are compared, so each distinct path under one parent is kept once, in document
    ' order.
    dupeNodes = xmlDoc.SelectNodes("//FileInfo[not(FilePath = preceding-sibling::FileInfo/FilePath)]/FilePath")

    System.Windows.Forms.Application.DoEvents()

    Dim spinner As String = "/"
    Dim spinnerCount As Int16 = 1
    Dim xpre = ""
    Dim xpost = ""
    Dim scanCDOut As Boolean = False
    Dim i As Long
    ' A positive totalFolders drives the progress bar; zero shows the dotted text instead.
    If totalFolders > 0 Then
      scanCD.bar.Maximum = totalFolders
      i = 0
      scanCDOut = True
    End If
    For Each dupeNode As XmlNode In dupeNodes
      spinnerCount = spinnerCount + 1

      If spinnerCount > 8 Then
        spinnerCount = 1
      End If
      If totalFolders > 0 Then
        i = i + 1
        ' The estimate can be too low. Raising Maximum first keeps Value in range, since a
        ' ProgressBar throws when Value exceeds Maximum.
        If i > scanCD.bar.Maximum Then
          scanCD.bar.Maximum = i
          scanCD.bar.Value = i
        Else
          scanCD.bar.Value = i
        End If
        Select Case spinnerCount
          Case 1
            spinner = "\"
          Case 2
            spinner = "|"
          Case 3
            spinner = "/"
          Case 4
            spinner = "-"
          Case 5
            spinner = "\"
          Case 6
            spinner = "|"
          Case 7
            spinner = "/"
          Case 8
            spinner = "-"
        End Select
      Else
        Select Case spinnerCount
          Case 1
            spinner = ".CallaTia.Net"
          Case 2
            spinner = "..CallaTia.Net"
          Case 3
            spinner = "...CallaTia.Net"
          Case 4
            spinner = "....CallaTia.Net"
          Case 5
            spinner = ".....CallaTia.Net"
          Case 6
            spinner = "......CallaTia.Net"
          Case 7
            spinner = ".......CallaTia.Net"
          Case 8
            spinner = "........CallaTia.Net"
        End Select
      End If

      If xmlNewDoc Is Nothing Then
        Folders.Nodes(0).Text = "Upgrading CD Scan Please Wait..." & spinner
      Else
        scanCD.status.Text = "Optimizing Data..." & spinner
      End If
      ' xpre keeps the previous path so the leading folders it shares with this one can skip the tree search.
      xpre = xpost
      ' Drops the first character and ends the path with \, so \Music\Rock becomes Music\Rock\.
      ' InnerText gives the folder name itself, so R&B stays R&B rather than R&amp;B.
      xpost = Mid(dupeNode.InnerText, 2) & "\"

      Dim TempDir As String = "\"
      Dim TempDirParent As String
      TempDirParent = ""
      ' Adds one level per pass. For Music\Rock\ the first pass gives \Music\ under \, and the
      ' second gives \Music\Rock\ under \Music\. The loop stops once TempDir without its leading \
      ' equals xpost.
      Do
        TempDirParent = TempDir
        ' push a \ into the mix to be the tree root
        If TempDirParent = "" Then TempDirParent = "\"
        ' A root entry yields \\, which is skipped below and ends the loop at once.
        If xpost = "\" Then
          TempDir = "\"
        ElseIf InStr(xpost, CChar("\")) = 0 Then
          If xpost = "" Then
            xpost = "\"
          Else
            TempDir = xpost
          End If
        Else
          ' take the path up to the next \
          TempDir = Left(xpost, InStr(Len(TempDir) + 1, xpost, CChar("\")))
        End If
        Dim TempDirName As String
        Try
          ' Keeps the last segment without its trailing \.
          TempDirName = Left(TempDir, Len(TempDir) - 1)
          If InStr(TempDirName, CChar("\")) > 0 Then TempDirName = Mid(TempDirName, InStrRev(TempDirName, CChar("\")) + 1)
        Catch
          TempDirName = ""
        End Try
        ' put a \ in the mix to be the tree root
        TempDir = "\" & TempDir
        ' Keeps the UI responsive so cancelTree can be set during the build.
        System.Windows.Forms.Application.DoEvents()
        ' insert this directory into the tree if it is not already there.
        If TempDir <> "\\" AndAlso InStr(xpre, Mid(TempDir, 2), CompareMethod.Binary) <> 1 AndAlso Folders.Nodes.Find(TempDir, True).Length = 0 Then addNode(Folders, TempDirParent, TempDir, TempDirName)
      Loop While Mid(TempDir, 2) <> xpost
      ' Checked only after a whole path is added, so no path is left half-built.
      If cancelTree Then Exit For
    Next dupeNode

    imNode = Nothing
    xmlDoc = Nothing
    dupeNodes = Nothing
    If xmlNewDoc Is Nothing Then
      ' Node 0 is the placeholder; it becomes the visible root.
      Folders.Nodes(0).Expand()
      Folders.Nodes(0).Text = "\"
      main.ToolStrip4.Enabled = True
      main.ToolStrip2.Enabled = True
      main.ToolStripButton14.Enabled = True
    End If
    If scanCDOut = True Then
      scanCD.bar.Value = scanCD.bar.Maximum
    End If
    ' A cancelled build leaves a partial tree, so the view is cleared.
    If cancelTree Then
      main.Folders.Nodes.Clear()
      main.Files.Items.Clear()
      main.CDTitle.Text = "N/A"
    End If
  End Sub

  ''' <summary>
  ''' Returns True once the key is added or already present, and False when no node leading to
  ''' parent is found.
  ''' </summary>
  Private Shared Function addNode(ByRef tree As TreeView, ByVal parent As String, ByVal newKey As String, ByVal newData As String) As Boolean
    Dim newNode As New System.Windows.Forms.TreeNode
    Dim treeNode As System.Windows.Forms.TreeNode = Nothing
    Try
      If tree.Nodes.Find(parent, False).Length > 0 Then
      ElseIf InStr(parent, treeNode.Tag, CompareMethod.Binary) > 0 Then
        If addNode(treeNode, parent, newKey, newData) Then Return True
        Exit Try
      Else
        Exit Try
      End If
    Catch
    End Try
    For Each treeNode In tree.Nodes
      ' Only nodes whose Tag occurs in parent are searched; the root \ matches every parent.
      If InStr(parent, treeNode.Tag, CompareMethod.Binary) <> 0 Then
        ' look for parent node
        ' if we already have the folder there we do not want to add it, don't update either
        If treeNode.Tag = newKey Then Return True
        ' was not added so check to see if it goes in child folders
        If treeNode.Tag = parent Then
          Try
            If treeNode.Nodes.Find(newKey, False).Length > 0 Then Return True
          Catch
          End Try
          newNode.Text = newData
          newNode.Tag = newKey
          newNode.Name = newKey
          treeNode.Nodes.Add(newNode)
          Return True
        ElseIf InStr(parent, treeNode.Tag, CompareMethod.Binary) > 0 Then
          If addNode(treeNode, parent, newKey, newData) Then Return True
        End If
      End If
    Next treeNode
    If tree.Nodes.Count = 0 Then
      If tree.Tag = parent Then
        newNode.Text = newData
        newNode.Tag = newKey
        newNode.Name = newKey
        tree.Nodes.Add(newNode)
        Return True
      End If
    End If
  End Function

  ''' <summary>
  ''' Same walk over a node's children, so the recursion can descend.
  ''' </summary>
  Private Shared Function addNode(ByRef tree As TreeNode, ByVal parent As String, ByVal newKey As String, ByVal newData As String) As Boolean
    Dim newNode As New System.Windows.Forms.TreeNode
    Dim treeNode As System.Windows.Forms.TreeNode = Nothing
    Try
      If tree.Nodes.Find(parent, False).Length > 0 Then
      ElseIf InStr(parent, treeNode.Tag, CompareMethod.Binary) > 0 Then
        If addNode(treeNode, parent, newKey, newData) Then Return True
        Exit Try
      Else
        Exit Try
      End If
    Catch
    End Try
    For Each treeNode In tree.Nodes
      If InStr(parent, treeNode.Tag, CompareMethod.Binary) <> 0 Then
        ' look for parent node
        ' if we already have the folder there we do not want to add it, don't update either
        If treeNode.Tag = newKey Then Return True
        ' was not added so check to see if it goes in child folders
        If treeNode.Tag = parent Then
          Try
            If treeNode.Nodes.Find(newKey, False).Length > 0 Then Return True
          Catch
          End Try
          newNode.Text = newData
          newNode.Tag = newKey
          newNode.Name = newKey
          treeNode.Nodes.Add(newNode)
          Return True
        ElseIf InStr(parent, treeNode.Tag, CompareMethod.Binary) > 0 Then
          If addNode(treeNode, parent, newKey, newData) Then Return True
        End If
      End If
    Next treeNode
    ' A leaf whose Tag is parent takes the new node directly.
    If tree.Nodes.Count = 0 Then
      If tree.Tag = parent Then
        newNode.Text = newData
        newNode.Tag = newKey
        newNode.Name = newKey
        tree.Nodes.Add(newNode)
        Return True
      End If
    End If
  End Function

End Class
