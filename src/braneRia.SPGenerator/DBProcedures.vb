#Region "Namespaces used"
Imports System
Imports System.Data
Imports System.Text
#End Region

''' <summary>
''' Builds T-SQL scripts as plain text from column metadata in DataView rows (COLUMN_NAME,
''' DATA_TYPE, ISPRIMARY, IDENTITYCOLUMN, the INCLUDEIN flags, CONSTRAINT_NAME and so on). Nothing
''' here runs the scripts.
''' </summary>
Public Class DBProcedures

    ''' <summary>
    ''' The connection string is write-only. It is used only when joining a parent table, to read
    ''' the key columns that the foreign key references.
    ''' </summary>
    Public WriteOnly Property cnnStr As String
        Set(ByVal value As String)
            _cnnStr = value
        End Set
    End Property

    Private _cnnStr As String
    Private _GenerateDropScript As Boolean

#Region "Public Properties"
    ''' <summary>
    ''' VB creates the backing fields _ProcedurePrefix, _RemoveTableKeywords and _ProcedureSuffix
    ''' for these auto-properties, and the private methods read those fields directly.
    ''' </summary>
    Public Property ProcedurePrefix() As String
    ''' <summary>
    ''' Semicolon-separated text to strip from table names when building procedure names, for
    ''' example "ACC_;_DETAIL".
    ''' </summary>
    Public Property RemoveTableKeywords() As String
    Public Property ProcedureSuffix() As String
    Public Property IncludeErrorChecking() As Boolean
    Public Property GenerateDropScript() As Boolean
        Get
            Return _GenerateDropScript
        End Get
        Set(ByVal value As Boolean)
            _GenerateDropScript = value
        End Set
    End Property


#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Gets semicolon seperated keywords into array
    ''' </summary>
    ''' <returns>string array</returns>
    ''' <remarks></remarks>
    Private Function GetKeyWords() As String()
        ' A semicolon at index 0 does not count as a separator, so a string such as ";ACC_" is
        ' kept whole as a single keyword and is not split.
        If _RemoveTableKeywords.IndexOf(";") > 0 Then
            Return _RemoveTableKeywords.Split(";")
        Else
            ' Declaring with upper bound 1 gives two elements, and the second stays Nothing.
            ' GetTableNameForProcedure skips null or empty entries, so the extra slot removes
            ' nothing.
            Dim ArrKeyWords(1) As String
            ArrKeyWords(0) = _RemoveTableKeywords
            Return ArrKeyWords
        End If
    End Function

    ''' <summary>
    ''' Gets stored procedure signature
    ''' </summary>
    ''' <param name="strPrefix">Stored Procedure Prefix String</param>
    ''' <param name="strSuffix">Stored Procedure Suffix String</param>
    ''' <param name="strTable">Table NAme</param>
    ''' <param name="dview">Parameters for procedure</param>
    ''' <returns>Stored procedure signature</returns>
    ''' <remarks></remarks>
    Private Function GetProcedureSignature(ByVal strPrefix As String, ByVal strSuffix As String, ByVal strTable As String, ByVal dview As DataView, ByVal strProcedureFor As String) As String
        Dim strComments As String
        Dim strBuilder As New StringBuilder
        ' The header comment is written before CREATE PROCEDURE so that it is stored as part of
        ' the procedure text.
        strComments = Me.GetStoredProcedureComment(GetProcedureName(strPrefix, strSuffix, strTable), strTable) 'Comments to be displayed
        strBuilder.Append(strComments)
        strBuilder.Append("CREATE PROCEDURE ")
        strBuilder.Append(GetProcedureName(strPrefix, strSuffix, strTable))
        strBuilder.AppendLine()
        ' DisplayParmDataType is True here, so each parameter is declared with its SQL type.
        strBuilder.Append(Me.GetParameters(dview, strProcedureFor, True)) 'procedure parameters
        strBuilder.Append("AS")
        strBuilder.AppendLine()
        ' SET NOCOUNT ON stops row-count messages from being sent with each statement the
        ' procedure runs.
        strBuilder.AppendLine("SET NOCOUNT ON")

        Return strBuilder.ToString
    End Function

    ''' <summary>
    ''' Gets Parameter list seperated by comma in the required format
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetParameters(ByVal dview As DataView, ByVal strParametersFor As String, ByVal DisplayParmDataType As Boolean) As String
        Dim strBuilder As New StringBuilder
        Dim topCount As Integer = dview.Count - 1
        Dim colCount As Integer
        For colCount = 0 To topCount
            ' The parameter rules are: non-key columns go into insert and update, key columns go
            ' into update, and into insert unless they are identity columns (the loop at Skiploop
            ' adds them for delete and getsingle), and getall gets no parameters.
            If dview(colCount)("ISPRIMARY") = 0 Then
                If strParametersFor = "insert" Then
                    GoTo AddParameters
                ElseIf strParametersFor = "update" Then
                    GoTo AddParameters
                End If

            ElseIf dview(colCount)("ISPRIMARY") = 1 Then
                If strParametersFor = "update" OrElse (strParametersFor = "insert" AndAlso dview(colCount)("IDENTITYCOLUMN") = 0) Then
                    GoTo AddParameters
                End If
            End If
            GoTo Skiploop

            ' The comma that separates a parameter from the one before it ends that one's line.
AddParameters:  If strBuilder.Length > 0 Then strBuilder.Insert(strBuilder.Length - Environment.NewLine.Length, ",")
            strBuilder.Append("@")
            strBuilder.Append(dview(colCount)("COLUMN_NAME"))
            If DisplayParmDataType Then
                strBuilder.Append(" ")
                strBuilder.Append(dview(colCount)("DATA_TYPE"))
                ' The size is added only for these types. For example, VARCHAR with length 50
                ' gives "VARCHAR(50)", and DECIMAL with precision 18 and scale 2 gives
                ' "DECIMAL(18, 2)".
                Select Case dview(colCount)("DATA_TYPE").ToString.ToUpper
                    Case "VARCHAR", "CHAR", "NVARCHAR", "NCHAR", "DECIMAL", "NUMERIC"
                        strBuilder.Append("(")
                        Select Case dview(colCount)("DATA_TYPE").ToString.ToUpper
                            Case "VARCHAR", "CHAR", "NVARCHAR", "NCHAR"
                                ' A length of -1 stands for an unlimited (max) column.
                                strBuilder.Append(IIf(dview(colCount)("CHARACTER_MAXIMUM_LENGTH") = -1, "max", dview(colCount)("CHARACTER_MAXIMUM_LENGTH")))
                            Case "DECIMAL", "NUMERIC"
                                strBuilder.Append(dview(colCount)("NUMERIC_PRECISION"))
                                strBuilder.Append(", ")
                                strBuilder.Append(dview(colCount)("NUMERIC_SCALE"))
                        End Select
                        strBuilder.Append(")")
                End Select
            End If
            If strParametersFor = "insert" OrElse strParametersFor = "update" Then
                ' The default text is copied exactly as stored, which makes the parameter optional
                ' in the generated procedure. It must therefore already be valid T-SQL.
                If Not dview(colCount)("Default_Value").ToString.Trim = "" Then
                    strBuilder.Append(" = ")
                    strBuilder.Append(dview(colCount)("Default_Value"))
                End If
            End If
            strBuilder.AppendLine()
            Continue For

' Every row that did not jump to AddParameters lands here. Only primary key columns for delete and
' getsingle produce a parameter on this path, with its type but never a default. For getall,
' nothing is written at all.
Skiploop:   If dview(colCount)("ISPRIMARY") = 1 AndAlso (strParametersFor = "delete" Or strParametersFor = "getsingle") Then
                If strBuilder.Length > 0 Then strBuilder.Insert(strBuilder.Length - Environment.NewLine.Length, ",")
                strBuilder.Append("@")
                strBuilder.Append(dview(colCount)("COLUMN_NAME"))
                strBuilder.Append(" ")
                strBuilder.Append(dview(colCount)("DATA_TYPE"))
                Select Case dview(colCount)("DATA_TYPE").ToString.ToUpper
                    Case "VARCHAR", "CHAR", "NVARCHAR", "NCHAR", "DECIMAL", "NUMERIC"
                        strBuilder.Append("(")
                        Select Case dview(colCount)("DATA_TYPE").ToString.ToUpper
                            Case "VARCHAR", "CHAR", "NVARCHAR", "NCHAR"
                                strBuilder.Append(dview(colCount)("CHARACTER_MAXIMUM_LENGTH"))
                            Case "DECIMAL", "NUMERIC"
                                strBuilder.Append(dview(colCount)("NUMERIC_PRECISION"))
                                strBuilder.Append(", ")
                                strBuilder.Append(dview(colCount)("NUMERIC_SCALE"))
                        End Select
                        strBuilder.Append(")")
                End Select
                strBuilder.AppendLine()
            End If
        Next
        Return strBuilder.ToString
    End Function

    ''' <summary>
    ''' Gets primary table name for procedure 
    ''' For example, if table name is S_ACC_DETAIL and @keywords is ACC_DETAIL 
    ''' the table name for procedure would be S_
    ''' </summary>
    ''' <param name="strTableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetTableNameForProcedure(ByVal strTableName As String) As String
        ' RemoveTableKeywords must not be Nothing, because Trim is called on it. The constructor
        ' sets it to an empty string for that reason.
        If _RemoveTableKeywords.Trim <> "" Then
            Dim topCount, i As Int32, strKeywords() As String
            strKeywords = GetKeyWords()
            topCount = strKeywords.GetUpperBound(0)
            Dim strPrimaryTable As String = strTableName
            'Remove known text found in all or most of the table names
            For i = 0 To topCount
                If Not String.IsNullOrEmpty(strKeywords(i)) Then
                    ' String.Replace is case-sensitive and removes every occurrence. Keywords are
                    ' applied in list order, so an earlier removal changes the text that later
                    ' keywords are matched against.
                    strPrimaryTable = strPrimaryTable.Replace(strKeywords(i), "")
                End If
            Next
            Return strPrimaryTable
        Else
            Return strTableName
        End If
    End Function

    ''' <summary>
    ''' Gets stored procedure name
    ''' </summary>
    ''' <param name="strPrefix">Stored Procedure Prefix String</param>
    ''' <param name="strSuffix">Stored Procedure Suffix String</param>
    ''' <param name="strTableName">Table NAme</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetProcedureName(ByVal strPrefix As String, ByVal strSuffix As String, ByVal strTableName As String) As String
        Dim strProcedureName As New StringBuilder
        ' The order is class prefix, then call prefix, then reduced table name, then call suffix,
        ' then class suffix, each one trimmed. For example, "usp" + "Get" + "Orders" + "All" + ""
        ' gives "uspGetOrdersAll".
        strProcedureName.Append(_ProcedurePrefix.Trim)
        strProcedureName.Append(strPrefix.Trim)
        strProcedureName.Append(GetTableNameForProcedure(strTableName).Trim)
        strProcedureName.Append(strSuffix.Trim)
        strProcedureName.Append(_ProcedureSuffix.Trim)

        Return strProcedureName.ToString

    End Function
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Gets User or Role Permissions
    ''' </summary>
    ''' <param name="strPrefix">Procedure Prefix</param>
    ''' <param name="strSuffix">Procedure Suffix</param>
    ''' <param name="strTableName">Table Name</param>
    ''' <param name="ds">Dataset</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUserPermissions(ByVal strPrefix As String, ByVal strSuffix As String, ByVal strTableName As String, ByVal ds As DataSet) As String
        Dim dr As DataRow
        Dim dv As DataView
        Dim permRow As DataRowView
        Dim principalID As Int32
        Dim strGrant As New StringBuilder
        Dim strProcName As String = GetProcedureName(strPrefix, strSuffix, strTableName)
        ' Tables(0) holds one row per principal (principal_id, name). Tables(1) holds that
        ' principal's permission rows (permission, grant, deny, withgrant).
        dv = ds.Tables(1).DefaultView
        For Each dr In ds.Tables(0).Rows
            principalID = dr("principal_id")
            ' This sets the filter on the shared DefaultView of Tables(1), so that view stays
            ' filtered to the last principal after the method returns.
            dv.RowFilter = "principal_id = " & principalID
            For Each permRow In dv
                ' A row with both grant and deny set produces only the GRANT, because deny is
                ' tested only in the ElseIf.
                If permRow("grant") = True Then
                    strGrant.Append("GRANT ")
                    strGrant.Append(permRow("permission").ToString.ToUpper)
                    strGrant.Append(" ON ")
                    strGrant.Append(strProcName)
                    strGrant.Append(" TO ")
                    strGrant.Append(dr("name"))
                    If permRow("withgrant") Then
                        ' WITH GRANT OPTION lets the grantee pass the permission on to others.
                        strGrant.Append(" WITH GRANT OPTION ")
                    End If
                    strGrant.AppendLine()
                    ' Each statement is followed by GO so that it runs as its own batch.
                    strGrant.Append("GO")
                    strGrant.AppendLine()
                ElseIf permRow("deny") = True Then
                    strGrant.Append("DENY ")
                    strGrant.Append(permRow("permission").ToString.ToUpper)
                    strGrant.Append(" ON ")
                    strGrant.Append(strProcName)
                    strGrant.Append(" TO ")
                    strGrant.Append(dr("name"))
                    ' CASCADE also denies the permission to any principals this principal had
                    ' granted it on to.
                    strGrant.Append(" CASCADE ")
                    strGrant.AppendLine()
                    strGrant.Append("GO")
                    strGrant.AppendLine()
                End If
            Next
        Next
        Return strGrant.ToString
    End Function

    ''' <summary>
    ''' Gets stored procedure syntax
    ''' </summary>
    ''' <param name="strTableName">Table name for which syntax needs to be generated</param>
    ''' <param name="dview">Table column details</param>
    ''' <param name="strProcedureFor">Type of procedure, getall, getsingle, update, delete, insert etc.,</param>
    ''' <param name="dviewParentTables">Include parent table details for getall and getsingle stored procedures</param>
    ''' <param name="dviewParentColumns">Include parent table column details for getall and getsingle stored procedures</param>
    ''' <param name="strTableAlias">Table Alias</param>
    ''' <returns>Stored procedure syntax</returns>
    ''' <remarks></remarks>
    Public Function GetProcedureSyntax(ByVal Prefix As String, ByVal Suffix As String, ByVal strTableName As String, ByVal dview As DataView, ByVal strProcedureFor As String, Optional ByVal dviewParentTables As DataView = Nothing, Optional ByVal dviewParentColumns As DataView = Nothing, Optional ByVal strTableAlias As String = "") As String
        Dim strProc As String = ""
        ' Types are matched case-insensitively here. An unrecognised type leaves strProc empty,
        ' and with GenerateDropScript on, the result is then only the drop script.
        Select Case strProcedureFor.ToLower
            Case "insert"
                strProc = GetInsertProcedureSyntax(Prefix, Suffix, strTableName, dview)
            Case "update"
                strProc = GetUpdateProcedureSyntax(Prefix, Suffix, strTableName, dview)
            Case "delete"
                strProc = GetDeleteProcedureSyntax(Prefix, Suffix, strTableName, dview)
            Case "getsingle"
                strProc = GetGetSingleProcedureSyntax(Prefix, Suffix, strTableName, dview, dviewParentTables, dviewParentColumns, strTableAlias)
            Case "getall"
                strProc = GetGetAllProcedureSyntax(Prefix, Suffix, strTableName, dview, dviewParentTables, dviewParentColumns, strTableAlias)
        End Select
        If _GenerateDropScript Then
            Dim strDropscript As String
            Dim strTable As String
            Dim strProcname As String
            strTable = GetTableNameForProcedure(strTableName)
            ' The parts are joined in the same order as GetProcedureName, and trimmed as there, so
            ' the drop targets the name that the CREATE statement uses.
            strProcname = _ProcedurePrefix.Trim & Prefix.Trim & strTable.Trim & Suffix.Trim & _ProcedureSuffix.Trim
            ' Types P and PC in sys.objects cover both T-SQL and CLR stored procedures.
            strDropscript = "If Exists(SELECT * FROM sys.objects Where object_id = OBJECT_ID(N'dbo.[" & strProcname & "]') AND type in (N'P', N'PC'))" & vbCrLf & _
                            "DROP PROCEDURE [dbo].[" & strProcname & "]" & vbCrLf & _
                            " GO " & vbCrLf
            ' The drop goes in front, ending in GO, because CREATE PROCEDURE has to be the first
            ' statement in its batch.
            strProc = strDropscript & strProc
        End If

        Return strProc

    End Function

    ''' <summary>
    ''' Gets Insert Stored Procedure Syntax
    ''' </summary>
    ''' <param name="strTableName">Table Name</param>
    ''' <param name="dview">Table column details</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetInsertProcedureSyntax(ByVal Prefix As String, ByVal Suffix As String, ByVal strTableName As String, ByVal dview As DataView) As String
        Dim strProcSyntax As New StringBuilder
        strProcSyntax.AppendLine(GetProcedureSignature(Prefix, Suffix, strTableName, dview, "insert"))
        ' COMMIT runs only if the statement inside TRY succeeds. Otherwise the CATCH block from
        ' GetCatchBlock rolls back the transaction.
        If IncludeErrorChecking Then
            strProcSyntax.AppendLine("BEGIN TRY")
            strProcSyntax.AppendLine("	BEGIN TRANSACTION")
        End If
        strProcSyntax.Append("	INSERT INTO ")
        strProcSyntax.Append(strTableName)
        strProcSyntax.AppendLine()
        strProcSyntax.AppendLine("	(")
        strProcSyntax.Append(GetColumnNames("insert", dview))
        strProcSyntax.AppendLine("	)")
        strProcSyntax.AppendLine("	VALUES")
        strProcSyntax.AppendLine("	(")
        strProcSyntax.Append(GetColumnNames("insert", dview, "@"))
        strProcSyntax.AppendLine("	)")
        If IncludeErrorChecking Then
            strProcSyntax.AppendLine("	COMMIT TRANSACTION")
            strProcSyntax.AppendLine("END TRY")
            strProcSyntax.Append(GetCatchBlock)
        End If
        strProcSyntax.AppendLine("GO")
        Return strProcSyntax.ToString
    End Function

    ''' <summary>
    ''' Gets GetAll Stored Procedure Syntax
    ''' </summary>
    ''' <param name="strTableName">Table Name</param>
    ''' <param name="dview">Table column details</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetGetAllProcedureSyntax(ByVal Prefix As String, ByVal Suffix As String, ByVal strTableName As String, ByVal dview As DataView, ByVal dviewParentTables As DataView, ByVal dviewParentColumns As DataView, ByVal strTableAlias As String) As String
        Dim strProcSyntax As New StringBuilder
        ' No parameters are written for getall, and no WHERE clause follows the FROM clause.
        strProcSyntax.AppendLine(GetProcedureSignature(Prefix, Suffix, strTableName, dview, "getall"))
        strProcSyntax.AppendLine("SELECT ")
        strProcSyntax.AppendLine(GetColumnNames("getall", dview, "", dviewParentTables, dviewParentColumns, strTableAlias))
        strProcSyntax.Append(Me.GetFromClauseForGet(dview, dviewParentTables, dviewParentColumns, "getall", strTableAlias))
        strProcSyntax.AppendLine()
        strProcSyntax.AppendLine("GO")
        Return strProcSyntax.ToString
    End Function

    ''' <summary>
    ''' Gets GetSingle Stored Procedure Syntax
    ''' </summary>
    ''' <param name="strTableName">Table Name</param>
    ''' <param name="dview">Table column details</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetGetSingleProcedureSyntax(ByVal Prefix As String, ByVal Suffix As String, ByVal strTableName As String, ByVal dview As DataView, ByVal dviewParentTables As DataView, ByVal dviewParentColumns As DataView, ByVal strTableAlias As String) As String
        Dim strProcSyntax As New StringBuilder
        strProcSyntax.AppendLine(GetProcedureSignature(Prefix, Suffix, strTableName, dview, "getsingle"))
        strProcSyntax.AppendLine("SELECT ")

        'In case of Get Single stored procedure, get parent table columns flags should be on
        strProcSyntax.AppendLine(GetColumnNames("getsingle", dview, "", dviewParentTables, dviewParentColumns, strTableAlias))
        strProcSyntax.Append(Me.GetFromClauseForGet(dview, dviewParentTables, dviewParentColumns, "getsingle", strTableAlias))
        ' The key columns are qualified as in the FROM clause, since a joined parent table may
        ' have columns of the same names.
        strProcSyntax.AppendLine(GetWhereClause(dview, If(strTableAlias.Trim <> "", strTableAlias.Trim, CStr(dview(0)("TABLE_NAME"))) & "."))
        strProcSyntax.AppendLine("GO")
        Return strProcSyntax.ToString
    End Function


    ''' <summary>
    ''' Gets Update Stored Procedure Syntax
    ''' </summary>
    ''' <param name="strTableName">Table Name</param>
    ''' <param name="dview">Table column details</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetUpdateProcedureSyntax(ByVal Prefix As String, ByVal Suffix As String, ByVal strTableName As String, ByVal dview As DataView) As String
        Dim strProcSyntax As New StringBuilder
        strProcSyntax.AppendLine(GetProcedureSignature(Prefix, Suffix, strTableName, dview, "update"))
        If IncludeErrorChecking Then
            strProcSyntax.AppendLine("BEGIN TRY")
            strProcSyntax.AppendLine("	BEGIN TRANSACTION")
        End If
        strProcSyntax.Append("	UPDATE ")
        strProcSyntax.Append(strTableName)
        strProcSyntax.AppendLine()
        ' SET lists neither key nor identity columns. Those are matched only in the WHERE clause
        ' on the key columns.
        strProcSyntax.Append(GetUpdateClause(dview))
        strProcSyntax.Append(GetWhereClause(dview))
        If IncludeErrorChecking Then
            strProcSyntax.AppendLine("	COMMIT TRANSACTION")
            strProcSyntax.AppendLine("END TRY")
            strProcSyntax.Append(GetCatchBlock)
        End If
        strProcSyntax.AppendLine("GO")
        Return strProcSyntax.ToString
    End Function

    ''' <summary>
    ''' Gets Delete Stored Procedure Syntax
    ''' </summary>
    ''' <param name="strTableName">Table Name</param>
    ''' <param name="dview">Table column details</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDeleteProcedureSyntax(ByVal Prefix As String, ByVal Suffix As String, ByVal strTableName As String, ByVal dview As DataView) As String
        Dim strProcSyntax As New StringBuilder
        strProcSyntax.AppendLine(GetProcedureSignature(Prefix, Suffix, strTableName, dview, "delete"))
        If IncludeErrorChecking Then
            strProcSyntax.AppendLine("BEGIN TRY")
            strProcSyntax.AppendLine("	BEGIN TRANSACTION")
        End If
        strProcSyntax.Append("	DELETE FROM ")
        strProcSyntax.Append(strTableName)
        strProcSyntax.AppendLine(GetWhereClause(dview))
        If IncludeErrorChecking Then
            strProcSyntax.AppendLine("	COMMIT TRANSACTION")
            strProcSyntax.AppendLine("END TRY")
            strProcSyntax.Append(GetCatchBlock)
        End If
        strProcSyntax.AppendLine("GO")
        Return strProcSyntax.ToString
    End Function

    ''' <summary>
    ''' Gets From clause for Get Single and Get All Stored Procedure Syntax
    ''' </summary>
    ''' <param name="dview">Table column details</param>
    ''' <param name="dviewParentTables">Include parent table details for getall and getsingle stored procedures</param>
    ''' <returns>From clause as part of Get Single and Get All Stored Procedure Syntax</returns>
    ''' <remarks></remarks>
    Private Function GetFromClauseForGet(ByVal dview As DataView, ByVal dviewParentTables As DataView, ByVal dviewParentColumns As DataView, ByVal FromClauseFor As String, ByVal strTableAlias As String) As String
        Dim strFromClause As New StringBuilder
        Dim topCount, i As Int32
        Dim lineBreakAdded As Boolean = False

        topCount = dview.Count - 1
        strFromClause.AppendLine("FROM ")
        ' The table in the FROM clause comes from the first metadata row, so dview must hold at
        ' least one row and every row must describe the same table. The other procedure types use
        ' strTableName instead.
        strFromClause.Append("	" & dview(0)("TABLE_NAME"))
        If strTableAlias.Trim <> "" Then
            strFromClause.Append(" ")
            strFromClause.Append(strTableAlias)

        End If
        For i = 0 To topCount

            'If getall procedure then get parent table details related to the column which has INCLUDEINGETALL flag enabled
            'If getsingle procedure then get parent table details related to the column which has INCLUDEINGETSINGLE flag enabled
            If FromClauseFor = "getall" Then
                ' A parent table is joined only through a column whose constraint has at least one
                ' parent column flagged for this procedure type. dviewParentColumns and
                ' dviewParentTables must not be Nothing for getall or getsingle.
                dviewParentColumns.RowFilter = "CONSTRAINT_NAME = '" & dview(i)("CONSTRAINT_NAME").ToString.Replace("'", "''") & "'" & " AND INCLUDEINGETALL = 1"
            Else
                dviewParentColumns.RowFilter = "CONSTRAINT_NAME = '" & dview(i)("CONSTRAINT_NAME").ToString.Replace("'", "''") & "'" & " AND INCLUDEINGETSINGLE = 1"
            End If
            If dviewParentColumns.Count > 0 Then
                lineBreakAdded = False
                ' Only parent table rows with a non-empty TableAlias match. When none match, the
                ' join falls back to the parent table name.
                dviewParentTables.RowFilter = "PRIMARYTABLE = '" & dviewParentColumns(0)("PRIMARYTABLE").ToString.Replace("'", "''") & "' And TableAlias <> ''"
                ' With more than one parent column, the join conditions come from
                ' GetParentKeyInformation rather than from the view.
                If dviewParentColumns.Count > 1 Then
                    'add join to the code when more than one column is added
                    'gets primary table and foreign key details related to multiple column foreign keys
                    Dim strForeignKey = New System.Text.StringBuilder

                    Dim curdb As New DBStructure.DBStruct(_cnnStr)
                    Dim dsTables As System.Data.DataSet = curdb.GetParentKeyInformation(CType(dview(i)("CONSTRAINT_NAME"), String))
                    For Each dr As DataRow In dsTables.Tables(0).Rows
                        ' The first key pair opens the join and each later pair is added with AND.
                        ' Example: JOIN Orders o ON t.OrderId = o.OrderId AND t.LineNo = o.LineNo.
                        If strForeignKey.ToString = "" Then
                            strForeignKey.Append(" JOIN ")
                            strForeignKey.Append(dr("PrimaryKeyTable"))
                            If dviewParentTables.Count > 0 Then
                                strForeignKey.Append(" ")
                                strForeignKey.Append(dviewParentTables(0)("TableAlias"))
                            End If
                            strForeignKey.Append(" ON ")
                        Else
                            strForeignKey.Append(" AND ")
                        End If
                        If strTableAlias.Trim <> "" Then
                            strForeignKey.Append(strTableAlias)
                        Else
                            strForeignKey.Append(dr("ForeignKeyTable"))
                        End If
                        strForeignKey.Append(".")
                        strForeignKey.Append(dr("ForeignKeyColumn"))
                        strForeignKey.Append(" = ")
                        If dviewParentTables.Count > 0 Then
                            strForeignKey.Append(dviewParentTables(0)("TableAlias"))
                        Else
                            strForeignKey.Append(dr("PrimaryKeyTable"))
                        End If
                        strForeignKey.Append(".")
                        strForeignKey.Append(dr("PrimaryKeyColumn"))

                    Next
                    dsTables.Dispose()
                    dsTables = Nothing
                    curdb = Nothing
                    ' Each column of a composite key carries the same CONSTRAINT_NAME, so the
                    ' outer loop reaches this point once per key column. It builds identical join
                    ' text each time, and this check keeps only the first copy.
                    If strFromClause.ToString.Contains(strForeignKey.ToString) Then
                        'Add painful sanity check just to eliminate the joins 
                        ' if the joins are already added	with different 
                        ' columns from same parent table 
                    Else
                        strFromClause.Append(strForeignKey.ToString)
                    End If
                    'End of adding join to the code

                Else
                    ' A single-column join looks like this: JOIN Customers c ON t.CustomerId =
                    ' c.Id. Unlike the composite branch, it has no duplicate check.
                    strFromClause.Append(" JOIN ")
                    strFromClause.Append(dviewParentColumns(0)("PRIMARYTABLE"))
                    If dviewParentTables.Count > 0 Then
                        strFromClause.Append(" ")
                        strFromClause.Append(dviewParentTables(0)("TableAlias"))
                    End If
                    strFromClause.Append(" ON ")
                    If strTableAlias.Trim <> "" Then
                        strFromClause.Append(strTableAlias)
                    Else
                        strFromClause.Append(dview(i)("TABLE_NAME"))
                    End If
                    strFromClause.Append(".")
                    strFromClause.Append(dview(i)("COLUMN_NAME"))
                    strFromClause.Append(" = ")
                    If dviewParentTables.Count > 0 Then
                        strFromClause.Append(dviewParentTables(0)("TableAlias"))
                    Else
                        strFromClause.Append(dviewParentColumns(0)("PRIMARYTABLE"))
                    End If
                    strFromClause.Append(".")
                    strFromClause.Append(New DBStructure.DBStruct(_cnnStr).GetParentKeyInformation(CType(dview(i)("CONSTRAINT_NAME"), String)).Tables(0).Rows(0)("PrimaryKeyColumn"))
                End If

                ' lineBreakAdded records whether a line break was already written after the latest
                ' join. A join on the last row leaves it False, and so does a view with no joins
                ' at all.
                If i < topCount Then
                    strFromClause.AppendLine(vbTab)
                    lineBreakAdded = True
                End If
            End If

        Next
        ' The FROM clause always ends with exactly one line break, whether or not the last row
        ' produced a join. The WHERE clause or GO that follows depends on that.
        If Not lineBreakAdded Then
            strFromClause.AppendLine()
        End If
        Return strFromClause.ToString
    End Function

    ''' <summary>
    ''' Get column names for procedure 
    ''' </summary>
    ''' <param name="strColumnPrefix">Column name prefix - used to prefix @ for insert and update procedures. By default it is null or blank</param>
    ''' <returns>column names</returns>
    ''' <remarks></remarks>
    Private Function GetColumnNames(ByVal strGetColumnsFor As String, ByVal dview As DataView, Optional ByVal strColumnPrefix As String = "", Optional ByVal dviewParentTables As DataView = Nothing, Optional ByVal dviewParentColumns As DataView = Nothing, Optional ByVal strTableAlias As String = "") As String
        Dim strBuilder As New StringBuilder
        Dim topCount As Integer = dview.Count - 1
        Dim colCount As Integer
        For colCount = 0 To topCount
            If strGetColumnsFor = "insert" Then
                ' Identity columns are left out because SQL Server assigns their values. The
                ' VALUES list below uses the same filter, which keeps the two lists aligned by
                ' position.
                If dview(colCount)("IDENTITYCOLUMN") = 0 Then
                    If strBuilder.ToString.Trim <> "" Then
                        strBuilder.Insert(strBuilder.Length - Environment.NewLine.Length, ",") 'Insert column comma separator (,) after the column written before.
                    End If
                    strBuilder.Append(vbTab & vbTab & strColumnPrefix & dview(colCount)("COLUMN_NAME"))
                    strBuilder.AppendLine()
                End If
            Else
                If strGetColumnsFor = "getall" Then
                    If dview(colCount)("INCLUDEINGETALL") = 1 Then
                        If strBuilder.ToString.Trim <> "" Then
                            strBuilder.Append(vbTab & ",")
                        Else
                            strBuilder.Append(vbTab)
                        End If
                        If strTableAlias.Trim <> "" Then
                            strBuilder.Append(strTableAlias.Trim & "." & dview(colCount)("COLUMN_NAME"))
                        Else
                            strBuilder.Append(dview(colCount)("TABLE_NAME") & "." & dview(colCount)("COLUMN_NAME"))
                        End If
                        If dview(colCount)("COLUMN_ALIAS").ToString.Trim <> "" Then
                            strBuilder.Append(" AS ")
                            strBuilder.Append(dview(colCount)("COLUMN_ALIAS"))
                        End If
                        strBuilder.AppendLine()
                    End If
                Else
                    ' Any type other than insert or getall takes this branch, and it reads
                    ' INCLUDEINGETSINGLE through CBool.
                    If CBool(dview(colCount)("INCLUDEINGETSINGLE")) Then

                        If strBuilder.ToString.Trim <> "" Then
                            strBuilder.Append(vbTab & ",")
                        Else
                            strBuilder.Append(vbTab)
                        End If
                        If strTableAlias.Trim <> "" Then
                            strBuilder.Append(strTableAlias.Trim & "." & dview(colCount)("COLUMN_NAME"))
                        Else
                            strBuilder.Append(dview(colCount)("TABLE_NAME") & "." & dview(colCount)("COLUMN_NAME"))
                        End If
                        If dview(colCount)("COLUMN_ALIAS").ToString.Trim <> "" Then
                            strBuilder.Append(" AS ")
                            strBuilder.Append(dview(colCount)("COLUMN_ALIAS"))
                        End If
                        strBuilder.AppendLine()
                    End If
                End If

                ' Parent columns for this row's constraint are listed directly after the row's own
                ' column. They are tried even when the row's own column was not included.
                If strBuilder.ToString.Trim <> "" Then
                    ' The flag travels as the text "True" or "False" and is read back with CBool
                    ' in GetParentTableColumns.
                    strBuilder.Append(GetParentTableColumns(dview(colCount)("CONSTRAINT_NAME"), dviewParentTables, dviewParentColumns, strGetColumnsFor, CStr(True), strBuilder.ToString))
                Else
                    strBuilder.Append(GetParentTableColumns(dview(colCount)("CONSTRAINT_NAME"), dviewParentTables, dviewParentColumns, strGetColumnsFor, CStr(False), strBuilder.ToString))
                End If
            End If
        Next
        Return strBuilder.ToString
    End Function


    Private Function GetParentTableColumns(ByVal strConstraintName As String, ByVal dviewParentTables As DataView, ByVal dviewParentColumns As DataView, ByVal strGetColumnsFor As String, ByVal NeedsCommaatbegin As String, ByVal strExistingColumnNames As String) As String
        Dim strBuilder As New StringBuilder
        Dim topCount, colCount As Integer
        Dim parentTableAlias As String
        ' This replaces whatever filter GetFromClauseForGet or an earlier call left on the shared
        ' view, so call order does not affect the result.
        dviewParentColumns.RowFilter = "CONSTRAINT_NAME = '" & strConstraintName.Replace("'", "''") & "'"
        topCount = dviewParentColumns.Count - 1
        For colCount = 0 To topCount
            dviewParentTables.RowFilter = "PRIMARYTABLE = '" & dviewParentColumns(colCount)("PRIMARYTABLE").ToString.Replace("'", "''") & "' AND TableAlias <> ''"
            If dviewParentTables.Count > 0 Then
                parentTableAlias = dviewParentTables(0)("TableAlias")
            Else
                parentTableAlias = dviewParentColumns(colCount)("PRIMARYTABLE")
            End If
            ' Composite keys make this method run once per key column with the same constraint.
            ' Checking both this call's output and the caller's text keeps each parent column from
            ' being listed twice.
            If Not strBuilder.ToString.Contains(parentTableAlias & "." & dviewParentColumns(colCount)("COLUMN_NAME")) Then
                If Not strExistingColumnNames.Contains(parentTableAlias & "." & dviewParentColumns(colCount)("COLUMN_NAME")) Then
                    If strGetColumnsFor = "getsingle" Then
                        If dviewParentColumns(colCount)("INCLUDEINGETSINGLE") = 1 Then
                            'Do nothing  - if the included parent items are added earlier no need to add again
                        Else
                            GoTo Skipit
                        End If
                    ElseIf strGetColumnsFor = "getall" Then
                        If dviewParentColumns(colCount)("INCLUDEINGETALL") = 1 Then
                            'Do nothing  - if the included parent items are added earlier no need to add again
                        Else
                            GoTo Skipit
                        End If
                    Else
                        GoTo Skipit
                    End If
                    strBuilder.Append(vbTab)
                    ' The tab is appended before the test, and Trim removes it again. The comma
                    ' therefore depends only on columns already written in this call, or on the
                    ' caller reporting that earlier columns precede.
                    If strBuilder.ToString.Trim <> "" OrElse CBool(NeedsCommaatbegin) Then
                        strBuilder.Append(",")
                    End If
                    strBuilder.Append(parentTableAlias & "." & dviewParentColumns(colCount)("COLUMN_NAME"))
                    If dviewParentColumns(colCount)("COLUMN_ALIAS").ToString.Trim <> "" Then
                        strBuilder.Append(" AS ")
                        strBuilder.Append(dviewParentColumns(colCount)("COLUMN_ALIAS"))
                    End If
                    strBuilder.AppendLine()
                End If
            End If
Skipit:     'Column not included then skip it
        Next

        Return strBuilder.ToString
    End Function

    ''' <summary>
    ''' Gets Where clause on primary key columns
    ''' </summary>
    ''' <param name="dview">Table column details</param>
    ''' <param name="strColumnQualifier">Table name or alias with its dot, put before each key column</param>
    ''' <returns>Where clause as part of Get Single, Update and Delete</returns>
    ''' <remarks></remarks>
    Private Function GetWhereClause(ByVal dview As DataView, Optional ByVal strColumnQualifier As String = "")
        Dim strBuilder As New StringBuilder
        Dim topCount As Integer = dview.Count - 1
        Dim colCount As Integer

        strBuilder.AppendLine("	WHERE")
        ' With no row flagged ISPRIMARY, only the WHERE line is emitted. Get single, update and
        ' delete all depend on the table having a key.
        For colCount = 0 To topCount
            If CBool(dview(colCount)("ISPRIMARY")) Then
                ' Until the first key column is written, the trimmed text is just "WHERE", so only
                ' the second and later key columns get the AND prefix. For keys A and B the result
                ' is "WHERE / A = @A / AND B = @B".
                If strBuilder.ToString.Trim <> "WHERE" Then
                    strBuilder.Append(" AND ")
                End If
                strBuilder.Append(vbTab & vbTab)
                strBuilder.Append(strColumnQualifier)
                strBuilder.Append(dview(colCount)("COLUMN_NAME"))
                strBuilder.Append(" = ")
                strBuilder.Append("@")
                strBuilder.Append(dview(colCount)("COLUMN_NAME"))
                strBuilder.AppendLine()
            End If
        Next
        Return strBuilder.ToString
    End Function

    Private Function GetUpdateClause(ByVal dview As DataView)
        Dim strBuilder As New StringBuilder
        Dim topCount As Integer = dview.Count - 1
        Dim colCount As Integer
        strBuilder.AppendLine("	SET")
        For colCount = 0 To topCount
            ' Key columns are left out so the update never changes the row's identity, and
            ' identity columns are left out because they cannot be updated.
            If dview(colCount)("ISPRIMARY") = 0 AndAlso dview(colCount)("IDENTITYCOLUMN") = 0 Then
                If strBuilder.ToString.Trim <> "SET" Then
                    strBuilder.Insert(strBuilder.Length - Environment.NewLine.Length, ",") 'Insert column comma separator (,) after the column written before.
                End If
                strBuilder.Append(vbTab & vbTab)
                strBuilder.Append(dview(colCount)("COLUMN_NAME"))
                strBuilder.Append(" = ")
                strBuilder.Append("@")
                strBuilder.Append(dview(colCount)("COLUMN_NAME"))
                strBuilder.AppendLine()
            End If
        Next
        Return strBuilder.ToString
    End Function

    ''' <summary>
    ''' Gets catch block 
    ''' </summary>
    ''' <returns>Catch block syntax for procedures when error handling is on</returns>
    ''' <remarks></remarks>
    Private Function GetCatchBlock()
        Dim strCatch As New StringBuilder
        strCatch.AppendLine("BEGIN CATCH")
        ' The rollback runs before the SELECT, and ERROR_* functions still work inside CATCH
        ' afterwards. The error comes back as a one-row result set and is not raised again.
        strCatch.AppendLine("	ROLLBACK TRANSACTION")
        strCatch.AppendLine("	SELECT ")
        strCatch.AppendLine("		ERROR_NUMBER() as ErrorNumber, ")
        strCatch.AppendLine("		ERROR_SEVERITY() AS ErrorSeverity, ")
        strCatch.AppendLine("		ERROR_STATE() AS ErrorState, ")
        strCatch.AppendLine("		ERROR_PROCEDURE() AS ErrorProcedure, ")
        strCatch.AppendLine("		ERROR_LINE() AS ErrorLine, ")
        strCatch.AppendLine("		ERROR_MESSAGE() AS ErrorMessage;")
        strCatch.AppendLine("END CATCH")
        Return strCatch.ToString()
    End Function

    ''' <summary>
    ''' Get Copyright comments
    ''' </summary>
    ''' <returns>Copyright comments to display at the top of the script</returns>
    ''' <remarks></remarks>
    Public Function GetCopyrightComments() As String
        Dim strCopyright As New StringBuilder
        strCopyright.AppendLine()
        strCopyright.AppendLine("/************************************************************************************************/")
        strCopyright.AppendLine("/*                                                                                              */")
        strCopyright.AppendLine("/*              This script is generated using  Sample Tools Ltd.'s SPGenerator                 */")
        strCopyright.AppendLine("/*              Copyright (c) 2007-2008, Sample Tools Ltd.                                      */")
        strCopyright.AppendLine("/*              All rights reserved.                                                            */")
        strCopyright.AppendLine("/*              Website: http://www.sampletools.example                                         */")
        strCopyright.AppendLine("/*              Email: spgenerator@sampletools.example                                          */")
        strCopyright.AppendLine("/*                                                                                              */")
        strCopyright.AppendLine("/************************************************************************************************/")
        strCopyright.AppendLine()
        Return strCopyright.ToString
    End Function

    ''' <summary>
    ''' Get stored procedure comments
    ''' </summary>
    ''' <param name="strProcedureName">Name of the procedure</param>
    ''' <returns>Comments as part of stored procedure</returns>
    ''' <remarks></remarks>
    Public Function GetStoredProcedureComment(ByVal strProcedureName As String, ByVal strTableNAme As String) As String
        Dim strComments As New StringBuilder
        strComments.AppendLine()
        strComments.AppendLine("/*----------------------------------------------------------------------------------------------")
        strComments.AppendLine()
        ' Environment.UserName is the Windows login of the user running the generator.
        strComments.AppendLine("              Author: " & Environment.UserName) 'Log on user name
        ' Converting the date to a string uses the machine's current culture, so the header text
        ' varies with regional settings.
        strComments.AppendLine("              Create Date: " & Now.Date)    'Date at the time of procedure creation
        strComments.AppendLine("              Description: Procedure " & strProcedureName & " for " & strTableNAme)   'Procedure and table name
        strComments.AppendLine("")
        strComments.AppendLine("----------------------------------------------------------------------------------------------*/")
        strComments.AppendLine()
        Return strComments.ToString
    End Function

    Public Function GetDisclaimer() As String
        Dim strDisclaimer As New StringBuilder
        strDisclaimer.AppendLine()
        strDisclaimer.AppendLine("/************************************************************************************************/")
        strDisclaimer.AppendLine("/*THE PROCEDURES ARE PROVIDED 'AS IS', WITHOUT WARRANTY OF ANY KIND, EXPRESS OR IMPLIED,        */")
        strDisclaimer.AppendLine("/*INCLUDING BUT NOT LIMITED TO THE WARRANTIES OF MERCHANTABILITY, FITNESS FOR A PARTICULAR      */")
        strDisclaimer.AppendLine("/*PURPOSE AND NONINFRINGEMENT. IN NO EVENT SHALL THE AUTHORS OR COPYRIGHT HOLDERS BE LIABLE FOR */")
        strDisclaimer.AppendLine("/*ANY CLAIM, DAMAGES OR OTHER LIABILITY, WHETHER IN AN ACTION OF CONTRACT, TORT OR OTHERWISE,   */")
        strDisclaimer.AppendLine("/*ARISING FROM, OUT OF OR IN CONNECTION WITH THE SOFTWARE OR THE USE OR OTHER DEALINGS IN THE   */")
        strDisclaimer.AppendLine("/*SOFTWARE.                                                                                     */")
        strDisclaimer.AppendLine("/************************************************************************************************/")
        Return strDisclaimer.ToString
    End Function

#End Region

    ''' <summary>
    ''' Setting the text options to empty strings keeps the Trim calls in the naming methods from
    ''' failing on Nothing. Both Boolean options start as False.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'Default values for procedure prefix, keywords and suffix
        Me.ProcedurePrefix = ""
        Me.RemoveTableKeywords = ""
        Me.ProcedureSuffix = ""
    End Sub
    ''' <summary>
    ''' This chains to New() first so the defaults are in place, and then stores the connection
    ''' string.
    ''' </summary>
    Public Sub New(ByVal cnnStr As String)
        Me.New()

        _cnnStr = cnnStr

    End Sub
End Class
