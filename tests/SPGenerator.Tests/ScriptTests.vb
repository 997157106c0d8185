Imports System.Text
Imports braneRia.DBStructure

''' <summary>DBProcedures' scripts for the test schema, and Finish's outputs.</summary>
Public Class ScriptTests
    Private Shared ReadOnly NL As String = Environment.NewLine
    ''' <summary>
    ''' Built from the live connection for each test-class instance. xUnit creates a new instance
    ''' for every test, so the sorts, aliases and flags a test writes into these tables do not reach
    ''' other tests.
    ''' </summary>
    Private ReadOnly _ds As DataSet = New DBStruct(Ui.Connection).GetTableStructure()

    ''' <summary>
    ''' Returns the table's shared default view, not a new view. Each call replaces the previous row
    ''' filter, but any Sort set on the view stays for every later call in the same test.
    ''' </summary>
    Private Function Columns(ByVal table As String) As DataView
        Dim view As DataView = _ds.Tables("COLUMNS").DefaultView
        view.RowFilter = "TABLE_NAME = '" & table & "'"
        Return view
    End Function

    Private Function Script(ByVal procedures As DBProcedures, ByVal table As String, ByVal kind As String, Optional ByVal tableAlias As String = "") As String
        ' Empty prefix and suffix leave the procedure named after the table alone, so "orders"
        ' scripts as CREATE PROCEDURE orders. The parent-table and foreign-key views are passed
        ' for every kind, though the expected JOINs appear only in the select kinds.
        Return procedures.GetProcedureSyntax("", "", table, Columns(table), kind, _ds.Tables("PRIMARYTABLES").DefaultView, _ds.Tables("FOREIGNKEYCOLUMNS").DefaultView, tableAlias)
    End Function

    <Fact>
    Public Sub EachProcedureType()
        Dim procedures As New DBProcedures(Ui.Connection)

        Dim insert As String = Script(procedures, "orders", "insert")
        ' Only customer_id and order_date are expected among the insert parameters, so the orders
        ' key column is left out. Every parameter line but the last ends in a comma.
        Assert.Contains("CREATE PROCEDURE orders" & NL & "@customer_id int," & NL & "@order_date datetime" & NL & "AS", insert)
        Assert.Contains(vbTab & "INSERT INTO orders" & NL & vbTab & "(" & NL & vbTab & vbTab & "customer_id," & NL & vbTab & vbTab & "order_date" & NL, insert)
        Assert.Contains(vbTab & vbTab & "@customer_id," & NL & vbTab & vbTab & "@order_date" & NL, insert)
        ' Key columns that are not identities are declared too; an unlimited varchar is max.
        Assert.Contains("CREATE PROCEDURE order_lines" & NL & "@order_id int," & NL & "@line_no int," & NL & "@product varchar(40)" & NL & "AS", Script(procedures, "order_lines", "insert"))
        Assert.Contains("@note varchar(max)" & NL, Script(procedures, "shipments", "insert"))

        Dim update As String = Script(procedures, "customers", "update")
        Assert.Contains("@customer_id int," & NL & "@name varchar(50)," & NL & "@credit decimal(10, 2)" & NL, update)
        ' Update puts each non-key column in SET and the key in WHERE, while the parameter list
        ' declares the key first, alongside the others.
        Assert.Contains(vbTab & "SET" & NL & vbTab & vbTab & "name = @name," & NL & vbTab & vbTab & "credit = @credit" & NL & vbTab & "WHERE" & NL & vbTab & vbTab & "customer_id = @customer_id", update)

        Dim delete As String = Script(procedures, "order_lines", "delete")
        Assert.Contains("CREATE PROCEDURE order_lines" & NL & "@order_id int," & NL & "@line_no int" & NL & "AS", delete)
        ' With a two-column key, the WHERE conditions are joined by " AND ". The expected text
        ' keeps the tabs and line breaks exactly where the generator places them.
        Assert.Contains("DELETE FROM order_lines" & vbTab & "WHERE" & NL & vbTab & vbTab & "order_id = @order_id" & NL & " AND " & vbTab & vbTab & "line_no = @line_no", delete)

        Dim getSingle As String = Script(procedures, "customers", "getsingle")
        ' getsingle qualifies every column with the table name. The first column follows a tab,
        ' and each later one carries a leading comma instead of a trailing one.
        Assert.Contains("SELECT " & NL & vbTab & "customers.customer_id" & NL & vbTab & ",customers.name" & NL & vbTab & ",customers.credit" & NL, getSingle)
        ' The key columns are qualified, as the joined parent table has columns of those names.
        Assert.Contains("order_lines JOIN orders ON order_lines.order_id = orders.order_id" & vbTab & NL & vbTab & "WHERE" & NL & vbTab & vbTab & "order_lines.order_id = @order_id" & NL & " AND " & vbTab & vbTab & "order_lines.line_no = @line_no", Script(procedures, "order_lines", "getsingle"))

        ' With the key or identity column last, no list ends in a comma.
        Columns("orders").Sort = "ORDINAL_POSITION DESC"
        ' Scripting again after the descending sort checks that the separators follow the new
        ' order: order_date now carries the comma, and customer_id, last, has none.
        insert = Script(procedures, "orders", "insert")
        Assert.Contains("@order_date datetime," & NL & "@customer_id int" & NL & "AS", insert)
        Assert.Contains(vbTab & vbTab & "order_date," & NL & vbTab & vbTab & "customer_id" & NL & vbTab & ")", insert)
        ' The sort is set on the same shared COLUMNS view, so it also governs the customers update
        ' that follows. There credit comes first and carries the comma.
        Columns("customers").Sort = "ORDINAL_POSITION DESC"
        Assert.Contains(vbTab & vbTab & "credit = @credit," & NL & vbTab & vbTab & "name = @name" & NL & vbTab & "WHERE", Script(procedures, "customers", "update"))
    End Sub

    <Fact>
    Public Sub GetAllJoinsParentTables()
        Dim procedures As New DBProcedures(Ui.Connection)
        ' The generator reads these aliases back from the dataset. Customers gets "c" both in
        ' TABLES and on the foreign key's parent row, while the orders alias "o" is passed as the
        ' call's last argument.
        _ds.Tables("TABLES").Select("TABLE_NAME = 'customers'").Single()("TableAlias") = "c"
        Dim parent As DataRow = _ds.Tables("PRIMARYTABLES").Select("CONSTRAINT_NAME = 'fk_orders_customers'").Single()
        parent("TableAlias") = "c"
        ' A column alias appears as "AS OrderedOn" after the qualified column in the select list.
        Columns("orders").Cast(Of DataRowView).Single(Function(c) CStr(c("COLUMN_NAME")) = "order_date")("COLUMN_ALIAS") = "OrderedOn"
        ' Of the parent's columns, only name is marked for the select list, under the alias
        ' CustomerName. The others get 0 and an empty alias, so none of them is expected.
        For Each parentColumn As DataRow In parent.GetChildRows("FK_FOREIGNKEY_COLUMNS")
            parentColumn("INCLUDEINGETALL") = If(CStr(parentColumn("COLUMN_NAME")) = "name", 1, 0)
            parentColumn("COLUMN_ALIAS") = If(CStr(parentColumn("COLUMN_NAME")) = "name", "CustomerName", "")
        Next

        ' A one-column key with one parent column included.
        Dim orders As String = Script(procedures, "orders", "getall", "o")
        ' The included parent column comes straight after the foreign-key column it is reached
        ' through. Only aliased columns carry an AS clause.
        Assert.Contains(vbTab & "o.order_id" & NL & vbTab & ",o.customer_id" & NL & vbTab & ",c.name AS CustomerName" & NL & vbTab & ",o.order_date AS OrderedOn" & NL, orders)
        Assert.Contains("FROM " & NL & vbTab & "orders o JOIN customers c ON o.customer_id = c.customer_id", orders)
        ' getall selects every row, so no WHERE clause is expected at all.
        Assert.DoesNotContain("WHERE", orders)

        ' The two-column key, joined once on both pairs.
        Dim shipments As String = Script(procedures, "shipments", "getall")
        ' With no alias argument, the table names themselves qualify the join. Both key pairs sit
        ' in one ON clause.
        Assert.Contains("FROM " & NL & vbTab & "shipments JOIN order_lines ON shipments.order_id = order_lines.order_id AND shipments.line_no = order_lines.line_no" & vbTab & NL, shipments)
        ' Splitting on " JOIN " gives one piece more than the number of joins. Two pieces
        ' therefore mean exactly one join, even though two column pairs link the tables.
        Assert.Equal(1, shipments.Split({" JOIN "}, StringSplitOptions.None).Length - 1)
        ' No flags were changed for order_lines in this test, yet its product column is expected
        ' in the list.
        Assert.Contains(vbTab & ",order_lines.product" & NL, shipments)
    End Sub

    <Fact>
    Public Sub NamesDropScriptsAndErrorHandling()
        ' RemoveTableKeywords takes a semicolon-separated list; here "order_" and "s" are each
        ' removed from the table name.
        Dim procedures As New DBProcedures(Ui.Connection) With {.ProcedurePrefix = "usp", .ProcedureSuffix = "_v1", .RemoveTableKeywords = "order_;s", .GenerateDropScript = True, .IncludeErrorChecking = True}

        Dim insert As String = procedures.GetProcedureSyntax("Add", "Row", "order_lines", Columns("order_lines"), "insert")
        ' The name traces as usp + Add + "order_lines" with "order_" removed to give "lines", then
        ' "s" removed to give "line", + Row + _v1, which yields uspAddlineRow_v1. The drop header
        ' ends its lines with vbCrLf, while the body uses Environment.NewLine.
        Assert.StartsWith("If Exists(SELECT * FROM sys.objects Where object_id = OBJECT_ID(N'dbo.[uspAddlineRow_v1]') AND type in (N'P', N'PC'))" & vbCrLf & "DROP PROCEDURE [dbo].[uspAddlineRow_v1]" & vbCrLf & " GO " & vbCrLf, insert)
        Assert.Contains("CREATE PROCEDURE uspAddlineRow_v1" & NL, insert)
        ' Error checking wraps the statement in TRY with a transaction. The transaction is
        ' committed at the end of TRY and rolled back in CATCH.
        Assert.Contains("AS" & NL & "SET NOCOUNT ON" & NL & NL & "BEGIN TRY" & NL & vbTab & "BEGIN TRANSACTION" & NL & vbTab & "INSERT INTO order_lines", insert)
        Assert.Contains(vbTab & ")" & NL & vbTab & "COMMIT TRANSACTION" & NL & "END TRY" & NL & "BEGIN CATCH" & NL & vbTab & "ROLLBACK TRANSACTION" & NL, insert)
        ' After END CATCH the script ends with a GO line.
        Assert.EndsWith("ERROR_MESSAGE() AS ErrorMessage;" & NL & "END CATCH" & NL & "GO" & NL, insert)

        ' One keyword, with no separator, is removed wherever it stands.
        procedures.RemoveTableKeywords = "order"
        ' "order" is taken out of "order_lines", leaving "_lines", so the name becomes
        ' uspGet_linesAll_v1.
        Assert.Contains("CREATE PROCEDURE uspGet_linesAll_v1" & NL, procedures.GetProcedureSyntax("Get", "All", "order_lines", Columns("order_lines"), "getall", _ds.Tables("PRIMARYTABLES").DefaultView, _ds.Tables("FOREIGNKEYCOLUMNS").DefaultView))
    End Sub

    <Fact>
    Public Sub UserPermissions()
        ' No wizard is involved: the user dataset is read from the database and its rights rows
        ' are edited directly.
        Dim users As DataSet = New DBStruct(Ui.Connection).GetUserInformation()
        Dim role As DataRow = users.Tables("users").Select("name = 'report_reader'").Single()
        ' In the expected script these rows come out, in order, as ALTER, CONTROL, EXECUTE and
        ' TAKE OWNERSHIP.
        Dim rights As DataRow() = role.GetChildRows("FK_COLUMN_TABLES")
        rights(0)("grant") = True
        rights(1)("grant") = True
        rights(1)("withgrant") = True
        ' A deny alone yields a DENY statement ending in CASCADE.
        rights(2)("deny") = True
        ' With both grant and deny set, the expected script holds only the GRANT.
        rights(3)("grant") = True
        rights(3)("deny") = True

        ' Each right that is set yields one statement followed by GO. The name is prefix usp +
        ' table orders + Ins, giving uspordersIns, and WITH GRANT OPTION appears only where
        ' withgrant is set.
        Assert.Equal("GRANT ALTER ON uspordersIns TO report_reader" & NL & "GO" & NL &
                     "GRANT CONTROL ON uspordersIns TO report_reader WITH GRANT OPTION " & NL & "GO" & NL &
                     "DENY EXECUTE ON uspordersIns TO report_reader CASCADE " & NL & "GO" & NL &
                     "GRANT TAKE OWNERSHIP ON uspordersIns TO report_reader" & NL & "GO" & NL,
                     New DBProcedures With {.ProcedurePrefix = "usp"}.GetUserPermissions("", "Ins", "orders", users))
    End Sub

    <Fact>
    Public Sub FinishWritesAFile()
        ' DataFolder is emptied when the run starts, so this file exists only through this test.
        Dim file As String = Path.Combine(Ui.DataFolder, "scripts.sql")
        ' The loop runs once for each save format, ANSI first and then Unicode.
        For Each unicode As Boolean In {False, True}
            ' The old file is made far longer than any script. If its tail survived after saving,
            ' the file would not have been cut to the new length.
            IO.File.WriteAllText(file, "an earlier file that is longer than the new one will be" & New String("x"c, 100000))
            Ui.Run(Sub()
                       Using dialogs As New Dialogs
                           Dim wizard As frmSPGenerator = Ui.ShowWizard()
                           ' This moves from the welcome page to the properties page, where Delete
                           ' becomes the only procedure type ticked.
                           wizard.btnNext.PerformClick()
                           wizard.StoredProcedureProperties1.chkDelete.Checked = True
                           wizard.btnNext.PerformClick()
                           ' Controls are found by name anywhere under the output page.
                           Find(Of RadioButton)(wizard.ScriptSPAs1, "rdoScriptToFile").Checked = True
                           ' The path is passed with backslashes in place of forward slashes.
                           Find(Of TextBox)(wizard.ScriptSPAs1, "txtScriptToFileName").Text = file.Replace("/", "\")
                           wizard.ScriptSPAs1.Saveas = If(unicode, "Unicode text", "ANSI text")
                           wizard.btnNext.PerformClick()
                           ' Only customers is ticked for Delete, set directly on the cell value.
                           wizard.ScriptTables1.grdTables.Rows.Single(Function(r) CStr(r.Cells("TABLE_NAME").Value) = "customers").Cells("CREATE_DELETE").Value = 1
                           wizard.btnNext.PerformClick()
                           ' Finish is expected to show one message box, which Dialogs records and
                           ' closes, and then to dispose the wizard.
                           wizard.btnFinish.PerformClick()
                           ' Pending messages on this UI thread are processed before the checks.
                           Application.DoEvents()
                           Assert.Equal({"Generating Script based on your selection."}, dialogs.Messages)
                           Assert.True(wizard.IsDisposed)
                       End Using
                   End Sub)
            Dim bytes As Byte() = IO.File.ReadAllBytes(file)
            ' FF FE is the little-endian UTF-16 byte order mark. It is expected for Unicode text
            ' only, and ANSI output must not start with it.
            Assert.Equal(unicode, bytes.Take(2).SequenceEqual(New Byte() {&HFF, &HFE}))
            Dim text As String = IO.File.ReadAllText(file)
            Dim objDBProcs As New DBProcedures
            Assert.StartsWith(objDBProcs.GetCopyrightComments() & NL & objDBProcs.GetDisclaimer() & NL, text)
            Assert.Contains("CREATE PROCEDURE customers" & NL & "@customer_id int" & NL & "AS", text)
            ' Exactly one procedure is expected, since one table has one type ticked.
            Assert.Equal(1, text.Split({"CREATE PROCEDURE"}, StringSplitOptions.None).Length - 1)
            ' No text from the longer earlier file may remain.
            Assert.DoesNotContain("an earlier file", text)
        Next
    End Sub

    <Fact>
    Public Sub FinishFillsTheClipboard()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs
                       ' Opened on one table, the wizard gets an empty Database, and only that
                       ' table is expected in the script.
                       Dim wizard As frmSPGenerator = Ui.ShowWizard("orders")
                       wizard.btnNext.PerformClick()
                       wizard.StoredProcedureProperties1.chkGetSingle.Checked = True
                       wizard.btnNext.PerformClick()
                       Find(Of RadioButton)(wizard.ScriptSPAs1, "rdoScriptToClipboard").Checked = True
                       ' Two more clicks pass the tables page and reach the summary.
                       wizard.btnNext.PerformClick()
                       wizard.btnNext.PerformClick()
                       wizard.btnFinish.PerformClick()
                       ' Reading the clipboard relies on the STA thread that Ui runs bodies on.
                       Dim text As String = Clipboard.GetText()
                       Assert.StartsWith(New DBProcedures().GetCopyrightComments(), text)
                       Assert.Contains("CREATE PROCEDURE orders" & NL & "@order_id int" & NL & "AS", text)
                       Assert.DoesNotContain("CREATE PROCEDURE customers", text)
                   End Using
               End Sub)
    End Sub
End Class
