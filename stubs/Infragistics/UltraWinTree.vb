' Stand-in for Infragistics UltraWinTree (not served): a TreeView whose nodes are added, found,
' removed and cleared by key.
Namespace Infragistics.Win.UltraWinTree

    ''' <summary>
    ''' This stub derives from the platform TreeView, so all TreeView members are reachable through
    ''' it. The Infragistics UltraTree is not a TreeView.
    ''' </summary>
    Public Class UltraTree
        Inherits TreeView
        Implements System.ComponentModel.ISupportInitialize

        Public Property ImageTransparentColor As Color
        Public Property NodeConnectorColor As Color

        Public Shadows ReadOnly Property Nodes As TreeNodesCollection
            Get
                Return New TreeNodesCollection(MyBase.Nodes)
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraTreeNode
        Inherits TreeNode

        Public Sub New(ByVal key As String, ByVal text As String)
            MyBase.New(text)
            Name = key
        End Sub

        Public Shadows ReadOnly Property Nodes As TreeNodesCollection
            Get
                Return New TreeNodesCollection(MyBase.Nodes)
            End Get
        End Property
    End Class

    Public Class TreeNodesCollection
        Private ReadOnly _nodes As TreeNodeCollection

        Friend Sub New(ByVal nodes As TreeNodeCollection)
            _nodes = nodes
        End Sub

        Public Function Add(ByVal key As String, ByVal text As String) As UltraTreeNode
            Dim node As New UltraTreeNode(key, text)
            _nodes.Add(node)
            Return node
        End Function

        Default Public ReadOnly Property Item(ByVal key As String) As UltraTreeNode
            Get
                Return CType(_nodes(key), UltraTreeNode)
            End Get
        End Property

        Public Sub Remove(ByVal node As UltraTreeNode)
            _nodes.Remove(node)
        End Sub

        Public Sub Clear()
            _nodes.Clear()
        End Sub
    End Class

End Namespace
