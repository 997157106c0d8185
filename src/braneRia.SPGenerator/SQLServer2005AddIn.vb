' Adds a stored-procedure generator command to the Object Explorer context menu for tables and
' databases. On connection, SQLServer2005AddIn subscribes to selection changes, and each change
' calls ObjectNode.GetInstanceOnSelectedNode. That call classifies the first selected node from
' its context path, caches the resulting ObjectNode per path, and registers the menu items the
' first time a table or a database is seen. Choosing the item runs SPGeneratorMenu.Invoke, which
' resolves the selected node again and opens frmSPGenerator with a connection string scoped to
' that node's database. StorePreferences keeps naming and script options and saves or loads them
' as XML in per-user isolated storage.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Collections.Generic
Imports Microsoft.SqlServer.Management.UI.VSIntegration.ObjectExplorer
Imports Microsoft.SqlServer.Management.UI.VSIntegration
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices

''' <summary>
''' Describes one Object Explorer node as a table or a database, with the name, database and
''' connection string the generator form needs. The constructor is private, so instances are built
''' only through GetInstanceOnSelectedNode.
''' </summary>
<ComVisible(False)> _
Friend NotInheritable Class ObjectNode
    Private _objSQLServer2005AddIn As SQLServer2005AddIn
    Private ReadOnly Property objSQLServer2005AddIn() As SQLServer2005AddIn
        Get
            Return _objSQLServer2005AddIn
        End Get
    End Property
    Private _name As String
    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property
    ''' <summary>
    ''' Filled only for table nodes. The property is private, so callers outside this class see only
    ''' Name.
    ''' </summary>
    Private _schema As String
    Private ReadOnly Property schema() As String
        Get
            Return _schema
        End Get
    End Property
    ''' <summary>
    ''' For a table this is the database that contains it; for a database node it equals Name.
    ''' </summary>
    Private _database As String
    Public ReadOnly Property database() As String
        Get
            Return _database
        End Get
    End Property
    ''' <summary>
    ''' Connection string already scoped to the node's database; it stays Nothing for nodes that are
    ''' neither a table nor a database.
    ''' </summary>
    Private _cnnStr As String
    Public ReadOnly Property cnnStr() As String
        Get
            Return _cnnStr
        End Get
    End Property
    Private _isTable As Boolean
    Public ReadOnly Property IsTable() As Boolean
        Get
            Return _isTable
        End Get
    End Property

    Private _isDB As Boolean
    Public ReadOnly Property IsDB() As Boolean
        Get
            Return _isDB
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing when nothing is selected or the first entry is Nothing. Otherwise it returns
    ''' the cached ObjectNode for that node's context path, creating and caching one on first sight.
    ''' Because of the cache, the constructor runs once per context path, and with it the one-time
    ''' menu registration.
    ''' </summary>
    Friend Shared Function GetInstanceOnSelectedNode(ByVal objSQLServer2005AddIn As SQLServer2005AddIn) As ObjectNode
        Dim objectExplorerService As IObjectExplorerService = objSQLServer2005AddIn.ObjectExplorer
        Dim nodes As INodeInformation()
        Dim selectedNodesCount As Short
        ' Count and array come back by reference. Only element 0 is used, so in a multi-selection
        ' the other nodes are ignored.
        objectExplorerService.GetSelectedNodes(selectedNodesCount, nodes)
        If selectedNodesCount > 0 Then
            Dim selectedNode As INodeInformation = nodes(0)
            If selectedNode IsNot Nothing Then
                Dim context As String = selectedNode.Context()
                Dim objNode As ObjectNode
                ' Nodes that are neither a table nor a database are cached too, with both IsTable
                ' and IsDB left False.
                If objSQLServer2005AddIn._objNodesDict.ContainsKey(context) Then
                    objNode = objSQLServer2005AddIn._objNodesDict(context)
                Else
                    objNode = New ObjectNode(selectedNode, objSQLServer2005AddIn)
                    objSQLServer2005AddIn._objNodesDict.Add(context, objNode)
                End If
                Return objNode
            End If
        End If
        Return Nothing
    End Function
    Private Sub New(ByVal node As INodeInformation, ByVal objSQLServer2005AddIn As SQLServer2005AddIn)
        _objSQLServer2005AddIn = objSQLServer2005AddIn
        ' A Nothing node leaves both flags False, so none of the fields below are set.
        If node Is Nothing Then
            _isTable = False
        Else
            Dim context As String = node.Context
            ' The table test must come first. A table's path also contains the server and database
            ' parts, so it would otherwise be taken as a database.
            If context.Contains("Server[@Name='") AndAlso context.Contains("']/Database[@Name='") AndAlso context.Contains("/Table[@Name") AndAlso context.Contains("@Schema") AndAlso Not (node("Name") Is Nothing) AndAlso Not (node("Schema") Is Nothing) AndAlso (node("Name").ToString().Trim() <> "" AndAlso node("Schema").ToString().Trim() <> "") Then
                ' Table
                _isTable = True
                _isDB = False
            ElseIf (context.Contains("Server[@Name='") AndAlso context.Contains("']/Database[@Name='")) AndAlso (Not (node("Name") Is Nothing) AndAlso node("Name").ToString().Trim() <> "") Then
                ' DB
                _isDB = True
                _isTable = False
            End If
        End If
        If _isTable Then
            _name = node("Name").ToString()
            _schema = node("Schema").ToString()
            ' A table's parent node is the Tables folder, so the database name is taken from the
            ' Name of the folder's parent.
            _database = node.Parent.Parent.Name
            ' Prepends the database to the node's connection string. For example, database Sales
            ' and "Data Source=srv;Integrated Security=True" give "Database=Sales;Data
            ' Source=srv;Integrated Security=True".
            _cnnStr = "Database=" + database + ";" + node.Connection.ConnectionString
            ' The add-in-wide flag limits table-menu registration to the first table node
            ' constructed; later table nodes skip it. The menu handler comes from that first
            ' node's services.
            If Not objSQLServer2005AddIn.TableMenuRegistered Then
                ' register menu
                AddMenuItems(CType(node.GetService(GetType(IMenuHandler)), IMenuHandler), True)
                objSQLServer2005AddIn.TableMenuRegistered = True
            End If
        ElseIf _isDB Then
            _name = node("Name").ToString()
            ' For a database node the node's own name is the database, so both fields hold the
            ' same value.
            _database = _name
            _cnnStr = "Database=" + database + ";" + node.Connection.ConnectionString
            ' Same one-time rule as for tables, tracked by a separate flag, so the database menu
            ' is registered once on the first database node seen.
            If Not objSQLServer2005AddIn.DBMenuRegistered Then
                ' register menu
                AddMenuItems(CType(node.GetService(GetType(IMenuHandler)), IMenuHandler), False)
                objSQLServer2005AddIn.DBMenuRegistered = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a separator entry ("-") followed by the generator command, in that order, so the
    ''' command appears below a divider.
    ''' </summary>
    Private Sub AddMenuItems(ByVal menu As IMenuHandler, ByVal isDBOrTable As Boolean)
        AddMenuItem(menu, "-")
        AddMenuItem(menu, "Generate Stored Procedures using SQL SP Generator")

    End Sub

    ''' <summary>
    ''' Each entry gets its own SPGeneratorMenu bound to the add-in. The handler is cast to
    ''' HierarchyObject to reach AddChild, and the item text doubles as the child's key.
    ''' </summary>
    Private Sub AddMenuItem(ByVal menuItemHandler As IMenuHandler, ByVal strItemName As String)
        Dim menuItem As New SPGeneratorMenu(objSQLServer2005AddIn)
        menuItem.Text = strItemName

        Try
            Dim item As HierarchyObject = CType(menuItemHandler, HierarchyObject)
            item.AddChild(strItemName, menuItem)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class

''' <summary>
''' Context-menu command. The host calls Invoke when the entry is chosen, and the command then works
''' on whatever node is selected at that moment.
''' </summary>
<ComVisible(False)> _
Public Class SPGeneratorMenu
    Inherits ToolsMenuItemBase
    Private _objSQLServer2005AddIn As SQLServer2005AddIn
    Private _scriptCreated As Boolean = False
    Private _scriptFileCreated As Boolean = False
    Private sw As StreamWriter
    Private frmDemoDialog As Demo
    Public Sub New(ByVal objSQLServer2005AddIn As SQLServer2005AddIn)
        MyBase.New()
        _objSQLServer2005AddIn = objSQLServer2005AddIn
    End Sub
    ''' <summary>
    ''' This menu item cannot be duplicated; any call throws.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Throw New Exception("Incorrect call")
    End Function
    ''' <summary>
    ''' Resolves the current selection again instead of holding a node. That lets one menu object
    ''' serve every table or database the user selects.
    ''' </summary>
    Protected Overrides Sub Invoke()
        Dim objectNode As ObjectNode = ObjectNode.GetInstanceOnSelectedNode(_objSQLServer2005AddIn)
        If Not objectNode Is Nothing Then
            Dim frmMain As frmSPGenerator = Nothing
            Try
                ' A database node passes its database name and False. Otherwise the table name and
                ' True are passed.
                If objectNode.IsDB Then
                    frmMain = New frmSPGenerator(objectNode.cnnStr, objectNode.database, False, _objSQLServer2005AddIn)
                Else
                    frmMain = New frmSPGenerator(objectNode.cnnStr, objectNode.Name, True, _objSQLServer2005AddIn)
                End If
                ' The licence check runs in the constructor; the wizard opens only when it lets
                ' processing continue.
                If frmMain.ContinueProcessing Then frmMain.ShowDialog()
            Catch ex As Exception
                ' Errors from building or showing the form go to a message box, so they do not
                ' reach the host.
                MessageBox.Show(ex.Message)
            Finally
                ' Runs on every path, including after an exception, so the form is always
                ' disposed.
                If frmMain IsNot Nothing Then frmMain.Dispose()
                frmMain = Nothing
                If Not sw Is Nothing Then
                    sw.Dispose()
                    sw = Nothing
                End If
            End Try
        End If

    End Sub

End Class

''' <summary>This AddIn is use to create stored procedures.</summary>
<ComVisible(True)> _
 Public NotInheritable Class SQLServer2005AddIn
    Implements Extensibility.IDTExtensibility2
    ''' <summary>
    ''' Internal status flags, both starting False.
    ''' </summary>
    Friend Finished As Boolean = False
    Friend Complete As Boolean = False

    ''' <summary>
    ''' One-time registration flags for the table and database menus. ObjectNode reads and sets them
    ''' through the public properties below.
    ''' </summary>
    Private _TableMenuRegistered As Boolean = False
    Private _DBMenuRegistered As Boolean = False

    Private _ObjectExplorer As IObjectExplorerService
    Private _ApplicationObject As EnvDTE80.DTE2

    ''' <summary>
    ''' ObjectNode cache keyed by a node's context path, shared with
    ''' ObjectNode.GetInstanceOnSelectedNode.
    ''' </summary>
    Friend _objNodesDict As New Dictionary(Of String, ObjectNode)

    Friend _addInInstance As EnvDTE.AddIn

    Public ReadOnly Property ApplicationObject() As EnvDTE80.DTE2
        Get
            Return _ApplicationObject
        End Get
    End Property
    Public ReadOnly Property ObjectExplorer() As IObjectExplorerService
        Get
            Return _ObjectExplorer
        End Get
    End Property
    Public Property TableMenuRegistered() As Boolean
        Get
            Return _TableMenuRegistered
        End Get
        Set(ByVal Value As Boolean)
            _TableMenuRegistered = Value
        End Set
    End Property
    Public Property DBMenuRegistered() As Boolean
        Get
            Return _DBMenuRegistered
        End Get
        Set(ByVal Value As Boolean)
            _DBMenuRegistered = Value
        End Set
    End Property
    ''' <summary>
    ''' Building the ObjectNode as soon as a node is selected is what registers the context-menu
    ''' items before the user opens the menu; the returned object is not needed here.
    ''' </summary>
    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As NodesChangedEventArgs)
        ObjectNode.GetInstanceOnSelectedNode(Me)
    End Sub
    Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub
    Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub
    ''' <summary>
    ''' Stores the host objects and then subscribes to Object Explorer selection changes. Menu
    ''' registration is driven from that handler, so no menu items exist until this has run and a
    ''' table or database has been selected.
    ''' </summary>
    Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As Extensibility.ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        _ApplicationObject = DirectCast(Application, EnvDTE80.DTE2)
        _addInInstance = DirectCast(AddInInst, EnvDTE.AddIn)

        _ObjectExplorer = ServiceCache.GetObjectExplorer()
        Dim objService As IObjectExplorerEventProvider = CType(ObjectExplorer.GetService(GetType(IObjectExplorerEventProvider)), IObjectExplorerEventProvider)
        AddHandler objService.SelectionChanged, AddressOf OnSelectionChanged
    End Sub


    Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
    End Sub

    Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete

    End Sub
End Class

''' <summary>
''' Naming prefixes and suffixes plus script options for the generated procedures, persisted between
''' sessions by SavePreferences and restored by GetPreferences.
''' </summary>
Public Class StorePreferences
    Dim _ProcedurePrefix As String
    Dim _ProcedureSuffix As String
    Dim _RemoveKeywordsFromTable As String

    Dim _InsertPrefix As String
    Dim _InsertSuffix As String

    Dim _UpdatePrefix As String
    Dim _UpdateSuffix As String

    Dim _DeletePrefix As String
    Dim _DeleteSuffix As String

    Dim _GetAllPrefix As String
    Dim _GetAllSuffix As String

    Dim _GetSinglePrefix As String
    Dim _GetSingleSuffix As String

    Dim _GenerateScriptTo As String

    Dim _IncludeErrorChecking As Boolean
    Dim _GenerateDropScript As Boolean


    Dim _DisplayWelcomeMsg As Boolean
    Dim _SetUserPermissions As Boolean
    ''' <summary>
    ''' Set True only when GetPreferences reads the file. It stays or becomes False when no file
    ''' could be opened.
    ''' </summary>
    Dim _PreferencesLoaded As Boolean


#Region "prperties"
    Public ReadOnly Property PreferencesLoaded() As Boolean
        Get
            Return _PreferencesLoaded
        End Get
        
    End Property
    Public Property ProcedurePrefix() As String
        Get
            Return _ProcedurePrefix
        End Get
        Set(ByVal Value As String)
            _ProcedurePrefix = Value
        End Set
    End Property

    Public Property ProcedureSuffix() As String
        Get
            Return _ProcedureSuffix
        End Get
        Set(ByVal Value As String)
            _ProcedureSuffix = Value
        End Set
    End Property

    Public Property RemoveKeywordsFromTable() As String
        Get
            Return _RemoveKeywordsFromTable
        End Get
        Set(ByVal Value As String)
            _RemoveKeywordsFromTable = Value
        End Set
    End Property


    Public Property InsertPrefix() As String
        Get
            Return _InsertPrefix
        End Get
        Set(ByVal Value As String)
            _InsertPrefix = Value
        End Set
    End Property

    Public Property InsertSuffix() As String
        Get
            Return _InsertSuffix
        End Get
        Set(ByVal Value As String)
            _InsertSuffix = Value
        End Set
    End Property

    Public Property UpdatePrefix() As String
        Get
            Return _UpdatePrefix
        End Get
        Set(ByVal Value As String)
            _UpdatePrefix = Value
        End Set
    End Property
    Public Property UpdateSuffix() As String
        Get
            Return _UpdateSuffix
        End Get
        Set(ByVal Value As String)
            _UpdateSuffix = Value
        End Set
    End Property


    Public Property DeletePrefix() As String
        Get
            Return _DeletePrefix
        End Get
        Set(ByVal Value As String)
            _DeletePrefix = Value
        End Set
    End Property

    Public Property DeleteSuffix() As String
        Get
            Return _DeleteSuffix
        End Get
        Set(ByVal Value As String)
            _DeleteSuffix = Value
        End Set
    End Property

    Public Property GetAllPrefix() As String
        Get
            Return _GetAllPrefix
        End Get
        Set(ByVal Value As String)
            _GetAllPrefix = Value
        End Set


    End Property

    Public Property GetAllSuffix() As String
        Get
            Return _GetAllSuffix
        End Get
        Set(ByVal Value As String)
            _GetAllSuffix = Value
        End Set
    End Property

    Public Property GetSinglePrefix() As String
        Get
            Return _GetSinglePrefix
        End Get
        Set(ByVal Value As String)
            _GetSinglePrefix = Value
        End Set
    End Property

    Public Property GetSingleSuffix() As String
        Get
            Return _GetSingleSuffix
        End Get
        Set(ByVal Value As String)
            _GetSingleSuffix = Value
        End Set
    End Property


    Public Property GenerateScriptTo() As String
        Get
            Return _GenerateScriptTo
        End Get
        Set(ByVal Value As String)
            _GenerateScriptTo = Value
        End Set
    End Property
    Public Property DisplayWelcomeMsg() As Boolean
        Get
            Return _DisplayWelcomeMsg
        End Get
        Set(ByVal Value As Boolean)
            _DisplayWelcomeMsg = Value
        End Set
    End Property

    Public Property IncludeErrorChecking() As Boolean
        Get
            Return _IncludeErrorChecking
        End Get
        Set(ByVal Value As Boolean)
            _IncludeErrorChecking = Value
        End Set
    End Property

    Public Property GenerateDropScript() As Boolean
        Get
            Return _GenerateDropScript
        End Get
        Set(ByVal Value As Boolean)
            _GenerateDropScript = Value
        End Set
    End Property


    Public Property SetUserPermissions() As Boolean
        Get
            Return _SetUserPermissions
        End Get
        Set(ByVal Value As Boolean)
            _SetUserPermissions = Value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Opens SPGeneratorPreferences.xml in the user store for this assembly. Write mode uses
    ''' FileMode.Create, which replaces any existing file. Read mode uses Open, and a missing file
    ''' is caught so the method returns Nothing, which callers take as "nothing saved". Other
    ''' exceptions propagate.
    ''' </summary>
    Private Function GetIsolatedStorageFileStream(ByVal blnForWrite As Boolean) As IsolatedStorage.IsolatedStorageFileStream
        Dim isf As System.IO.IsolatedStorage.IsolatedStorageFileStream = Nothing
        Try
            Dim isoStore As System.IO.IsolatedStorage.IsolatedStorageFile = IsolatedStorage.IsolatedStorageFile.GetUserStoreForAssembly
            Dim fileAccess As FileAccess
            Dim fileMode As FileMode
            If blnForWrite Then
                fileMode = System.IO.FileMode.Create
                fileAccess = System.IO.FileAccess.Write
            Else
                fileMode = System.IO.FileMode.Open
                fileAccess = System.IO.FileAccess.Read
            End If
            isf = New System.IO.IsolatedStorage.IsolatedStorageFileStream("SPGeneratorPreferences.xml", fileMode, fileAccess, isoStore)
        Catch fnf As System.IO.FileNotFoundException
        End Try
        Return isf

    End Function

    ''' <summary>
    ''' Writes one element per property under a Preferences root, encoded as UTF-8. Element names
    ''' must match the names GetPreferences looks up. A Nothing or empty string produces an empty
    ''' element, and Booleans are written as text such as "True".
    ''' </summary>
    Public Sub SavePreferences()
        Dim isf As System.IO.IsolatedStorage.IsolatedStorageFileStream = GetIsolatedStorageFileStream(True)
        If Not isf Is Nothing Then
            Dim xw As New System.Xml.XmlTextWriter(isf, System.Text.Encoding.UTF8)

            xw.WriteStartElement("Preferences")
            xw.WriteStartElement("ProcedurePrefix")
            xw.WriteString(Me.ProcedurePrefix)
            xw.WriteEndElement()

            xw.WriteStartElement("ProcedureSuffix")
            xw.WriteString(Me.ProcedureSuffix)
            xw.WriteEndElement()

            xw.WriteStartElement("RemoveKeywordsFromTable")
            xw.WriteString(Me.RemoveKeywordsFromTable)
            xw.WriteEndElement()

            xw.WriteStartElement("InsertPrefix")
            xw.WriteString(Me.InsertPrefix)
            xw.WriteEndElement()

            xw.WriteStartElement("InsertSuffix")
            xw.WriteString(Me.InsertSuffix)
            xw.WriteEndElement()

            xw.WriteStartElement("UpdatePrefix")
            xw.WriteString(Me.UpdatePrefix)
            xw.WriteEndElement()

            xw.WriteStartElement("UpdateSuffix")
            xw.WriteString(Me.UpdateSuffix)
            xw.WriteEndElement()

            xw.WriteStartElement("DeletePrefix")
            xw.WriteString(Me.DeletePrefix)
            xw.WriteEndElement()

            xw.WriteStartElement("DeleteSuffix")
            xw.WriteString(Me.DeleteSuffix)
            xw.WriteEndElement()

            xw.WriteStartElement("GetAllPrefix")
            xw.WriteString(Me.GetAllPrefix)
            xw.WriteEndElement()

            xw.WriteStartElement("GetAllSuffix")
            xw.WriteString(Me.GetAllSuffix)
            xw.WriteEndElement()

            xw.WriteStartElement("GetSinglePrefix")
            xw.WriteString(Me.GetSinglePrefix)
            xw.WriteEndElement()

            xw.WriteStartElement("GetSingleSuffix")
            xw.WriteString(Me.GetSingleSuffix)
            xw.WriteEndElement()
            xw.WriteStartElement("GenerateScriptTo")
            xw.WriteString(Me.GenerateScriptTo)
            xw.WriteEndElement()

            xw.WriteStartElement("DisplayWelcomeMsg")
            xw.WriteString(Me.DisplayWelcomeMsg)
            xw.WriteEndElement()

            xw.WriteStartElement("IncludeErrorChecking")
            xw.WriteString(Me.IncludeErrorChecking)
            xw.WriteEndElement()

            xw.WriteStartElement("GenerateDropScript")
            xw.WriteString(Me.GenerateDropScript)
            xw.WriteEndElement()

            xw.WriteStartElement("SetUserPermissions")
            xw.WriteString(Me.SetUserPermissions)
            xw.WriteEndElement()

            xw.WriteEndElement()
            ' Closing the writer flushes it and closes the isolated-storage stream beneath it. If
            ' the file is never closed, it may be left incomplete.
            xw.Close()
        End If

    End Sub
    ''' <summary>
    ''' Loads what SavePreferences wrote. Each string setting is assigned only when its element has
    ''' a text child, so an empty element keeps the property's current value instead of setting it
    ''' to Nothing.
    ''' </summary>
    Public Sub GetPreferences()
        Dim isf As System.IO.IsolatedStorage.IsolatedStorageFileStream = GetIsolatedStorageFileStream(False)
        If Not isf Is Nothing Then
            Dim xmlDoc As New System.Xml.XmlDocument
            ' With no resolver, Load does not fetch external DTDs or entities referenced by the
            ' file.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(isf)
            ' The whole document is in memory after Load, so the stream can be released here.
            isf.Close()
            If xmlDoc.GetElementsByTagName("ProcedurePrefix")(0).HasChildNodes Then
                Me.ProcedurePrefix = xmlDoc.GetElementsByTagName("ProcedurePrefix")(0).FirstChild.Value
            End If

            If xmlDoc.GetElementsByTagName("ProcedureSuffix")(0).HasChildNodes Then
                Me.ProcedureSuffix = xmlDoc.GetElementsByTagName("ProcedureSuffix")(0).FirstChild.Value
            End If

            If (xmlDoc.GetElementsByTagName("RemoveKeywordsFromTable")(0).HasChildNodes) Then
                Me.RemoveKeywordsFromTable = xmlDoc.GetElementsByTagName("RemoveKeywordsFromTable")(0).FirstChild.Value
            End If

            If (xmlDoc.GetElementsByTagName("InsertPrefix")(0).HasChildNodes) Then
                Me.InsertPrefix = xmlDoc.GetElementsByTagName("InsertPrefix")(0).FirstChild.Value
            End If


            If xmlDoc.GetElementsByTagName("InsertSuffix")(0).HasChildNodes Then
                Me.InsertSuffix = xmlDoc.GetElementsByTagName("InsertSuffix")(0).FirstChild.Value

            End If

            If xmlDoc.GetElementsByTagName("UpdatePrefix")(0).HasChildNodes Then
                Me.UpdatePrefix = xmlDoc.GetElementsByTagName("UpdatePrefix")(0).FirstChild.Value
            End If

            If xmlDoc.GetElementsByTagName("UpdateSuffix")(0).HasChildNodes Then
                Me.UpdateSuffix = xmlDoc.GetElementsByTagName("UpdateSuffix")(0).FirstChild.Value
            End If
            If (xmlDoc.GetElementsByTagName("DeletePrefix")(0).HasChildNodes) Then
                Me.DeletePrefix = xmlDoc.GetElementsByTagName("DeletePrefix")(0).FirstChild.Value
            End If

            If xmlDoc.GetElementsByTagName("DeleteSuffix")(0).HasChildNodes Then
                Me.DeleteSuffix = xmlDoc.GetElementsByTagName("DeleteSuffix")(0).FirstChild.Value
            End If

            If xmlDoc.GetElementsByTagName("GetAllPrefix")(0).HasChildNodes Then
                Me.GetAllPrefix = xmlDoc.GetElementsByTagName("GetAllPrefix")(0).FirstChild.Value
            End If

            If xmlDoc.GetElementsByTagName("GetAllSuffix")(0).HasChildNodes Then
                Me.GetAllSuffix = xmlDoc.GetElementsByTagName("GetAllSuffix")(0).FirstChild.Value
            End If

            If xmlDoc.GetElementsByTagName("GetSinglePrefix")(0).HasChildNodes Then
                Me.GetSinglePrefix = xmlDoc.GetElementsByTagName("GetSinglePrefix")(0).FirstChild.Value
            End If

            If xmlDoc.GetElementsByTagName("GetSingleSuffix")(0).HasChildNodes Then
                Me.GetSingleSuffix = xmlDoc.GetElementsByTagName("GetSingleSuffix")(0).FirstChild.Value
            End If

            ' These five values are read without a HasChildNodes check, so their elements must
            ' hold text. The Boolean ones are converted from the "True"/"False" text that
            ' SavePreferences writes.
            Me.GenerateScriptTo = xmlDoc.GetElementsByTagName("GenerateScriptTo")(0).FirstChild.Value
            Me.DisplayWelcomeMsg = xmlDoc.GetElementsByTagName("DisplayWelcomeMsg")(0).FirstChild.Value
            Me.IncludeErrorChecking = xmlDoc.GetElementsByTagName("IncludeErrorChecking")(0).FirstChild.Value
            Me.GenerateDropScript = xmlDoc.GetElementsByTagName("GenerateDropScript")(0).FirstChild.Value

            Me.SetUserPermissions = xmlDoc.GetElementsByTagName("SetUserPermissions")(0).FirstChild.Value
            _PreferencesLoaded = True
        Else
            ' When there is no file, the properties keep their current values and the preferences
            ' count as not loaded.
            _PreferencesLoaded = False
        End If
    End Sub
    

End Class
