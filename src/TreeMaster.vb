Option Explicit On
Option Strict On
Imports System.Xml.Serialization
Imports System.Windows.Forms

Public Class TreeMaster

    <Serializable()> _
    Public Structure TreeNodeData
        Public Text As String
        Public ImageIndex As Integer
        Public SelectedImageIndex As Integer
        Public [Checked] As Boolean
        Public Expanded As Boolean
        ''' <summary>
        ''' The tag is serialized as Object, so it must hold a type XmlSerializer can write, such as
        ''' a string or number, or saving fails.
        ''' </summary>
        Public Tag As Object
        Public Nodes() As TreeNodeData

        ''' <summary>
        ''' Recurses once per level, so nesting depth matches the saved tree's depth.
        ''' </summary>
        Public Function ToTreeNode() As TreeNode
            'Create a new TreeNode using the same properties as this object
            Dim node As TreeNode = New TreeNode(Me.Text, Me.ImageIndex, Me.SelectedImageIndex)
            node.Checked = Me.Checked
            node.Tag = Me.Tag
            If Me.Expanded Then
                node.Expand()
            End If

            'Add the sub-nodes
            If Not (Nodes Is Nothing) AndAlso Nodes.Length <> 0 Then
                Dim i As Integer
                For i = 0 To Nodes.Length - 1
                    node.Nodes.Add(Nodes(i).ToTreeNode())
                Next
            End If

            Return node
        End Function
    End Structure

    <Serializable()> _
    Partial Public Structure TreeViewData
        'This is an array to store all the information of the nodes in the TreeView.
        Public Nodes() As TreeNodeData

        'This is a subroutine that will populate the TreeView based
        ' on the data stored in the structure.
        Public Sub PopulateTree(ByVal treeView As TreeView)
            'Check to make sure that modifying the tree is necessary
            If Not (Nodes Is Nothing) AndAlso Nodes.Length <> 0 Then
                ' Prevent flicker on update
                treeView.BeginUpdate()

                'Add the nodes from this structure
                Dim i As Integer
                ' Appends to the nodes already in the TreeView; clear it first for a full replace.
                For i = 0 To Nodes.Length - 1
                    treeView.Nodes.Add(Nodes(i).ToTreeNode())
                Next

                'All done modifying, enable updating
                treeView.EndUpdate()
            End If
        End Sub
    End Structure

    Public Shared Sub SaveTreeViewData(ByVal treeView As TreeView, ByVal path As String)
        Dim xmlSerial As New XmlSerializer(GetType(TreeViewData))
        ' FileMode.Create overwrites any existing file at path.
        Dim xmlStream As New System.IO.FileStream(path, System.IO.FileMode.Create)
        Dim writer As New System.Xml.XmlTextWriter(xmlStream, Nothing)
        Try
            xmlSerial.Serialize(writer, New TreeViewData(treeView))
        Finally
            ' The writer is closed before the stream so buffered XML is flushed to the file, also
            ' when serializing fails.
            writer.Close()
            xmlStream.Close()
        End Try
        xmlStream = Nothing
    End Sub

    Public Shared Sub LoadTreeViewData(ByVal treeView As TreeView, ByVal path As String)
        Dim xmlSerial As New XmlSerializer(GetType(TreeViewData))
        ' FileMode.Open requires the file to exist, otherwise this throws.
        Dim xmlStream As New System.IO.FileStream(path, System.IO.FileMode.Open)
        Dim reader As New System.Xml.XmlTextReader(xmlStream)
        ' With no resolver, the reader fetches no external DTDs or entities named in the file.
        reader.XmlResolver = Nothing
        Try
            Dim treeData As TreeViewData = CType(xmlSerial.Deserialize(reader), TreeViewData)
            treeData.PopulateTree(treeView)
        Finally
            ' Closed also when the file can't be read as a tree.
            reader.Close()
            xmlStream.Close()
        End Try
        xmlStream = Nothing
    End Sub

End Class
