<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WelcomeControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WelcomeControl))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkBoxDoNotShowThisPage = New System.Windows.Forms.CheckBox()
        Me.lblForSupport = New System.Windows.Forms.Label()
        Me.lblEldezaName = New System.Windows.Forms.Label()
        Me.lblAddress1 = New System.Windows.Forms.Label()
        Me.lblCityStateZip = New System.Windows.Forms.Label()
        Me.lblPhoneNumber = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lblWebsite = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(157, 561)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(164, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(524, 77)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Welcome to the Brightfield Systems SQL Stored Procedure Generator Wizard"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(168, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(520, 62)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(171, 178)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(517, 32)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "This wizard guides you through the steps to generate the desired Stored Procedures" & _
            "."
        '
        'chkBoxDoNotShowThisPage
        '
        Me.chkBoxDoNotShowThisPage.AutoSize = True
        Me.chkBoxDoNotShowThisPage.Location = New System.Drawing.Point(174, 541)
        Me.chkBoxDoNotShowThisPage.Name = "chkBoxDoNotShowThisPage"
        Me.chkBoxDoNotShowThisPage.Size = New System.Drawing.Size(201, 17)
        Me.chkBoxDoNotShowThisPage.TabIndex = 4
        Me.chkBoxDoNotShowThisPage.Text = "Do not show this starting page again."
        Me.chkBoxDoNotShowThisPage.UseVisualStyleBackColor = True
        '
        'lblForSupport
        '
        Me.lblForSupport.AutoSize = True
        Me.lblForSupport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForSupport.Location = New System.Drawing.Point(174, 214)
        Me.lblForSupport.Name = "lblForSupport"
        Me.lblForSupport.Size = New System.Drawing.Size(138, 14)
        Me.lblForSupport.TabIndex = 5
        Me.lblForSupport.Text = "For Support please contact"
        '
        'lblEldezaName
        '
        Me.lblEldezaName.AutoSize = True
        Me.lblEldezaName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEldezaName.Location = New System.Drawing.Point(177, 244)
        Me.lblEldezaName.Name = "lblEldezaName"
        Me.lblEldezaName.Size = New System.Drawing.Size(134, 19)
        Me.lblEldezaName.TabIndex = 6
        Me.lblEldezaName.Text = "Brightfield Systems Ltd."
        '
        'lblAddress1
        '
        Me.lblAddress1.AutoSize = True
        Me.lblAddress1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress1.Location = New System.Drawing.Point(177, 267)
        Me.lblAddress1.Name = "lblAddress1"
        Me.lblAddress1.Size = New System.Drawing.Size(150, 14)
        Me.lblAddress1.TabIndex = 7
        Me.lblAddress1.Text = "100 Sample Avenue, Suite 10"
        '
        'lblCityStateZip
        '
        Me.lblCityStateZip.AutoSize = True
        Me.lblCityStateZip.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCityStateZip.Location = New System.Drawing.Point(177, 285)
        Me.lblCityStateZip.Name = "lblCityStateZip"
        Me.lblCityStateZip.Size = New System.Drawing.Size(128, 14)
        Me.lblCityStateZip.TabIndex = 8
        Me.lblCityStateZip.Text = "Springfield, ST 00000"
        '
        'lblPhoneNumber
        '
        Me.lblPhoneNumber.AutoSize = True
        Me.lblPhoneNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhoneNumber.Location = New System.Drawing.Point(177, 303)
        Me.lblPhoneNumber.Name = "lblPhoneNumber"
        Me.lblPhoneNumber.Size = New System.Drawing.Size(216, 14)
        Me.lblPhoneNumber.TabIndex = 9
        Me.lblPhoneNumber.Text = "Ph#: (555)-555-0100 Fax#: (555)-555-0101"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail.Location = New System.Drawing.Point(177, 321)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(210, 14)
        Me.lblEmail.TabIndex = 10
        Me.lblEmail.Text = "e-Mail: support@brightfield.example"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.Location = New System.Drawing.Point(224, 339)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(152, 14)
        Me.LinkLabel1.TabIndex = 11
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://www.brightfield.example"
        '
        'lblWebsite
        '
        Me.lblWebsite.AutoSize = True
        Me.lblWebsite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsite.Location = New System.Drawing.Point(177, 339)
        Me.lblWebsite.Name = "lblWebsite"
        Me.lblWebsite.Size = New System.Drawing.Size(49, 14)
        Me.lblWebsite.TabIndex = 12
        Me.lblWebsite.Text = "Website:"
        '
        'WelcomeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.lblWebsite)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.lblPhoneNumber)
        Me.Controls.Add(Me.lblCityStateZip)
        Me.Controls.Add(Me.lblAddress1)
        Me.Controls.Add(Me.lblEldezaName)
        Me.Controls.Add(Me.lblForSupport)
        Me.Controls.Add(Me.chkBoxDoNotShowThisPage)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "WelcomeControl"
        Me.Size = New System.Drawing.Size(691, 561)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkBoxDoNotShowThisPage As System.Windows.Forms.CheckBox
    Friend WithEvents lblForSupport As System.Windows.Forms.Label
    Friend WithEvents lblEldezaName As System.Windows.Forms.Label
    Friend WithEvents lblAddress1 As System.Windows.Forms.Label
    Friend WithEvents lblCityStateZip As System.Windows.Forms.Label
    Friend WithEvents lblPhoneNumber As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblWebsite As System.Windows.Forms.Label

End Class
