' Stand-in for SQL Server Management Studio's Object Explorer (a host program, not served): the
' types the add-in calls, and a plain explorer that holds nodes, their menus and the selection.
Namespace Microsoft.SqlServer.Management.UI.VSIntegration.ObjectExplorer

    Public Interface IObjectExplorerService
        Sub GetSelectedNodes(ByRef arraySize As Integer, ByRef nodes As INodeInformation())
        Function GetService(ByVal serviceType As Type) As Object
    End Interface

    Public Interface INodeInformation
        ReadOnly Property Context As String
        ReadOnly Property Name As String
        Default ReadOnly Property Item(ByVal propertyName As String) As Object
        ReadOnly Property Parent As INodeInformation
        ReadOnly Property Connection As Editors.UIConnectionInfo
        Function GetService(ByVal serviceType As Type) As Object
    End Interface

    Public Interface IMenuHandler
    End Interface

    Public Delegate Sub NodesChangedEventHandler(ByVal sender As Object, ByVal args As NodesChangedEventArgs)

    Public Interface IObjectExplorerEventProvider
        Event SelectionChanged As NodesChangedEventHandler
    End Interface

    ''' <summary>
    ''' Carries no nodes in this stub, unlike SQL Server Management Studio's, which lists the
    ''' changed nodes, so a handler here can learn the selection only through GetSelectedNodes.
    ''' </summary>
    Public Class NodesChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>A node's context menu: the entries added to it, in order.</summary>
    Public Class HierarchyObject
        Implements IMenuHandler

        Public ReadOnly Property Children As New List(Of KeyValuePair(Of String, Object))

        Public Sub AddChild(ByVal name As String, ByVal child As Object)
            Children.Add(New KeyValuePair(Of String, Object)(name, child))
        End Sub
    End Class

    Public MustInherit Class ToolsMenuItemBase
        Public Property Text As String

        Public MustOverride Function Clone() As Object

        Protected MustOverride Sub Invoke()

        ''' <summary>What the shell does when the user clicks the entry.</summary>
        Public Sub Click()
            Invoke()
        End Sub
    End Class

    Public Class ObjectExplorerNode
        Implements INodeInformation

        Private ReadOnly _properties As New Dictionary(Of String, Object)
        Private ReadOnly _menu As HierarchyObject

        Public Sub New(ByVal context As String, ByVal name As String, ByVal schema As String, ByVal parent As INodeInformation, ByVal connectionString As String, ByVal menu As HierarchyObject)
            Me.Context = context
            Me.Parent = parent
            Connection = New Editors.UIConnectionInfo With {.ConnectionString = connectionString}
            _menu = menu
            _properties("Name") = name
            If schema IsNot Nothing Then _properties("Schema") = schema
        End Sub

        Public ReadOnly Property Context As String Implements INodeInformation.Context
        Public ReadOnly Property Parent As INodeInformation Implements INodeInformation.Parent
        Public ReadOnly Property Connection As Editors.UIConnectionInfo Implements INodeInformation.Connection

        Public ReadOnly Property Name As String Implements INodeInformation.Name
            Get
                Return CStr(_properties("Name"))
            End Get
        End Property

        ''' <summary>
        ''' Only "Name" and, when a schema was given, "Schema" are held, so any other property name
        ''' gives Nothing in this stub, whereas a node in SQL Server Management Studio answers
        ''' further properties of the object it shows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object Implements INodeInformation.Item
            Get
                Dim value As Object = Nothing
                _properties.TryGetValue(propertyName, value)
                Return value
            End Get
        End Property

        Public Function GetService(ByVal serviceType As Type) As Object Implements INodeInformation.GetService
            If serviceType Is GetType(IMenuHandler) Then Return _menu
            Return Nothing
        End Function
    End Class

    ''' <summary>Holds the selection and one menu for each kind of node.</summary>
    Public Class ObjectExplorerService
        Implements IObjectExplorerService, IObjectExplorerEventProvider

        Private _selection As INodeInformation() = {}

        Public Event SelectionChanged As NodesChangedEventHandler Implements IObjectExplorerEventProvider.SelectionChanged

        Public ReadOnly Property DatabaseMenu As New HierarchyObject
        Public ReadOnly Property TableMenu As New HierarchyObject

        Public Function DatabaseNode(ByVal server As String, ByVal database As String, ByVal connectionString As String) As ObjectExplorerNode
            Return New ObjectExplorerNode("Server[@Name='" & server & "']/Database[@Name='" & database & "']", database, Nothing, Nothing, connectionString, DatabaseMenu)
        End Function

        ''' <summary>A table node, under the database's Tables folder as in Object Explorer.</summary>
        Public Function TableNode(ByVal database As ObjectExplorerNode, ByVal schema As String, ByVal table As String) As ObjectExplorerNode
            Dim folder As New ObjectExplorerNode(database.Context & "/Folder[@Name='Tables']", "Tables", Nothing, database, database.Connection.ConnectionString, Nothing)
            Return New ObjectExplorerNode(database.Context & "/Table[@Name='" & table & "' and @Schema='" & schema & "']", table, schema, folder, database.Connection.ConnectionString, TableMenu)
        End Function

        Public Sub SelectNode(ByVal node As INodeInformation)
            _selection = {node}
            RaiseEvent SelectionChanged(Me, New NodesChangedEventArgs)
        End Sub

        Public Sub GetSelectedNodes(ByRef arraySize As Integer, ByRef nodes As INodeInformation()) Implements IObjectExplorerService.GetSelectedNodes
            arraySize = _selection.Length
            nodes = _selection
        End Sub

        Public Function GetService(ByVal serviceType As Type) As Object Implements IObjectExplorerService.GetService
            If serviceType Is GetType(IObjectExplorerEventProvider) Then Return Me
            Return Nothing
        End Function
    End Class

End Namespace
