' Stand-in for Infragistics UltraWinGrid (not served): shows a bound DataView or DataSet as bands,
' one DataGridView a band. Band 0 holds the rows; each later band holds, through the DataSet's
' relations, the child rows of the row chosen in the band above. Only the members that the
' project calls are here; appearance members hold their values.
Imports System.Collections.ObjectModel

Namespace Infragistics.Win.UltraWinGrid

    Public Enum Activation
        AllowEdit
        NoEdit
    End Enum

    Public Enum ColumnStyle
        [Default]
        CheckBox
    End Enum

    Public Enum AutoFitStyle
        None
        ResizeAllColumns
    End Enum

    Public Enum AllowAddNew
        [Default]
        No
    End Enum

    Public Enum AllowRowSummaries
        [Default]
        [False]
    End Enum

    Public Enum FilterUIType
        [Default]
        FilterRow
    End Enum

    Public Enum HeaderClickAction
        [Default]
        SortSingle
    End Enum

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs
        Public ReadOnly Property Layout As UltraGridLayout

        Public Sub New(ByVal layout As UltraGridLayout)
            Me.Layout = layout
        End Sub
    End Class

    Public Class CellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Cell As UltraGridCell

        Public Sub New(ByVal cell As UltraGridCell)
            Me.Cell = cell
        End Sub
    End Class

    ''' <summary>
    ''' In this stub these settings only hold their values. A band's view always forbids adding and
    ''' deleting rows whatever AllowAddNew or AllowDelete say, and filtering, summaries and header
    ''' clicks follow no setting. The Infragistics grid applies them to the display.
    ''' </summary>
    Public Class UltraGridOverride
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowRowFiltering As DefaultableBoolean
        Public Property AllowRowSummaries As AllowRowSummaries
        Public Property AllowUpdate As DefaultableBoolean
        Public Property CardAreaAppearance As Appearance
        Public Property FilterUIType As FilterUIType
        Public Property HeaderAppearance As Appearance
        Public Property HeaderClickAction As HeaderClickAction
        Public Property RowSelectorAppearance As Appearance
        Public Property SelectedRowAppearance As Appearance
        Public Property WrapHeaderText As DefaultableBoolean
    End Class

    Public Class UltraGridLayout
        Public Property Appearance As Appearance
        Public Property AutoFitStyle As AutoFitStyle
        Public ReadOnly Property Override As New UltraGridOverride
        Public ReadOnly Property Bands As New List(Of UltraGridBand)
    End Class

    Public Class UltraGridBand
        Private ReadOnly _grid As UltraGrid
        Private _hidden As Boolean
        Friend ReadOnly View As New DataGridView
        Friend ReadOnly Source As BindingSource
        Friend ReadOnly Table As DataTable

        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Columns As New ColumnsCollection
        Public ReadOnly Property Override As New UltraGridOverride
        ''' <summary>
        ''' Adding to SortedColumns sorts nothing here, and ColHeaderLines does not change the
        ''' header height. In the Infragistics grid both show on the display.
        ''' </summary>
        Public ReadOnly Property SortedColumns As New List(Of UltraGridColumn)
        Public Property ColHeaderLines As Integer = 1

        Public Property Hidden As Boolean
            Get
                Return _hidden
            End Get
            Set(ByVal value As Boolean)
                _hidden = value
                View.Visible = Not value
                _grid.PerformLayout()
            End Set
        End Property

        Friend Sub New(ByVal grid As UltraGrid, ByVal index As Integer, ByVal table As DataTable, ByVal source As BindingSource)
            _grid = grid
            Me.Index = index
            Me.Table = table
            Me.Source = source
            View.AutoGenerateColumns = False
            View.AllowUserToAddRows = False
            View.AllowUserToDeleteRows = False
            ' Columns always fill the view's width here, whatever DisplayLayout.AutoFitStyle
            ' holds. The Infragistics grid stretches columns only under ResizeAllColumns.
            View.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            For Each dataColumn As DataColumn In table.Columns
                Dim column As New UltraGridColumn(Me, dataColumn.ColumnName)
                Columns.Add(column)
                View.Columns.Add(NewViewColumn(column))
            Next
            View.DataSource = source
        End Sub

        Private Function NewViewColumn(ByVal column As UltraGridColumn) As DataGridViewColumn
            Dim viewColumn As DataGridViewColumn
            If IsCheckBox(column) Then
                viewColumn = New DataGridViewCheckBoxColumn With {.CellTemplate = New FlagCell}
            Else
                viewColumn = New DataGridViewTextBoxColumn
            End If
            viewColumn.Name = column.Key
            viewColumn.DataPropertyName = column.Key
            viewColumn.ValueType = Table.Columns(column.Key).DataType
            ShowSettings(column, viewColumn)
            Return viewColumn
        End Function

        Private Shared Sub ShowSettings(ByVal column As UltraGridColumn, ByVal viewColumn As DataGridViewColumn)
            viewColumn.HeaderText = column.Header.Caption
            viewColumn.Visible = Not column.Hidden
            viewColumn.ReadOnly = column.CellActivation = Activation.NoEdit
        End Sub

        Private Function IsCheckBox(ByVal column As UltraGridColumn) As Boolean
            Return column.Style = ColumnStyle.CheckBox OrElse Table.Columns(column.Key).DataType Is GetType(Boolean)
        End Function

        ''' <summary>Shows a column's settings in the band's view.</summary>
        Friend Sub Apply(ByVal column As UltraGridColumn)
            Dim position As Integer = Columns.IndexOf(column)
            Dim viewColumn As DataGridViewColumn = View.Columns(position)
            If IsCheckBox(column) <> TypeOf viewColumn Is DataGridViewCheckBoxColumn Then
                View.Columns.RemoveAt(position)
                View.Columns.Insert(position, NewViewColumn(column))
            Else
                ShowSettings(column, viewColumn)
            End If
        End Sub
    End Class

    ''' <summary>A check box that also shows a 0/1 column: ticked for 1, and it writes 1 or 0 back.</summary>
    Friend Class FlagCell
        Inherits DataGridViewCheckBoxCell

        Protected Overrides Function GetValue(ByVal rowIndex As Integer) As Object
            Dim value As Object = MyBase.GetValue(rowIndex)
            If TypeOf value Is Integer Then Return CInt(value) <> 0
            Return value
        End Function

        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
            If ValueType Is GetType(Integer) Then Return If(CBool(formattedValue), 1, 0)
            Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
        End Function
    End Class

    Public Class ColumnsCollection
        Inherits KeyedCollection(Of String, UltraGridColumn)

        Protected Overrides Function GetKeyForItem(ByVal item As UltraGridColumn) As String
            Return item.Key
        End Function
    End Class

    Public Class ColumnHeader
        Private ReadOnly _column As UltraGridColumn
        Private _caption As String

        Friend Sub New(ByVal column As UltraGridColumn)
            _column = column
            _caption = column.Key
        End Sub

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                _column.Band.Apply(_column)
            End Set
        End Property
    End Class

    Public Class UltraGridColumn
        Private _hidden As Boolean
        Private _cellActivation As Activation
        Private _style As ColumnStyle

        Public ReadOnly Property Key As String
        Public ReadOnly Property Header As ColumnHeader
        Public ReadOnly Property Band As UltraGridBand

        Friend Sub New(ByVal band As UltraGridBand, ByVal key As String)
            Me.Band = band
            Me.Key = key
            Header = New ColumnHeader(Me)
        End Sub

        Public Property Hidden As Boolean
            Get
                Return _hidden
            End Get
            Set(ByVal value As Boolean)
                _hidden = value
                Band.Apply(Me)
            End Set
        End Property

        Public Property CellActivation As Activation
            Get
                Return _cellActivation
            End Get
            Set(ByVal value As Activation)
                _cellActivation = value
                Band.Apply(Me)
            End Set
        End Property

        Public Property Style As ColumnStyle
            Get
                Return _style
            End Get
            Set(ByVal value As ColumnStyle)
                _style = value
                Band.Apply(Me)
            End Set
        End Property
    End Class

    Public Class UltraGridRow
        Public ReadOnly Property Band As UltraGridBand
        Public ReadOnly Property Cells As New CellsCollection
        Friend ReadOnly DataRow As DataRow

        Friend Sub New(ByVal band As UltraGridBand, ByVal row As DataRowView)
            Me.Band = band
            DataRow = row.Row
            For Each column As UltraGridColumn In band.Columns
                Cells.Add(New UltraGridCell(Me, column))
            Next
        End Sub
    End Class

    Public Class CellsCollection
        Inherits KeyedCollection(Of String, UltraGridCell)

        Protected Overrides Function GetKeyForItem(ByVal item As UltraGridCell) As String
            Return item.Column.Key
        End Function
    End Class

    Public Class UltraGridCell
        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property Column As UltraGridColumn

        Friend Sub New(ByVal row As UltraGridRow, ByVal column As UltraGridColumn)
            Me.Row = row
            Me.Column = column
        End Sub

        ''' <summary>Read from and written to the bound DataRow.</summary>
        Public Property Value As Object
            Get
                Return Row.DataRow(Column.Key)
            End Get
            Set(ByVal value As Object)
                Row.DataRow(Column.Key) = value
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                Return Convert.ToString(Value)
            End Get
        End Property
    End Class

    Public Class UltraGrid
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)
        Public Event CellChange(ByVal sender As Object, ByVal e As CellEventArgs)
        ''' <summary>
        ''' This stub never raises ClickCellButton, and no column here shows a button. The
        ''' Infragistics grid raises it when a cell's button is clicked.
        ''' </summary>
        Public Event ClickCellButton(ByVal sender As Object, ByVal e As CellEventArgs)

        Public ReadOnly Property DisplayLayout As New UltraGridLayout
        ''' <summary>A DataView, or a DataSet whose first table is band 0.</summary>
        Public Property DataSource As Object

        ''' <summary>The rows of band 0, as the band shows them.</summary>
        Public ReadOnly Property Rows As List(Of UltraGridRow)
            Get
                ' Each call builds new row objects, so two reads never give the same row. Before
                ' DataBind, the empty Bands list throws here, whereas the Infragistics grid keeps
                ' its rows and gives none when unbound.
                Dim band As UltraGridBand = DisplayLayout.Bands(0)
                Dim result As New List(Of UltraGridRow)
                For Each row As DataRowView In band.Source
                    result.Add(New UltraGridRow(band, row))
                Next
                Return result
            End Get
        End Property

        ''' <summary>Makes a band for the bound table and one for each child table below it, then
        ''' raises InitializeLayout.</summary>
        Public Sub DataBind()
            Controls.Clear()
            DisplayLayout.Bands.Clear()
            Dim table As DataTable
            Dim source As Object
            If TypeOf DataSource Is DataSet Then
                table = CType(DataSource, DataSet).Tables(0)
                source = table.DefaultView
            Else
                ' Any source that is not a DataSet is cast to DataView, so a DataTable throws
                ' InvalidCastException. The Infragistics grid also binds DataTables and other
                ' lists.
                table = CType(DataSource, DataView).Table
                source = DataSource
            End If
            ' A new BindingSource clears the view's filter; band 0 keeps it.
            Dim rowFilter As String = CType(source, DataView).RowFilter
            Dim binding As New BindingSource(source, "") With {.Filter = rowFilter}
            Do
                Dim band As New UltraGridBand(Me, DisplayLayout.Bands.Count, table, binding)
                AddHandler band.View.CellContentClick, AddressOf View_CellContentClick
                AddHandler band.View.CurrentCellChanged, AddressOf View_CurrentCellChanged
                AddHandler band.View.CellValueChanged, AddressOf View_CellValueChanged
                DisplayLayout.Bands.Add(band)
                Controls.Add(band.View)
                If table.ChildRelations.Count = 0 Then Exit Do
                ' Only the first child relation of each table gets a band. The Infragistics grid
                ' makes a band for every relation.
                Dim relation As DataRelation = table.ChildRelations(0)
                Dim parent As BindingSource = band.Source
                Dim children As New BindingSource(ChildRows(parent, relation), "")
                AddHandler parent.CurrentChanged, Sub() children.DataSource = ChildRows(parent, relation)
                binding = children
                table = relation.ChildTable
            Loop
            PerformLayout()
            RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
        End Sub

        ''' <summary>The child rows of the parent band's current row.</summary>
        Private Shared Function ChildRows(ByVal parent As BindingSource, ByVal relation As DataRelation) As DataView
            Dim current As DataRowView = TryCast(parent.Current, DataRowView)
            If current Is Nothing Then Return relation.ChildTable.Clone().DefaultView
            Return current.CreateChildView(relation)
        End Function

        ''' <summary>Stacks the shown bands, each as high as the others.</summary>
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim shown As New List(Of DataGridView)
            For Each band As UltraGridBand In DisplayLayout.Bands
                If Not band.Hidden Then shown.Add(band.View)
            Next
            For i As Integer = 0 To shown.Count - 1
                shown(i).SetBounds(0, i * Height \ shown.Count, Width, Height \ shown.Count)
            Next
        End Sub

        ''' <summary>A click on a check box changes the cell at once.</summary>
        Private Sub View_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            Dim view As DataGridView = CType(sender, DataGridView)
            If e.RowIndex >= 0 AndAlso TypeOf view(e.ColumnIndex, e.RowIndex) Is DataGridViewCheckBoxCell Then view.EndEdit()
        End Sub

        ''' <summary>The bands below show the children of the row chosen in a band.</summary>
        Private Sub View_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim view As DataGridView = CType(sender, DataGridView)
            For Each band As UltraGridBand In DisplayLayout.Bands
                If band.View Is view AndAlso view.CurrentCell IsNot Nothing Then band.Source.Position = view.CurrentCell.RowIndex
            Next
        End Sub

        Private Sub View_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 Then Return
            For Each band As UltraGridBand In DisplayLayout.Bands
                If band.View Is sender Then
                    band.Source.EndEdit()
                    Dim row As New UltraGridRow(band, CType(band.Source(e.RowIndex), DataRowView))
                    ' In this stub CellChange is raised only after the value has reached the
                    ' DataRow, so Cell.Value already holds the new value. In the Infragistics grid
                    ' it is raised during editing, while Value still holds the old value and Text
                    ' the new one.
                    RaiseEvent CellChange(Me, New CellEventArgs(row.Cells(e.ColumnIndex)))
                End If
            Next
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
