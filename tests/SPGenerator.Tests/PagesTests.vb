Imports Infragistics.Win.UltraWinGrid

''' <summary>The output, tables and user-rights pages on their own, on a form, with real data.</summary>
Public Class PagesTests
    ''' <summary>
    ''' Puts the page alone on a new form sized to the page and shows it, so the page's controls
    ''' exist and are laid out as they are in the wizard. It returns the same page, typed, so a test
    ''' can build and host the page in one expression. Each test closes the form through FindForm.
    ''' </summary>
    Private Shared Function OnForm(Of T As Control)(ByVal page As T) As T
        Dim form As New Form With {.ClientSize = page.Size}
        form.Controls.Add(page)
        form.Show()
        Return page
    End Function

    ''' <summary>The band's view, as the user sees and edits it.</summary>
    Private Shared Function View(ByVal grid As UltraGrid, ByVal band As Integer) As DataGridView
        Return CType(grid.Controls(band), DataGridView)
    End Function

    ''' <summary>Ticks or clears a check box cell, as the user's click does.</summary>
    Private Shared Sub Tick(ByVal view As DataGridView, ByVal row As Integer, ByVal column As String, ByVal value As Boolean)
        view.CurrentCell = view.Rows(row).Cells(column)
        view.BeginEdit(True)
        Dim cell As DataGridViewCheckBoxCell = CType(view.CurrentCell, DataGridViewCheckBoxCell)
        ' Without the changed flag, EndEdit would treat the cell as untouched and commit nothing.
        cell.EditingCellFormattedValue = value
        cell.EditingCellValueChanged = True
        ' Commits the edit, which pushes the value through to the bound row.
        view.EndEdit()
    End Sub

    ''' <summary>
    ''' Makes a first-band row current by its first cell's text; the bands below it then show that
    ''' row's children.
    ''' </summary>
    Private Shared Sub Choose(ByVal grid As UltraGrid, ByVal text As String)
        Dim tables As DataGridView = View(grid, 0)
        ' Single throws when no row has that text or when more than one does, so a typo fails the
        ' test here.
        tables.CurrentCell = tables.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = text).Cells(0)
    End Sub

    ''' <summary>
    ''' The output page is built for "Script to file", which is why the file name box starts out
    ''' enabled.
    ''' </summary>
    <Fact>
    Public Sub OutputPageValidatesTheFileName()
        Ui.Run(Sub()
                   Dim page As ScriptSPAs = OnForm(New ScriptSPAs("Script to file"))
                   Dim fileName As TextBox = Find(Of TextBox)(page, "txtScriptToFileName")
                   Dim errors As ErrorProvider = page.errSaveAs
                   Assert.True(fileName.Enabled)
                   ' Each file name is paired with the error it must produce; an empty message
                   ' means the name is accepted. Slashes are replaced so that the paths use
                   ' Windows separators. A bare name such as "scripts.sql" must fail the directory
                   ' check, and a ".txt" file must fail the SQL file check.
                   For Each entry As KeyValuePair(Of String, String) In New Dictionary(Of String, String) From {
                           {"", "File Name should be provided."},
                           {Ui.DataFolder.Replace("/", "\") & "\scripts.txt", "File Name should be a valid SQL File."},
                           {"scripts.sql", "Directory does not exist."},
                           {Ui.DataFolder.Replace("/", "\") & "\missing\scripts.sql", "Directory does not exist."},
                           {Ui.DataFolder.Replace("/", "\") & "\scripts.sql", ""}}
                       fileName.Text = entry.Key
                       ' ValidateSaveAs must return True exactly when no error is set on the file
                       ' name box.
                       Assert.Equal(entry.Value = "", page.ValidateSaveAs())
                       Assert.Equal(entry.Value, errors.GetError(fileName))
                   Next
                   page.Saveas = "ANSI text"
                   Assert.Equal("ANSI text", page.Saveas)

                   ' The name is left empty on purpose, to show that the clipboard and query
                   ' window targets skip file name validation and disable the box.
                   fileName.Text = ""
                   For Each target As String In {"Script to clipboard", "Script to New Query Window"}
                       page.ScriptTo = target
                       Assert.True(page.ValidateSaveAs())
                       Assert.Equal(target, page.ScriptTo)
                       Assert.False(fileName.Enabled)
                   Next
                   page.FindForm().Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub TablesPageShowsTheStructureAndTicksTables()
        ' In demo mode the page must list the four tables, show only the Table column of band 0,
        ' and hide bands 2 and 3 until procedure types are allowed.
        Ui.Run(Sub()
                   Dim page As ScriptTables = OnForm(New ScriptTables With {.ConnectionString = Ui.Connection, .IsDemo = True})
                   page.LoadTables()
                   Dim grid As UltraGrid = page.grdTables
                   Dim bands As List(Of UltraGridBand) = grid.DisplayLayout.Bands
                   Assert.Equal({"customers", "order_lines", "orders", "shipments"}, grid.Rows.Select(Function(r) r.Cells(0).Text))
                   ' Compares the first seven band 0 captions in order, from Table through Alias.
                   Assert.Equal({"Table", "Insert", "Update", "Select All", "Select Single", "Delete", "Alias"}, bands(0).Columns.Take(7).Select(Function(c) c.Header.Caption))
                   Assert.True(bands(0).Columns.Skip(1).All(Function(c) c.Hidden))
                   Assert.True(bands(2).Hidden AndAlso bands(3).Hidden)
                   ' In demo mode the Update, Select Single and Delete ticks are locked.
                   Assert.Equal({"AllowEdit", "NoEdit", "NoEdit", "NoEdit"}, {"CREATE_INSERT", "CREATE_UPDATE", "CREATE_SELECT_SINGLE", "CREATE_DELETE"}.Select(Function(k) bands(0).Columns(k).CellActivation.ToString()))
                   ' The lock must reach the view the user edits, not just the band's activation
                   ' setting.
                   Assert.True(View(grid, 0).Columns("CREATE_UPDATE").ReadOnly)

                   ' Allowing Insert and Get All must show the insert tick, the default and Get
                   ' All columns of band 1, and bands 2 and 3. The delete tick must stay hidden.
                   page.AllowInsert = True
                   page.AllowGetAll = True
                   Assert.False(bands(0).Columns("CREATE_INSERT").Hidden OrElse bands(1).Columns("DEFAULT_VALUE").Hidden OrElse bands(1).Columns("INCLUDEINGETALL").Hidden)
                   Assert.False(bands(2).Hidden OrElse bands(3).Hidden)
                   Assert.True(bands(0).Columns("CREATE_DELETE").Hidden)
                   ' A shared column or band stays while another procedure type still needs it.
                   page.AllowUpdate = True
                   page.AllowUpdate = False
                   page.AllowGetSingle = True
                   page.AllowGetSingle = False
                   ' While Insert and Get All are still allowed, switching Update and Get Single
                   ' on and off again must leave the default and alias columns and bands 2 and 3
                   ' shown.
                   Assert.False(bands(1).Columns("DEFAULT_VALUE").Hidden OrElse bands(1).Columns("COLUMN_ALIAS").Hidden OrElse bands(2).Hidden OrElse bands(3).Hidden)
                   ' With Get All off, Get Single alone must keep the alias column in band 3 and
                   ' both lower bands shown.
                   page.AllowGetSingle = True
                   page.AllowGetAll = False
                   Assert.False(bands(3).Columns("COLUMN_ALIAS").Hidden OrElse bands(2).Hidden OrElse bands(3).Hidden)
                   ' Restores Insert and Get All as the only shown procedure types before Select
                   ' All is tested.
                   page.AllowGetSingle = False
                   page.AllowGetAll = True

                   ' Select All ticks the shown procedure columns only; De-Select All clears them.
                   page.btnSelectAll.PerformClick()
                   ' Ticks are stored as 1 or 0 in the TABLES table. Select All must tick only the
                   ' shown types, so CREATE_DELETE, whose column is hidden, stays 0.
                   Assert.True(page.ds.Tables("TABLES").Rows.Cast(Of DataRow).All(Function(r) CInt(r("CREATE_INSERT")) = 1 AndAlso CInt(r("CREATE_SELECT")) = 1 AndAlso CInt(r("CREATE_DELETE")) = 0))
                   page.btnDeselectAll.PerformClick()
                   Assert.True(page.ds.Tables("TABLES").Rows.Cast(Of DataRow).All(Function(r) CInt(r("CREATE_INSERT")) = 0 AndAlso CInt(r("CREATE_SELECT")) = 0))

                   ' The bands below show the chosen table's columns, its parent tables and their columns.
                   Choose(grid, "orders")
                   ' Choosing orders must fill band 1 with its columns in table order.
                   Assert.Equal({"order_id", "customer_id", "order_date"}, View(grid, 1).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("COLUMN_NAME").Value)))
                   ' Making customer_id current must fill band 2 with its parent table, customers,
                   ' and band 3 with three rows.
                   View(grid, 1).CurrentCell = View(grid, 1).Rows(1).Cells("COLUMN_NAME")
                   Assert.Equal({"customers"}, View(grid, 2).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("PRIMARYTABLE").Value)))
                   Assert.Equal(3, View(grid, 3).Rows.Count)
                   ' The alias is typed into the grid view and must read back from the COLUMNS
                   ' table in the page's DataSet, so the grid writes through to that table.
                   View(grid, 1).Rows(2).Cells("COLUMN_ALIAS").Value = "OrderedOn"
                   Assert.Equal("OrderedOn", page.ds.Tables("COLUMNS").Select("TABLE_NAME = 'orders' AND COLUMN_NAME = 'order_date'").Single()("COLUMN_ALIAS"))
                   page.FindForm().Close()

                   ' For one table, its tick follows the procedure type and is locked.
                   Dim one As ScriptTables = OnForm(New ScriptTables With {.ConnectionString = Ui.Connection, .table = "orders"})
                   ' Setting table restricts the page to that one table. Allowing Update must then
                   ' set its tick to 1 and lock the column, and turning Update off must set the
                   ' tick back to 0.
                   one.LoadTables()
                   one.AllowUpdate = True
                   Assert.Equal({"orders"}, one.grdTables.Rows.Select(Function(r) r.Cells(0).Text))
                   Assert.Equal(1, CInt(one.ds.Tables("TABLES").Select("TABLE_NAME = 'orders'").Single()("CREATE_UPDATE")))
                   Assert.Equal(Activation.NoEdit, one.grdTables.DisplayLayout.Bands(0).Columns("CREATE_UPDATE").CellActivation)
                   one.AllowUpdate = False
                   Assert.Equal(0, CInt(one.ds.Tables("TABLES").Select("TABLE_NAME = 'orders'").Single()("CREATE_UPDATE")))
                   one.FindForm().Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub UserRightsFollowGrantWithGrantAndDeny()
        Ui.Run(Sub()
                   Dim page As ScriptUserRights = OnForm(New ScriptUserRights With {.ConnectionString = Ui.Connection})
                   page.LoadUsers()
                   Dim grid As UltraGrid = page.grdUsers
                   Assert.Equal({"Users"}, grid.DisplayLayout.Bands(0).Columns.Where(Function(c) Not c.Hidden).Select(Function(c) c.Header.Caption))
                   Assert.Equal({"Permission", "Grant", "With Grant", "Deny"}, grid.DisplayLayout.Bands(1).Columns.Where(Function(c) Not c.Hidden).Select(Function(c) c.Header.Caption))
                   Choose(grid, "report_reader")
                   Dim permissions As DataGridView = View(grid, 1)
                   Assert.Equal("Alter|Control|Execute|Take Ownership|View Definition", String.Join("|", permissions.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("permission").Value)))
                   ' Child row 2 of the user through FK_COLUMN_TABLES is the Execute row, the same
                   ' row as view row 2 that the ticks change.
                   Dim execute As DataRow = page.ds.Tables("users").Select("name = 'report_reader'").Single().GetChildRows("FK_COLUMN_TABLES")(2)
                   ' Lists the ticked boxes of the Execute row, in the order grant, withgrant,
                   ' deny; for example, "grant,withgrant" when both are ticked.
                   Dim state As Func(Of String) = Function() String.Join(",", {"grant", "withgrant", "deny"}.Where(Function(k) CBool(execute(k))))

                   Tick(permissions, 2, "deny", True)
                   Assert.Equal("deny", state())
                   ' Ticking With Grant on a denied row must also tick Grant and clear Deny.
                   Tick(permissions, 2, "withgrant", True)
                   Assert.Equal("grant,withgrant", state())
                   ' Unticking leaves the other boxes as they are.
                   Tick(permissions, 2, "grant", False)
                   ' Unticking Grant leaves With Grant ticked.
                   Assert.Equal("withgrant", state())
                   ' Ticking Deny must clear With Grant.
                   Tick(permissions, 2, "deny", True)
                   Assert.Equal("deny", state())
                   ' Ticking Grant must clear Deny again.
                   Tick(permissions, 2, "grant", True)
                   Assert.Equal("grant", state())
                   page.FindForm().Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' With nothing stored, GetPreferences must leave PreferencesLoaded False and keep the values
    ''' the object already has.
    ''' </summary>
    <Fact>
    Public Sub StorePreferencesSavesAndLoads()
        Ui.ForgetPreferences()
        Dim none As New StorePreferences With {.ProcedurePrefix = "kept"}
        none.GetPreferences()
        Assert.False(none.PreferencesLoaded)
        Assert.Equal("kept", none.ProcedurePrefix)

        ' ProcedurePrefix is never set on this object, so it is saved empty; IncludeErrorChecking
        ' is saved as False.
        Dim saved As New StorePreferences With {.ProcedureSuffix = "_v2", .GenerateScriptTo = "Script to file", .DisplayWelcomeMsg = True, .SetUserPermissions = True}
        saved.SavePreferences()
        ' The values set here show what loading overwrites: the prefix survives the empty saved
        ' value, while the True error check flag is replaced by the saved False.
        Dim loaded As New StorePreferences With {.ProcedurePrefix = "kept", .IncludeErrorChecking = True}
        loaded.GetPreferences()
        Assert.True(loaded.PreferencesLoaded)
        ' An empty element keeps the value the object had; Booleans are always read.
        Assert.Equal({"kept", "_v2", "Script to file"}, {loaded.ProcedurePrefix, loaded.ProcedureSuffix, loaded.GenerateScriptTo})
        ' The order is DisplayWelcomeMsg, IncludeErrorChecking, GenerateDropScript,
        ' SetUserPermissions, each as it was saved.
        Assert.Equal({True, False, False, True}, {loaded.DisplayWelcomeMsg, loaded.IncludeErrorChecking, loaded.GenerateDropScript, loaded.SetUserPermissions})
        ' Removes the saved preferences, so "Script to file" does not become the output target in
        ' later tests.
        Ui.ForgetPreferences()
    End Sub
End Class
