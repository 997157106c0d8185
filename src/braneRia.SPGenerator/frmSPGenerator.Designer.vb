<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSPGenerator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSPGenerator))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnFinish = New System.Windows.Forms.Button
        Me.LFile1 = New SKCLNET.LFile
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.lblLine = New System.Windows.Forms.Label
        Me.ScriptUserRights1 = New braneRia.SPGenerator.ScriptUserRights
        Me.ScriptSummary1 = New braneRia.SPGenerator.ScriptSummary
        Me.ScriptTables1 = New braneRia.SPGenerator.ScriptTables
        Me.ScriptSPAs1 = New braneRia.SPGenerator.ScriptSPAs
        Me.StoredProcedureProperties1 = New braneRia.SPGenerator.StoredProcedureProperties
        Me.WelcomeControl1 = New braneRia.SPGenerator.WelcomeControl
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(607, 569)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnFinish
        '
        Me.btnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFinish.Enabled = False
        Me.btnFinish.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinish.Location = New System.Drawing.Point(526, 569)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(75, 23)
        Me.btnFinish.TabIndex = 1
        Me.btnFinish.Text = "Finish >>|"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'LFile1
        '
        Me.LFile1.CPAlgorithm = 65536
        Me.LFile1.CPAlgorithmDrive = "0"
        Me.LFile1.CPTolerance = 20
        Me.LFile1.DateFormat = "M/d/yyyy"
        Me.LFile1.EZTrial = False
        Me.LFile1.LFOpenFlags = CType(0, SKCLNET.SKLFOPENFLAGS)
        Me.LFile1.LFType = CType(1, SKCLNET.SKLFTYPES)
        Me.LFile1.Location = New System.Drawing.Point(0, 0)
        Me.LFile1.Name = "LFile1"
        Me.LFile1.SemPath = "C:\"
        Me.LFile1.SemPrefix = "sema"
        Me.LFile1.SemType = CType(0, SKCLNET.SKSEMTYPES)
        Me.LFile1.Size = New System.Drawing.Size(0, 0)
        Me.LFile1.TabIndex = 10
        Me.LFile1.UseEZTrigger = False
        Me.LFile1.UseLastUsedTime = True
        Me.LFile1.LFName = ""
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Location = New System.Drawing.Point(445, 569)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 11
        Me.btnNext.Text = "Next >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Location = New System.Drawing.Point(364, 569)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(75, 23)
        Me.btnBack.TabIndex = 12
        Me.btnBack.Text = "< Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Location = New System.Drawing.Point(12, 569)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(75, 23)
        Me.btnHelp.TabIndex = 13
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'lblLine
        '
        Me.lblLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLine.Location = New System.Drawing.Point(0, 565)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(691, 2)
        Me.lblLine.TabIndex = 17
        '
        'ScriptUserRights1
        '
        Me.ScriptUserRights1.BackColor = System.Drawing.SystemColors.Window
        Me.ScriptUserRights1.ConnectionString = Nothing
        Me.ScriptUserRights1.Location = New System.Drawing.Point(0, 0)
        Me.ScriptUserRights1.Name = "ScriptUserRights1"
        Me.ScriptUserRights1.Size = New System.Drawing.Size(691, 561)
        Me.ScriptUserRights1.TabIndex = 20
        Me.ScriptUserRights1.Visible = False
        '
        'ScriptSummary1
        '
        Me.ScriptSummary1.BackColor = System.Drawing.SystemColors.Window
        Me.ScriptSummary1.Location = New System.Drawing.Point(0, 0)
        Me.ScriptSummary1.Name = "ScriptSummary1"
        Me.ScriptSummary1.Size = New System.Drawing.Size(691, 561)
        Me.ScriptSummary1.TabIndex = 19
        Me.ScriptSummary1.Visible = False
        '
        'ScriptTables1
        '
        Me.ScriptTables1.BackColor = System.Drawing.SystemColors.Window
        Me.ScriptTables1.ConnectionString = ""
        Me.ScriptTables1.Location = New System.Drawing.Point(0, 0)
        Me.ScriptTables1.Name = "ScriptTables1"
        Me.ScriptTables1.Size = New System.Drawing.Size(691, 561)
        Me.ScriptTables1.TabIndex = 18
        Me.ScriptTables1.Visible = False
        '
        'ScriptSPAs1
        '
        Me.ScriptSPAs1.BackColor = System.Drawing.SystemColors.Window
        Me.ScriptSPAs1.Location = New System.Drawing.Point(0, 0)
        Me.ScriptSPAs1.Name = "ScriptSPAs1"
        Me.ScriptSPAs1.Saveas = "Unicode text"
        Me.ScriptSPAs1.ScriptTo = "Script to New Query Window"
        Me.ScriptSPAs1.Size = New System.Drawing.Size(691, 561)
        Me.ScriptSPAs1.TabIndex = 16
        Me.ScriptSPAs1.Visible = False
        '
        'StoredProcedureProperties1
        '
        Me.StoredProcedureProperties1.BackColor = System.Drawing.SystemColors.Window
        Me.StoredProcedureProperties1.DeletePrefix = ""
        Me.StoredProcedureProperties1.DeleteSuffix = ""
        Me.StoredProcedureProperties1.GenerateDropScript = False
        Me.StoredProcedureProperties1.GetAllPrefix = ""
        Me.StoredProcedureProperties1.GetAllSuffix = ""
        Me.StoredProcedureProperties1.GetSinglePrefix = ""
        Me.StoredProcedureProperties1.GetSingleSuffix = ""
        Me.StoredProcedureProperties1.GrantUserRights = False
        Me.StoredProcedureProperties1.IncludeErrorHandling = False
        Me.StoredProcedureProperties1.InsertPrefix = ""
        Me.StoredProcedureProperties1.InsertSuffix = ""
        Me.StoredProcedureProperties1.Location = New System.Drawing.Point(0, 0)
        Me.StoredProcedureProperties1.Name = "StoredProcedureProperties1"
        Me.StoredProcedureProperties1.ProcedurePrefix = ""
        Me.StoredProcedureProperties1.ProcedureSuffix = ""
        Me.StoredProcedureProperties1.RemoveKeywords = ""
        Me.StoredProcedureProperties1.Size = New System.Drawing.Size(691, 561)
        Me.StoredProcedureProperties1.TabIndex = 15
        Me.StoredProcedureProperties1.UpdatePrefix = ""
        Me.StoredProcedureProperties1.UpdateSuffix = ""
        Me.StoredProcedureProperties1.Visible = False
        '
        'WelcomeControl1
        '
        Me.WelcomeControl1.BackColor = System.Drawing.SystemColors.Window
        Me.WelcomeControl1.DoNotShowThisPage = False
        Me.WelcomeControl1.Location = New System.Drawing.Point(0, 0)
        Me.WelcomeControl1.Name = "WelcomeControl1"
        Me.WelcomeControl1.Size = New System.Drawing.Size(691, 561)
        Me.WelcomeControl1.TabIndex = 14
        '
        'frmSPGenerator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 597)
        Me.Controls.Add(Me.ScriptUserRights1)
        Me.Controls.Add(Me.ScriptSummary1)
        Me.Controls.Add(Me.ScriptTables1)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(Me.ScriptSPAs1)
        Me.Controls.Add(Me.StoredProcedureProperties1)
        Me.Controls.Add(Me.WelcomeControl1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.LFile1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSPGenerator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Generate Stored Procedures for"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents LFile1 As SKCLNET.LFile
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents WelcomeControl1 As braneRia.SPGenerator.WelcomeControl
    Friend WithEvents StoredProcedureProperties1 As braneRia.SPGenerator.StoredProcedureProperties
    Friend WithEvents ScriptSPAs1 As braneRia.SPGenerator.ScriptSPAs
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents ScriptTables1 As braneRia.SPGenerator.ScriptTables
    Friend WithEvents ScriptUserRights1 As braneRia.SPGenerator.ScriptUserRights
    Friend WithEvents ScriptSummary1 As braneRia.SPGenerator.ScriptSummary
End Class
