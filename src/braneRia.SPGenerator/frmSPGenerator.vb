' Runs a wizard form that collects options for generating stored procedure scripts, generates the
' scripts for the chosen tables, and sends them to a file, the clipboard or a new SQL query
' window. Each page is a user control, and only one is visible at a time; MoveStep switches
' between them, keyed by the string in _currentActiveTab. The form load event restores saved
' preferences into the pages and loads tables and users. Finish validates the save-as page and
' then calls GenerateScripts, which saves preferences, builds one script from the per-table flags
' and passes it to PushProcedure. The LFile1 events decide through the demo dialog whether the
' caller may continue, and the caller reads that through ContinueProcessing.
Imports System.Windows.Forms
Imports System.IO
Imports System.Text
Imports braneRia.DBStructure
Imports EnvDTE

Public Class frmSPGenerator
    ''' <summary>
    ''' Set by the constructors or this property, and read when loading tables and users, when
    ''' building procedures and when LoadSummary extracts the server name.
    ''' </summary>
    Private _ConnectionString As String = ""
    Public Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get

        Set(ByVal Value As String)
            _ConnectionString = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled only when the form is opened at database level; LoadSummary shows it as the database
    ''' name.
    ''' </summary>
    Private _database As String = ""
    Public Property Database() As String
        Get
            Return _database
        End Get

        Set(ByVal Value As String)
            _database = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled only when the form is opened for a single table, and passed to ScriptTables1 so it
    ''' can limit what it loads.
    ''' </summary>
    Private _table As String = ""
    Public Property Table() As String
        Get
            Return _table
        End Get

        Set(ByVal Value As String)
            _table = Value
        End Set
    End Property


    Private _FileName As String = ""
    Public Property FileName() As String
        Get
            Return _FileName
        End Get

        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property

    Private _ds As DataSet
    Public ReadOnly Property ds() As DataSet
        Get
            Return _ds
        End Get

    End Property

    ''' <summary>
    ''' Set by LFile1_StatusChanged: True when not in demo mode or when the demo dialog returns Yes,
    ''' otherwise False.
    ''' </summary>
    Private _Continue As Boolean
    Public ReadOnly Property ContinueProcessing() As Boolean
        Get
            Return _Continue
        End Get

    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'overloaded  constructor to capture database or table level instantiation. 
    Public Sub New(ByVal strConn As String, ByVal strname As String, ByVal blnDBorTable As Boolean, ByVal objSQLServer2005AddIn As SQLServer2005AddIn)
        ' Chains through New(strConn), which in turn calls New(), so InitializeComponent runs
        ' before LFile1 is configured and before the title is set here.
        Me.New(strConn)
        ' False means strname is a database name and True means a table name; the title bar shows
        ' which mode was chosen.
        If blnDBorTable = False Then
            _database = strname
            Me.Text = "Generate Stored Procedures for Database: " + strname
        Else
            _table = strname
            Me.Text = "Generate Stored Procedures for Table: " + strname
        End If

        ' Kept for PushProcedure, which needs the add-in's application object to reach the active
        ' document when scripting to a new query window.
        _objSQLServer2005AddIn = objSQLServer2005AddIn

    End Sub

    Public Sub New(ByVal strConn As String)
        Me.New()
        _ConnectionString = strConn
        ' Must come after Me.New() has run InitializeComponent, because LFile1 is created there.
        SetLFileProperties()
    End Sub

    Private Sub frmSPGenerator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Preferences are applied before the table page loads, so the page settings and the
        ' starting tab are in place when the form first shows.
        Me.Cursor = Cursors.WaitCursor
        'Load the user options if any are stored.

        LoadPreferences()
        'Load the tables
        ScriptTables1.Database = _database
        ScriptTables1.table = _table
        ScriptTables1.ConnectionString = _ConnectionString
        ' The tables page is told the demo state so it can restrict its choices; the value is read
        ' after LoadPreferences has also passed it to the properties page.
        ScriptTables1.IsDemo = LFile1.IsDemo
        ScriptTables1.LoadTables()

        'Load Users
        ScriptUserRights1.ConnectionString = _ConnectionString
        ScriptUserRights1.LoadUsers()

        ' Tables and users are loaded before the form is shown, so any slow database call happens
        ' under the wait cursor.
        Me.Cursor = Cursors.Arrow

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Dim mb As MessageBoxButtons
        mb = MessageBoxButtons.OK
        Me.Cursor = Cursors.WaitCursor
        ' The notice appears before validation, so it is shown even when ValidateOptions then
        ' fails and nothing is generated.
        MessageBox.Show("Generating Script based on your selection.", "SQL SP Generator", mb, MessageBoxIcon.Information)

        If ValidateOptions() Then
            Try
                ' GenerateScripts shows its own error and passes it on, so a failed run ends in
                ' the Catch below with DialogResult Cancel.
                StartGeneration()
                ' OK is set only when StartGeneration returns without throwing, so the caller can
                ' rely on DialogResult to know whether a script was produced.
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Catch ex As Exception
                MessageBox.Show("Error Occurred while generating SQL Script. Please contact jalraLio for support.", "SQL SP Generator", mb, MessageBoxIcon.Error)
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End Try
        End If
        ' Runs on every path, including after Close, so the cursor is restored whether validation
        ' failed or generation ended.
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        MoveStep("next")

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        MoveStep("back")

    End Sub
    ''' <summary>
    ''' Mirrors each procedure-type checkbox on the properties page into the matching Allow flag on
    ''' the tables page; any other type string is ignored.
    ''' </summary>
    Private Sub StoredProcedureProperties1_CheckboxClicked(ByVal strCheckboxType As String, ByVal blnChecked As Boolean) Handles StoredProcedureProperties1.CheckboxClicked

        Select Case strCheckboxType

            Case "insert"
                ScriptTables1.AllowInsert = blnChecked
            Case "update"
                ScriptTables1.AllowUpdate = blnChecked
            Case "delete"
                ScriptTables1.AllowDelete = blnChecked
            Case "getall"
                ScriptTables1.AllowGetAll = blnChecked
            Case "getsingle"
                ScriptTables1.AllowGetSingle = blnChecked

        End Select

    End Sub
    ''' <summary>
    ''' Moves the wizard one page along. The forward order is welcome, properties, scriptsaveas,
    ''' selecttables, an optional userrights page, then summary, and back reverses it. Each case
    ''' hides the current control, shows the next one and updates _currentActiveTab, so the visible
    ''' control and the tab name always change together.
    ''' </summary>
    Private Sub MoveStep(ByVal strDirection As String)

        Select Case strDirection.ToLower().Trim()
            Case "next"
                ' An unknown tab name matches no case, so the call then does nothing.
                Select Case _currentActiveTab.Trim().ToLower()
                    Case "welcome"
                        'Move to properties tab.
                        btnBack.Enabled = True
                        WelcomeControl1.Visible = False
                        StoredProcedureProperties1.Visible = True
                        _currentActiveTab = "properties"
                    Case "properties"
                        'Move to savetab
                        If StoredProcedureProperties1.ValidateActions() Then
                            btnBack.Enabled = True
                            StoredProcedureProperties1.Visible = False
                            ScriptSPAs1.Visible = True
                            _currentActiveTab = "scriptsaveas"
                        End If
                    Case "scriptsaveas"
                        If ScriptSPAs1.ValidateSaveAs Then
                            ScriptSPAs1.Visible = False
                            ScriptTables1.Visible = True
                            _currentActiveTab = "selecttables"
                        End If

                    Case "selecttables"
                        'Last tab
                        btnFinish.Enabled = True
                        ScriptTables1.Visible = False

                        ' The user-rights page appears only when granting rights was chosen;
                        ' otherwise the summary is built straight away and Next is disabled
                        ' because it is the last page.
                        If StoredProcedureProperties1.GrantUserRights Then
                            ScriptUserRights1.Visible = True
                            _currentActiveTab = "userrights"
                        Else
                            btnNext.Enabled = False
                            LoadSummary()
                            ScriptSummary1.Visible = True
                            _currentActiveTab = "summary"
                        End If

                    Case "userrights"
                        btnNext.Enabled = False
                        ScriptUserRights1.Visible = False
                        ' LoadSummary runs before the summary becomes visible, so it shows the
                        ' values on the pages at the moment the user reaches it.
                        LoadSummary()
                        ScriptSummary1.Visible = True
                        _currentActiveTab = "summary"
                End Select
            Case "back"
                Select Case _currentActiveTab.Trim().ToLower()

                    Case "properties"
                        btnBack.Enabled = False
                        WelcomeControl1.Visible = True
                        StoredProcedureProperties1.Visible = False
                        _currentActiveTab = "welcome"
                    Case "scriptsaveas"
                        StoredProcedureProperties1.Visible = True
                        ScriptSPAs1.Visible = False
                        _currentActiveTab = "properties"
                        ' When the welcome page is suppressed, properties is the first page, so
                        ' Back is disabled here just as it is when moving back from properties to
                        ' welcome.
                        If _donotdisplayWelcome Then
                            btnBack.Enabled = False
                        End If
                    Case "selecttables"
                        ScriptSPAs1.Visible = True
                        ScriptTables1.Visible = False
                        _currentActiveTab = "scriptsaveas"
                    Case "userrights"
                        btnNext.Enabled = True
                        ScriptUserRights1.Visible = False
                        ScriptTables1.Visible = True
                        _currentActiveTab = "selecttables"
                    ' Back from the summary goes to whichever page came before it, decided again
                    ' from the current GrantUserRights setting.
                    Case "summary"
                        btnNext.Enabled = True
                        btnFinish.Enabled = True
                        ScriptSummary1.Visible = False
                        If StoredProcedureProperties1.GrantUserRights Then
                            ScriptUserRights1.Visible = True
                            _currentActiveTab = "userrights"
                        Else
                            ScriptTables1.Visible = True
                            _currentActiveTab = "selecttables"
                        End If
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Only the save-as page is checked again before generating; the properties page was already
    ''' checked when the user moved past it.
    ''' </summary>
    Private Function ValidateOptions() As Boolean
        'ScriptSPAs control checks for error

        Return (ScriptSPAs1.ValidateSaveAs())

    End Function
    Private _objSQLServer2005AddIn As SQLServer2005AddIn
    ''' <summary>
    ''' Name of the visible wizard page, compared after Trim and ToLower. LoadPreferences may change
    ''' it to properties before the form is shown.
    ''' </summary>
    Private _currentActiveTab As String = "welcome"

    ''' <summary>
    ''' Sets the LFile1 control's properties in code each time the form is built; the values are
    ''' passed through exactly as written.
    ''' </summary>
    Private Sub SetLFileProperties()
        With LFile1

            .CPAlgorithm = 65536
            .CPAlgorithmDrive = "0"
            .CPTolerance = CType(20, Short)
            .DateFormat = "M/d/yyyy"
            .EZTrial = False
            .LFOpenFlags = CType(0, SKCLNET.SKLFOPENFLAGS)
            .LFPassword = "<LICENSE_FILE_PASSWORD>"
            .LFType = CType(1, SKCLNET.SKLFTYPES)
            .Location = CType(New System.Drawing.Point(537, 539), System.Drawing.Point)
            .Name = "LFile1"
            .SemPath = "C:\"
            .SemPrefix = "sema"
            .SemType = CType(0, SKCLNET.SKSEMTYPES)
            .Size = CType(New System.Drawing.Size(32, 32), System.Drawing.Size)
            .TabIndex = 1
            .Text = "LFile1"
            .UseEZTrigger = False
            .UseLastUsedTime = True
            .LFName = "C:\Program Files\jalraLio\SPGenerator\ixraVex.lf"
        End With
    End Sub
    ''' <summary>
    ''' Copies stored preferences into the wizard pages. If GetPreferences or any assignment throws,
    ''' the exception is swallowed and the pages keep their defaults, and then the IsDemo assignment
    ''' at the end of the Try is also skipped.
    ''' </summary>
    Private Sub LoadPreferences()
        Dim objStorePreferences As StorePreferences
        objStorePreferences = New StorePreferences()

        Try
            objStorePreferences.GetPreferences()
            If objStorePreferences.PreferencesLoaded Then
                'Apply preferences
                With objStorePreferences
                    'Tab - Properties
                    StoredProcedureProperties1.ProcedurePrefix = .ProcedurePrefix
                    StoredProcedureProperties1.ProcedureSuffix = .ProcedureSuffix
                    ScriptSPAs1.ScriptTo = .GenerateScriptTo
                    StoredProcedureProperties1.RemoveKeywords = .RemoveKeywordsFromTable
                    StoredProcedureProperties1.IncludeErrorHandling = .IncludeErrorChecking
                    StoredProcedureProperties1.GenerateDropScript = .GenerateDropScript
                    StoredProcedureProperties1.InsertPrefix = .InsertPrefix
                    StoredProcedureProperties1.InsertSuffix = .InsertSuffix
                    StoredProcedureProperties1.UpdatePrefix = .UpdatePrefix
                    StoredProcedureProperties1.UpdateSuffix = .UpdateSuffix
                    StoredProcedureProperties1.DeletePrefix = .DeletePrefix
                    StoredProcedureProperties1.DeleteSuffix = .DeleteSuffix
                    StoredProcedureProperties1.GetAllPrefix = .GetAllPrefix
                    StoredProcedureProperties1.GetAllSuffix = .GetAllSuffix
                    StoredProcedureProperties1.GetSinglePrefix = .GetSinglePrefix
                    StoredProcedureProperties1.GetSingleSuffix = .GetSingleSuffix
                    StoredProcedureProperties1.GrantUserRights = .SetUserPermissions
                    ' The welcome page's checkbox stores the inverse of the flag, so
                    ' SavePreferences can write back what the user last chose.
                    WelcomeControl1.DoNotShowThisPage = Not (.DisplayWelcomeMsg)
                    ' When the welcome page is turned off, the form opens directly on properties,
                    ' and _donotdisplayWelcome keeps Back disabled on that page later.
                    If .DisplayWelcomeMsg = False Then
                        _currentActiveTab = "properties"
                        WelcomeControl1.Visible = False
                        StoredProcedureProperties1.Visible = True
                        _donotdisplayWelcome = True
                    End If

                End With
            End If
            StoredProcedureProperties1.IsDemo = LFile1.IsDemo

        Catch ex As Exception

        Finally
            objStorePreferences = Nothing
        End Try


    End Sub
    ''' <summary>
    ''' Set only by LoadPreferences and read by MoveStep when returning to the properties page.
    ''' </summary>
    Private _donotdisplayWelcome As Boolean
    ''' <summary>
    ''' Writes the current page settings back through StorePreferences. There is no Try here, so a
    ''' failed save passes its exception to GenerateScripts, which reports it and rethrows.
    ''' </summary>
    Private Sub SavePreferences()
        Dim objStorePreferences As StorePreferences
        objStorePreferences = New StorePreferences()
        With objStorePreferences
            'Tab - Properties
            .ProcedurePrefix = StoredProcedureProperties1.ProcedurePrefix
            .ProcedureSuffix = StoredProcedureProperties1.ProcedureSuffix
            .GenerateScriptTo = ScriptSPAs1.ScriptTo
            .RemoveKeywordsFromTable = StoredProcedureProperties1.RemoveKeywords
            .IncludeErrorChecking = StoredProcedureProperties1.IncludeErrorHandling
            .GenerateDropScript = StoredProcedureProperties1.GenerateDropScript
            .InsertPrefix = StoredProcedureProperties1.InsertPrefix
            .InsertSuffix = StoredProcedureProperties1.InsertSuffix
            .UpdatePrefix = StoredProcedureProperties1.UpdatePrefix
            .UpdateSuffix = StoredProcedureProperties1.UpdateSuffix
            .DeletePrefix = StoredProcedureProperties1.DeletePrefix
            .DeleteSuffix = StoredProcedureProperties1.DeleteSuffix
            .GetAllPrefix = StoredProcedureProperties1.GetAllPrefix
            .GetAllSuffix = StoredProcedureProperties1.GetAllSuffix
            .GetSinglePrefix = StoredProcedureProperties1.GetSinglePrefix
            .GetSingleSuffix = StoredProcedureProperties1.GetSingleSuffix
            .SetUserPermissions = StoredProcedureProperties1.GrantUserRights
            ' Stores the inverse of the welcome checkbox, the same mapping LoadPreferences reads
            ' back.
            If WelcomeControl1.DoNotShowThisPage Then
                .DisplayWelcomeMsg = False
            Else
                .DisplayWelcomeMsg = True
            End If

        End With

        objStorePreferences.SavePreferences()
        objStorePreferences = Nothing
    End Sub
    ''' <summary>
    ''' Text describing the generation step in progress. It is overwritten before each call, so when
    ''' a call throws it still names the step that was running.
    ''' </summary>
    Private _currentProgress As String

    Private Sub StartGeneration()
        ' Finish and Help are disabled before generating so they cannot be used while it runs; the
        ' form closes afterwards in every case.
        btnFinish.Enabled = False
        btnHelp.Enabled = False
        GenerateScripts()
    End Sub
    ''' <summary>
    ''' Builds one combined script for every table row on the tables page, using the procedure
    ''' settings from the properties page and the users from the user-rights page. The DataSet holds
    ''' tables in table 0, columns in table 1, and the key views passed to the get procedures in
    ''' tables 2 and 3. Any exception is shown and rethrown, so btnFinish_Click can set Cancel.
    ''' </summary>
    Private Sub GenerateScripts()
        Try

            Dim objDBProcs As DBProcedures
            Dim objTablesRow As DataRowView
            Dim objTablesDataview As DataView
            Dim objds As DataSet

            Dim strScripts As System.Text.StringBuilder
            Dim objFldsDataview As DataView
            Dim objPrimaryKeyDataview As DataView
            Dim objForeignKeyDataview As DataView
            objDBProcs = New DBProcedures(_ConnectionString)
            strScripts = New System.Text.StringBuilder
            objDBProcs.ProcedurePrefix = StoredProcedureProperties1.ProcedurePrefix
            objDBProcs.ProcedureSuffix = StoredProcedureProperties1.ProcedureSuffix
            objDBProcs.RemoveTableKeywords = StoredProcedureProperties1.RemoveKeywords
            objDBProcs.IncludeErrorChecking = StoredProcedureProperties1.IncludeErrorHandling
            objDBProcs.GenerateDropScript = StoredProcedureProperties1.GenerateDropScript

            'Table selection/Column Selection dataset
            objds = ScriptTables1.ds

            'Table select dataview
            objTablesDataview = objds.Tables(0).DefaultView

            ' Preferences are saved before any script is built, so the user's choices are kept
            ' even if generation fails later.
            SavePreferences()

            ' Rows are processed in the DataView's current order and filter, so the script follows
            ' the order of the tables page.
            For Each objTablesRow In objTablesDataview

                'Set the dataview to Columns table.(1)
                objFldsDataview = objds.Tables(1).DefaultView
                objPrimaryKeyDataview = objds.Tables(2).DefaultView
                objForeignKeyDataview = objds.Tables(3).DefaultView

                'Set the filter on the table name for columns
                objFldsDataview.RowFilter = "TABLE_NAME = '" & objTablesRow("TABLE_NAME").ToString.Replace("'", "''") & "'"

                'Process Insert.
                If CType(objTablesRow("CREATE_INSERT"), Boolean) Then
                    'Process inserts.
                    _currentProgress = "Generating Insert Procedure for " & objTablesRow("TABLE_NAME")
                    ' Each procedure is followed by its permission script, which takes the same
                    ' type prefix and suffix, for example InsertPrefix and InsertSuffix for an
                    ' insert.
                    strScripts.AppendLine(objDBProcs.GetProcedureSyntax(StoredProcedureProperties1.InsertPrefix, StoredProcedureProperties1.InsertSuffix, CType(objTablesRow("TABLE_NAME"), String), objFldsDataview, "insert", Nothing, Nothing, ""))
                    _currentProgress = "Generating Permission script on Insert Procedure for " & objTablesRow("TABLE_NAME")
                    strScripts.AppendLine(objDBProcs.GetUserPermissions(StoredProcedureProperties1.InsertPrefix, StoredProcedureProperties1.InsertSuffix, CType(objTablesRow("TABLE_NAME"), String), ScriptUserRights1.ds))

                End If

                'Process update.
                If CType(objTablesRow("CREATE_UPDATE"), Boolean) Then
                    'Process Updates.
                    _currentProgress = "Generating Update Procedure for " & objTablesRow("TABLE_NAME")
                    strScripts.AppendLine(objDBProcs.GetProcedureSyntax(StoredProcedureProperties1.UpdatePrefix, StoredProcedureProperties1.UpdateSuffix, CType(objTablesRow("TABLE_NAME"), String), objFldsDataview, "update", Nothing, Nothing, ""))
                    _currentProgress = "Generating Permission script on Update Procedure for " & objTablesRow("TABLE_NAME")
                    strScripts.AppendLine(objDBProcs.GetUserPermissions(StoredProcedureProperties1.UpdatePrefix, StoredProcedureProperties1.UpdateSuffix, CType(objTablesRow("TABLE_NAME"), String), ScriptUserRights1.ds))

                End If

                'Process Selects
                If CType(objTablesRow("CREATE_SELECT"), Boolean) Then
                    'Process selects.
                    _currentProgress = "Generating Get All Procedure for " & objTablesRow("TABLE_NAME")
                    ' Only the get-all and get-single procedures receive the key views and the
                    ' row's TableAlias; insert, update and delete pass Nothing and an empty alias.
                    strScripts.AppendLine(objDBProcs.GetProcedureSyntax(StoredProcedureProperties1.GetAllPrefix, StoredProcedureProperties1.GetAllSuffix, CType(objTablesRow("TABLE_NAME"), String), objFldsDataview, "getall", objPrimaryKeyDataview, objForeignKeyDataview, CType(objTablesRow("TableAlias"), String)))
                    _currentProgress = "Generating Permission script on Get All Procedure for " & objTablesRow("TABLE_NAME")
                    strScripts.AppendLine(objDBProcs.GetUserPermissions(StoredProcedureProperties1.GetAllPrefix, StoredProcedureProperties1.GetAllSuffix, CType(objTablesRow("TABLE_NAME"), String), ScriptUserRights1.ds))

                End If


                'Process Select using key.
                If CType(objTablesRow("CREATE_SELECT_SINGLE"), Boolean) Then
                    'Process selects.
                    _currentProgress = "Generating Get Single Procedure for " & objTablesRow("TABLE_NAME")
                    strScripts.AppendLine(objDBProcs.GetProcedureSyntax(StoredProcedureProperties1.GetSinglePrefix, StoredProcedureProperties1.GetSingleSuffix, CType(objTablesRow("TABLE_NAME"), String), objFldsDataview, "getsingle", objPrimaryKeyDataview, objForeignKeyDataview, CType(objTablesRow("TableAlias"), String)))
                    _currentProgress = "Generating Permission script on Get Single Procedure for " & objTablesRow("TABLE_NAME")
                    strScripts.AppendLine(objDBProcs.GetUserPermissions(StoredProcedureProperties1.GetSinglePrefix, StoredProcedureProperties1.GetSingleSuffix, CType(objTablesRow("TABLE_NAME"), String), ScriptUserRights1.ds))

                End If

                'Process deletes
                If CType(objTablesRow("CREATE_DELETE"), Boolean) Then
                    'Process Deletes.
                    _currentProgress = "Generating Delete Procedure for " & objTablesRow("TABLE_NAME")
                    ' Within a table, procedures are added in the order insert, update, get all,
                    ' get single, delete, whatever order the checkboxes appear in.
                    strScripts.AppendLine(objDBProcs.GetProcedureSyntax(StoredProcedureProperties1.DeletePrefix, StoredProcedureProperties1.DeleteSuffix, CType(objTablesRow("TABLE_NAME"), String), objFldsDataview, "delete", Nothing, Nothing, ""))
                    _currentProgress = "Generating Permission script on Delete Procedure for " & objTablesRow("TABLE_NAME")
                    strScripts.AppendLine(objDBProcs.GetUserPermissions(StoredProcedureProperties1.DeletePrefix, StoredProcedureProperties1.DeleteSuffix, CType(objTablesRow("TABLE_NAME"), String), ScriptUserRights1.ds))

                End If


            Next

            ' If no table had a procedure type selected, or everything returned blank, nothing is
            ' pushed and the wizard still closes with OK.
            If Not strScripts.ToString().Trim() = "" Then

                ' Exact, case-sensitive match; a value that matches no case leaves the last
                ' per-table progress text in place, but PushProcedure still runs.
                Select Case ScriptSPAs1.ScriptTo
                    Case "Script to file"
                        _currentProgress = "Generating Script to File - " + ScriptSPAs1.ScriptToFileName.Trim()
                    Case "Script to clipboard"
                        _currentProgress = "Generating Script to Clipboard"
                    Case "Script to New Query Window"
                        _currentProgress = "Generating Script to New Query Window"
                End Select

                PushProcedure(strScripts.ToString())
            End If


        Catch ex As Exception

            ' Errors are reported here and passed on, so the caller can tell that generation
            ' failed.
            MessageBox.Show(ex.Message)
            Throw

        End Try


    End Sub

    Private Sub PushProcedure(ByVal strProcedure As String)

        ' The file branch needs both the file target and a non-blank file name; with a blank name
        ' the text goes to the clipboard branch at the end.
        If (ScriptSPAs1.ScriptTo.ToLower() = "script to file") AndAlso (Not ScriptSPAs1.ScriptToFileName.Trim() = "") Then
            Dim strFileName As String
            strFileName = ScriptSPAs1.ScriptToFileName.Trim()

            'Write the generated content to file.
            Dim objStreamWriter As StreamWriter
            Dim objDBProcs As DBProcedures

            'Delete the file if exists.
            If File.Exists(strFileName) Then
                ' The file is deleted first, so opening the writer in append mode below starts an
                ' empty file rather than adding to an old script.
                File.Delete(strFileName)
            End If

            objDBProcs = New DBProcedures
            ' Unicode text is written as UTF-16 through Encoding.Unicode; every other choice uses
            ' Encoding.Default, the system's ANSI code page.
            If ScriptSPAs1.Saveas.ToLower() = "unicode text" Then
                objStreamWriter = New StreamWriter(strFileName, True, Encoding.Unicode)
            Else
                objStreamWriter = New StreamWriter(strFileName, True, Encoding.Default)
            End If
            Try
                objStreamWriter.Write(objDBProcs.GetCopyrightComments)
                objStreamWriter.WriteLine()
                objStreamWriter.Write(objDBProcs.GetDisclaimer)
                objStreamWriter.WriteLine()
                objStreamWriter.Write(strProcedure)
                objStreamWriter.Flush()
            Finally
                ' Dispose in Finally closes the file even when a write fails, and the exception
                ' still reaches GenerateScripts.
                objStreamWriter.Dispose()
            End Try

        ElseIf ScriptSPAs1.ScriptTo.ToLower() = "script to new query window" Then
            Dim objDBProcs As DBProcedures
            objDBProcs = New DBProcedures()
            Dim objIScriptFactory As Microsoft.SqlServer.Management.UI.VSIntegration.Editors.IScriptFactory
            Dim objEditPoint As EnvDTE.EditPoint
            Dim doc As EnvDTE.Document
            Dim td As EnvDTE.TextDocument

            objIScriptFactory = Microsoft.SqlServer.Management.UI.VSIntegration.ServiceCache.ScriptFactory
            ' Opens a blank SQL script window with the connection of the window that was active,
            ' so the new window becomes the ActiveDocument read next.
            objIScriptFactory.CreateNewBlankScript(Microsoft.SqlServer.Management.UI.VSIntegration.Editors.ScriptType.Sql, objIScriptFactory.CurrentlyActiveWndConnectionInfo.UIConnectionInfo, Nothing)
            doc = _objSQLServer2005AddIn.ApplicationObject.ActiveDocument
            td = CType(doc.Object(""), EnvDTE.TextDocument)
            ' The edit point is placed at the end of the empty document, so inserted text is added
            ' after anything already there.
            objEditPoint = td.EndPoint.CreateEditPoint()

            objEditPoint.Insert(objDBProcs.GetCopyrightComments)

            objEditPoint.Insert(objDBProcs.GetDisclaimer)
            doc = _objSQLServer2005AddIn.ApplicationObject.ActiveDocument
            td = CType(doc.Object(""), EnvDTE.TextDocument)
            objEditPoint = td.EndPoint.CreateEditPoint()
            objEditPoint.Insert(strProcedure)


        Else

            Dim strResult As New StringBuilder
            Dim objDBProcs As DBProcedures

            objDBProcs = New DBProcedures

            ' AppendLine adds a line break after each part, so the header, disclaimer and script
            ' sit on separate lines on the clipboard.
            strResult.AppendLine(objDBProcs.GetCopyrightComments)
            strResult.AppendLine(objDBProcs.GetDisclaimer)
            strResult.AppendLine(strProcedure)

            System.Windows.Forms.Clipboard.SetText(strResult.ToString)
        End If

    End Sub
    ''' <summary>
    ''' Copies the options from every page into the summary control. The server name is taken from
    ''' the connection string by text position; for server='abc';database=x, the text after the
    ''' first quote is abc';database=x, the semicolon is at 4, and 4 minus 1 leaves the 3 characters
    ''' abc.
    ''' </summary>
    Private Sub LoadSummary()
        Dim strTemp As String
        strTemp = ConnectionString.Substring(ConnectionString.IndexOf("server"))
        strTemp = strTemp.Substring(strTemp.IndexOf("'") + 1)
        strTemp = strTemp.Substring(0, strTemp.IndexOf(";") - 1)
        ScriptSummary1.serverName = strTemp
        ScriptSummary1.databaseName = _database
        ScriptSummary1.ProcedurePrefix = StoredProcedureProperties1.ProcedurePrefix
        ScriptSummary1.ProcedureSuffix = StoredProcedureProperties1.ProcedureSuffix
        ScriptSummary1.IncludeErrorHandling = StoredProcedureProperties1.IncludeErrorHandling
        ScriptSummary1.GenerateDropScript = StoredProcedureProperties1.GenerateDropScript
        ScriptSummary1.GrantUserRights = StoredProcedureProperties1.GrantUserRights
        ScriptSummary1.RemoveKeyWords = StoredProcedureProperties1.RemoveKeywords
        ScriptSummary1.GenerateInsert = StoredProcedureProperties1.GenerateInsertScript
        ScriptSummary1.GenerateUpdate = StoredProcedureProperties1.GenerateUpdateScript
        ScriptSummary1.GenerateDelete = StoredProcedureProperties1.GenerateDeleteScript
        ScriptSummary1.GenerateGetAll = StoredProcedureProperties1.GenerateGetAllScript
        ScriptSummary1.GenerateGetSingle = StoredProcedureProperties1.GenerateGetSingleScript
        ScriptSummary1.InsertPrefix = StoredProcedureProperties1.InsertPrefix
        ScriptSummary1.InsertSuffix = StoredProcedureProperties1.InsertSuffix
        ScriptSummary1.UpdatePrefix = StoredProcedureProperties1.UpdatePrefix
        ScriptSummary1.UpdateSuffix = StoredProcedureProperties1.UpdateSuffix
        ScriptSummary1.DeletePrefix = StoredProcedureProperties1.DeletePrefix
        ScriptSummary1.DeleteSuffix = StoredProcedureProperties1.DeleteSuffix
        ScriptSummary1.GetAllPrefix = StoredProcedureProperties1.GetAllPrefix
        ScriptSummary1.GetAllSuffix = StoredProcedureProperties1.GetAllSuffix
        ScriptSummary1.GetSinglePrefix = StoredProcedureProperties1.GetSinglePrefix
        ScriptSummary1.GetSingleSuffix = StoredProcedureProperties1.GetSingleSuffix
        ' The summary gets the same table and user DataSets that GenerateScripts reads, so it
        ' shows what will actually be scripted.
        ScriptSummary1.ds = ScriptTables1.ds
        ScriptSummary1.ScriptTo = ScriptSPAs1.ScriptTo
        ScriptSummary1.ScriptFileName = ScriptSPAs1.ScriptToFileName
        ScriptSummary1.Usersds = ScriptUserRights1.ds
        ScriptSummary1.LoadSummary()

    End Sub
    ''' <summary>
    ''' Shows the control's last error number and text, then closes the wizard.
    ''' </summary>
    Private Sub LFile1_Error() Handles LFile1.Error
        ' an error has occured; close the form
        MsgBox("Error occured -> #" + CStr(LFile1.LastErrorNumber) + " (" + LFile1.LastErrorString + ")")
        Me.Close()
    End Sub
    Private Sub LFile1_StatusChanged(ByVal startup As Boolean) Handles LFile1.StatusChanged
        ' handles expired status

        If LFile1.ExpireDateSoft = "0/0/0" Then LFile1.ExpireDateSoft = CStr(Today.AddDays(15))

        ' In demo mode the Demo dialog decides: only a Yes result lets the caller continue.
        ' Outside demo mode processing always continues.
        If LFile1.IsDemo Then

            Dim objDemo As Demo
            objDemo = New Demo()
            objDemo.LFile1 = LFile1
            Dim objDialogResult As DialogResult = objDemo.ShowDialog()
            If objDialogResult = System.Windows.Forms.DialogResult.Yes Then
                _Continue = True
            Else
                _Continue = False
            End If

            objDemo = Nothing

        Else
            _Continue = True
        End If

    End Sub
    Private Sub LFile1_Trigger(ByVal event_num As Integer, ByVal event_data As Integer) Handles LFile1.Trigger
        ' This event occurs after the execution of a trigger; this procedure makes the 
        ' decision of what action to take with this event.... 

        If event_num = 1 Then
            LFile1.CPAdd(4, 0)
            LFile1.ExpireMode = "N"
            MsgBox("Activation Complete!")

        ElseIf event_num = 2 Then
            LFile1.ExecutionsAllowed = event_data
            MsgBox("Activation Complete!")

        Else
            MsgBox("Invalid code entered!")

        End If

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Opens the help document at a fixed web address through the LFile1 control.
        LFile1.GotoURL(0, 0, "http://www.braneria.example/Portals/0/SQL%20SP%20Generator%20Help.pdf")
    End Sub
End Class
