''' <summary>
''' The wizard's second page: the names and options of the procedures, and which of the five
''' procedure types to generate.
''' </summary>
Public Class StoredProcedureProperties
    ''' <summary>
    ''' Stored by the write-only IsDemo; the class offers no way to read it back.
    ''' </summary>
    Private _IsDemo As Boolean

    ''' <summary>
    ''' Raised when a procedure type's box changes, with "insert", "update", "delete", "getall" or
    ''' "getsingle".
    ''' </summary>
    Public Event CheckboxClicked(ByVal strCheckboxType As String, ByVal blnChecked As Boolean)

#Region "Properties"
    ''' <summary>
    ''' Each option below lives only in its control. The getter reads the text box or check box and
    ''' the setter writes it, so no field has to be kept in step, and a value set from outside shows
    ''' on the page at once.
    ''' </summary>
    Public Property ProcedurePrefix() As String
        Get
            Return txtProcedurePrefix.Text
        End Get
        Set(ByVal value As String)
            txtProcedurePrefix.Text = value
        End Set
    End Property

    Public Property ProcedureSuffix() As String
        Get
            Return txtProcedureSuffix.Text
        End Get
        Set(ByVal value As String)
            txtProcedureSuffix.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The text is returned exactly as typed, with no trimming or splitting, so turning it into
    ''' separate keywords is the caller's job.
    ''' </summary>
    Public Property RemoveKeywords() As String
        Get
            Return txtRemoveKeywords.Text
        End Get
        Set(ByVal value As String)
            txtRemoveKeywords.Text = value
        End Set
    End Property

    Public Property IncludeErrorHandling() As Boolean
        Get
            Return chkIncludeErrorHandling.Checked
        End Get
        Set(ByVal value As Boolean)
            chkIncludeErrorHandling.Checked = value
        End Set
    End Property

    Public Property GenerateDropScript() As Boolean
        Get
            Return chkGenerateDropScript.Checked
        End Get
        Set(ByVal value As Boolean)
            chkGenerateDropScript.Checked = value
        End Set
    End Property

    Public Property GrantUserRights() As Boolean
        Get
            Return chkGrantUserRights.Checked
        End Get
        Set(ByVal value As Boolean)
            chkGrantUserRights.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Each of the five procedure types has its own prefix and suffix pair, kept apart from the
    ''' general ProcedurePrefix and ProcedureSuffix above.
    ''' </summary>
    Public Property InsertPrefix() As String
        Get
            Return txtInsertPrefix.Text
        End Get
        Set(ByVal value As String)
            txtInsertPrefix.Text = value
        End Set
    End Property

    Public Property InsertSuffix() As String
        Get
            Return txtInsertSuffix.Text
        End Get
        Set(ByVal value As String)
            txtInsertSuffix.Text = value
        End Set
    End Property

    Public Property UpdatePrefix() As String
        Get
            Return txtUpdatePrefix.Text
        End Get
        Set(ByVal value As String)
            txtUpdatePrefix.Text = value
        End Set
    End Property

    Public Property UpdateSuffix() As String
        Get
            Return txtUpdateSuffix.Text
        End Get
        Set(ByVal value As String)
            txtUpdateSuffix.Text = value
        End Set
    End Property

    Public Property DeletePrefix() As String
        Get
            Return txtDeletePrefix.Text
        End Get
        Set(ByVal value As String)
            txtDeletePrefix.Text = value
        End Set
    End Property

    Public Property DeleteSuffix() As String
        Get
            Return txtDeleteSuffix.Text
        End Get
        Set(ByVal value As String)
            txtDeleteSuffix.Text = value
        End Set
    End Property

    Public Property GetAllPrefix() As String
        Get
            Return txtGetAllPrefix.Text
        End Get
        Set(ByVal value As String)
            txtGetAllPrefix.Text = value
        End Set
    End Property

    Public Property GetAllSuffix() As String
        Get
            Return txtGetAllSuffix.Text
        End Get
        Set(ByVal value As String)
            txtGetAllSuffix.Text = value
        End Set
    End Property

    Public Property GetSinglePrefix() As String
        Get
            Return txtGetSinglePrefix.Text
        End Get
        Set(ByVal value As String)
            txtGetSinglePrefix.Text = value
        End Set
    End Property

    Public Property GetSingleSuffix() As String
        Get
            Return txtGetSingleSuffix.Text
        End Get
        Set(ByVal value As String)
            txtGetSingleSuffix.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Only the field changes; no control on the page is touched.
    ''' </summary>
    Public WriteOnly Property IsDemo() As Boolean
        Set(ByVal value As Boolean)
            _IsDemo = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the option boxes above, the five type boxes have no setter. Only the user changes
    ''' them, and each change reaches listeners through CheckboxClicked.
    ''' </summary>
    Public ReadOnly Property GenerateInsertScript() As Boolean
        Get
            Return chkInsert.Checked
        End Get
    End Property

    Public ReadOnly Property GenerateUpdateScript() As Boolean
        Get
            Return chkUpdate.Checked
        End Get
    End Property

    Public ReadOnly Property GenerateDeleteScript() As Boolean
        Get
            Return chkDelete.Checked
        End Get
    End Property

    Public ReadOnly Property GenerateGetAllScript() As Boolean
        Get
            Return chkGetAll.Checked
        End Get
    End Property

    Public ReadOnly Property GenerateGetSingleScript() As Boolean
        Get
            Return chkGetSingle.Checked
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The page can be left only when at least one procedure type is chosen.
    ''' </summary>
    Public Function ValidateActions() As Boolean
        ' Clearing first makes a warning from an earlier failed call disappear once a box is
        ' ticked. An empty message removes the provider's icon.
        errProperties.SetError(chkInsert, "")
        ' OrElse stops at the first ticked box. The warning is always shown beside chkInsert,
        ' whichever boxes are meant, because the rule covers all five together. Example: with only
        ' Get single ticked, the test is False, the function returns True and no icon is left.
        If Not (chkInsert.Checked OrElse chkUpdate.Checked OrElse chkDelete.Checked OrElse chkGetAll.Checked OrElse chkGetSingle.Checked) Then
            errProperties.SetError(chkInsert, "Select at least one procedure type.")
            ' The icon stays beside chkInsert until a later call finds a ticked box.
            Return False
        End If
        Return True
    End Function

    Private Sub chkInsert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInsert.CheckedChanged
        ' CheckedChanged fires after Checked has changed, so the value passed is the new state. It
        ' fires for any change of Checked, not only for a click by the user.
        RaiseEvent CheckboxClicked("insert", chkInsert.Checked)
    End Sub

    Private Sub chkUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdate.CheckedChanged
        ' The literal is the only thing that tells listeners which box changed. It must match the
        ' values listed on the event, as it does in every handler here.
        RaiseEvent CheckboxClicked("update", chkUpdate.Checked)
    End Sub

    Private Sub chkDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDelete.CheckedChanged
        RaiseEvent CheckboxClicked("delete", chkDelete.Checked)
    End Sub

    Private Sub chkGetAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGetAll.CheckedChanged
        RaiseEvent CheckboxClicked("getall", chkGetAll.Checked)
    End Sub

    Private Sub chkGetSingle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGetSingle.CheckedChanged
        RaiseEvent CheckboxClicked("getsingle", chkGetSingle.Checked)
    End Sub
End Class
