<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScriptSPAs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScriptSPAs))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rdoUnicodeText = New System.Windows.Forms.RadioButton
        Me.rdoANSIText = New System.Windows.Forms.RadioButton
        Me.lblSaveAs = New System.Windows.Forms.Label
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtScriptToFileName = New System.Windows.Forms.TextBox
        Me.lblFileName = New System.Windows.Forms.Label
        Me.rdoScriptToNewQueryWindow = New System.Windows.Forms.RadioButton
        Me.rdoScriptToClipboard = New System.Windows.Forms.RadioButton
        Me.rdoScriptToFile = New System.Windows.Forms.RadioButton
        Me.errSaveAs = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblOutputOption = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.errSaveAs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rdoUnicodeText)
        Me.Panel1.Controls.Add(Me.rdoANSIText)
        Me.Panel1.Location = New System.Drawing.Point(197, 169)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(90, 46)
        Me.Panel1.TabIndex = 9
        '
        'rdoUnicodeText
        '
        Me.rdoUnicodeText.AutoSize = True
        Me.rdoUnicodeText.Checked = True
        Me.rdoUnicodeText.Enabled = False
        Me.rdoUnicodeText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoUnicodeText.Location = New System.Drawing.Point(3, 5)
        Me.rdoUnicodeText.Name = "rdoUnicodeText"
        Me.rdoUnicodeText.Size = New System.Drawing.Size(85, 18)
        Me.rdoUnicodeText.TabIndex = 0
        Me.rdoUnicodeText.TabStop = True
        Me.rdoUnicodeText.Text = "Unicode text"
        Me.rdoUnicodeText.UseVisualStyleBackColor = True
        '
        'rdoANSIText
        '
        Me.rdoANSIText.AutoSize = True
        Me.rdoANSIText.Enabled = False
        Me.rdoANSIText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoANSIText.Location = New System.Drawing.Point(3, 24)
        Me.rdoANSIText.Name = "rdoANSIText"
        Me.rdoANSIText.Size = New System.Drawing.Size(70, 18)
        Me.rdoANSIText.TabIndex = 1
        Me.rdoANSIText.Text = "ANSI text"
        Me.rdoANSIText.UseVisualStyleBackColor = True
        '
        'lblSaveAs
        '
        Me.lblSaveAs.AutoSize = True
        Me.lblSaveAs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaveAs.Location = New System.Drawing.Point(52, 173)
        Me.lblSaveAs.Name = "lblSaveAs"
        Me.lblSaveAs.Size = New System.Drawing.Size(50, 14)
        Me.lblSaveAs.TabIndex = 6
        Me.lblSaveAs.Text = "Save as:"
        '
        'btnBrowse
        '
        Me.btnBrowse.Enabled = False
        Me.btnBrowse.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(616, 142)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtScriptToFileName
        '
        Me.txtScriptToFileName.Enabled = False
        Me.txtScriptToFileName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScriptToFileName.Location = New System.Drawing.Point(197, 143)
        Me.txtScriptToFileName.Name = "txtScriptToFileName"
        Me.txtScriptToFileName.Size = New System.Drawing.Size(413, 20)
        Me.txtScriptToFileName.TabIndex = 1
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileName.Location = New System.Drawing.Point(52, 147)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(55, 14)
        Me.lblFileName.TabIndex = 3
        Me.lblFileName.Text = "File name:"
        '
        'rdoScriptToNewQueryWindow
        '
        Me.rdoScriptToNewQueryWindow.AutoSize = True
        Me.rdoScriptToNewQueryWindow.Checked = True
        Me.rdoScriptToNewQueryWindow.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoScriptToNewQueryWindow.Location = New System.Drawing.Point(36, 237)
        Me.rdoScriptToNewQueryWindow.Name = "rdoScriptToNewQueryWindow"
        Me.rdoScriptToNewQueryWindow.Size = New System.Drawing.Size(167, 18)
        Me.rdoScriptToNewQueryWindow.TabIndex = 4
        Me.rdoScriptToNewQueryWindow.TabStop = True
        Me.rdoScriptToNewQueryWindow.Tag = "ScriptTo"
        Me.rdoScriptToNewQueryWindow.Text = "Script to New Query Window"
        Me.rdoScriptToNewQueryWindow.UseVisualStyleBackColor = True
        '
        'rdoScriptToClipboard
        '
        Me.rdoScriptToClipboard.AutoSize = True
        Me.rdoScriptToClipboard.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoScriptToClipboard.Location = New System.Drawing.Point(36, 213)
        Me.rdoScriptToClipboard.Name = "rdoScriptToClipboard"
        Me.rdoScriptToClipboard.Size = New System.Drawing.Size(113, 18)
        Me.rdoScriptToClipboard.TabIndex = 3
        Me.rdoScriptToClipboard.Tag = "ScriptTo"
        Me.rdoScriptToClipboard.Text = "Script to Clipboard"
        Me.rdoScriptToClipboard.UseVisualStyleBackColor = True
        '
        'rdoScriptToFile
        '
        Me.rdoScriptToFile.AutoSize = True
        Me.rdoScriptToFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoScriptToFile.Location = New System.Drawing.Point(36, 123)
        Me.rdoScriptToFile.Name = "rdoScriptToFile"
        Me.rdoScriptToFile.Size = New System.Drawing.Size(82, 18)
        Me.rdoScriptToFile.TabIndex = 0
        Me.rdoScriptToFile.Tag = "ScriptTo"
        Me.rdoScriptToFile.Text = "Script to file"
        Me.rdoScriptToFile.UseVisualStyleBackColor = True
        '
        'errSaveAs
        '
        Me.errSaveAs.ContainerControl = Me
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(475, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(216, 75)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'lblOutputOption
        '
        Me.lblOutputOption.AutoSize = True
        Me.lblOutputOption.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputOption.Location = New System.Drawing.Point(4, 4)
        Me.lblOutputOption.Name = "lblOutputOption"
        Me.lblOutputOption.Size = New System.Drawing.Size(140, 22)
        Me.lblOutputOption.TabIndex = 2
        Me.lblOutputOption.Text = "Output Option"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(33, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(350, 30)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Select the destination for the SQL Stored Procedure Wizard Output"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 14)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Script mode"
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(70, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(628, 2)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Label3"
        '
        'ScriptSPAs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSaveAs)
        Me.Controls.Add(Me.lblOutputOption)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.txtScriptToFileName)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.rdoScriptToFile)
        Me.Controls.Add(Me.rdoScriptToNewQueryWindow)
        Me.Controls.Add(Me.rdoScriptToClipboard)
        Me.Name = "ScriptSPAs"
        Me.Size = New System.Drawing.Size(691, 561)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.errSaveAs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoUnicodeText As System.Windows.Forms.RadioButton
    Friend WithEvents lblSaveAs As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtScriptToFileName As System.Windows.Forms.TextBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents rdoScriptToNewQueryWindow As System.Windows.Forms.RadioButton
    Friend WithEvents rdoScriptToClipboard As System.Windows.Forms.RadioButton
    Friend WithEvents rdoScriptToFile As System.Windows.Forms.RadioButton
    Friend WithEvents rdoANSIText As System.Windows.Forms.RadioButton
    Friend WithEvents errSaveAs As System.Windows.Forms.ErrorProvider
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblOutputOption As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
