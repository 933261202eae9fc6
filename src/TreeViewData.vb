Option Explicit On
Option Strict On
Imports System.Windows.Forms

Partial Public Class TreeMaster

    Partial Public Structure TreeViewData

        ''' <summary>
        ''' Captures the tree's nodes, with their children, so that PopulateTree rebuilds the same tree.
        ''' </summary>
        Public Sub New(ByVal treeView As TreeView)
            Nodes = CaptureNodes(treeView.Nodes)
        End Sub

        ''' <summary>
        ''' Fills an array with one entry per node, in collection order, and recurses into each
        ''' node's Nodes so that every level of the subtree is captured.
        ''' </summary>
        Private Shared Function CaptureNodes(ByVal treeNodes As TreeNodeCollection) As TreeNodeData()
            ' For an empty collection the upper bound is -1, which gives a zero-length array; that
            ' is what ends the recursion at leaf nodes.
            Dim data(treeNodes.Count - 1) As TreeNodeData
            For i As Integer = 0 To treeNodes.Count - 1
                Dim node As TreeNode = treeNodes(i)
                data(i).Text = node.Text
                data(i).ImageIndex = node.ImageIndex
                data(i).SelectedImageIndex = node.SelectedImageIndex
                data(i).Checked = node.Checked
                data(i).Expanded = node.IsExpanded
                data(i).Tag = node.Tag
                data(i).Nodes = CaptureNodes(node.Nodes)
            Next
            Return data
        End Function
    End Structure

End Class
