<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StoredProcedureProperties
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StoredProcedureProperties))
        Me.lblPropertiesTitle = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblProcedurePrefix = New System.Windows.Forms.Label
        Me.txtProcedurePrefix = New System.Windows.Forms.TextBox
        Me.lblProcedureSuffix = New System.Windows.Forms.Label
        Me.txtProcedureSuffix = New System.Windows.Forms.TextBox
        Me.lblRemoveKeywords = New System.Windows.Forms.Label
        Me.txtRemoveKeywords = New System.Windows.Forms.TextBox
        Me.chkIncludeErrorHandling = New System.Windows.Forms.CheckBox
        Me.chkGenerateDropScript = New System.Windows.Forms.CheckBox
        Me.chkGrantUserRights = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblPrefix = New System.Windows.Forms.Label
        Me.lblSuffix = New System.Windows.Forms.Label
        Me.chkInsert = New System.Windows.Forms.CheckBox
        Me.txtInsertPrefix = New System.Windows.Forms.TextBox
        Me.txtInsertSuffix = New System.Windows.Forms.TextBox
        Me.chkUpdate = New System.Windows.Forms.CheckBox
        Me.txtUpdatePrefix = New System.Windows.Forms.TextBox
        Me.txtUpdateSuffix = New System.Windows.Forms.TextBox
        Me.chkDelete = New System.Windows.Forms.CheckBox
        Me.txtDeletePrefix = New System.Windows.Forms.TextBox
        Me.txtDeleteSuffix = New System.Windows.Forms.TextBox
        Me.chkGetAll = New System.Windows.Forms.CheckBox
        Me.txtGetAllPrefix = New System.Windows.Forms.TextBox
        Me.txtGetAllSuffix = New System.Windows.Forms.TextBox
        Me.chkGetSingle = New System.Windows.Forms.CheckBox
        Me.txtGetSinglePrefix = New System.Windows.Forms.TextBox
        Me.txtGetSingleSuffix = New System.Windows.Forms.TextBox
        Me.errProperties = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.errProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPropertiesTitle
        '
        Me.lblPropertiesTitle.AutoSize = True
        Me.lblPropertiesTitle.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropertiesTitle.Location = New System.Drawing.Point(4, 4)
        Me.lblPropertiesTitle.Name = "lblPropertiesTitle"
        Me.lblPropertiesTitle.Size = New System.Drawing.Size(275, 22)
        Me.lblPropertiesTitle.TabIndex = 0
        Me.lblPropertiesTitle.Text = "Stored Procedure Properties"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(33, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(394, 34)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Set the names and options of the Stored Procedures that the wizard generates."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "General"
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(52, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(646, 2)
        Me.Label3.TabIndex = 3
        '
        'lblProcedurePrefix
        '
        Me.lblProcedurePrefix.AutoSize = True
        Me.lblProcedurePrefix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcedurePrefix.Location = New System.Drawing.Point(52, 127)
        Me.lblProcedurePrefix.Name = "lblProcedurePrefix"
        Me.lblProcedurePrefix.Size = New System.Drawing.Size(90, 14)
        Me.lblProcedurePrefix.TabIndex = 4
        Me.lblProcedurePrefix.Text = "Procedure prefix:"
        '
        'txtProcedurePrefix
        '
        Me.txtProcedurePrefix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProcedurePrefix.Location = New System.Drawing.Point(247, 123)
        Me.txtProcedurePrefix.Name = "txtProcedurePrefix"
        Me.txtProcedurePrefix.Size = New System.Drawing.Size(150, 20)
        Me.txtProcedurePrefix.TabIndex = 5
        '
        'lblProcedureSuffix
        '
        Me.lblProcedureSuffix.AutoSize = True
        Me.lblProcedureSuffix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcedureSuffix.Location = New System.Drawing.Point(52, 153)
        Me.lblProcedureSuffix.Name = "lblProcedureSuffix"
        Me.lblProcedureSuffix.Size = New System.Drawing.Size(90, 14)
        Me.lblProcedureSuffix.TabIndex = 6
        Me.lblProcedureSuffix.Text = "Procedure suffix:"
        '
        'txtProcedureSuffix
        '
        Me.txtProcedureSuffix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProcedureSuffix.Location = New System.Drawing.Point(247, 149)
        Me.txtProcedureSuffix.Name = "txtProcedureSuffix"
        Me.txtProcedureSuffix.Size = New System.Drawing.Size(150, 20)
        Me.txtProcedureSuffix.TabIndex = 7
        '
        'lblRemoveKeywords
        '
        Me.lblRemoveKeywords.AutoSize = True
        Me.lblRemoveKeywords.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemoveKeywords.Location = New System.Drawing.Point(52, 179)
        Me.lblRemoveKeywords.Name = "lblRemoveKeywords"
        Me.lblRemoveKeywords.Size = New System.Drawing.Size(182, 14)
        Me.lblRemoveKeywords.TabIndex = 8
        Me.lblRemoveKeywords.Text = "Remove keywords from table name:"
        '
        'txtRemoveKeywords
        '
        Me.txtRemoveKeywords.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemoveKeywords.Location = New System.Drawing.Point(247, 175)
        Me.txtRemoveKeywords.Name = "txtRemoveKeywords"
        Me.txtRemoveKeywords.Size = New System.Drawing.Size(363, 20)
        Me.txtRemoveKeywords.TabIndex = 9
        '
        'chkIncludeErrorHandling
        '
        Me.chkIncludeErrorHandling.AutoSize = True
        Me.chkIncludeErrorHandling.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeErrorHandling.Location = New System.Drawing.Point(55, 205)
        Me.chkIncludeErrorHandling.Name = "chkIncludeErrorHandling"
        Me.chkIncludeErrorHandling.Size = New System.Drawing.Size(137, 18)
        Me.chkIncludeErrorHandling.TabIndex = 10
        Me.chkIncludeErrorHandling.Text = "Include error handling"
        Me.chkIncludeErrorHandling.UseVisualStyleBackColor = True
        '
        'chkGenerateDropScript
        '
        Me.chkGenerateDropScript.AutoSize = True
        Me.chkGenerateDropScript.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGenerateDropScript.Location = New System.Drawing.Point(55, 229)
        Me.chkGenerateDropScript.Name = "chkGenerateDropScript"
        Me.chkGenerateDropScript.Size = New System.Drawing.Size(125, 18)
        Me.chkGenerateDropScript.TabIndex = 11
        Me.chkGenerateDropScript.Text = "Generate drop script"
        Me.chkGenerateDropScript.UseVisualStyleBackColor = True
        '
        'chkGrantUserRights
        '
        Me.chkGrantUserRights.AutoSize = True
        Me.chkGrantUserRights.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGrantUserRights.Location = New System.Drawing.Point(55, 253)
        Me.chkGrantUserRights.Name = "chkGrantUserRights"
        Me.chkGrantUserRights.Size = New System.Drawing.Size(108, 18)
        Me.chkGrantUserRights.TabIndex = 12
        Me.chkGrantUserRights.Text = "Grant user rights"
        Me.chkGrantUserRights.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 290)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 14)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Procedure types"
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(94, 299)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(604, 2)
        Me.Label5.TabIndex = 14
        '
        'lblPrefix
        '
        Me.lblPrefix.AutoSize = True
        Me.lblPrefix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrefix.Location = New System.Drawing.Point(247, 312)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.Size = New System.Drawing.Size(33, 14)
        Me.lblPrefix.TabIndex = 15
        Me.lblPrefix.Text = "Prefix"
        '
        'lblSuffix
        '
        Me.lblSuffix.AutoSize = True
        Me.lblSuffix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSuffix.Location = New System.Drawing.Point(403, 312)
        Me.lblSuffix.Name = "lblSuffix"
        Me.lblSuffix.Size = New System.Drawing.Size(33, 14)
        Me.lblSuffix.TabIndex = 16
        Me.lblSuffix.Text = "Suffix"
        '
        'chkInsert
        '
        Me.chkInsert.AutoSize = True
        Me.chkInsert.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInsert.Location = New System.Drawing.Point(55, 333)
        Me.chkInsert.Name = "chkInsert"
        Me.chkInsert.Size = New System.Drawing.Size(76, 18)
        Me.chkInsert.TabIndex = 17
        Me.chkInsert.Text = "Insert"
        Me.chkInsert.UseVisualStyleBackColor = True
        '
        'txtInsertPrefix
        '
        Me.txtInsertPrefix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInsertPrefix.Location = New System.Drawing.Point(247, 331)
        Me.txtInsertPrefix.Name = "txtInsertPrefix"
        Me.txtInsertPrefix.Size = New System.Drawing.Size(150, 20)
        Me.txtInsertPrefix.TabIndex = 18
        '
        'txtInsertSuffix
        '
        Me.txtInsertSuffix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInsertSuffix.Location = New System.Drawing.Point(403, 331)
        Me.txtInsertSuffix.Name = "txtInsertSuffix"
        Me.txtInsertSuffix.Size = New System.Drawing.Size(150, 20)
        Me.txtInsertSuffix.TabIndex = 19
        '
        'chkUpdate
        '
        Me.chkUpdate.AutoSize = True
        Me.chkUpdate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUpdate.Location = New System.Drawing.Point(55, 361)
        Me.chkUpdate.Name = "chkUpdate"
        Me.chkUpdate.Size = New System.Drawing.Size(76, 18)
        Me.chkUpdate.TabIndex = 20
        Me.chkUpdate.Text = "Update"
        Me.chkUpdate.UseVisualStyleBackColor = True
        '
        'txtUpdatePrefix
        '
        Me.txtUpdatePrefix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUpdatePrefix.Location = New System.Drawing.Point(247, 359)
        Me.txtUpdatePrefix.Name = "txtUpdatePrefix"
        Me.txtUpdatePrefix.Size = New System.Drawing.Size(150, 20)
        Me.txtUpdatePrefix.TabIndex = 21
        '
        'txtUpdateSuffix
        '
        Me.txtUpdateSuffix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUpdateSuffix.Location = New System.Drawing.Point(403, 359)
        Me.txtUpdateSuffix.Name = "txtUpdateSuffix"
        Me.txtUpdateSuffix.Size = New System.Drawing.Size(150, 20)
        Me.txtUpdateSuffix.TabIndex = 22
        '
        'chkDelete
        '
        Me.chkDelete.AutoSize = True
        Me.chkDelete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDelete.Location = New System.Drawing.Point(55, 389)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(76, 18)
        Me.chkDelete.TabIndex = 23
        Me.chkDelete.Text = "Delete"
        Me.chkDelete.UseVisualStyleBackColor = True
        '
        'txtDeletePrefix
        '
        Me.txtDeletePrefix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeletePrefix.Location = New System.Drawing.Point(247, 387)
        Me.txtDeletePrefix.Name = "txtDeletePrefix"
        Me.txtDeletePrefix.Size = New System.Drawing.Size(150, 20)
        Me.txtDeletePrefix.TabIndex = 24
        '
        'txtDeleteSuffix
        '
        Me.txtDeleteSuffix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeleteSuffix.Location = New System.Drawing.Point(403, 387)
        Me.txtDeleteSuffix.Name = "txtDeleteSuffix"
        Me.txtDeleteSuffix.Size = New System.Drawing.Size(150, 20)
        Me.txtDeleteSuffix.TabIndex = 25
        '
        'chkGetAll
        '
        Me.chkGetAll.AutoSize = True
        Me.chkGetAll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGetAll.Location = New System.Drawing.Point(55, 417)
        Me.chkGetAll.Name = "chkGetAll"
        Me.chkGetAll.Size = New System.Drawing.Size(100, 18)
        Me.chkGetAll.TabIndex = 26
        Me.chkGetAll.Text = "Select All"
        Me.chkGetAll.UseVisualStyleBackColor = True
        '
        'txtGetAllPrefix
        '
        Me.txtGetAllPrefix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGetAllPrefix.Location = New System.Drawing.Point(247, 415)
        Me.txtGetAllPrefix.Name = "txtGetAllPrefix"
        Me.txtGetAllPrefix.Size = New System.Drawing.Size(150, 20)
        Me.txtGetAllPrefix.TabIndex = 27
        '
        'txtGetAllSuffix
        '
        Me.txtGetAllSuffix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGetAllSuffix.Location = New System.Drawing.Point(403, 415)
        Me.txtGetAllSuffix.Name = "txtGetAllSuffix"
        Me.txtGetAllSuffix.Size = New System.Drawing.Size(150, 20)
        Me.txtGetAllSuffix.TabIndex = 28
        '
        'chkGetSingle
        '
        Me.chkGetSingle.AutoSize = True
        Me.chkGetSingle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGetSingle.Location = New System.Drawing.Point(55, 445)
        Me.chkGetSingle.Name = "chkGetSingle"
        Me.chkGetSingle.Size = New System.Drawing.Size(118, 18)
        Me.chkGetSingle.TabIndex = 29
        Me.chkGetSingle.Text = "Select Single"
        Me.chkGetSingle.UseVisualStyleBackColor = True
        '
        'txtGetSinglePrefix
        '
        Me.txtGetSinglePrefix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGetSinglePrefix.Location = New System.Drawing.Point(247, 443)
        Me.txtGetSinglePrefix.Name = "txtGetSinglePrefix"
        Me.txtGetSinglePrefix.Size = New System.Drawing.Size(150, 20)
        Me.txtGetSinglePrefix.TabIndex = 30
        '
        'txtGetSingleSuffix
        '
        Me.txtGetSingleSuffix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGetSingleSuffix.Location = New System.Drawing.Point(403, 443)
        Me.txtGetSingleSuffix.Name = "txtGetSingleSuffix"
        Me.txtGetSingleSuffix.Size = New System.Drawing.Size(150, 20)
        Me.txtGetSingleSuffix.TabIndex = 31
        '
        'errProperties
        '
        Me.errProperties.ContainerControl = Me
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(475, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(216, 75)
        Me.PictureBox1.TabIndex = 32
        Me.PictureBox1.TabStop = False
        '
        'StoredProcedureProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.lblPropertiesTitle)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblProcedurePrefix)
        Me.Controls.Add(Me.txtProcedurePrefix)
        Me.Controls.Add(Me.lblProcedureSuffix)
        Me.Controls.Add(Me.txtProcedureSuffix)
        Me.Controls.Add(Me.lblRemoveKeywords)
        Me.Controls.Add(Me.txtRemoveKeywords)
        Me.Controls.Add(Me.chkIncludeErrorHandling)
        Me.Controls.Add(Me.chkGenerateDropScript)
        Me.Controls.Add(Me.chkGrantUserRights)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblPrefix)
        Me.Controls.Add(Me.lblSuffix)
        Me.Controls.Add(Me.chkInsert)
        Me.Controls.Add(Me.txtInsertPrefix)
        Me.Controls.Add(Me.txtInsertSuffix)
        Me.Controls.Add(Me.chkUpdate)
        Me.Controls.Add(Me.txtUpdatePrefix)
        Me.Controls.Add(Me.txtUpdateSuffix)
        Me.Controls.Add(Me.chkDelete)
        Me.Controls.Add(Me.txtDeletePrefix)
        Me.Controls.Add(Me.txtDeleteSuffix)
        Me.Controls.Add(Me.chkGetAll)
        Me.Controls.Add(Me.txtGetAllPrefix)
        Me.Controls.Add(Me.txtGetAllSuffix)
        Me.Controls.Add(Me.chkGetSingle)
        Me.Controls.Add(Me.txtGetSinglePrefix)
        Me.Controls.Add(Me.txtGetSingleSuffix)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "StoredProcedureProperties"
        Me.Size = New System.Drawing.Size(691, 561)
        CType(Me.errProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPropertiesTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblProcedurePrefix As System.Windows.Forms.Label
    Friend WithEvents txtProcedurePrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblProcedureSuffix As System.Windows.Forms.Label
    Friend WithEvents txtProcedureSuffix As System.Windows.Forms.TextBox
    Friend WithEvents lblRemoveKeywords As System.Windows.Forms.Label
    Friend WithEvents txtRemoveKeywords As System.Windows.Forms.TextBox
    Friend WithEvents chkIncludeErrorHandling As System.Windows.Forms.CheckBox
    Friend WithEvents chkGenerateDropScript As System.Windows.Forms.CheckBox
    Friend WithEvents chkGrantUserRights As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblPrefix As System.Windows.Forms.Label
    Friend WithEvents lblSuffix As System.Windows.Forms.Label
    Friend WithEvents chkInsert As System.Windows.Forms.CheckBox
    Friend WithEvents txtInsertPrefix As System.Windows.Forms.TextBox
    Friend WithEvents txtInsertSuffix As System.Windows.Forms.TextBox
    Friend WithEvents chkUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents txtUpdatePrefix As System.Windows.Forms.TextBox
    Friend WithEvents txtUpdateSuffix As System.Windows.Forms.TextBox
    Friend WithEvents chkDelete As System.Windows.Forms.CheckBox
    Friend WithEvents txtDeletePrefix As System.Windows.Forms.TextBox
    Friend WithEvents txtDeleteSuffix As System.Windows.Forms.TextBox
    Friend WithEvents chkGetAll As System.Windows.Forms.CheckBox
    Friend WithEvents txtGetAllPrefix As System.Windows.Forms.TextBox
    Friend WithEvents txtGetAllSuffix As System.Windows.Forms.TextBox
    Friend WithEvents chkGetSingle As System.Windows.Forms.CheckBox
    Friend WithEvents txtGetSinglePrefix As System.Windows.Forms.TextBox
    Friend WithEvents txtGetSingleSuffix As System.Windows.Forms.TextBox
    Friend WithEvents errProperties As System.Windows.Forms.ErrorProvider
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
