Partial Class MainForm1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm1))
        '
        'TabPage2
        '
        Me.TabPage2.Size = New System.Drawing.Size(1003, 578)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Sequence"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(463, 69)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(21, 23)
        Me.Label72.TabIndex = 215
        Me.Label72.Text = "V"
        '
        'cmbRangeSeq
        '
        Me.cmbRangeSeq.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbRangeSeq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbRangeSeq.Enabled = False
        Me.cmbRangeSeq.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRangeSeq.FormattingEnabled = True
        Me.cmbRangeSeq.Items.AddRange(New Object() {"(LO) 100", "(HI) 200"})
        Me.cmbRangeSeq.Location = New System.Drawing.Point(356, 65)
        Me.cmbRangeSeq.Name = "cmbRangeSeq"
        Me.cmbRangeSeq.Size = New System.Drawing.Size(101, 31)
        Me.cmbRangeSeq.TabIndex = 213
        '
        'cmbModeSeq
        '
        Me.cmbModeSeq.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbModeSeq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbModeSeq.Enabled = False
        Me.cmbModeSeq.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModeSeq.FormattingEnabled = True
        Me.cmbModeSeq.Items.AddRange(New Object() {"AC-INT", "ACDC-INT", "DC-INT"})
        Me.cmbModeSeq.Location = New System.Drawing.Point(127, 65)
        Me.cmbModeSeq.Name = "cmbModeSeq"
        Me.cmbModeSeq.Size = New System.Drawing.Size(109, 31)
        Me.cmbModeSeq.TabIndex = 211
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(60, 60)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(1007, 54)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 214
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources._0_081
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(64, 51)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "File Open"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(64, 51)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "File Save"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(64, 51)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "Download from DALVIREN"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Enabled = False
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(64, 51)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.ToolTipText = "Upload to DALVIREN"
        Me.ToolStripButton4.Visible = False
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = My.Resources.Resources.clr_all
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(64, 51)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        Me.ToolStripButton5.ToolTipText = "Clear All"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(64, 51)
        Me.ToolStripButton6.Text = "ToolStripButton6"
        Me.ToolStripButton6.ToolTipText = "Edit ARB Waveform"
        '
        'Label30
        '
        Me.Label30.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label30.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label30.Location = New System.Drawing.Point(-4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(989, 62)
        Me.Label30.TabIndex = 28
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Panel3.Controls.Add(Me.NumericEdit1)
        Me.Panel3.Controls.Add(Me.Label34)
        Me.Panel3.Controls.Add(Me.Label33)
        Me.Panel3.Controls.Add(Me.RadioButton2)
        Me.Panel3.Controls.Add(Me.RadioButton1)
        Me.Panel3.Controls.Add(Me.Label32)
        Me.Panel3.Location = New System.Drawing.Point(422, 4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(323, 53)
        Me.Panel3.TabIndex = 209
        Me.Panel3.Visible = False
        '
        'NumericEdit1
        '
        Me.NumericEdit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NumericEdit1.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericEdit1.Location = New System.Drawing.Point(201, 21)
        Me.NumericEdit1.Name = "NumericEdit1"
        Me.NumericEdit1.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.NumericEdit1.Range = New NationalInstruments.UI.Range(0.1R, 10.0R)
        Me.NumericEdit1.Size = New System.Drawing.Size(74, 31)
        Me.NumericEdit1.TabIndex = 44
        Me.NumericEdit1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericEdit1.Value = 0.1R
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(276, 21)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(37, 22)
        Me.Label34.TabIndex = 19
        Me.Label34.Text = "ms"
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(209, 1)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(107, 31)
        Me.Label33.TabIndex = 17
        Me.Label33.Text = "Pulse Width"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(93, 24)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(96, 27)
        Me.RadioButton2.TabIndex = 16
        Me.RadioButton2.Text = "Negative"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(6, 23)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(89, 27)
        Me.RadioButton1.TabIndex = 15
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Positive"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(55, 2)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(67, 31)
        Me.Label32.TabIndex = 14
        Me.Label32.Text = "Trigger"
        '
        'Label69
        '
        Me.Label69.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Image = My.Resources.Resources._1028_按鍵01
        Me.Label69.Location = New System.Drawing.Point(275, 61)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(73, 38)
        Me.Label69.TabIndex = 212
        Me.Label69.Text = "Range"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Image = My.Resources.Resources._1028_按鍵01
        Me.Label38.Location = New System.Drawing.Point(7, 61)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(114, 38)
        Me.Label38.TabIndex = 210
        Me.Label38.Text = "Output Mode"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.Button_CSV_To_CPAR)
        Me.Panel2.Controls.Add(Me.Button_CSV_To_SPAR)
        Me.Panel2.Controls.Add(Me.Button_CPAR_To_CSV)
        Me.Panel2.Controls.Add(Me.Button_SPAR_To_CSV)
        Me.Panel2.Controls.Add(Me.Label40)
        Me.Panel2.Controls.Add(Me.btnStepDel)
        Me.Panel2.Controls.Add(Me.Label41)
        Me.Panel2.Controls.Add(Me.swControl)
        Me.Panel2.Controls.Add(Me.btnMoveDown)
        Me.Panel2.Controls.Add(Me.btnStepInsert)
        Me.Panel2.Controls.Add(Me.btnMoveUp)
        Me.Panel2.Controls.Add(Me.flexSPAR)
        Me.Panel2.Controls.Add(Me.flexCPAR)
        Me.Panel2.Location = New System.Drawing.Point(5, 102)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(990, 475)
        Me.Panel2.TabIndex = 207
        '
        'Button_CSV_To_CPAR
        '
        Me.Button_CSV_To_CPAR.Image = My.Resources.Resources.import_72_03
        Me.Button_CSV_To_CPAR.Location = New System.Drawing.Point(855, 433)
        Me.Button_CSV_To_CPAR.Name = "Button_CSV_To_CPAR"
        Me.Button_CSV_To_CPAR.Size = New System.Drawing.Size(32, 32)
        Me.Button_CSV_To_CPAR.TabIndex = 218
        Me.Button_CSV_To_CPAR.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Button_CSV_To_CPAR, "Import from CSV format")
        Me.Button_CSV_To_CPAR.UseVisualStyleBackColor = True
        '
        'Button_CSV_To_SPAR
        '
        Me.Button_CSV_To_SPAR.Image = My.Resources.Resources.import_72_03
        Me.Button_CSV_To_SPAR.Location = New System.Drawing.Point(856, 228)
        Me.Button_CSV_To_SPAR.Name = "Button_CSV_To_SPAR"
        Me.Button_CSV_To_SPAR.Size = New System.Drawing.Size(32, 32)
        Me.Button_CSV_To_SPAR.TabIndex = 217
        Me.Button_CSV_To_SPAR.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Button_CSV_To_SPAR, "Import from CSV format")
        Me.Button_CSV_To_SPAR.UseVisualStyleBackColor = True
        '
        'Button_CPAR_To_CSV
        '
        Me.Button_CPAR_To_CSV.Image = My.Resources.Resources.export_72_02
        Me.Button_CPAR_To_CSV.Location = New System.Drawing.Point(855, 400)
        Me.Button_CPAR_To_CSV.Name = "Button_CPAR_To_CSV"
        Me.Button_CPAR_To_CSV.Size = New System.Drawing.Size(32, 32)
        Me.Button_CPAR_To_CSV.TabIndex = 216
        Me.Button_CPAR_To_CSV.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Button_CPAR_To_CSV, "Export to CSV format")
        Me.Button_CPAR_To_CSV.UseVisualStyleBackColor = True
        '
        'Button_SPAR_To_CSV
        '
        Me.Button_SPAR_To_CSV.Image = My.Resources.Resources.export_72_02
        Me.Button_SPAR_To_CSV.Location = New System.Drawing.Point(856, 192)
        Me.Button_SPAR_To_CSV.Name = "Button_SPAR_To_CSV"
        Me.Button_SPAR_To_CSV.Size = New System.Drawing.Size(32, 32)
        Me.Button_SPAR_To_CSV.TabIndex = 215
        Me.Button_SPAR_To_CSV.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Button_SPAR_To_CSV, "Export to CSV format")
        Me.Button_SPAR_To_CSV.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(126, 14)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(39, 23)
        Me.Label40.TabIndex = 214
        Me.Label40.Text = "Edit"
        '
        'btnStepDel
        '
        Me.btnStepDel.Image = CType(resources.GetObject("btnStepDel.Image"), System.Drawing.Image)
        Me.btnStepDel.Location = New System.Drawing.Point(890, 108)
        Me.btnStepDel.Name = "btnStepDel"
        Me.btnStepDel.Size = New System.Drawing.Size(89, 42)
        Me.btnStepDel.TabIndex = 11
        Me.btnStepDel.TabStop = False
        Me.btnStepDel.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.btnStepDel, "Delete")
        Me.btnStepDel.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(31, Byte), Integer))
        Me.Label41.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(239, 15)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(62, 21)
        Me.Label41.TabIndex = 213
        Me.Label41.Text = "Control"
        '
        'swControl
        '
        Me.swControl.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(31, Byte), Integer))
        Me.swControl.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(31, Byte), Integer))
        Me.swControl.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(31, Byte), Integer))
        Me.swControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(31, Byte), Integer))
        Me.swControl.Location = New System.Drawing.Point(168, 3)
        Me.swControl.Name = "swControl"
        Me.swControl.OffColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(31, Byte), Integer))
        Me.swControl.OnColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.swControl.Size = New System.Drawing.Size(65, 44)
        Me.swControl.SwitchStyle = NationalInstruments.UI.SwitchStyle.HorizontalSlide3D
        Me.swControl.TabIndex = 210
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Image = CType(resources.GetObject("btnMoveDown.Image"), System.Drawing.Image)
        Me.btnMoveDown.Location = New System.Drawing.Point(940, 209)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(35, 40)
        Me.btnMoveDown.TabIndex = 13
        Me.btnMoveDown.TabStop = False
        Me.btnMoveDown.Text = "↓"
        Me.ToolTip1.SetToolTip(Me.btnMoveDown, "Arrow Down")
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnStepInsert
        '
        Me.btnStepInsert.Image = CType(resources.GetObject("btnStepInsert.Image"), System.Drawing.Image)
        Me.btnStepInsert.Location = New System.Drawing.Point(890, 60)
        Me.btnStepInsert.Name = "btnStepInsert"
        Me.btnStepInsert.Size = New System.Drawing.Size(89, 42)
        Me.btnStepInsert.TabIndex = 10
        Me.btnStepInsert.TabStop = False
        Me.btnStepInsert.Text = "Insert"
        Me.ToolTip1.SetToolTip(Me.btnStepInsert, "Insert")
        Me.btnStepInsert.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Image = CType(resources.GetObject("btnMoveUp.Image"), System.Drawing.Image)
        Me.btnMoveUp.Location = New System.Drawing.Point(894, 209)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(35, 40)
        Me.btnMoveUp.TabIndex = 12
        Me.btnMoveUp.TabStop = False
        Me.btnMoveUp.Text = "↑"
        Me.ToolTip1.SetToolTip(Me.btnMoveUp, "Arrow Up")
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'flexSPAR
        '
        Me.flexSPAR.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexSPAR.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexSPAR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexSPAR.ColumnInfo = resources.GetString("flexSPAR.ColumnInfo")
        Me.flexSPAR.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.flexSPAR.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold)
        Me.flexSPAR.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.flexSPAR.Location = New System.Drawing.Point(13, 60)
        Me.flexSPAR.Name = "flexSPAR"
        Me.flexSPAR.Rows.Count = 1
        Me.flexSPAR.Rows.DefaultSize = 22
        Me.flexSPAR.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.flexSPAR.Size = New System.Drawing.Size(844, 200)
        Me.flexSPAR.StyleInfo = resources.GetString("flexSPAR.StyleInfo")
        Me.flexSPAR.TabIndex = 207
        '
        'flexCPAR
        '
        Me.flexCPAR.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexCPAR.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexCPAR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexCPAR.ColumnInfo = resources.GetString("flexCPAR.ColumnInfo")
        Me.flexCPAR.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold)
        Me.flexCPAR.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.flexCPAR.Location = New System.Drawing.Point(13, 266)
        Me.flexCPAR.Name = "flexCPAR"
        Me.flexCPAR.Rows.Count = 1
        Me.flexCPAR.Rows.DefaultSize = 22
        Me.flexCPAR.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.flexCPAR.Size = New System.Drawing.Size(844, 200)
        Me.flexCPAR.StyleInfo = resources.GetString("flexCPAR.StyleInfo")
        Me.flexCPAR.TabIndex = 208
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.Repeat_sim)
        Me.TabPage3.Controls.Add(Me.Abnorm_Freq_sim)
        Me.TabPage3.Controls.Add(Me.Abnorm_Volt_sim)
        Me.TabPage3.Controls.Add(Me.Norm2_Time_sim)
        Me.TabPage3.Controls.Add(Me.Trans2_Time_sim)
        Me.TabPage3.Controls.Add(Me.Abnorm_Time_sim)
        Me.TabPage3.Controls.Add(Me.Trans1_Time_sim)
        Me.TabPage3.Controls.Add(Me.Norm2_OffPha_sim)
        Me.TabPage3.Controls.Add(Me.Norm2_OnPha_sim)
        Me.TabPage3.Controls.Add(Me.Abnorm_OffPha_sim)
        Me.TabPage3.Controls.Add(Me.Abnorm_OnPha_sim)
        Me.TabPage3.Controls.Add(Me.Norm1_OffPha_sim)
        Me.TabPage3.Controls.Add(Me.Norm1_OnPha_sim)
        Me.TabPage3.Controls.Add(Me.Norm1_Time_sim)
        Me.TabPage3.Controls.Add(Me.Norm1_Freq_sim)
        Me.TabPage3.Controls.Add(Me.Norm1_Volt_sim)
        Me.TabPage3.Controls.Add(Me.Init_OffPha_sim)
        Me.TabPage3.Controls.Add(Me.Init_OnPha_sim)
        Me.TabPage3.Controls.Add(Me.Init_Freq_sim)
        Me.TabPage3.Controls.Add(Me.Init_Volt_sim)
        Me.TabPage3.Controls.Add(Me.Norm2_OffPha_EnCheckBox_sim)
        Me.TabPage3.Controls.Add(Me.Norm2_OnPha_EnCheckBox_sim)
        Me.TabPage3.Controls.Add(Me.Abnorm_OffPha_EnCheckBox_sim)
        Me.TabPage3.Controls.Add(Me.Abnorm_OnPha_EnCheckBox_sim)
        Me.TabPage3.Controls.Add(Me.Norm1_OffPha_EnCheckBox_sim)
        Me.TabPage3.Controls.Add(Me.Norm1_OnPha_EnCheckBox_sim)
        Me.TabPage3.Controls.Add(Me.Init_OffPha_EnCheckBox_sim)
        Me.TabPage3.Controls.Add(Me.Init_OnPha_EnCheckBox_sim)
        Me.TabPage3.Controls.Add(Me.chkRepeat)
        Me.TabPage3.Controls.Add(Me.Norm2_Freq_sim)
        Me.TabPage3.Controls.Add(Me.Norm2_Volt_sim)
        Me.TabPage3.Controls.Add(Me.TextBox10)
        Me.TabPage3.Controls.Add(Me.TextBox9)
        Me.TabPage3.Controls.Add(Me.TextBox8)
        Me.TabPage3.Controls.Add(Me.TextBox7)
        Me.TabPage3.Controls.Add(Me.TextBox6)
        Me.TabPage3.Controls.Add(Me.TextBox5)
        Me.TabPage3.Controls.Add(Me.TextBox3)
        Me.TabPage3.Controls.Add(Me.TextBox2)
        Me.TabPage3.Controls.Add(Me.TextBox1)
        Me.TabPage3.Controls.Add(Me.lblOutputRangeSim)
        Me.TabPage3.Controls.Add(Me.lblOutputModeSim)
        Me.TabPage3.Controls.Add(Me.Label64)
        Me.TabPage3.Controls.Add(Me.Label63)
        Me.TabPage3.Controls.Add(Me.Label60)
        Me.TabPage3.Controls.Add(Me.Label61)
        Me.TabPage3.Controls.Add(Me.Switch1)
        Me.TabPage3.Controls.Add(Me.Norm2_Code_sim)
        Me.TabPage3.Controls.Add(Me.Trans2_Code_sim)
        Me.TabPage3.Controls.Add(Me.Abnorm_Code_sim)
        Me.TabPage3.Controls.Add(Me.Trans1_Code_sim)
        Me.TabPage3.Controls.Add(Me.Norm1_Code_sim)
        Me.TabPage3.Controls.Add(Me.Init_Code_sim)
        Me.TabPage3.Controls.Add(Me.Label44)
        Me.TabPage3.Controls.Add(Me.Label45)
        Me.TabPage3.Controls.Add(Me.Label47)
        Me.TabPage3.Controls.Add(Me.Label51)
        Me.TabPage3.Controls.Add(Me.Label52)
        Me.TabPage3.Controls.Add(Me.Label53)
        Me.TabPage3.Controls.Add(Me.Label54)
        Me.TabPage3.Controls.Add(Me.Label55)
        Me.TabPage3.Controls.Add(Me.Label56)
        Me.TabPage3.Controls.Add(Me.Label57)
        Me.TabPage3.Controls.Add(Me.Label58)
        Me.TabPage3.Controls.Add(Me.Label59)
        Me.TabPage3.Controls.Add(Me.ToolStrip2)
        Me.TabPage3.Controls.Add(Me.Mask_0_End)
        Me.TabPage3.Controls.Add(Me.Mask_5)
        Me.TabPage3.Controls.Add(Me.Mask_3)
        Me.TabPage3.Controls.Add(Me.Mask_2)
        Me.TabPage3.Controls.Add(Me.Mask_1)
        Me.TabPage3.Controls.Add(Me.Mask_0)
        Me.TabPage3.Controls.Add(Me.Mask_4)
        Me.TabPage3.Controls.Add(Me.Sim_Mask_Panel_Edit)
        Me.TabPage3.Controls.Add(Me.PictureBox1)
        Me.TabPage3.ForeColor = System.Drawing.Color.White
        Me.TabPage3.Location = New System.Drawing.Point(4, 38)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage3.Size = New System.Drawing.Size(1003, 578)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Simulate"
        '
        'Repeat_sim
        '
        Me.Repeat_sim.BackColor = System.Drawing.Color.White
        Me.Repeat_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Repeat_sim.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(0)
        Me.Repeat_sim.Location = New System.Drawing.Point(889, 368)
        Me.Repeat_sim.Name = "Repeat_sim"
        Me.Repeat_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Repeat_sim.Range = New NationalInstruments.UI.Range(0R, 9999.0R)
        Me.Repeat_sim.Size = New System.Drawing.Size(91, 27)
        Me.Repeat_sim.TabIndex = 134
        Me.Repeat_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Abnorm_Freq_sim
        '
        Me.Abnorm_Freq_sim.BackColor = System.Drawing.Color.White
        Me.Abnorm_Freq_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abnorm_Freq_sim.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Me.Abnorm_Freq_sim.Location = New System.Drawing.Point(523, 406)
        Me.Abnorm_Freq_sim.Name = "Abnorm_Freq_sim"
        Me.Abnorm_Freq_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Abnorm_Freq_sim.Range = New NationalInstruments.UI.Range(1.0R, 999.9R)
        Me.Abnorm_Freq_sim.Size = New System.Drawing.Size(91, 27)
        Me.Abnorm_Freq_sim.TabIndex = 105
        Me.Abnorm_Freq_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Abnorm_Freq_sim.Value = 1.0R
        '
        'Abnorm_Volt_sim
        '
        Me.Abnorm_Volt_sim.BackColor = System.Drawing.Color.White
        Me.Abnorm_Volt_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abnorm_Volt_sim.Location = New System.Drawing.Point(523, 368)
        Me.Abnorm_Volt_sim.Name = "Abnorm_Volt_sim"
        Me.Abnorm_Volt_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Abnorm_Volt_sim.Range = New NationalInstruments.UI.Range(0R, 350.0R)
        Me.Abnorm_Volt_sim.Size = New System.Drawing.Size(91, 27)
        Me.Abnorm_Volt_sim.TabIndex = 102
        Me.Abnorm_Volt_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Norm2_Time_sim
        '
        Me.Norm2_Time_sim.BackColor = System.Drawing.Color.White
        Me.Norm2_Time_sim.CoercionInterval = 0.0001R
        Me.Norm2_Time_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Norm2_Time_sim.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(4)
        Me.Norm2_Time_sim.Location = New System.Drawing.Point(753, 438)
        Me.Norm2_Time_sim.Name = "Norm2_Time_sim"
        Me.Norm2_Time_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Norm2_Time_sim.Range = New NationalInstruments.UI.Range(0.0001R, 999.9999R)
        Me.Norm2_Time_sim.Size = New System.Drawing.Size(91, 27)
        Me.Norm2_Time_sim.TabIndex = 110
        Me.Norm2_Time_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Norm2_Time_sim.Value = 0.0001R
        '
        'Trans2_Time_sim
        '
        Me.Trans2_Time_sim.BackColor = System.Drawing.Color.White
        Me.Trans2_Time_sim.CoercionInterval = 0.0001R
        Me.Trans2_Time_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Trans2_Time_sim.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(4)
        Me.Trans2_Time_sim.Location = New System.Drawing.Point(638, 441)
        Me.Trans2_Time_sim.Name = "Trans2_Time_sim"
        Me.Trans2_Time_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Trans2_Time_sim.Range = New NationalInstruments.UI.Range(0R, 999.9999R)
        Me.Trans2_Time_sim.Size = New System.Drawing.Size(91, 27)
        Me.Trans2_Time_sim.TabIndex = 109
        Me.Trans2_Time_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Abnorm_Time_sim
        '
        Me.Abnorm_Time_sim.BackColor = System.Drawing.Color.White
        Me.Abnorm_Time_sim.CoercionInterval = 0.0001R
        Me.Abnorm_Time_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abnorm_Time_sim.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(4)
        Me.Abnorm_Time_sim.Location = New System.Drawing.Point(523, 441)
        Me.Abnorm_Time_sim.Name = "Abnorm_Time_sim"
        Me.Abnorm_Time_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Abnorm_Time_sim.Range = New NationalInstruments.UI.Range(0.0001R, 999.9999R)
        Me.Abnorm_Time_sim.Size = New System.Drawing.Size(91, 27)
        Me.Abnorm_Time_sim.TabIndex = 108
        Me.Abnorm_Time_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Abnorm_Time_sim.Value = 0.0001R
        '
        'Trans1_Time_sim
        '
        Me.Trans1_Time_sim.BackColor = System.Drawing.Color.White
        Me.Trans1_Time_sim.CoercionInterval = 0.0001R
        Me.Trans1_Time_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Trans1_Time_sim.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(4)
        Me.Trans1_Time_sim.Location = New System.Drawing.Point(408, 441)
        Me.Trans1_Time_sim.Name = "Trans1_Time_sim"
        Me.Trans1_Time_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Trans1_Time_sim.Range = New NationalInstruments.UI.Range(0R, 999.9999R)
        Me.Trans1_Time_sim.Size = New System.Drawing.Size(91, 27)
        Me.Trans1_Time_sim.TabIndex = 107
        Me.Trans1_Time_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Trans1_Time_sim.Value = 0.0001R
        '
        'Norm2_OffPha_sim
        '
        Me.Norm2_OffPha_sim.BackColor = System.Drawing.Color.White
        Me.Norm2_OffPha_sim.CoercionInterval = 0.1R
        Me.Norm2_OffPha_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Norm2_OffPha_sim.Location = New System.Drawing.Point(778, 511)
        Me.Norm2_OffPha_sim.Name = "Norm2_OffPha_sim"
        Me.Norm2_OffPha_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Norm2_OffPha_sim.Range = New NationalInstruments.UI.Range(0R, 359.9R)
        Me.Norm2_OffPha_sim.Size = New System.Drawing.Size(65, 27)
        Me.Norm2_OffPha_sim.TabIndex = 126
        Me.Norm2_OffPha_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Norm2_OnPha_sim
        '
        Me.Norm2_OnPha_sim.BackColor = System.Drawing.Color.White
        Me.Norm2_OnPha_sim.CoercionInterval = 0.1R
        Me.Norm2_OnPha_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Norm2_OnPha_sim.Location = New System.Drawing.Point(778, 476)
        Me.Norm2_OnPha_sim.Name = "Norm2_OnPha_sim"
        Me.Norm2_OnPha_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Norm2_OnPha_sim.Range = New NationalInstruments.UI.Range(0R, 359.9R)
        Me.Norm2_OnPha_sim.Size = New System.Drawing.Size(65, 27)
        Me.Norm2_OnPha_sim.TabIndex = 118
        Me.Norm2_OnPha_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Abnorm_OffPha_sim
        '
        Me.Abnorm_OffPha_sim.BackColor = System.Drawing.Color.White
        Me.Abnorm_OffPha_sim.CoercionInterval = 0.1R
        Me.Abnorm_OffPha_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abnorm_OffPha_sim.Location = New System.Drawing.Point(548, 511)
        Me.Abnorm_OffPha_sim.Name = "Abnorm_OffPha_sim"
        Me.Abnorm_OffPha_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Abnorm_OffPha_sim.Range = New NationalInstruments.UI.Range(0R, 359.9R)
        Me.Abnorm_OffPha_sim.Size = New System.Drawing.Size(65, 27)
        Me.Abnorm_OffPha_sim.TabIndex = 124
        Me.Abnorm_OffPha_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Abnorm_OnPha_sim
        '
        Me.Abnorm_OnPha_sim.BackColor = System.Drawing.Color.White
        Me.Abnorm_OnPha_sim.CoercionInterval = 0.1R
        Me.Abnorm_OnPha_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abnorm_OnPha_sim.Location = New System.Drawing.Point(548, 476)
        Me.Abnorm_OnPha_sim.Name = "Abnorm_OnPha_sim"
        Me.Abnorm_OnPha_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Abnorm_OnPha_sim.Range = New NationalInstruments.UI.Range(0R, 359.9R)
        Me.Abnorm_OnPha_sim.Size = New System.Drawing.Size(65, 27)
        Me.Abnorm_OnPha_sim.TabIndex = 116
        Me.Abnorm_OnPha_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Norm1_OffPha_sim
        '
        Me.Norm1_OffPha_sim.BackColor = System.Drawing.Color.White
        Me.Norm1_OffPha_sim.CoercionInterval = 0.1R
        Me.Norm1_OffPha_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Norm1_OffPha_sim.Location = New System.Drawing.Point(318, 511)
        Me.Norm1_OffPha_sim.Name = "Norm1_OffPha_sim"
        Me.Norm1_OffPha_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Norm1_OffPha_sim.Range = New NationalInstruments.UI.Range(0R, 359.9R)
        Me.Norm1_OffPha_sim.Size = New System.Drawing.Size(65, 27)
        Me.Norm1_OffPha_sim.TabIndex = 122
        Me.Norm1_OffPha_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Norm1_OnPha_sim
        '
        Me.Norm1_OnPha_sim.BackColor = System.Drawing.Color.White
        Me.Norm1_OnPha_sim.CoercionInterval = 0.1R
        Me.Norm1_OnPha_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Norm1_OnPha_sim.Location = New System.Drawing.Point(318, 476)
        Me.Norm1_OnPha_sim.Name = "Norm1_OnPha_sim"
        Me.Norm1_OnPha_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Norm1_OnPha_sim.Range = New NationalInstruments.UI.Range(0R, 359.9R)
        Me.Norm1_OnPha_sim.Size = New System.Drawing.Size(65, 27)
        Me.Norm1_OnPha_sim.TabIndex = 114
        Me.Norm1_OnPha_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Norm1_Time_sim
        '
        Me.Norm1_Time_sim.BackColor = System.Drawing.Color.White
        Me.Norm1_Time_sim.CoercionInterval = 0.0001R
        Me.Norm1_Time_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Norm1_Time_sim.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(4)
        Me.Norm1_Time_sim.Location = New System.Drawing.Point(293, 441)
        Me.Norm1_Time_sim.Name = "Norm1_Time_sim"
        Me.Norm1_Time_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Norm1_Time_sim.Range = New NationalInstruments.UI.Range(0.0001R, 999.9999R)
        Me.Norm1_Time_sim.Size = New System.Drawing.Size(91, 27)
        Me.Norm1_Time_sim.TabIndex = 106
        Me.Norm1_Time_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Norm1_Time_sim.Value = 0.0001R
        '
        'Norm1_Freq_sim
        '
        Me.Norm1_Freq_sim.BackColor = System.Drawing.Color.White
        Me.Norm1_Freq_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Norm1_Freq_sim.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Me.Norm1_Freq_sim.Location = New System.Drawing.Point(293, 406)
        Me.Norm1_Freq_sim.Name = "Norm1_Freq_sim"
        Me.Norm1_Freq_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Norm1_Freq_sim.Range = New NationalInstruments.UI.Range(1.0R, 999.9R)
        Me.Norm1_Freq_sim.Size = New System.Drawing.Size(91, 27)
        Me.Norm1_Freq_sim.TabIndex = 104
        Me.Norm1_Freq_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Norm1_Freq_sim.Value = 1.0R
        '
        'Norm1_Volt_sim
        '
        Me.Norm1_Volt_sim.BackColor = System.Drawing.Color.White
        Me.Norm1_Volt_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Norm1_Volt_sim.Location = New System.Drawing.Point(293, 368)
        Me.Norm1_Volt_sim.Name = "Norm1_Volt_sim"
        Me.Norm1_Volt_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Norm1_Volt_sim.Range = New NationalInstruments.UI.Range(0R, 350.0R)
        Me.Norm1_Volt_sim.Size = New System.Drawing.Size(91, 27)
        Me.Norm1_Volt_sim.TabIndex = 101
        Me.Norm1_Volt_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Init_OffPha_sim
        '
        Me.Init_OffPha_sim.BackColor = System.Drawing.Color.White
        Me.Init_OffPha_sim.CoercionInterval = 0.1R
        Me.Init_OffPha_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Init_OffPha_sim.Location = New System.Drawing.Point(203, 509)
        Me.Init_OffPha_sim.Name = "Init_OffPha_sim"
        Me.Init_OffPha_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Init_OffPha_sim.Range = New NationalInstruments.UI.Range(0R, 359.9R)
        Me.Init_OffPha_sim.Size = New System.Drawing.Size(65, 27)
        Me.Init_OffPha_sim.TabIndex = 120
        Me.Init_OffPha_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Init_OnPha_sim
        '
        Me.Init_OnPha_sim.BackColor = System.Drawing.Color.White
        Me.Init_OnPha_sim.CoercionInterval = 0.1R
        Me.Init_OnPha_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Init_OnPha_sim.Location = New System.Drawing.Point(203, 474)
        Me.Init_OnPha_sim.Name = "Init_OnPha_sim"
        Me.Init_OnPha_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Init_OnPha_sim.Range = New NationalInstruments.UI.Range(0R, 359.9R)
        Me.Init_OnPha_sim.Size = New System.Drawing.Size(65, 27)
        Me.Init_OnPha_sim.TabIndex = 112
        Me.Init_OnPha_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Init_Freq_sim
        '
        Me.Init_Freq_sim.BackColor = System.Drawing.Color.White
        Me.Init_Freq_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Init_Freq_sim.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Me.Init_Freq_sim.Location = New System.Drawing.Point(178, 406)
        Me.Init_Freq_sim.Name = "Init_Freq_sim"
        Me.Init_Freq_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Init_Freq_sim.Range = New NationalInstruments.UI.Range(1.0R, 999.9R)
        Me.Init_Freq_sim.Size = New System.Drawing.Size(91, 27)
        Me.Init_Freq_sim.TabIndex = 103
        Me.Init_Freq_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Init_Freq_sim.Value = 1.0R
        '
        'Init_Volt_sim
        '
        Me.Init_Volt_sim.BackColor = System.Drawing.Color.White
        Me.Init_Volt_sim.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Init_Volt_sim.Location = New System.Drawing.Point(178, 368)
        Me.Init_Volt_sim.Name = "Init_Volt_sim"
        Me.Init_Volt_sim.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.Init_Volt_sim.Range = New NationalInstruments.UI.Range(0R, 350.0R)
        Me.Init_Volt_sim.Size = New System.Drawing.Size(91, 27)
        Me.Init_Volt_sim.TabIndex = 100
        Me.Init_Volt_sim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Norm2_OffPha_EnCheckBox_sim
        '
        Me.Norm2_OffPha_EnCheckBox_sim.AutoSize = True
        Me.Norm2_OffPha_EnCheckBox_sim.Location = New System.Drawing.Point(753, 514)
        Me.Norm2_OffPha_EnCheckBox_sim.Name = "Norm2_OffPha_EnCheckBox_sim"
        Me.Norm2_OffPha_EnCheckBox_sim.Size = New System.Drawing.Size(15, 14)
        Me.Norm2_OffPha_EnCheckBox_sim.TabIndex = 125
        Me.Norm2_OffPha_EnCheckBox_sim.UseVisualStyleBackColor = True
        '
        'Norm2_OnPha_EnCheckBox_sim
        '
        Me.Norm2_OnPha_EnCheckBox_sim.AutoSize = True
        Me.Norm2_OnPha_EnCheckBox_sim.Location = New System.Drawing.Point(753, 482)
        Me.Norm2_OnPha_EnCheckBox_sim.Name = "Norm2_OnPha_EnCheckBox_sim"
        Me.Norm2_OnPha_EnCheckBox_sim.Size = New System.Drawing.Size(15, 14)
        Me.Norm2_OnPha_EnCheckBox_sim.TabIndex = 117
        Me.Norm2_OnPha_EnCheckBox_sim.UseVisualStyleBackColor = True
        '
        'Abnorm_OffPha_EnCheckBox_sim
        '
        Me.Abnorm_OffPha_EnCheckBox_sim.AutoSize = True
        Me.Abnorm_OffPha_EnCheckBox_sim.Location = New System.Drawing.Point(523, 514)
        Me.Abnorm_OffPha_EnCheckBox_sim.Name = "Abnorm_OffPha_EnCheckBox_sim"
        Me.Abnorm_OffPha_EnCheckBox_sim.Size = New System.Drawing.Size(15, 14)
        Me.Abnorm_OffPha_EnCheckBox_sim.TabIndex = 123
        Me.Abnorm_OffPha_EnCheckBox_sim.UseVisualStyleBackColor = True
        '
        'Abnorm_OnPha_EnCheckBox_sim
        '
        Me.Abnorm_OnPha_EnCheckBox_sim.AutoSize = True
        Me.Abnorm_OnPha_EnCheckBox_sim.Location = New System.Drawing.Point(523, 482)
        Me.Abnorm_OnPha_EnCheckBox_sim.Name = "Abnorm_OnPha_EnCheckBox_sim"
        Me.Abnorm_OnPha_EnCheckBox_sim.Size = New System.Drawing.Size(15, 14)
        Me.Abnorm_OnPha_EnCheckBox_sim.TabIndex = 115
        Me.Abnorm_OnPha_EnCheckBox_sim.UseVisualStyleBackColor = True
        '
        'Norm1_OffPha_EnCheckBox_sim
        '
        Me.Norm1_OffPha_EnCheckBox_sim.AutoSize = True
        Me.Norm1_OffPha_EnCheckBox_sim.Location = New System.Drawing.Point(293, 514)
        Me.Norm1_OffPha_EnCheckBox_sim.Name = "Norm1_OffPha_EnCheckBox_sim"
        Me.Norm1_OffPha_EnCheckBox_sim.Size = New System.Drawing.Size(15, 14)
        Me.Norm1_OffPha_EnCheckBox_sim.TabIndex = 121
        Me.Norm1_OffPha_EnCheckBox_sim.UseVisualStyleBackColor = True
        '
        'Norm1_OnPha_EnCheckBox_sim
        '
        Me.Norm1_OnPha_EnCheckBox_sim.AutoSize = True
        Me.Norm1_OnPha_EnCheckBox_sim.Location = New System.Drawing.Point(293, 482)
        Me.Norm1_OnPha_EnCheckBox_sim.Name = "Norm1_OnPha_EnCheckBox_sim"
        Me.Norm1_OnPha_EnCheckBox_sim.Size = New System.Drawing.Size(15, 14)
        Me.Norm1_OnPha_EnCheckBox_sim.TabIndex = 113
        Me.Norm1_OnPha_EnCheckBox_sim.UseVisualStyleBackColor = True
        '
        'Init_OffPha_EnCheckBox_sim
        '
        Me.Init_OffPha_EnCheckBox_sim.AutoSize = True
    End Sub

End Class
