' Stand-in for SQL Server Management Studio as the program that loads the add-in (a host program,
' not served). It connects the add-in, selects the database node, or the table node under it,
' named on the command line, clicks the menu entry that the add-in registered on that node, and
' when the wizard is closed prints the text of each query window that the add-in filled.
' Usage: SSMSHost DATABASE [TABLE [SCHEMA]]; the server is PGHOST, or localhost.
Namespace SSMSHost
    Module Program
        <STAThread()>
        Function Main(ByVal args As String()) As Integer
            If args.Length < 1 Then
                Console.Error.WriteLine("Usage: SSMSHost DATABASE [TABLE [SCHEMA]]")
                Return 2
            End If
            Dim server As String = If(Environment.GetEnvironmentVariable("PGHOST"), "localhost")
            Dim explorer As ObjectExplorerService = CType(ServiceCache.GetObjectExplorer(), ObjectExplorerService)
            Dim custom As Array = Nothing
            Dim addIn As New braneRia.SPGenerator.SQLServer2005AddIn
            addIn.OnConnection(ServiceCache.CreateDte(), Extensibility.ext_ConnectMode.ext_cm_Startup, ServiceCache.CreateAddIn(), custom)

            Dim node As ObjectExplorerNode = explorer.DatabaseNode(server, args(0), "server='" & server & "';")
            Dim menu As HierarchyObject = explorer.DatabaseMenu
            If args.Length > 1 Then
                node = explorer.TableNode(node, If(args.Length > 2, args(2), "public"), args(1))
                menu = explorer.TableMenu
            End If
            explorer.SelectNode(node)
            For Each entry As KeyValuePair(Of String, Object) In menu.Children
                Dim item As ToolsMenuItemBase = CType(entry.Value, ToolsMenuItemBase)
                If item.Text <> "-" Then item.Click()
            Next

            For Each window As QueryWindow In CType(ServiceCache.ScriptFactory, ScriptFactory).Windows
                Console.WriteLine(window.Text.ToString())
            Next
            Return 0
        End Function
    End Module
End Namespace
