' Builds a read-only tree that summarizes the stored-procedure generation settings the caller has
' chosen. The caller sets the write-only properties and then calls LoadSummary, which clears the
' tree and rebuilds it from the fields. The tree holds server and database, options, output
' target, a per-table breakdown from the first table of ds, and user permissions from the two
' tables of Usersds. Every field LoadSummary reads must be set before the call, because the method
' dereferences ScriptTo, ds and Usersds without checking them.
Imports System.Windows.Forms

Public Class ScriptSummary

    Private _databaseName As String
    Private _serverName As String
    Private _ProcedurePrefix As String
    Private _ProcedureSuffix As String
    Private _IncludeErrorHandling As Boolean
    Private _GenerateDropScript As Boolean
    Private _GrantUserRights As Boolean
    Private _RemoveKeyWords As String
    Private _GenerateInsert As Boolean
    Private _GenerateUpdate As Boolean
    Private _GenerateDelete As Boolean
    Private _GenerateGetAll As Boolean
    Private _GenerateGetSingle As Boolean
    Private _InsertPrefix As String
    Private _InsertSuffix As String
    Private _UpdatePrefix As String
    Private _UpdateSuffix As String
    Private _DeletePrefix As String
    Private _DeleteSuffix As String
    Private _GetAllPrefix As String
    Private _GetAllSuffix As String
    Private _GetSinglePrefix As String
    Private _GetSingleSuffix As String
    ''' <summary>
    ''' Compared case-insensitively with "script to file" in LoadSummary, and also used as a node
    ''' key there, so it must not be Nothing when the summary is built.
    ''' </summary>
    Private _ScriptTo As String
    ''' <summary>
    ''' Shown only when _ScriptTo selects file output; otherwise it is ignored.
    ''' </summary>
    Private _ScriptFileName As String
    ''' <summary>
    ''' LoadSummary reads only Tables(0) through its DefaultView, expecting the columns TABLE_NAME,
    ''' CREATE_INSERT, CREATE_UPDATE, CREATE_DELETE, CREATE_SELECT and CREATE_SELECT_SINGLE.
    ''' </summary>
    Private _ds As DataSet
    ''' <summary>
    ''' LoadSummary expects two tables: Tables(0) lists users with principal_id and name, and
    ''' Tables(1) lists permission rows with principal_id, grant, deny, withgrant and permission.
    ''' </summary>
    Private _usersds As DataSet

    ''' <summary>
    ''' The options are write-only, and LoadSummary reads their fields only when it runs, so a value
    ''' set after that call does not appear until LoadSummary runs again.
    ''' </summary>
    Public WriteOnly Property databaseName() As String
        Set(ByVal value As String)
            _databaseName = value
        End Set
    End Property

    Public WriteOnly Property serverName() As String
        Set(ByVal value As String)
            _serverName = value
        End Set
    End Property

    Public WriteOnly Property ProcedurePrefix() As String
        Set(ByVal value As String)
            _ProcedurePrefix = value
        End Set
    End Property

    Public WriteOnly Property ProcedureSuffix() As String
        Set(ByVal value As String)
            _ProcedureSuffix = value
        End Set
    End Property

    Public WriteOnly Property IncludeErrorHandling() As Boolean
        Set(ByVal value As Boolean)
            _IncludeErrorHandling = value
        End Set
    End Property

    Public WriteOnly Property GenerateDropScript() As Boolean
        Set(ByVal value As Boolean)
            _GenerateDropScript = value
        End Set
    End Property

    Public WriteOnly Property GrantUserRights() As Boolean
        Set(ByVal value As Boolean)
            _GrantUserRights = value
        End Set
    End Property

    Public WriteOnly Property RemoveKeyWords() As String
        Set(ByVal value As String)
            _RemoveKeyWords = value
        End Set
    End Property

    Public WriteOnly Property GenerateInsert() As Boolean
        Set(ByVal value As Boolean)
            _GenerateInsert = value
        End Set
    End Property

    Public WriteOnly Property GenerateUpdate() As Boolean
        Set(ByVal value As Boolean)
            _GenerateUpdate = value
        End Set
    End Property

    Public WriteOnly Property GenerateDelete() As Boolean
        Set(ByVal value As Boolean)
            _GenerateDelete = value
        End Set
    End Property

    Public WriteOnly Property GenerateGetAll() As Boolean
        Set(ByVal value As Boolean)
            _GenerateGetAll = value
        End Set
    End Property

    Public WriteOnly Property GenerateGetSingle() As Boolean
        Set(ByVal value As Boolean)
            _GenerateGetSingle = value
        End Set
    End Property

    Public WriteOnly Property InsertPrefix() As String
        Set(ByVal value As String)
            _InsertPrefix = value
        End Set
    End Property

    Public WriteOnly Property InsertSuffix() As String
        Set(ByVal value As String)
            _InsertSuffix = value
        End Set
    End Property

    Public WriteOnly Property UpdatePrefix() As String
        Set(ByVal value As String)
            _UpdatePrefix = value
        End Set
    End Property

    Public WriteOnly Property UpdateSuffix() As String
        Set(ByVal value As String)
            _UpdateSuffix = value
        End Set
    End Property

    Public WriteOnly Property DeletePrefix() As String
        Set(ByVal value As String)
            _DeletePrefix = value
        End Set
    End Property

    Public WriteOnly Property DeleteSuffix() As String
        Set(ByVal value As String)
            _DeleteSuffix = value
        End Set
    End Property

    Public WriteOnly Property GetAllPrefix() As String
        Set(ByVal value As String)
            _GetAllPrefix = value
        End Set
    End Property

    Public WriteOnly Property GetAllSuffix() As String
        Set(ByVal value As String)
            _GetAllSuffix = value
        End Set
    End Property

    Public WriteOnly Property GetSinglePrefix() As String
        Set(ByVal value As String)
            _GetSinglePrefix = value
        End Set
    End Property

    Public WriteOnly Property GetSingleSuffix() As String
        Set(ByVal value As String)
            _GetSingleSuffix = value
        End Set
    End Property

    ''' <summary>
    ''' The display text of the output choice; it is also the key of its node under Output Options.
    ''' </summary>
    Public WriteOnly Property ScriptTo() As String
        Set(ByVal value As String)
            _ScriptTo = value
        End Set
    End Property

    Public WriteOnly Property ScriptFileName() As String
        Set(ByVal value As String)
            _ScriptFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Must hold at least one table before LoadSummary is called, because Tables(0) is read
    ''' unconditionally.
    ''' </summary>
    Public WriteOnly Property ds() As DataSet
        Set(ByVal value As DataSet)
            _ds = value
        End Set
    End Property

    ''' <summary>
    ''' Must hold at least two tables when Tables(0) has rows, because Tables(1) is then filtered
    ''' for each user.
    ''' </summary>
    Public WriteOnly Property Usersds() As DataSet
        Set(ByVal value As DataSet)
            _usersds = value
        End Set
    End Property

    ''' <summary>
    ''' Left empty, so nothing appears in the tree until LoadSummary is called explicitly.
    ''' </summary>
    Private Sub ScriptSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Rebuilds the whole summary tree, reaching each level through the string keys given when the
    ''' node was added, so each lookup key here must match its Add call exactly. Option branches are
    ''' always added; the Tables branch appears only when ds has rows, and User Permissions only
    ''' when some user has a grant or deny.
    ''' </summary>
    Public Sub LoadSummary()

        Dim drv As DataRowView
        Dim dr As DataRow
        Dim tableView As DataView
        Dim nodeKey As String
        Dim tblName As String
        Dim IsPopulated As Boolean
        Dim principalID As Integer
        Dim userPermView As DataView
        Dim userName As String
        Dim userpermissionNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim permRow As DataRowView

        ' Clearing first means a repeated call replaces the tree rather than adding a second
        ' "summary" root beside the first.
        utreeSummary.Nodes.Clear()
        'add the base level of the summary tree
        utreeSummary.Nodes.Add("summary", "Stored Procedure summary")
        'add the server node
        utreeSummary.Nodes("summary").Nodes.Add("server", "Server")
        utreeSummary.Nodes("summary").Nodes("server").Nodes.Add("servername", _serverName)
        'add the database node
        utreeSummary.Nodes("summary").Nodes.Add("database", "Database")
        utreeSummary.Nodes("summary").Nodes("database").Nodes.Add("databasename", _databaseName)
        'add the options node
        utreeSummary.Nodes("summary").Nodes.Add("options", "Options")
        'add the general node under options
        utreeSummary.Nodes("summary").Nodes("options").Nodes.Add("general", "General")
        ' The & operator treats a Nothing field as an empty string, so an unset prefix shows as
        ' just "Procedure Prefix: ".
        utreeSummary.Nodes("summary").Nodes("options").Nodes("general").Nodes.Add("procedure prefix", "Procedure Prefix: " & _ProcedurePrefix)
        utreeSummary.Nodes("summary").Nodes("options").Nodes("general").Nodes.Add("procedure suffix", "Procedure Suffix: " & _ProcedureSuffix)
        ' Boolean options are shown as Yes/No text. The node key is the same for both branches, so
        ' later code could find the node whatever the value.
        If _IncludeErrorHandling Then
            utreeSummary.Nodes("summary").Nodes("options").Nodes("general").Nodes.Add("include error", "Include Error Handling: Yes")
        Else
            utreeSummary.Nodes("summary").Nodes("options").Nodes("general").Nodes.Add("include error", "Include Error Handling: No")
        End If

        If _GenerateDropScript Then
            utreeSummary.Nodes("summary").Nodes("options").Nodes("general").Nodes.Add("generate drop", "Generate Drop Script: Yes")
        Else
            utreeSummary.Nodes("summary").Nodes("options").Nodes("general").Nodes.Add("generate drop", "Generate Drop Script: No")
        End If

        If _GrantUserRights Then
            utreeSummary.Nodes("summary").Nodes("options").Nodes("general").Nodes.Add("grant user", "Grant User Rights: Yes")
        Else
            utreeSummary.Nodes("summary").Nodes("options").Nodes("general").Nodes.Add("grant user", "Grant User Rights: No")
        End If
        ' The keyword text is shown verbatim, however the generator later splits or applies it.
        utreeSummary.Nodes("summary").Nodes("options").Nodes("general").Nodes.Add("remove keyword", "Remove Keywords from table name: " & _RemoveKeyWords)


        'add the generate scripts for node
        utreeSummary.Nodes("summary").Nodes("options").Nodes.Add("generatescriptsfor", "Generate Scripts for")
        'add the insert node
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes.Add("insert", "Insert")
        ' Each of the five operation nodes (Insert, Update, Delete, Get All, Get Single) follows
        ' the same shape: a Generate Yes/No child, then its prefix and its suffix.
        If _GenerateInsert Then
            utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("insert").Nodes.Add("generate insert", "Generate: Yes")
        Else
            utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("insert").Nodes.Add("generate insert", "Generate: No")
        End If
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("insert").Nodes.Add("insertprefix", "Prefix: " & _InsertPrefix)
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("insert").Nodes.Add("insertsuffix", "Suffix: " & _InsertSuffix)

        'add the update node
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes.Add("update", "Update")
        If _GenerateUpdate Then
            utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("update").Nodes.Add("generate update", "Generate: Yes")
        Else
            utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("update").Nodes.Add("generate update", "Generate: No")
        End If
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("update").Nodes.Add("updateprefix", "Prefix: " & _UpdatePrefix)
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("update").Nodes.Add("updatesuffix", "Suffix: " & _UpdateSuffix)

        'add the delete node
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes.Add("delete", "Delete")
        If _GenerateDelete Then
            utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("delete").Nodes.Add("generate delete", "Generate: Yes")
        Else
            utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("delete").Nodes.Add("generate delete", "Generate: No")
        End If
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("delete").Nodes.Add("deleteprefix", "Prefix: " & _DeletePrefix)
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("delete").Nodes.Add("deletesuffix", "Suffix: " & _DeleteSuffix)

        'add the get all node
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes.Add("getall", "Get All")
        If _GenerateGetAll Then
            utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("getall").Nodes.Add("generate getall", "Generate: Yes")
        Else
            utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("getall").Nodes.Add("generate getall", "Generate: No")
        End If
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("getall").Nodes.Add("getallprefix", "Prefix: " & _GetAllPrefix)
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("getall").Nodes.Add("getallsuffix", "Suffix: " & _GetAllSuffix)

        'add the get single node
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes.Add("getsingle", "Get Single")
        If _GenerateGetSingle Then
            utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("getsingle").Nodes.Add("generate getsingle", "Generate: Yes")
        Else
            utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("getsingle").Nodes.Add("generate getsingle", "Generate: No")
        End If
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("getsingle").Nodes.Add("getsingleprefix", "Prefix: " & _GetSinglePrefix)
        utreeSummary.Nodes("summary").Nodes("options").Nodes("generatescriptsfor").Nodes("getsingle").Nodes.Add("getsinglesuffix", "Suffix: " & _GetSingleSuffix)

        'add the output options node
        utreeSummary.Nodes("summary").Nodes.Add("output options", "Output Options")
        ' ToLower makes the match case-insensitive, so "Script To File" also takes this branch.
        ' For file output the choice gets a child showing the file name, keyed by the file name
        ' itself. For example, ScriptTo "Script to File" and ScriptFileName "procs.sql" give the
        ' node "Script to File" with the child "File Name: procs.sql".
        If _ScriptTo.ToLower = "script to file" Then
            utreeSummary.Nodes("summary").Nodes("output options").Nodes.Add(_ScriptTo, _ScriptTo)
            utreeSummary.Nodes("summary").Nodes("output options").Nodes(_ScriptTo).Nodes.Add(_ScriptFileName, "File Name: " & _ScriptFileName)
        Else
            ' Any other output choice is shown as a single node with no children.
            utreeSummary.Nodes("summary").Nodes("output options").Nodes.Add(_ScriptTo, _ScriptTo)
        End If

        ' Enumerating the DefaultView honours any RowFilter or Sort already set on that view, so
        ' only rows visible through it are listed.
        tableView = _ds.Tables(0).DefaultView
        If tableView.Count > 0 Then
            utreeSummary.Nodes("summary").Nodes.Add("tables", "Tables")
            For Each drv In tableView
                ' The table name serves as both the node text and its key, and the lines that
                ' follow use it to find this table's node.
                tblName = drv.Item("TABLE_NAME")
                utreeSummary.Nodes("summary").Nodes("tables").Nodes.Add(tblName, tblName)
                ' Child keys are the table name plus the operation, e.g. table "Orders" gives
                ' "Ordersinsert", "Ordersupdate" and so on, so the keys differ for each table.
                nodeKey = tblName & "insert"
                ' The column value is an Object that the If converts to Boolean to choose the
                ' Yes/No text.
                If drv.Item("CREATE_INSERT") Then
                    utreeSummary.Nodes("summary").Nodes("tables").Nodes(tblName).Nodes.Add(nodeKey, "Insert: Yes")
                Else
                    utreeSummary.Nodes("summary").Nodes("tables").Nodes(tblName).Nodes.Add(nodeKey, "Insert: No")
                End If

                nodeKey = tblName & "update"
                If drv.Item("CREATE_UPDATE") Then
                    utreeSummary.Nodes("summary").Nodes("tables").Nodes(tblName).Nodes.Add(nodeKey, "Update: Yes")
                Else
                    utreeSummary.Nodes("summary").Nodes("tables").Nodes(tblName).Nodes.Add(nodeKey, "Update: No")
                End If

                nodeKey = tblName & "delete"
                If drv.Item("CREATE_DELETE") Then
                    utreeSummary.Nodes("summary").Nodes("tables").Nodes(tblName).Nodes.Add(nodeKey, "Delete: Yes")
                Else
                    utreeSummary.Nodes("summary").Nodes("tables").Nodes(tblName).Nodes.Add(nodeKey, "Delete: No")
                End If

                nodeKey = tblName & "getall"
                ' CREATE_SELECT is shown as "Select All" under the key suffix "getall", and
                ' CREATE_SELECT_SINGLE as "Select Single" under "getsingle", matching the Get All
                ' and Get Single option groups above.
                If drv.Item("CREATE_SELECT") Then
                    utreeSummary.Nodes("summary").Nodes("tables").Nodes(tblName).Nodes.Add(nodeKey, "Select All: Yes")
                Else
                    utreeSummary.Nodes("summary").Nodes("tables").Nodes(tblName).Nodes.Add(nodeKey, "Select All: No")
                End If

                nodeKey = tblName & "getsingle"
                If drv.Item("CREATE_SELECT_SINGLE") Then
                    utreeSummary.Nodes("summary").Nodes("tables").Nodes(tblName).Nodes.Add(nodeKey, "Select Single: Yes")
                Else
                    utreeSummary.Nodes("summary").Nodes("tables").Nodes(tblName).Nodes.Add(nodeKey, "Select Single: No")
                End If

            Next
        End If


        'add the user definedpermissions node
        If _usersds.Tables(0).Rows.Count > 0 Then
            ' Records whether any permission node was added for any user, so the header can be
            ' removed afterwards if none was.
            IsPopulated = False
            ' A reference to the header is kept so it can be removed directly at the end.
            userpermissionNode = utreeSummary.Nodes("summary").Nodes.Add("userpermissions", "User Permissions")
            ' loop through all the users and for each loop through the associated
            'permissions
            For Each dr In _usersds.Tables(0).Rows
                ' Each user's principal_id ties their row in Tables(0) to their permission rows in
                ' Tables(1).
                principalID = dr("principal_id")
                ' DefaultView returns the same view object on each pass, so each user's filter
                ' replaces the last one. The final filter stays set on Tables(1).DefaultView after
                ' this method returns.
                userPermView = _usersds.Tables(1).DefaultView
                ' For principal_id 5 this builds "(principal_id = 5) And (grant = 1 OR deny = 1)",
                ' which keeps only that user's rows that grant or deny something.
                userPermView.RowFilter = "(principal_id = " & principalID.ToString & ") And (grant = 1 OR deny = 1)"
                ' A user with no granted or denied permission gets no node, so the branch lists
                ' only users who have permissions.
                If userPermView.Count > 0 Then
                    ' The user name is both the node text and its key, used to add the permission
                    ' children below it.
                    userName = dr("name")
                    utreeSummary.Nodes("summary").Nodes("userpermissions").Nodes.Add(userName, userName)
                    For Each permRow In userPermView
                        ' The branches are tried in order, so a row with grant set is shown as a
                        ' grant even if deny is also set. Each child's key is the user name plus
                        ' the permission, e.g. "User1" and "SELECT" give "User1SELECT".
                        If permRow("grant") AndAlso permRow("withgrant") Then
                            utreeSummary.Nodes("summary").Nodes("userpermissions").Nodes(userName).Nodes.Add((userName & permRow("permission")), permRow("permission") & ": Grant with Grant Option")
                        ElseIf permRow("grant") AndAlso Not permRow("withgrant") Then
                            utreeSummary.Nodes("summary").Nodes("userpermissions").Nodes(userName).Nodes.Add((userName & permRow("permission")), permRow("permission") & ": Grant")
                        ElseIf permRow("deny") Then
                            utreeSummary.Nodes("summary").Nodes("userpermissions").Nodes(userName).Nodes.Add((userName & permRow("permission")), permRow("permission") & ": Deny")
                        End If
                        ' Set for every row that passes the filter, which already requires grant
                        ' or deny to be 1.
                        IsPopulated = True
                    Next
                End If
            Next
            ' If no user had a granted or denied permission, the empty User Permissions header is
            ' removed again, so it does not appear with no children.
            If Not IsPopulated Then
                utreeSummary.Nodes("summary").Nodes.Remove(userpermissionNode)
            End If
        End If
    End Sub


End Class
