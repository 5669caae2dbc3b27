<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVISAConn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVISAConn))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ModelNameComboBox = New System.Windows.Forms.ComboBox()
        Me.clearButton = New System.Windows.Forms.Button()
        Me.writeTextBox = New System.Windows.Forms.TextBox()
        Me.stringToWriteLabel = New System.Windows.Forms.Label()
        Me.stringToWriteResourceLabel = New System.Windows.Forms.Label()
        Me.availableResourcesListBox = New System.Windows.Forms.ListBox()
        Me.AvailableResourcesLabel = New System.Windows.Forms.Label()
        Me.closeSessionButton = New System.Windows.Forms.Button()
        Me.openSessionButton = New System.Windows.Forms.Button()
        Me.readTextBox = New System.Windows.Forms.TextBox()
        Me.btnEditResource = New System.Windows.Forms.Button()
        Me.queryButton = New System.Windows.Forms.Button()
        Me.readButton = New System.Windows.Forms.Button()
        Me.writeButton = New System.Windows.Forms.Button()
        Me.visaResourceNameTextBox = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(107, 483)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(178, 45)
        Me.btnOK.TabIndex = 22
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCancel.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(294, 483)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(178, 45)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "Cancel"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = Global.DALVIREN.My.Resources.Resources._0_15
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel1.Controls.Add(Me.ModelNameComboBox)
        Me.Panel1.Controls.Add(Me.clearButton)
        Me.Panel1.Controls.Add(Me.writeTextBox)
        Me.Panel1.Controls.Add(Me.stringToWriteLabel)
        Me.Panel1.Controls.Add(Me.stringToWriteResourceLabel)
        Me.Panel1.Controls.Add(Me.availableResourcesListBox)
        Me.Panel1.Controls.Add(Me.AvailableResourcesLabel)
        Me.Panel1.Controls.Add(Me.closeSessionButton)
        Me.Panel1.Controls.Add(Me.openSessionButton)
        Me.Panel1.Controls.Add(Me.readTextBox)
        Me.Panel1.Controls.Add(Me.btnEditResource)
        Me.Panel1.Controls.Add(Me.queryButton)
        Me.Panel1.Controls.Add(Me.readButton)
        Me.Panel1.Controls.Add(Me.writeButton)
        Me.Panel1.Controls.Add(Me.visaResourceNameTextBox)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.ForeColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(8, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(577, 464)
        Me.Panel1.TabIndex = 27
        '
        'ModelNameComboBox
        '
        Me.ModelNameComboBox.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModelNameComboBox.FormattingEnabled = True
        Me.ModelNameComboBox.Items.AddRange(New Object() {"DALVIREN-2050", "DALVIREN-2051", "DALVIREN-2100", "DALVIREN-2101", "DALVIREN-3200", "DALVIREN-3300", "DALVIREN-3400", "DALVIREN-002"})
        Me.ModelNameComboBox.Location = New System.Drawing.Point(268, 17)
        Me.ModelNameComboBox.Name = "ModelNameComboBox"
        Me.ModelNameComboBox.Size = New System.Drawing.Size(102, 31)
        Me.ModelNameComboBox.TabIndex = 40
        Me.ModelNameComboBox.Text = "DALVIREN-2100"
        Me.ModelNameComboBox.Visible = False
        '
        'clearButton
        '
        Me.clearButton.Enabled = False
        Me.clearButton.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clearButton.Location = New System.Drawing.Point(149, 270)
        Me.clearButton.Name = "clearButton"
        Me.clearButton.Size = New System.Drawing.Size(90, 32)
        Me.clearButton.TabIndex = 16
        Me.clearButton.Text = "Clear"
        Me.clearButton.Visible = False
        '
        'writeTextBox
        '
        Me.writeTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.writeTextBox.Enabled = False
        Me.writeTextBox.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.writeTextBox.Location = New System.Drawing.Point(147, 238)
        Me.writeTextBox.Name = "writeTextBox"
        Me.writeTextBox.Size = New System.Drawing.Size(412, 26)
        Me.writeTextBox.TabIndex = 11
        Me.writeTextBox.Text = "*IDN?"
        '
        'stringToWriteLabel
        '
        Me.stringToWriteLabel.BackColor = System.Drawing.Color.White
        Me.stringToWriteLabel.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stringToWriteLabel.Location = New System.Drawing.Point(12, 233)
        Me.stringToWriteLabel.Name = "stringToWriteLabel"
        Me.stringToWriteLabel.Size = New System.Drawing.Size(129, 24)
        Me.stringToWriteLabel.TabIndex = 17
        Me.stringToWriteLabel.Text = "String write to"
        '
        'stringToWriteResourceLabel
        '
        Me.stringToWriteResourceLabel.AutoSize = True
        Me.stringToWriteResourceLabel.BackColor = System.Drawing.Color.White
        Me.stringToWriteResourceLabel.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stringToWriteResourceLabel.Location = New System.Drawing.Point(38, 252)
        Me.stringToWriteResourceLabel.Name = "stringToWriteResourceLabel"
        Me.stringToWriteResourceLabel.Size = New System.Drawing.Size(81, 23)
        Me.stringToWriteResourceLabel.TabIndex = 26
        Me.stringToWriteResourceLabel.Text = "Resource"
        '
        'availableResourcesListBox
        '
        Me.availableResourcesListBox.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.availableResourcesListBox.ItemHeight = 19
        Me.availableResourcesListBox.Location = New System.Drawing.Point(14, 65)
        Me.availableResourcesListBox.Name = "availableResourcesListBox"
        Me.availableResourcesListBox.Size = New System.Drawing.Size(473, 118)
        Me.availableResourcesListBox.TabIndex = 18
        '
        'AvailableResourcesLabel
        '
        Me.AvailableResourcesLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AvailableResourcesLabel.BackColor = System.Drawing.Color.White
        Me.AvailableResourcesLabel.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AvailableResourcesLabel.Location = New System.Drawing.Point(18, 38)
        Me.AvailableResourcesLabel.Name = "AvailableResourcesLabel"
        Me.AvailableResourcesLabel.Size = New System.Drawing.Size(152, 24)
        Me.AvailableResourcesLabel.TabIndex = 20
        Me.AvailableResourcesLabel.Text = "Available Resources:"
        '
        'closeSessionButton
        '
        Me.closeSessionButton.Enabled = False
        Me.closeSessionButton.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.closeSessionButton.Location = New System.Drawing.Point(300, 187)
        Me.closeSessionButton.Name = "closeSessionButton"
        Me.closeSessionButton.Size = New System.Drawing.Size(187, 32)
        Me.closeSessionButton.TabIndex = 10
        Me.closeSessionButton.Text = "Close Connection"
        '
        'openSessionButton
        '
        Me.openSessionButton.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.openSessionButton.Location = New System.Drawing.Point(128, 187)
        Me.openSessionButton.Name = "openSessionButton"
        Me.openSessionButton.Size = New System.Drawing.Size(166, 32)
        Me.openSessionButton.TabIndex = 9
        Me.openSessionButton.Text = "Find Device"
        '
        'readTextBox
        '
        Me.readTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.readTextBox.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.readTextBox.Location = New System.Drawing.Point(13, 308)
        Me.readTextBox.Multiline = True
        Me.readTextBox.Name = "readTextBox"
        Me.readTextBox.ReadOnly = True
        Me.readTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.readTextBox.Size = New System.Drawing.Size(547, 143)
        Me.readTextBox.TabIndex = 15
        Me.readTextBox.TabStop = False
        '
        'btnEditResource
        '
        Me.btnEditResource.Enabled = False
        Me.btnEditResource.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditResource.ForeColor = System.Drawing.Color.Coral
        Me.btnEditResource.Location = New System.Drawing.Point(488, 65)
        Me.btnEditResource.Name = "btnEditResource"
        Me.btnEditResource.Size = New System.Drawing.Size(75, 31)
        Me.btnEditResource.TabIndex = 24
        Me.btnEditResource.Text = "Edit"
        '
        'queryButton
        '
        Me.queryButton.Enabled = False
        Me.queryButton.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.queryButton.Location = New System.Drawing.Point(247, 270)
        Me.queryButton.Name = "queryButton"
        Me.queryButton.Size = New System.Drawing.Size(90, 32)
        Me.queryButton.TabIndex = 12
        Me.queryButton.Text = "Query"
        '
        'readButton
        '
        Me.readButton.Enabled = False
        Me.readButton.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.readButton.Location = New System.Drawing.Point(443, 270)
        Me.readButton.Name = "readButton"
        Me.readButton.Size = New System.Drawing.Size(90, 32)
        Me.readButton.TabIndex = 14
        Me.readButton.Text = "Read"
        '
        'writeButton
        '
        Me.writeButton.Enabled = False
        Me.writeButton.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.writeButton.Location = New System.Drawing.Point(345, 270)
        Me.writeButton.Name = "writeButton"
        Me.writeButton.Size = New System.Drawing.Size(90, 32)
        Me.writeButton.TabIndex = 13
        Me.writeButton.Text = "Write"
        '
        'visaResourceNameTextBox
        '
        Me.visaResourceNameTextBox.Font = New System.Drawing.Font("PMingLiU", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.visaResourceNameTextBox.Location = New System.Drawing.Point(16, 187)
        Me.visaResourceNameTextBox.Name = "visaResourceNameTextBox"
        Me.visaResourceNameTextBox.Size = New System.Drawing.Size(223, 25)
        Me.visaResourceNameTextBox.TabIndex = 19
        Me.visaResourceNameTextBox.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.DALVIREN.My.Resources.Resources._0_14
        Me.PictureBox1.Location = New System.Drawing.Point(13, 225)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(550, 10)
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = Global.DALVIREN.My.Resources.Resources._0_16
        Me.Panel2.Controls.Add(Me.ComboBox2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.ComboBox1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Location = New System.Drawing.Point(12, 567)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(616, 156)
        Me.Panel2.TabIndex = 28
        Me.Panel2.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.Enabled = False
        Me.ComboBox2.Font = New System.Drawing.Font("PMingLiU", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"1P2W", "1P3W", "3P4W"})
        Me.ComboBox2.Location = New System.Drawing.Point(153, 92)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(143, 27)
        Me.ComboBox2.TabIndex = 22
        Me.ComboBox2.Text = "1P2W"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("PMingLiU", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 19)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Model"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox1
        '
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.Font = New System.Drawing.Font("PMingLiU", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"DP Series", "DP-G Series", "APS1102", "APS1102A", "APS2302", "APS7000", "EC1000S", "EC1000SA"})
        Me.ComboBox1.Location = New System.Drawing.Point(153, 54)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(143, 27)
        Me.ComboBox1.TabIndex = 21
        Me.ComboBox1.Text = "APS2302"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("PMingLiU", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 30)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Phase Mode"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox1
        '
        Me.CheckBox1.Font = New System.Drawing.Font("PMingLiU", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(349, 62)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(224, 50)
        Me.CheckBox1.TabIndex = 20
        Me.CheckBox1.Text = "AGC and Measurement Extensions (Option)"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'frmVISAConn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(595, 534)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmVISAConn"
        Me.Text = "System Setting"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents closeSessionButton As System.Windows.Forms.Button
    Private WithEvents clearButton As System.Windows.Forms.Button
    Private WithEvents readTextBox As System.Windows.Forms.TextBox
    Private WithEvents writeTextBox As System.Windows.Forms.TextBox
    Private WithEvents openSessionButton As System.Windows.Forms.Button
    Private WithEvents readButton As System.Windows.Forms.Button
    Private WithEvents writeButton As System.Windows.Forms.Button
    Private WithEvents queryButton As System.Windows.Forms.Button
    Private WithEvents AvailableResourcesLabel As System.Windows.Forms.Label
    Private WithEvents visaResourceNameTextBox As System.Windows.Forms.TextBox
    Private WithEvents availableResourcesListBox As System.Windows.Forms.ListBox
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
#Disable Warning IDE1006 ' Naming Styles
    Private WithEvents btnEditResource As Button
#Enable Warning IDE1006 ' Naming Styles
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents stringToWriteLabel As System.Windows.Forms.Label
    Friend WithEvents stringToWriteResourceLabel As System.Windows.Forms.Label
    Friend WithEvents ModelNameComboBox As System.Windows.Forms.ComboBox
End Class
