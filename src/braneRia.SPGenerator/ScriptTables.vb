' Lets a user pick, per database table, which stored-procedure kinds to generate, using a
' four-band UltraGrid: tables (band 0), their columns (band 1), parameter tables (band 2) and
' their columns (band 3). LoadTables fills _ds from DBStruct, optionally filters it to one table,
' and binds it. Binding raises InitializeLayout, which sets captions, checkbox styles and
' visibility from the stored Allow and IsDemo flags. Each Allow setter stores its flag and then
' calls ColumnsDisplay, which looks up bands and named columns in the bound grid, so those setters
' need the grid already bound. The select and deselect buttons tick or clear the visible option
' checkboxes of every table row.
Imports braneRia.DBStructure
Imports Infragistics.Win.UltraWinGrid
Public Class ScriptTables
    Dim _ConnectionString As String = ""
    ''' <summary>
    ''' Holds the dataset from the most recent load; it is exposed read-only through ds and is
    ''' Nothing until LoadTables runs.
    ''' </summary>
    Dim _ds As DataSet
    Dim _database As String = ""
    Dim _table As String = ""
    ''' <summary>
    ''' Read only in InitializeLayout, so it affects cell editing only when the layout is built on
    ''' the next bind.
    ''' </summary>
    Dim _IsDemo As Boolean
    ''' <summary>
    ''' The five Allow flags are read by both InitializeLayout and ColumnsDisplay; several columns
    ''' depend on two of them together.
    ''' </summary>
    Dim _AllowInsert As Boolean
    Dim _AllowUpdate As Boolean
    Dim _AllowDelete As Boolean
    Dim _AllowGetSingle As Boolean
    Dim _AllowGetAll As Boolean

#Region "Create Region Properties"
    Public Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
        Set(ByVal value As String)
            _ConnectionString = value
        End Set
    End Property
    ''' <summary>
    ''' Set this before LoadTables, since it is consulted only when the grid layout is initialized.
    ''' </summary>
    Public WriteOnly Property IsDemo() As Boolean
        Set(ByVal value As Boolean)
            _IsDemo = value
        End Set
    End Property
    ''' <summary>
    ''' The field is stored before ColumnsDisplay is called because ColumnsDisplay reads the fields,
    ''' not just its argument, to decide on columns shared by two options, such as DEFAULT_VALUE.
    ''' </summary>
    Public WriteOnly Property AllowInsert() As Boolean
        Set(ByVal value As Boolean)
            _AllowInsert = value
            ColumnsDisplay("CREATE_INSERT", value)
        End Set
    End Property
    Public WriteOnly Property AllowUpdate() As Boolean
        Set(ByVal value As Boolean)
            _AllowUpdate = value
            ColumnsDisplay("CREATE_UPDATE", value)
        End Set
    End Property
    Public WriteOnly Property AllowDelete() As Boolean
        Set(ByVal value As Boolean)
            _AllowDelete = value
            ColumnsDisplay("CREATE_DELETE", value)
        End Set
    End Property
    Public WriteOnly Property AllowGetSingle() As Boolean
        Set(ByVal value As Boolean)
            _AllowGetSingle = value
            ColumnsDisplay("CREATE_SELECT_SINGLE", value)
        End Set
    End Property
    Public WriteOnly Property AllowGetAll() As Boolean
        Set(ByVal value As Boolean)
            _AllowGetAll = value
            ColumnsDisplay("CREATE_SELECT", value)
        End Set
    End Property

#End Region
    Public ReadOnly Property ds() As DataSet
        Get
            Return _ds
        End Get
    End Property
    ''' <summary>
    ''' Used both as the row filter in BuildDataSet and, when not blank, to lock the option columns
    ''' in ColumnsDisplay; set it before LoadTables for the filter to apply.
    ''' </summary>
    Public WriteOnly Property table() As String
        Set(ByVal value As String)
            _table = value
        End Set
    End Property
    Public WriteOnly Property Database() As String
        Set(ByVal value As String)
            _database = value
        End Set
    End Property
#Region "User Initiated Events"

    ''' <summary>
    ''' Runs when BuildDataSet binds the grid, so it reflects whatever flags were stored at that
    ''' moment. Band 0 columns are addressed by position, and positions 1 to 5 must stay in the same
    ''' order as the keys CREATE_INSERT, CREATE_UPDATE, CREATE_SELECT, CREATE_SELECT_SINGLE and
    ''' CREATE_DELETE that ColumnsDisplay and ChangeProcSelection use by name.
    ''' </summary>
    Private Sub grdTables_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grdTables.InitializeLayout
        ''Selected tables
        Dim intLastColumn As Integer

        grdTables.DisplayLayout.Bands(0).Columns(0).Header.Caption = "Table"
        ' The table name is display-only; only the option checkboxes are meant to be edited.
        grdTables.DisplayLayout.Bands(0).Columns(0).CellActivation = Activation.NoEdit

        grdTables.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Insert"
        grdTables.DisplayLayout.Bands(0).Columns(1).Style = ColumnStyle.CheckBox
        grdTables.DisplayLayout.Bands(0).Columns(1).Hidden = Not _AllowInsert

        grdTables.DisplayLayout.Bands(0).Columns(2).Header.Caption = "Update"
        grdTables.DisplayLayout.Bands(0).Columns(2).Style = ColumnStyle.CheckBox
        grdTables.DisplayLayout.Bands(0).Columns(2).Hidden = Not _AllowUpdate
        ' In demo mode the Update, Select Single and Delete checkboxes are read-only, while Insert
        ' and Select All stay editable.
        If _IsDemo = True Then
            grdTables.DisplayLayout.Bands(0).Columns(2).CellActivation = Activation.NoEdit
        Else
            grdTables.DisplayLayout.Bands(0).Columns(2).CellActivation = Activation.AllowEdit
        End If

        grdTables.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Select All"
        grdTables.DisplayLayout.Bands(0).Columns(3).Style = ColumnStyle.CheckBox
        grdTables.DisplayLayout.Bands(0).Columns(3).Hidden = Not _AllowGetAll


        grdTables.DisplayLayout.Bands(0).Columns(4).Header.Caption = "Select Single"
        grdTables.DisplayLayout.Bands(0).Columns(4).Style = ColumnStyle.CheckBox
        grdTables.DisplayLayout.Bands(0).Columns(4).Hidden = Not _AllowGetSingle
        If _IsDemo = True Then
            grdTables.DisplayLayout.Bands(0).Columns(4).CellActivation = Activation.NoEdit
        Else
            grdTables.DisplayLayout.Bands(0).Columns(4).CellActivation = Activation.AllowEdit
        End If

        grdTables.DisplayLayout.Bands(0).Columns(5).Header.Caption = "Delete"
        grdTables.DisplayLayout.Bands(0).Columns(5).Style = ColumnStyle.CheckBox
        grdTables.DisplayLayout.Bands(0).Columns(5).Hidden = Not _AllowDelete
        If _IsDemo = True Then
            grdTables.DisplayLayout.Bands(0).Columns(5).CellActivation = Activation.NoEdit
        Else
            grdTables.DisplayLayout.Bands(0).Columns(5).CellActivation = Activation.AllowEdit
        End If
        grdTables.DisplayLayout.Bands(0).Columns(6).Header.Caption = "Alias"
        grdTables.DisplayLayout.Bands(0).Columns(6).CellActivation = Activation.AllowEdit
        ' The table alias column is kept hidden in band 0 even though it is marked editable.
        grdTables.DisplayLayout.Bands(0).Columns(6).Hidden = True

        grdTables.DisplayLayout.Bands(0).Columns(7).Hidden = True

        ' Two header lines with wrapping let longer captions fit without widening the columns.
        grdTables.DisplayLayout.Bands(0).ColHeaderLines = 2
        grdTables.DisplayLayout.Bands(0).Override.WrapHeaderText = Infragistics.Win.DefaultableBoolean.True

        ' Band 1 columns are matched by key rather than position, so any column not named below
        ' ends up hidden.
        intLastColumn = grdTables.DisplayLayout.Bands(1).Columns.Count - 1
        ' Clearing sorted columns leaves the child rows in the order the dataset supplies them.
        grdTables.DisplayLayout.Bands(1).SortedColumns.Clear()
        For i As Integer = 0 To intLastColumn

            Select Case grdTables.DisplayLayout.Bands(1).Columns(i).Key
                Case "COLUMN_NAME"
                    ' Each case first unhides the column and may then hide it again by a flag; the
                    ' last assignment decides.
                    grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = False
                    grdTables.DisplayLayout.Bands(1).Columns(i).Header.Caption = "Column"
                    grdTables.DisplayLayout.Bands(1).Columns(i).CellActivation = Activation.NoEdit
                Case "INCLUDEINGETSINGLE"
                    grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = False
                    grdTables.DisplayLayout.Bands(1).Columns(i).Header.Caption = "Include in Select Single Row"
                    grdTables.DisplayLayout.Bands(1).Columns(i).Style = ColumnStyle.CheckBox
                    grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = Not _AllowGetSingle
                Case "INCLUDEINGETALL"
                    grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = False
                    grdTables.DisplayLayout.Bands(1).Columns(i).Header.Caption = "Include in Select All Rows"
                    grdTables.DisplayLayout.Bands(1).Columns(i).Style = ColumnStyle.CheckBox
                    grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = Not _AllowGetAll
                Case "DEFAULT_VALUE"
                    grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = False
                    grdTables.DisplayLayout.Bands(1).Columns(i).Header.Caption = "Default Value"
                    ' Default values matter only when an insert or update procedure is produced,
                    ' so either flag shows the column.
                    If _AllowInsert = True OrElse _AllowUpdate = True Then
                        grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = False
                    Else
                        grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = True
                    End If
                Case "COLUMN_ALIAS"
                    grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = False
                    grdTables.DisplayLayout.Bands(1).Columns(i).Header.Caption = "Column Alias"
                    ' Aliases apply to the select procedures, so the column shows if either select
                    ' option is allowed.
                    If _AllowGetAll = True OrElse _AllowGetSingle = True Then
                        grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = False
                    Else
                        grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = True
                    End If
                Case Else
                    grdTables.DisplayLayout.Bands(1).Columns(i).Hidden = True
            End Select


        Next

        ''Parameters
        grdTables.DisplayLayout.Bands(2).Columns(0).Header.Caption = "Table"
        ' Band 2 is laid out by position: only the table name and the editable alias in position 3
        ' stay visible.
        grdTables.DisplayLayout.Bands(2).Columns(0).CellActivation = Activation.NoEdit

        grdTables.DisplayLayout.Bands(2).Columns(1).Hidden = True
        grdTables.DisplayLayout.Bands(2).Columns(2).Hidden = True
        grdTables.DisplayLayout.Bands(2).Columns(3).Header.Caption = "Alias"
        grdTables.DisplayLayout.Bands(2).Columns(3).CellActivation = Activation.AllowEdit
        grdTables.DisplayLayout.Bands(2).Columns(4).Hidden = True
        grdTables.DisplayLayout.Bands(2).Columns(5).Hidden = True

        ' The count of band 3 columns is taken before the band is shown or hidden; hiding the band
        ' does not change its column count.
        intLastColumn = grdTables.DisplayLayout.Bands(3).Columns.Count - 1
        ' Parameter bands 2 and 3 are only relevant to the select procedures, so both are hidden
        ' when neither select option is allowed.
        If _AllowGetAll = False AndAlso _AllowGetSingle = False Then
            grdTables.DisplayLayout.Bands(2).Hidden = True
            grdTables.DisplayLayout.Bands(3).Hidden = True
        Else
            grdTables.DisplayLayout.Bands(2).Hidden = False
            grdTables.DisplayLayout.Bands(3).Hidden = False

        End If
        For i As Integer = 0 To intLastColumn

            Select Case grdTables.DisplayLayout.Bands(3).Columns(i).Key
                Case "TABLE_NAME"
                    grdTables.DisplayLayout.Bands(3).Columns(i).Hidden = False
                    grdTables.DisplayLayout.Bands(3).Columns(i).Header.Caption = "Table"
                    grdTables.DisplayLayout.Bands(3).Columns(i).CellActivation = Activation.NoEdit
                Case "COLUMN_NAME"
                    grdTables.DisplayLayout.Bands(3).Columns(i).Hidden = False
                    grdTables.DisplayLayout.Bands(3).Columns(i).Header.Caption = "Column"
                    grdTables.DisplayLayout.Bands(3).Columns(i).CellActivation = Activation.NoEdit
                Case "INCLUDEINGETSINGLE"
                    grdTables.DisplayLayout.Bands(3).Columns(i).Hidden = False
                    grdTables.DisplayLayout.Bands(3).Columns(i).Header.Caption = "Include in Select Single Row"
                    grdTables.DisplayLayout.Bands(3).Columns(i).Style = ColumnStyle.CheckBox
                    grdTables.DisplayLayout.Bands(3).Columns(i).Hidden = Not _AllowGetSingle
                    ' As with the band 0 options, demo mode makes these include checkboxes
                    ' read-only.
                    If _IsDemo = True Then
                        grdTables.DisplayLayout.Bands(3).Columns(i).CellActivation = Activation.NoEdit
                    Else
                        grdTables.DisplayLayout.Bands(3).Columns(i).CellActivation = Activation.AllowEdit
                    End If
                Case "INCLUDEINGETALL"
                    grdTables.DisplayLayout.Bands(3).Columns(i).Hidden = False
                    grdTables.DisplayLayout.Bands(3).Columns(i).Header.Caption = "Include in Select All Rows"
                    grdTables.DisplayLayout.Bands(3).Columns(i).Style = ColumnStyle.CheckBox
                    grdTables.DisplayLayout.Bands(3).Columns(i).Hidden = Not _AllowGetAll
                    If _IsDemo = True Then
                        grdTables.DisplayLayout.Bands(3).Columns(i).CellActivation = Activation.NoEdit
                    Else
                        grdTables.DisplayLayout.Bands(3).Columns(i).CellActivation = Activation.AllowEdit
                    End If
                Case "COLUMN_ALIAS"
                    grdTables.DisplayLayout.Bands(3).Columns(i).Hidden = False
                    grdTables.DisplayLayout.Bands(3).Columns(i).Header.Caption = "Column Alias"
                    If _AllowGetAll = True OrElse _AllowGetSingle = True Then
                        grdTables.DisplayLayout.Bands(3).Columns(i).Hidden = False
                    Else
                        grdTables.DisplayLayout.Bands(3).Columns(i).Hidden = True

                    End If
                Case Else
                    grdTables.DisplayLayout.Bands(3).Columns(i).Hidden = True
            End Select

        Next
    End Sub

    ''' <summary>
    ''' Ticks every visible option checkbox on every table row.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        ChangeProcSelection(True)
    End Sub

    ''' <summary>
    ''' Clears every visible option checkbox on every table row.
    ''' </summary>
    Private Sub btnDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeselectAll.Click
        ChangeProcSelection(False)
    End Sub

#End Region

#Region "Custom Function"
    ''' <summary>
    ''' Public entry point; ConnectionString and, if wanted, table should be set first.
    ''' </summary>
    Public Sub LoadTables()
        BuildDataSet()
    End Sub

    ''' <summary>
    ''' Reloads the whole table structure on each call, replacing _ds. The view is taken from the
    ''' first table of the returned dataset. A single quote in the table name is doubled so the
    ''' filter stays a valid string literal, for example Cust'Orders gives TABLE_NAME =
    ''' 'Cust''Orders'. An empty name clears the filter so all tables are listed.
    ''' </summary>
    Private Sub BuildDataSet()
        Dim db As New braneRia.DBStructure.DBStruct(ConnectionString)
        _ds = db.GetTableStructure
        Dim dv As DataView = _ds.Tables(0).DefaultView
        If _table <> "" Then
            dv.RowFilter = "TABLE_NAME = '" + _table.Replace("'", "''") + "'"
        Else
            dv.RowFilter = ""
        End If

        ' Binding here raises InitializeLayout, which applies the flags stored so far.
        grdTables.DataSource = dv
        grdTables.DataBind()

    End Sub
#End Region
    ''' <summary>
    ''' Shows or hides one band 0 option column by key and keeps the related child-band columns in
    ''' step with the stored flags.
    ''' </summary>
    Private Sub ColumnsDisplay(ByVal strSelected As String, ByVal Display As Boolean)
        grdTables.DisplayLayout.Bands(0).Columns(strSelected).Hidden = Not Display
        ' With a single table loaded, the filtered view leaves that table as the first row, so the
        ' option is locked and its checkbox is set directly from the flag instead of by the user.
        If _table.Trim <> "" Then
            grdTables.DisplayLayout.Bands(0).Columns(strSelected).CellActivation = Activation.NoEdit
            grdTables.Rows(0).Cells(strSelected).Value = Display
        End If


        ' Only the option just changed updates its own include column; columns shared by two
        ' options are recomputed from both stored flags.
        Select Case strSelected
            Case "CREATE_SELECT"
                grdTables.DisplayLayout.Bands(3).Columns("INCLUDEINGETALL").Hidden = Not Display
                grdTables.DisplayLayout.Bands(1).Columns("INCLUDEINGETALL").Hidden = Not Display
                ' For example, turning off Select All while Select Single is still allowed keeps
                ' the aliases visible, because _AllowGetSingle is still True.
                grdTables.DisplayLayout.Bands(1).Columns("COLUMN_ALIAS").Hidden = Not (_AllowGetAll OrElse _AllowGetSingle)
                grdTables.DisplayLayout.Bands(3).Columns("COLUMN_ALIAS").Hidden = Not (_AllowGetAll OrElse _AllowGetSingle)
                ' The aliases and the parameter bands 2 and 3 are hidden only when neither select
                ' option is allowed, as in InitializeLayout.
                grdTables.DisplayLayout.Bands(2).Hidden = Not (_AllowGetAll OrElse _AllowGetSingle)
                grdTables.DisplayLayout.Bands(3).Hidden = Not (_AllowGetAll OrElse _AllowGetSingle)
            Case "CREATE_SELECT_SINGLE"
                ' Mirrors the CREATE_SELECT case for the single-row include columns in bands 1 and
                ' 3.
                grdTables.DisplayLayout.Bands(1).Columns("INCLUDEINGETSINGLE").Hidden = Not Display
                grdTables.DisplayLayout.Bands(3).Columns("INCLUDEINGETSINGLE").Hidden = Not Display
                grdTables.DisplayLayout.Bands(1).Columns("COLUMN_ALIAS").Hidden = Not (_AllowGetAll OrElse _AllowGetSingle)
                grdTables.DisplayLayout.Bands(3).Columns("COLUMN_ALIAS").Hidden = Not (_AllowGetAll OrElse _AllowGetSingle)
                grdTables.DisplayLayout.Bands(2).Hidden = Not (_AllowGetAll OrElse _AllowGetSingle)
                grdTables.DisplayLayout.Bands(3).Hidden = Not (_AllowGetAll OrElse _AllowGetSingle)

            Case "CREATE_INSERT", "CREATE_UPDATE"
                ' Insert and update share this one column, hidden only when neither is allowed.
                grdTables.DisplayLayout.Bands(1).Columns("DEFAULT_VALUE").Hidden = Not (_AllowInsert OrElse _AllowUpdate)
        End Select
    End Sub
   
    ''' <summary>
    ''' Sets 1 for select and 0 for deselect in the option cells of each table row. Column 0, the
    ''' table name, is skipped by starting at 1.
    ''' </summary>
    Private Sub ChangeProcSelection(ByVal blnSelection As Boolean)
        With grdTables
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdTables.Rows
                ' Only table rows in band 0 carry the procedure options; any other rows are passed
                ' over.
                If row.Band.Index = 0 Then
                    For i As Integer = 1 To row.Cells.Count - 1
                        ' Hidden columns are left unchanged, so options that are not allowed keep
                        ' their current value.
                        If row.Cells(i).Column.Hidden = False Then
                            ' Visible columns other than the five procedure options, such as the
                            ' alias, are skipped so their values are not overwritten.
                            If row.Cells(i).Column.Key <> "CREATE_INSERT" AndAlso _
                                row.Cells(i).Column.Key <> "CREATE_UPDATE" AndAlso _
                                row.Cells(i).Column.Key <> "CREATE_SELECT" AndAlso _
                                row.Cells(i).Column.Key <> "CREATE_SELECT_SINGLE" AndAlso _
                                row.Cells(i).Column.Key <> "CREATE_DELETE" Then

                                Continue For
                            End If

                            If blnSelection Then
                                row.Cells(i).Value = 1
                            Else
                                row.Cells(i).Value = 0
                            End If
                        End If
                    Next
                End If
            Next
        End With
    End Sub
End Class
