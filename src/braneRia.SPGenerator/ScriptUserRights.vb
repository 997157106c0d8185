' Shows user permissions in a two-level grid and keeps each permission row's Grant, With Grant and
' Deny boxes consistent. LoadUsers gets the data from DBStruct, stores it in the dataset that ds
' returns, and binds it to the grid. InitializeLayout then sets captions, hides columns and makes
' columns read-only or checkboxes, all by position. ConnectionString must be set before LoadUsers
' is called.
Imports braneRia.DBStructure

Public Class ScriptUserRights

#Region "Properties"
    Private _connectionString As String
    ''' <summary>
    ''' Holds the dataset from the last load, so ds returns Nothing until LoadUsers has run.
    ''' </summary>
    Private _ds As DataSet
    Public Property ConnectionString() As String
        Get
            Return _connectionString
        End Get
        Set(ByVal value As String)
            _connectionString = value
        End Set
    End Property
    Public ReadOnly Property ds() As DataSet
        Get
            Return _ds
        End Get
    End Property
#End Region


    Private Sub grdUsers_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdUsers.CellChange
        ' Cells 2, 3 and 4 are the Grant, With Grant and Deny columns captioned in
        ' InitializeLayout. The rules act only when a box becomes checked, so unchecking a box
        ' leaves the other boxes as they are.
        Select Case e.Cell.Column.Key
            Case "grant"
                If e.Cell.Text = "True" Then
                    ' Grant and Deny cannot both be set, so checking Grant clears Deny.
                    e.Cell.Row.Cells(4).Value = False
                End If
                Exit Select

            Case "withgrant"
                If e.Cell.Text = "True" Then
                    ' With Grant implies Grant, so checking it also checks Grant and clears Deny.
                    e.Cell.Row.Cells(2).Value = True
                    e.Cell.Row.Cells(4).Value = False
                End If
                Exit Select

            Case "deny"
                If e.Cell.Text = "True" Then
                    ' Deny excludes both grant options, so checking it clears Grant and With
                    ' Grant.
                    e.Cell.Row.Cells(2).Value = False
                    e.Cell.Row.Cells(3).Value = False
                End If
                Exit Select
        End Select
    End Sub

    Private Sub grdUsers_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdUsers.ClickCellButton
    End Sub

    Private Sub grdUsers_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grdUsers.InitializeLayout
        grdUsers.DisplayLayout.Bands(0).Columns(0).Header.Caption = "Users"
        grdUsers.DisplayLayout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        grdUsers.DisplayLayout.Bands(0).Columns(1).Hidden = True

        ' Band 1 holds the child permission rows under each user in band 0. The column indexes
        ' used here must match the column order of the returned tables.
        grdUsers.DisplayLayout.Bands(1).Columns(0).Hidden = True
        grdUsers.DisplayLayout.Bands(1).Columns(1).Header.Caption = "Permission"
        grdUsers.DisplayLayout.Bands(1).Columns(1).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        grdUsers.DisplayLayout.Bands(1).Columns(2).Header.Caption = "Grant"
        grdUsers.DisplayLayout.Bands(1).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox

        grdUsers.DisplayLayout.Bands(1).Columns(3).Header.Caption = "With Grant"
        grdUsers.DisplayLayout.Bands(1).Columns(3).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox

        grdUsers.DisplayLayout.Bands(1).Columns(4).Header.Caption = "Deny"
        grdUsers.DisplayLayout.Bands(1).Columns(4).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
    End Sub

    Public Sub LoadUsers()
        BuildDataSet()
    End Sub

    Private Sub BuildDataSet()
        ' A new DBStruct is built from the current ConnectionString on every load, so changing the
        ' property affects only the next LoadUsers.
        Dim db As New DBStruct(ConnectionString)
        _ds = db.GetUserInformation
        grdUsers.DataSource = _ds
        grdUsers.DataBind()
    End Sub
End Class
