''' <summary>
''' Collects how a script should be output (to a file, to the clipboard or to a new query window)
''' and, for a file, whether it is written as Unicode or ANSI text. The ScriptTo and Saveas
''' properties translate between the radio buttons and fixed display strings. Choosing file output
''' enables the file name, browse and encoding controls. ValidateSaveAs checks the chosen path and
''' reports problems on the file name box through an error provider.
''' </summary>
Public Class ScriptSPAs
    Private _FileName As String

    Public ReadOnly Property ScriptToFileName() As String
        Get
            Return txtScriptToFileName.Text
        End Get
    End Property

    Public Property ScriptTo() As String
        Get
            If rdoScriptToFile.Checked Then
                Return "Script to file"
            ElseIf rdoScriptToClipboard.Checked Then
                Return "Script to clipboard"
            ElseIf rdoScriptToNewQueryWindow.Checked Then
                Return "Script to New Query Window"
            Else
                ' With no output radio button checked, the result is an empty string.
                Return ""
            End If

        End Get
        Set(ByVal value As String)
            ' Matching ignores case; an unrecognised value leaves the current selection unchanged.
            Select Case value.ToLower
                Case "script to file"
                    rdoScriptToFile.Checked = True
                Case "script to clipboard"
                    rdoScriptToClipboard.Checked = True
                Case "script to new query window"
                    rdoScriptToNewQueryWindow.Checked = True
            End Select
        End Set
    End Property


    Public Property Saveas() As String
        Get
            If rdoUnicodeText.Checked Then
                Return "Unicode text"
            Else
                Return "ANSI text"
            End If
        End Get
        Set(ByVal value As String)
            ' Any value other than "unicode text", in any case, selects ANSI.
            If value.ToLower = "unicode text" Then rdoUnicodeText.Checked = True Else rdoANSIText.Checked = True
        End Set
    End Property
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    
    Public Sub New(ByVal scriptMode As String)
        Me.New()
        ' Runs after Me.New, so the radio buttons built by InitializeComponent exist before
        ' ScriptTo sets one of them.
        ScriptTo = scriptMode
    End Sub

    Public Function ValidateSaveAs() As Boolean

        ' Clears an earlier error first, so a passing check leaves no stale message.
        errSaveAs.SetError(txtScriptToFileName, "")

        ' Only file output needs a path; the clipboard and query window choices always pass.
        If rdoScriptToFile.Checked Then
            If txtScriptToFileName.Text = "" Then
                errSaveAs.SetError(txtScriptToFileName, "File Name should be provided.")
                Return False
            ElseIf Not txtScriptToFileName.Text.EndsWith(".sql", StringComparison.OrdinalIgnoreCase) Then
                errSaveAs.SetError(txtScriptToFileName, "File Name should be a valid SQL File.")
                Return False
            Else
                ' For "C:\out\a.sql" the last backslash is at index 6, so the folder checked is
                ' "C:\out". A bare "a.sql" has no backslash and is rejected as a missing
                ' directory.
                Dim intSlashPos As Integer = txtScriptToFileName.Text.LastIndexOf("\")
                If intSlashPos < 0 Then
                    errSaveAs.SetError(txtScriptToFileName, "Directory does not exist.")
                    Return False
                End If
                Dim strPath As String = txtScriptToFileName.Text.Substring(0, intSlashPos)
                If Not System.IO.Directory.Exists(strPath) Then
                    errSaveAs.SetError(txtScriptToFileName, "Directory does not exist.")
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Public Sub ClearValidation()
        errSaveAs.SetError(txtScriptToFileName, "")
    End Sub
    Private Sub ScriptSPAs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub rdoScriptToFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoScriptToFile.CheckedChanged
        ' The file name, browse and encoding controls matter only when writing a file, so they
        ' follow this button's state.
        txtScriptToFileName.Enabled = rdoScriptToFile.Checked
        btnBrowse.Enabled = rdoScriptToFile.Checked

        rdoANSIText.Enabled = rdoScriptToFile.Checked
        rdoUnicodeText.Enabled = rdoScriptToFile.Checked

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        Using dlgSaveFile As New SaveFileDialog
            dlgSaveFile.DefaultExt = "*.sql"
            dlgSaveFile.Filter = "SQL Files (*.sql)|*.sql|All Files (*.*)|*.*"
            dlgSaveFile.FilterIndex = 1
            dlgSaveFile.RestoreDirectory = True

            If dlgSaveFile.ShowDialog = DialogResult.OK Then
                _FileName = dlgSaveFile.FileName
                txtScriptToFileName.Text = _FileName
                ' Once a name is picked in the dialog, the box becomes read-only, so later changes
                ' come only through Browse.
                txtScriptToFileName.ReadOnly = True
            End If
        End Using
    End Sub
End Class
