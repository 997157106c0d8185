Imports Microsoft.SqlServer.Management.UI.VSIntegration
Imports Microsoft.SqlServer.Management.UI.VSIntegration.Editors
Imports Microsoft.SqlServer.Management.UI.VSIntegration.ObjectExplorer

''' <summary>The add-in in the stand-in host, as SQL Server Management Studio loads it.</summary>
Public Class AddInTests
    ''' <summary>
    ''' ServiceCache keeps one shared explorer, so every test and every add-in connected in the same
    ''' process selects nodes in, and adds entries to, the same menus. Menu and window counts
    ''' therefore build up from test to test, and the tests below compare against counts taken
    ''' earlier rather than fixed numbers. The cast to the concrete class gives access to
    ''' DatabaseNode, TableNode, SelectNode and the two menus.
    ''' </summary>
    Private ReadOnly _explorer As ObjectExplorerService = CType(ServiceCache.GetObjectExplorer(), ObjectExplorerService)
    ''' <summary>
    ''' This is the same rule the host program uses: PGHOST when it is set, otherwise localhost.
    ''' </summary>
    Private ReadOnly _server As String = If(Environment.GetEnvironmentVariable("PGHOST"), "localhost")

    Private Function Connect() As SQLServer2005AddIn
        Dim addIn As New SQLServer2005AddIn
        Dim custom As Array = Nothing
        addIn.OnConnection(ServiceCache.CreateDte(), Extensibility.ext_ConnectMode.ext_cm_Startup, ServiceCache.CreateAddIn(), custom)
        Return addIn
    End Function

    ''' <summary>
    ''' Each call creates a new node object, but its Context is always the same string for the same
    ''' server and database. The cache test relies on this. The node's connection string names only
    ''' the server.
    ''' </summary>
    Private Function DatabaseNode() As ObjectExplorerNode
        Return _explorer.DatabaseNode(_server, "spgen_test", "server='" & _server & "';")
    End Function

    ''' <summary>
    ''' After OnConnection, the add-in must keep the automation and add-in objects it was given and
    ''' hold the shared explorer. Selecting a node must then reach the add-in through
    ''' SelectionChanged.
    ''' </summary>
    <Fact>
    Public Sub ConnectSubscribesToTheSelection()
        Dim dte As EnvDTE80.DTE2 = ServiceCache.CreateDte()
        Dim addInObject As Object = ServiceCache.CreateAddIn()
        Dim addIn As New SQLServer2005AddIn
        Dim custom As Array = Nothing
        addIn.OnConnection(dte, Extensibility.ext_ConnectMode.ext_cm_Startup, addInObject, custom)

        Assert.Same(dte, addIn.ApplicationObject)
        Assert.Same(addInObject, addIn._addInInstance)
        Assert.Same(_explorer, addIn.ObjectExplorer)
        Dim node As ObjectExplorerNode = DatabaseNode()
        ' SelectNode raises SelectionChanged synchronously, so the dictionary can be checked on
        ' the next line.
        _explorer.SelectNode(node)
        Assert.True(addIn._objNodesDict.ContainsKey(node.Context))
    End Sub

    <Fact>
    Public Sub NodesAreClassifiedCachedAndRegisterTheirMenusOnce()
        Dim addIn As SQLServer2005AddIn = Connect()
        Dim database As ObjectExplorerNode = DatabaseNode()
        _explorer.SelectNode(database)
        ' Earlier tests may already have added entries to the shared database menu, so only the
        ' last two entries are checked: a separator "-" followed by the generator's entry.
        Dim entries As Integer = _explorer.DatabaseMenu.Children.Count
        Assert.Equal({"-", "Generate Stored Procedures using SQL SP Generator"}, _explorer.DatabaseMenu.Children.Skip(entries - 2).Select(Function(c) CType(c.Value, ToolsMenuItemBase).Text))
        Dim node As ObjectNode = addIn._objNodesDict(database.Context)
        Assert.True(node.IsDB AndAlso Not node.IsTable)
        Assert.Equal("spgen_test", node.database)
        ' The add-in's string puts the database in front of the node's own connection string; with
        ' localhost it is "Database=spgen_test;server='localhost';".
        Assert.Equal("Database=spgen_test;server='" & _server & "';", node.cnnStr)
        ' Selecting a database node alone must not register the table menu.
        Assert.False(addIn.TableMenuRegistered)

        ' The first selection is a new node object with the same Context, so the cached ObjectNode
        ' is reused; the second is a different database and adds a second key, for a count of 2.
        ' The unchanged menu count shows that neither selection registered the database menu
        ' again.
        _explorer.SelectNode(DatabaseNode())
        _explorer.SelectNode(_explorer.DatabaseNode(_server, "other", "server='" & _server & "';"))
        Assert.Same(node, addIn._objNodesDict(database.Context))
        Assert.Equal(2, addIn._objNodesDict.Count)
        Assert.Equal(entries, _explorer.DatabaseMenu.Children.Count)

        ' TableNode puts a Tables folder between the table and the database node. The database
        ' name asserted below is taken from a node whose own properties hold only its name and
        ' schema.
        Dim table As ObjectExplorerNode = _explorer.TableNode(database, "public", "orders")
        _explorer.SelectNode(table)
        node = addIn._objNodesDict(table.Context)
        Assert.True(node.IsTable AndAlso Not node.IsDB)
        Assert.Equal("orders", node.Name)
        Assert.Equal("spgen_test", node.database)
        Assert.True(addIn.TableMenuRegistered)
        ' Once the first table selection has registered the table menu, selecting another table
        ' must leave the entry count unchanged.
        entries = _explorer.TableMenu.Children.Count
        _explorer.SelectNode(_explorer.TableNode(database, "public", "customers"))
        Assert.Equal(entries, _explorer.TableMenu.Children.Count)
    End Sub

    ''' <summary>
    ''' Clicking the generator's table entry under an expired demo must show only the demo form,
    ''' with its Continue button hidden. The test leaves through Exit.
    ''' </summary>
    <Fact>
    Public Sub TheMenuEntryStopsAtTheLicence()
        Ui.Run(Sub()
                   Dim addIn As SQLServer2005AddIn = Connect()
                   _explorer.SelectNode(_explorer.TableNode(DatabaseNode(), "public", "orders"))
                   Dim shown As New List(Of String)
                   Using dialogs As New Dialogs(Sub(form)
                                                    shown.Add(form.Text)
                                                    Dim demo As Demo = TryCast(form, Demo)
                                                    If demo Is Nothing Then
                                                        form.Close()
                                                        Return
                                                    End If
                                                    Assert.Equal("The demo of SP Generator has expired!  You must purchase the application to continue using it.", demo.lblDemoText.Text)
                                                    Assert.False(demo.btnContinue.Visible)
                                                    demo.btnExit.PerformClick()
                                                End Sub)
                       ' Click calls the entry's Invoke directly, just as a user's click in the
                       ' shell does; Last takes the entry that was added most recently to the
                       ' shared table menu.
                       CType(_explorer.TableMenu.Children.Last().Value, ToolsMenuItemBase).Click()
                   End Using
                   ' Any non-demo form would also be recorded before it is closed, so this single
                   ' title proves that no wizard opened after the licence stopped the entry.
                   Assert.Equal({"Demo - SQL SP Generator"}, shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub FinishOpensANewQueryWindow()
        Ui.Run(Sub()
                   ' Clears any stored preferences first; a test that saved "Script to file" would
                   ' otherwise change the output target asserted below.
                   Ui.ForgetPreferences()
                   Dim addIn As SQLServer2005AddIn = Connect()
                   Dim factory As ScriptFactory = CType(ServiceCache.ScriptFactory, ScriptFactory)
                   ' The script factory is shared as well, so the test expects exactly one window
                   ' more than this starting count.
                   Dim windows As Integer = factory.Windows.Count
                   ' Each demo form is answered with Exit; any other form shown is left to the
                   ' test.
                   Using dialogs As New Dialogs(Sub(form) If TypeOf form Is Demo Then CType(form, Demo).btnExit.PerformClick())
                       Dim wizard As New frmSPGenerator("Database=spgen_test;server='" & _server & "';", "spgen_test", False, addIn)
                       Assert.False(wizard.ContinueProcessing)
                       Assert.Equal("Generate Stored Procedures for Database: spgen_test", wizard.Text)
                       wizard.Show()
                       wizard.btnNext.PerformClick()
                       wizard.StoredProcedureProperties1.chkInsert.Checked = True
                       wizard.btnNext.PerformClick()
                       ' With no stored preferences, the output page must default to a new query
                       ' window.
                       Assert.Equal("Script to New Query Window", wizard.ScriptSPAs1.ScriptTo)
                       wizard.btnNext.PerformClick()
                       wizard.ScriptTables1.btnSelectAll.PerformClick()
                       wizard.btnNext.PerformClick()
                       wizard.btnFinish.PerformClick()
                   End Using
                   ' Finish must open exactly one query window, and the script is read from it.
                   Assert.Equal(windows + 1, factory.Windows.Count)
                   Dim text As String = factory.Windows.Last().Text.ToString()
                   Dim objDBProcs As New DBProcedures
                   Assert.StartsWith(objDBProcs.GetCopyrightComments() & objDBProcs.GetDisclaimer(), text)
                   ' Splitting on the keyword gives one more piece than it has occurrences; for
                   ' example, 4 procedures give 5 pieces.
                   Assert.Equal(4, text.Split({"CREATE PROCEDURE"}, StringSplitOptions.None).Length - 1)
                   Assert.Contains("INSERT INTO shipments", text)
               End Sub)
    End Sub
End Class
