Imports Infragistics.Win.UltraWinTree

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScriptSummary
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScriptSummary))
        Me.lblSummaryTitle = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblSummaryDescription = New System.Windows.Forms.Label
        Me.utreeSummary = New Infragistics.Win.UltraWinTree.UltraTree
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utreeSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSummaryTitle
        '
        Me.lblSummaryTitle.AutoSize = True
        Me.lblSummaryTitle.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummaryTitle.Location = New System.Drawing.Point(4, 4)
        Me.lblSummaryTitle.Name = "lblSummaryTitle"
        Me.lblSummaryTitle.Size = New System.Drawing.Size(99, 22)
        Me.lblSummaryTitle.TabIndex = 0
        Me.lblSummaryTitle.Text = "Summary"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(475, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(216, 75)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lblSummaryDescription
        '
        Me.lblSummaryDescription.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummaryDescription.Location = New System.Drawing.Point(33, 30)
        Me.lblSummaryDescription.Name = "lblSummaryDescription"
        Me.lblSummaryDescription.Size = New System.Drawing.Size(436, 48)
        Me.lblSummaryDescription.TabIndex = 3
        Me.lblSummaryDescription.Text = "Review your selections for the Wizard."
        '
        'utreeSummary
        '
        Me.utreeSummary.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.utreeSummary.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.utreeSummary.Location = New System.Drawing.Point(8, 103)
        Me.utreeSummary.Name = "utreeSummary"
        Me.utreeSummary.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        Me.utreeSummary.Size = New System.Drawing.Size(669, 440)
        Me.utreeSummary.TabIndex = 4
        '
        'ScriptSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.utreeSummary)
        Me.Controls.Add(Me.lblSummaryDescription)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblSummaryTitle)
        Me.Name = "ScriptSummary"
        Me.Size = New System.Drawing.Size(691, 561)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utreeSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSummaryTitle As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSummaryDescription As System.Windows.Forms.Label
    Friend WithEvents utreeSummary As Infragistics.Win.UltraWinTree.UltraTree

End Class
