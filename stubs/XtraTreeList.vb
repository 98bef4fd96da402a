' Stand-in for DevExpress.XtraTreeList, which no package registry serves: a TreeView whose nodes
' hold one value per column and show those values as their text.
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Namespace DevExpress.XtraTreeList.Columns

    Public Class TreeListColumn
        Public Property Caption As String
        Public Property FieldName As String
    End Class
End Namespace

Namespace DevExpress.XtraTreeList

    Public Class TreeList
        Inherits TreeView

        Private ReadOnly nodesById As New Dictionary(Of Integer, TreeListNode)

        Public Event FocusedNodeChanged As EventHandler

        ''' <summary>
        ''' A column's index in this list is the index of its value in each node.
        ''' </summary>
        Public ReadOnly Property Columns As New List(Of TreeListColumn)

        Public Shadows ReadOnly Property Nodes As TreeListNodes
            Get
                Return New TreeListNodes(MyBase.Nodes)
            End Get
        End Property

        Public Property FocusedNode As TreeListNode
            Get
                Return SelectedNode
            End Get
            Set(ByVal value As TreeListNode)
                SelectedNode = value
            End Set
        End Property

        Public Property SelectImageList As ImageList
            Get
                Return ImageList
            End Get
            Set(ByVal value As ImageList)
                ImageList = value
            End Set
        End Property

        ''' <summary>
        ''' Adds a node with these values under the node whose Id is parentNodeId, or as a root
        ''' when it is -1. Ids count up from 0 until ClearNodes.
        ''' </summary>
        Public Function AppendNode(ByVal nodeData As Object, ByVal parentNodeId As Integer, ByVal imageIndex As Integer, ByVal selectImageIndex As Integer, ByVal stateImageIndex As Integer) As TreeListNode
            Dim node As New TreeListNode(Me, nodesById.Count, nodeData)
            node.ImageIndex = imageIndex
            node.SelectedImageIndex = selectImageIndex
            If parentNodeId = -1 Then
                MyBase.Nodes.Add(node)
            Else
                nodesById(parentNodeId).ChildNodes.Add(node)
            End If
            nodesById.Add(node.Id, node)
            Return node
        End Function

        Public Sub ClearNodes()
            MyBase.Nodes.Clear()
            nodesById.Clear()
        End Sub

        Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            RaiseEvent FocusedNodeChanged(Me, e)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Nodes

    Public Class TreeListNode
        Inherits TreeNode

        Private ReadOnly values As Object()

        Public ReadOnly Property Id As Integer
        Public ReadOnly Property TreeList As TreeList

        Friend Sub New(ByVal owner As TreeList, ByVal nodeId As Integer, ByVal nodeData As Object())
            ' The node's text is all its values joined by " | ", where DevExpress's TreeList shows
            ' each value in its own column cell.
            MyBase.New(String.Join(" | ", nodeData))
            TreeList = owner
            Id = nodeId
            values = nodeData
        End Sub

        Friend ReadOnly Property ChildNodes As TreeNodeCollection
            Get
                Return MyBase.Nodes
            End Get
        End Property

        Public Shadows ReadOnly Property Nodes As TreeListNodes
            Get
                Return New TreeListNodes(MyBase.Nodes)
            End Get
        End Property

        ''' <summary>
        ''' Takes the column's index, or its FieldName.
        ''' </summary>
        Public Function GetValue(ByVal column As Object) As Object
            If TypeOf column Is String Then
                ' A FieldName that no column has gives index -1, which values does not contain.
                column = TreeList.Columns.FindIndex(Function(c) c.FieldName = column)
            End If
            Return values(column)
        End Function
    End Class

    Public Class TreeListNodes
        Implements IEnumerable

        Private ReadOnly items As TreeNodeCollection

        Friend Sub New(ByVal nodes As TreeNodeCollection)
            items = nodes
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class
End Namespace
