Imports Infragistics.Win.UltraWinGrid

''' <summary>The wizard behind the licence: its pages in order, its summary and its preferences.</summary>
Public Class WizardTests
    ''' <summary>
    ''' The current page is the one visible UserControl directly on the form. Single fails if none
    ''' shows or several do.
    ''' </summary>
    Private Shared Function Page(ByVal wizard As frmSPGenerator) As String
        Return wizard.Controls.OfType(Of UserControl)().Single(Function(c) c.Visible).Name
    End Function

    ''' <summary>
    ''' Returns the child texts in tree order, so whole lists can be compared in one assertion.
    ''' </summary>
    Private Shared Function Texts(ByVal node As TreeNode) As String()
        Return node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    <Fact>
    Public Sub NextBackAndCancel()
        Ui.Run(Sub()
                   Dim wizard As frmSPGenerator = Ui.ShowWizard()
                   ' The column is taken once so its Hidden flag can be watched as the Insert tick
                   ' changes.
                   Dim insertColumn As UltraGridColumn = wizard.ScriptTables1.grdTables.DisplayLayout.Bands(0).Columns("CREATE_INSERT")
                   ' Behind the licence the wizard runs as a demo, which locks the Delete ticks.
                   Assert.Equal(Activation.NoEdit, wizard.ScriptTables1.grdTables.DisplayLayout.Bands(0).Columns("CREATE_DELETE").CellActivation)
                   Assert.Equal("WelcomeControl1", Page(wizard))
                   wizard.btnNext.PerformClick()
                   Assert.Equal("StoredProcedureProperties1", Page(wizard))
                   Assert.True(wizard.btnBack.Enabled)

                   ' The properties page is left only with a procedure type chosen.
                   wizard.btnNext.PerformClick()
                   Assert.Equal("StoredProcedureProperties1", Page(wizard))
                   ' Next on the properties page with nothing ticked stays on the page and sets
                   ' this error on the Insert checkbox.
                   Assert.Equal("Select at least one procedure type.", wizard.StoredProcedureProperties1.errProperties.GetError(wizard.StoredProcedureProperties1.chkInsert))
                   ' The grid's procedure-type columns follow the ticks: hidden while Insert is
                   ' unticked, shown once it is ticked.
                   Assert.True(insertColumn.Hidden)
                   wizard.StoredProcedureProperties1.chkInsert.Checked = True
                   Assert.False(insertColumn.Hidden)

                   ' Finish stays off until the summary, and each Next moves exactly one page.
                   For Each expected As String In {"ScriptSPAs1", "ScriptTables1", "ScriptSummary1"}
                       Assert.False(wizard.btnFinish.Enabled)
                       wizard.btnNext.PerformClick()
                       Assert.Equal(expected, Page(wizard))
                   Next
                   ' On the summary, the last page, Finish is on and Next is off.
                   Assert.True(wizard.btnFinish.Enabled)
                   Assert.False(wizard.btnNext.Enabled)
                   ' Back retraces the same pages down to the welcome page, where Back is off.
                   For Each expected As String In {"ScriptTables1", "ScriptSPAs1", "StoredProcedureProperties1", "WelcomeControl1"}
                       wizard.btnBack.PerformClick()
                       Assert.Equal(expected, Page(wizard))
                   Next
                   Assert.False(wizard.btnBack.Enabled)
                   Assert.True(wizard.btnNext.Enabled)

                   ' Grant User Rights puts the user-rights page between the tables and the summary.
                   wizard.StoredProcedureProperties1.GrantUserRights = True
                   ' Starting again from the welcome page, five Nexts now reach the summary.
                   For Each expected As String In {"StoredProcedureProperties1", "ScriptSPAs1", "ScriptTables1", "ScriptUserRights1", "ScriptSummary1"}
                       wizard.btnNext.PerformClick()
                       Assert.Equal(expected, Page(wizard))
                   Next
                   ' Back from the summary returns to the user-rights page, not the tables page.
                   wizard.btnBack.PerformClick()
                   Assert.Equal("ScriptUserRights1", Page(wizard))

                   ' Cancel sets the dialog result and disposes the wizard.
                   wizard.btnCancel.PerformClick()
                   Assert.Equal(DialogResult.Cancel, wizard.DialogResult)
                   Assert.True(wizard.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub PreferencesSavedAtFinishComeBackAtTheNextStart()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim wizard As frmSPGenerator = Ui.ShowWizard()
                       Dim properties As StoredProcedureProperties = wizard.StoredProcedureProperties1
                       ' These are the defaults, because ShowWizard removed any saved preferences
                       ' first.
                       Assert.False(wizard.WelcomeControl1.DoNotShowThisPage)
                       Assert.Equal("Script to New Query Window", wizard.ScriptSPAs1.ScriptTo)
                       Assert.Equal("", properties.ProcedurePrefix)
                       Assert.False(properties.GenerateDropScript)

                       wizard.WelcomeControl1.chkBoxDoNotShowThisPage.Checked = True
                       ' The properties are set only after Next, once the properties page is
                       ' showing.
                       wizard.btnNext.PerformClick()
                       properties.ProcedurePrefix = "usp"
                       properties.ProcedureSuffix = "_v1"
                       properties.RemoveKeywords = "tbl"
                       properties.IncludeErrorHandling = True
                       properties.GenerateDropScript = True
                       properties.GrantUserRights = True
                       properties.InsertPrefix = "Add"
                       properties.GetSingleSuffix = "ById"
                       ' Update is ticked so that Next can leave the properties page.
                       properties.chkUpdate.Checked = True
                       wizard.btnNext.PerformClick()
                       wizard.ScriptSPAs1.ScriptTo = "Script to clipboard"
                       ' The three Nexts pass the tables page and the user-rights page (shown
                       ' because GrantUserRights is on) and reach the summary.
                       For i As Integer = 1 To 3
                           wizard.btnNext.PerformClick()
                       Next
                       ' Finish saves the preferences. Dialogs closes any message box it raises,
                       ' and ending the Using block rethrows any failed answer.
                       wizard.btnFinish.PerformClick()
                   End Using

                   ' keepPreferences leaves the file written at Finish in place.
                   Dim again As frmSPGenerator = Ui.ShowWizard(keepPreferences:=True)
                   ' The saved tick makes the wizard skip the welcome page.
                   Assert.Equal("StoredProcedureProperties1", Page(again))
                   Assert.True(again.WelcomeControl1.DoNotShowThisPage)
                   Assert.Equal("Script to clipboard", again.ScriptSPAs1.ScriptTo)
                   With again.StoredProcedureProperties1
                       ' InsertSuffix was never set, so it comes back empty.
                       Assert.Equal({"usp", "_v1", "tbl", "Add", "", "ById"}, { .ProcedurePrefix, .ProcedureSuffix, .RemoveKeywords, .InsertPrefix, .InsertSuffix, .GetSingleSuffix})
                       Assert.True(.IncludeErrorHandling AndAlso .GenerateDropScript AndAlso .GrantUserRights)
                       ' The Update tick is not restored, although the prefixes and flags are.
                       Assert.False(.GenerateUpdateScript)
                   End With
                   ' With the welcome page hidden, Back has nowhere to go from the properties page.
                   again.StoredProcedureProperties1.chkGetAll.Checked = True
                   again.btnNext.PerformClick()
                   again.btnBack.PerformClick()
                   Assert.False(again.btnBack.Enabled)
                   again.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub TheSummaryShowsEveryChoice()
        Ui.Run(Sub()
                   Dim wizard As frmSPGenerator = Ui.ShowWizard()
                   ' This moves to the properties page.
                   wizard.btnNext.PerformClick()
                   wizard.StoredProcedureProperties1.ProcedurePrefix = "usp"
                   wizard.StoredProcedureProperties1.GrantUserRights = True
                   wizard.StoredProcedureProperties1.chkInsert.Checked = True
                   ' Two Nexts pass the output options and reach the tables page.
                   wizard.btnNext.PerformClick()
                   wizard.btnNext.PerformClick()
                   ' The first cell holds the table name; the orders row gets its Insert tick.
                   wizard.ScriptTables1.grdTables.Rows.Single(Function(r) CStr(r.Cells(0).Value) = "orders").Cells("CREATE_INSERT").Value = 1
                   ' These Nexts pass the user-rights page, shown because GrantUserRights is on,
                   ' and reach the summary.
                   wizard.btnNext.PerformClick()
                   wizard.btnNext.PerformClick()
                   ' Summary nodes are looked up by key, not by position.
                   Dim summary As Infragistics.Win.UltraWinTree.UltraTreeNode = wizard.ScriptSummary1.utreeSummary.Nodes("summary")
                   ' The server node is expected to show the same host the connection string uses.
                   Assert.Equal(If(Environment.GetEnvironmentVariable("PGHOST"), "localhost"), summary.Nodes("server").Nodes("servername").Text)
                   Assert.Equal("spgen_test", summary.Nodes("database").Nodes("databasename").Text)
                   Assert.Equal("Procedure Prefix: usp", summary.Nodes("options").Nodes("general").Nodes("procedure prefix").Text)
                   Assert.Equal("Grant User Rights: Yes", summary.Nodes("options").Nodes("general").Nodes("grant user").Text)
                   Assert.Equal("Generate: Yes", summary.Nodes("options").Nodes("generatescriptsfor").Nodes("insert").Nodes("generate insert").Text)
                   Assert.Equal("Generate: No", summary.Nodes("options").Nodes("generatescriptsfor").Nodes("delete").Nodes("generate delete").Text)
                   Assert.Equal("Script to New Query Window", summary.Nodes("output options").Nodes("Script to New Query Window").Text)
                   ' Each table node lists all five procedure types, with Yes only for the Insert
                   ' chosen on orders.
                   Assert.Equal({"Insert: Yes", "Update: No", "Delete: No", "Select All: No", "Select Single: No"}, Texts(summary.Nodes("tables").Nodes("orders")))
                   ' There is one node for each table of the test database, four in all.
                   Assert.Equal(4, Texts(summary.Nodes("tables")).Length)
                   ' A user-permissions section only when a user is granted or denied something.
                   Assert.Null(summary.Nodes("userpermissions"))

                   ' Back goes to the user-rights page, and the rights rows are edited directly in
                   ' its dataset.
                   wizard.btnBack.PerformClick()
                   Dim rights As DataRow() = wizard.ScriptUserRights1.ds.Tables("users").Select("name = 'report_reader'").Single().GetChildRows("FK_COLUMN_TABLES")
                   rights(2)("grant") = True
                   rights(2)("withgrant") = True
                   rights(0)("deny") = True
                   ' Next builds the summary again, so the tree is read afresh.
                   wizard.btnNext.PerformClick()
                   summary = wizard.ScriptSummary1.utreeSummary.Nodes("summary")
                   Dim user As Infragistics.Win.UltraWinTree.UltraTreeNode = summary.Nodes("userpermissions").Nodes("report_reader")
                   ' Only rights with a flag set are listed, in row order: row 0 is denied Alter
                   ' and row 2 is granted Execute with grant option. Row 1 has no flag set and
                   ' does not appear.
                   Assert.Equal({"Alter: Deny", "Execute: Grant with Grant Option"}, Texts(user))
                   wizard.Close()
               End Sub)
    End Sub
End Class
