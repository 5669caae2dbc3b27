<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainFormGSC
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainFormGSC))
        Me.ToolStripBar1 = New System.Windows.Forms.ToolStrip()
        Me.tsbFileExp = New System.Windows.Forms.ToolStripButton()
        Me.tsbFileImp = New System.Windows.Forms.ToolStripButton()
        Me.tsbMemExp = New System.Windows.Forms.ToolStripButton()
        Me.tsbMemImp = New System.Windows.Forms.ToolStripButton()
        Me.tsbLogging = New System.Windows.Forms.ToolStripButton()
        Me.tsbEditWaveform = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MemoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoggingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditWaveformToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetWaveformToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelOutputRange = New System.Windows.Forms.Panel()
        Me.rdoOutRange200 = New System.Windows.Forms.RadioButton()
        Me.rdoOutRange100 = New System.Windows.Forms.RadioButton()
        Me.rdoOutRangeAuto = New System.Windows.Forms.RadioButton()
        Me.rdoOutRange600 = New System.Windows.Forms.RadioButton()
        Me.lblOutputRange = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmbMode = New System.Windows.Forms.ComboBox()
        Me.lblOutputMode = New System.Windows.Forms.Label()
        Me.lblOutMode = New System.Windows.Forms.Label()
        Me.PanelOutputSetting = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtPHASeL13 = New System.Windows.Forms.TextBox()
        Me.txtPHASeL12 = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.CheckLine = New System.Windows.Forms.CheckBox()
        Me.rangeOutputSetFrq = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rangeOutputSetStopPhs = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.rangeOutputSetStartPhs = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeOutputSetVolt = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeOutputSetVolt3 = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.rangeOutputSetVolt2 = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.LabelUnit1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbWaveform = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSendBuffer = New System.Windows.Forms.TextBox()
        Me.CheckOffPhase = New System.Windows.Forms.CheckBox()
        Me.CheckOnPhase = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnReload = New System.Windows.Forms.Button()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.swOutput = New NationalInstruments.UI.WindowsForms.Switch()
        Me.btnConnCfg = New System.Windows.Forms.Button()
        Me.lblConnected = New System.Windows.Forms.Label()
        Me.ToolStripBar1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.PanelOutputRange.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelOutputSetting.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.rangeOutputSetFrq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeOutputSetStopPhs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeOutputSetStartPhs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeOutputSetVolt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeOutputSetVolt3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeOutputSetVolt2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.swOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripBar1
        '
        Me.ToolStripBar1.AutoSize = False
        Me.ToolStripBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.ToolStripBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripBar1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripBar1.ImageScalingSize = New System.Drawing.Size(60, 60)
        Me.ToolStripBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbFileExp, Me.tsbFileImp, Me.tsbMemExp, Me.tsbMemImp, Me.tsbLogging, Me.tsbEditWaveform})
        Me.ToolStripBar1.Location = New System.Drawing.Point(2, 30)
        Me.ToolStripBar1.Name = "ToolStripBar1"
        Me.ToolStripBar1.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ToolStripBar1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStripBar1.Size = New System.Drawing.Size(1000, 54)
        Me.ToolStripBar1.Stretch = True
        Me.ToolStripBar1.TabIndex = 2
        Me.ToolStripBar1.Text = "ToolStrip1"
        '
        'tsbFileExp
        '
        Me.tsbFileExp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tsbFileExp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileExp.Image = My.Resources.Resources._0_081
        Me.tsbFileExp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileExp.Name = "tsbFileExp"
        Me.tsbFileExp.Size = New System.Drawing.Size(64, 51)
        Me.tsbFileExp.Text = "ToolStripButton1"
        Me.tsbFileExp.ToolTipText = "File Open"
        '
        'tsbFileImp
        '
        Me.tsbFileImp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileImp.Image = CType(resources.GetObject("tsbFileImp.Image"), System.Drawing.Image)
        Me.tsbFileImp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileImp.Name = "tsbFileImp"
        Me.tsbFileImp.Size = New System.Drawing.Size(64, 51)
        Me.tsbFileImp.Text = "ToolStripButton2"
        Me.tsbFileImp.ToolTipText = "File Save"
        '
        'tsbMemExp
        '
        Me.tsbMemExp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMemExp.Image = CType(resources.GetObject("tsbMemExp.Image"), System.Drawing.Image)
        Me.tsbMemExp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMemExp.Name = "tsbMemExp"
        Me.tsbMemExp.Size = New System.Drawing.Size(64, 51)
        Me.tsbMemExp.Text = "ToolStripButton3"
        Me.tsbMemExp.ToolTipText = "Memory Recall"
        '
        'tsbMemImp
        '
        Me.tsbMemImp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMemImp.Image = CType(resources.GetObject("tsbMemImp.Image"), System.Drawing.Image)
        Me.tsbMemImp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMemImp.Name = "tsbMemImp"
        Me.tsbMemImp.Size = New System.Drawing.Size(64, 51)
        Me.tsbMemImp.Text = "ToolStripButton4"
        Me.tsbMemImp.ToolTipText = "Memory Save"
        '
        'tsbLogging
        '
        Me.tsbLogging.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLogging.Image = CType(resources.GetObject("tsbLogging.Image"), System.Drawing.Image)
        Me.tsbLogging.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLogging.Name = "tsbLogging"
        Me.tsbLogging.Size = New System.Drawing.Size(64, 51)
        Me.tsbLogging.Text = "ToolStripButton5"
        Me.tsbLogging.ToolTipText = "Data Logging"
        '
        'tsbEditWaveform
        '
        Me.tsbEditWaveform.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEditWaveform.Enabled = False
        Me.tsbEditWaveform.Image = CType(resources.GetObject("tsbEditWaveform.Image"), System.Drawing.Image)
        Me.tsbEditWaveform.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditWaveform.Name = "tsbEditWaveform"
        Me.tsbEditWaveform.Size = New System.Drawing.Size(64, 51)
        Me.tsbEditWaveform.Text = "ToolStripButton6"
        Me.tsbEditWaveform.ToolTipText = "Edit ARB Waveform"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.MenuStrip1.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.MemoryToolStripMenuItem, Me.StatusToolStripMenuItem, Me.ToolToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(616, 34)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToolStripMenuItem, Me.ImportToolStripMenuItem})
        Me.FileToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(54, 30)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(152, 30)
        Me.ExportToolStripMenuItem.Text = "&Open"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(152, 30)
        Me.ImportToolStripMenuItem.Text = "&Save"
        '
        'MemoryToolStripMenuItem
        '
        Me.MemoryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToolStripMenuItem1, Me.ImportToolStripMenuItem1, Me.ResetToolStripMenuItem})
        Me.MemoryToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MemoryToolStripMenuItem.Name = "MemoryToolStripMenuItem"
        Me.MemoryToolStripMenuItem.Size = New System.Drawing.Size(97, 30)
        Me.MemoryToolStripMenuItem.Text = "&Memory"
        '
        'ExportToolStripMenuItem1
        '
        Me.ExportToolStripMenuItem1.Name = "ExportToolStripMenuItem1"
        Me.ExportToolStripMenuItem1.Size = New System.Drawing.Size(210, 30)
        Me.ExportToolStripMenuItem1.Text = "&Save"
        '
        'ImportToolStripMenuItem1
        '
        Me.ImportToolStripMenuItem1.Name = "ImportToolStripMenuItem1"
        Me.ImportToolStripMenuItem1.Size = New System.Drawing.Size(210, 30)
        Me.ImportToolStripMenuItem1.Text = "R&ecall"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.ResetToolStripMenuItem.Text = "&Default Setting"
        '
        'StatusToolStripMenuItem
        '
        Me.StatusToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearToolStripMenuItem})
        Me.StatusToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusToolStripMenuItem.Name = "StatusToolStripMenuItem"
        Me.StatusToolStripMenuItem.Size = New System.Drawing.Size(77, 30)
        Me.StatusToolStripMenuItem.Text = "&Status"
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(152, 30)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'ToolToolStripMenuItem
        '
        Me.ToolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoggingToolStripMenuItem, Me.EditWaveformToolStripMenuItem, Me.SetWaveformToolStripMenuItem})
        Me.ToolToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.ToolToolStripMenuItem.Name = "ToolToolStripMenuItem"
        Me.ToolToolStripMenuItem.Size = New System.Drawing.Size(59, 30)
        Me.ToolToolStripMenuItem.Text = "&Tool"
        '
        'LoggingToolStripMenuItem
        '
        Me.LoggingToolStripMenuItem.Name = "LoggingToolStripMenuItem"
        Me.LoggingToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.LoggingToolStripMenuItem.Text = "Logging..."
        '
        'EditWaveformToolStripMenuItem
        '
        Me.EditWaveformToolStripMenuItem.Enabled = False
        Me.EditWaveformToolStripMenuItem.Name = "EditWaveformToolStripMenuItem"
        Me.EditWaveformToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.EditWaveformToolStripMenuItem.Text = "Edit Waveform"
        Me.EditWaveformToolStripMenuItem.Visible = False
        '
        'SetWaveformToolStripMenuItem
        '
        Me.SetWaveformToolStripMenuItem.Enabled = False
        Me.SetWaveformToolStripMenuItem.Name = "SetWaveformToolStripMenuItem"
        Me.SetWaveformToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.SetWaveformToolStripMenuItem.Text = "Set Waveform"
        Me.SetWaveformToolStripMenuItem.Visible = False
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(76, 30)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'PanelOutputRange
        '
        Me.PanelOutputRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.PanelOutputRange.Controls.Add(Me.rdoOutRange200)
        Me.PanelOutputRange.Controls.Add(Me.rdoOutRange100)
        Me.PanelOutputRange.Controls.Add(Me.rdoOutRangeAuto)
        Me.PanelOutputRange.Controls.Add(Me.rdoOutRange600)
        Me.PanelOutputRange.Controls.Add(Me.lblOutputRange)
        Me.PanelOutputRange.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelOutputRange.Location = New System.Drawing.Point(257, 87)
        Me.PanelOutputRange.Name = "PanelOutputRange"
        Me.PanelOutputRange.Size = New System.Drawing.Size(345, 48)
        Me.PanelOutputRange.TabIndex = 5
        '
        'rdoOutRange200
        '
        Me.rdoOutRange200.AutoSize = True
        Me.rdoOutRange200.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoOutRange200.Location = New System.Drawing.Point(263, 14)
        Me.rdoOutRange200.Name = "rdoOutRange200"
        Me.rdoOutRange200.Size = New System.Drawing.Size(69, 27)
        Me.rdoOutRange200.TabIndex = 2
        Me.rdoOutRange200.TabStop = True
        Me.rdoOutRange200.Text = "200V"
        Me.rdoOutRange200.UseVisualStyleBackColor = True
        '
        'rdoOutRange100
        '
        Me.rdoOutRange100.AutoSize = True
        Me.rdoOutRange100.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoOutRange100.Location = New System.Drawing.Point(191, 14)
        Me.rdoOutRange100.Name = "rdoOutRange100"
        Me.rdoOutRange100.Size = New System.Drawing.Size(69, 27)
        Me.rdoOutRange100.TabIndex = 1
        Me.rdoOutRange100.TabStop = True
        Me.rdoOutRange100.Text = "100V"
        Me.rdoOutRange100.UseVisualStyleBackColor = True
        '
        'rdoOutRangeAuto
        '
        Me.rdoOutRangeAuto.AutoSize = True
        Me.rdoOutRangeAuto.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoOutRangeAuto.Location = New System.Drawing.Point(121, 14)
        Me.rdoOutRangeAuto.Name = "rdoOutRangeAuto"
        Me.rdoOutRangeAuto.Size = New System.Drawing.Size(72, 27)
        Me.rdoOutRangeAuto.TabIndex = 4
        Me.rdoOutRangeAuto.TabStop = True
        Me.rdoOutRangeAuto.Text = "AUTO"
        Me.rdoOutRangeAuto.UseVisualStyleBackColor = True
        '
        'rdoOutRange600
        '
        Me.rdoOutRange600.AutoSize = True
        Me.rdoOutRange600.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoOutRange600.Location = New System.Drawing.Point(196, 18)
        Me.rdoOutRange600.Name = "rdoOutRange600"
        Me.rdoOutRange600.Size = New System.Drawing.Size(69, 27)
        Me.rdoOutRange600.TabIndex = 3
        Me.rdoOutRange600.TabStop = True
        Me.rdoOutRange600.Text = "600V"
        Me.rdoOutRange600.UseVisualStyleBackColor = True
        Me.rdoOutRange600.Visible = False
        '
        'lblOutputRange
        '
        Me.lblOutputRange.AutoSize = True
        Me.lblOutputRange.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputRange.Location = New System.Drawing.Point(1, 15)
        Me.lblOutputRange.Name = "lblOutputRange"
        Me.lblOutputRange.Size = New System.Drawing.Size(116, 23)
        Me.lblOutputRange.TabIndex = 0
        Me.lblOutputRange.Text = "Output Range"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblMode)
        Me.Panel1.Controls.Add(Me.cmbMode)
        Me.Panel1.Controls.Add(Me.lblOutputMode)
        Me.Panel1.Controls.Add(Me.lblOutMode)
        Me.Panel1.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(2, 87)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(250, 48)
        Me.Panel1.TabIndex = 4
        '
        'lblMode
        '
        Me.lblMode.AutoSize = True
        Me.lblMode.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(60, 12)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(55, 23)
        Me.lblMode.TabIndex = 24
        Me.lblMode.Text = "Mode"
        '
        'cmbMode
        '
        Me.cmbMode.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMode.FormattingEnabled = True
        Me.cmbMode.Items.AddRange(New Object() {"1P3W", "3P4W"})
        Me.cmbMode.Location = New System.Drawing.Point(116, 12)
        Me.cmbMode.Name = "cmbMode"
        Me.cmbMode.Size = New System.Drawing.Size(129, 31)
        Me.cmbMode.TabIndex = 2
        '
        'lblOutputMode
        '
        Me.lblOutputMode.AutoSize = True
        Me.lblOutputMode.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputMode.Location = New System.Drawing.Point(149, 21)
        Me.lblOutputMode.Name = "lblOutputMode"
        Me.lblOutputMode.Size = New System.Drawing.Size(64, 23)
        Me.lblOutputMode.TabIndex = 1
        Me.lblOutputMode.Text = "AC-INT"
        '
        'lblOutMode
        '
        Me.lblOutMode.AutoSize = True
        Me.lblOutMode.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutMode.Location = New System.Drawing.Point(3, 15)
        Me.lblOutMode.Name = "lblOutMode"
        Me.lblOutMode.Size = New System.Drawing.Size(114, 23)
        Me.lblOutMode.TabIndex = 0
        Me.lblOutMode.Text = "Output Mode"
        Me.lblOutMode.Visible = False
        '
        'PanelOutputSetting
        '
        Me.PanelOutputSetting.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.PanelOutputSetting.BackgroundImage = My.Resources.Resources._0_141
        Me.PanelOutputSetting.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelOutputSetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelOutputSetting.Controls.Add(Me.Panel4)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetFrq)
        Me.PanelOutputSetting.Controls.Add(Me.Label3)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetStopPhs)
        Me.PanelOutputSetting.Controls.Add(Me.Label31)
        Me.PanelOutputSetting.Controls.Add(Me.Label62)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetStartPhs)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetVolt)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetVolt3)
        Me.PanelOutputSetting.Controls.Add(Me.Label27)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetVolt2)
        Me.PanelOutputSetting.Controls.Add(Me.Label26)
        Me.PanelOutputSetting.Controls.Add(Me.Label10)
        Me.PanelOutputSetting.Controls.Add(Me.Label70)
        Me.PanelOutputSetting.Controls.Add(Me.Label68)
        Me.PanelOutputSetting.Controls.Add(Me.Label67)
        Me.PanelOutputSetting.Controls.Add(Me.LabelUnit1)
        Me.PanelOutputSetting.Controls.Add(Me.Label17)
        Me.PanelOutputSetting.Controls.Add(Me.Label15)
        Me.PanelOutputSetting.Controls.Add(Me.cmbWaveform)
        Me.PanelOutputSetting.Controls.Add(Me.Label11)
        Me.PanelOutputSetting.Controls.Add(Me.txtSendBuffer)
        Me.PanelOutputSetting.Controls.Add(Me.CheckOffPhase)
        Me.PanelOutputSetting.Controls.Add(Me.CheckOnPhase)
        Me.PanelOutputSetting.Location = New System.Drawing.Point(2, 141)
        Me.PanelOutputSetting.Name = "PanelOutputSetting"
        Me.PanelOutputSetting.Size = New System.Drawing.Size(421, 429)
        Me.PanelOutputSetting.TabIndex = 7
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtPHASeL13)
        Me.Panel4.Controls.Add(Me.txtPHASeL12)
        Me.Panel4.Controls.Add(Me.Label76)
        Me.Panel4.Controls.Add(Me.Label71)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.RadioButton4)
        Me.Panel4.Controls.Add(Me.RadioButton3)
        Me.Panel4.Controls.Add(Me.CheckLine)
        Me.Panel4.Location = New System.Drawing.Point(28, 139)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(376, 100)
        Me.Panel4.TabIndex = 217
        '
        'txtPHASeL13
        '
        Me.txtPHASeL13.BackColor = System.Drawing.Color.White
        Me.txtPHASeL13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPHASeL13.Enabled = False
        Me.txtPHASeL13.Font = New System.Drawing.Font("Calibri", 20.25!)
        Me.txtPHASeL13.Location = New System.Drawing.Point(269, 48)
        Me.txtPHASeL13.Name = "txtPHASeL13"
        Me.txtPHASeL13.Size = New System.Drawing.Size(100, 40)
        Me.txtPHASeL13.TabIndex = 212
        Me.txtPHASeL13.Text = "240.0"
        Me.txtPHASeL13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPHASeL12
        '
        Me.txtPHASeL12.BackColor = System.Drawing.Color.White
        Me.txtPHASeL12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPHASeL12.Enabled = False
        Me.txtPHASeL12.Font = New System.Drawing.Font("Calibri", 20.25!)
        Me.txtPHASeL12.Location = New System.Drawing.Point(141, 47)
        Me.txtPHASeL12.Name = "txtPHASeL12"
        Me.txtPHASeL12.Size = New System.Drawing.Size(100, 40)
        Me.txtPHASeL12.TabIndex = 211
        Me.txtPHASeL12.Text = "120.0"
        Me.txtPHASeL12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Label76.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(282, 23)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(75, 25)
        Me.Label76.TabIndex = 210
        Me.Label76.Text = "L1 - L3"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Label71.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(151, 22)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(75, 25)
        Me.Label71.TabIndex = 209
        Me.Label71.Text = "L1 - L2"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(48, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 23)
        Me.Label4.TabIndex = 208
        Me.Label4.Text = "[deg]"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Font = New System.Drawing.Font("Calibri", 12.0!)
        Me.RadioButton4.Location = New System.Drawing.Point(10, 40)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(105, 23)
        Me.RadioButton4.TabIndex = 207
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "UnBalanced"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Font = New System.Drawing.Font("Calibri", 12.0!)
        Me.RadioButton3.Location = New System.Drawing.Point(8, 7)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(87, 23)
        Me.RadioButton3.TabIndex = 206
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Balanced"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'CheckLine
        '
        Me.CheckLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.CheckLine.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckLine.Location = New System.Drawing.Point(190, 2)
        Me.CheckLine.Name = "CheckLine"
        Me.CheckLine.Size = New System.Drawing.Size(110, 28)
        Me.CheckLine.TabIndex = 205
        Me.CheckLine.Text = "Line Voltage"
        Me.CheckLine.UseVisualStyleBackColor = False
        '
        'rangeOutputSetFrq
        '
        Me.rangeOutputSetFrq.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetFrq.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetFrq.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Me.rangeOutputSetFrq.Location = New System.Drawing.Point(255, 274)
        Me.rangeOutputSetFrq.Name = "rangeOutputSetFrq"
        Me.rangeOutputSetFrq.OutOfRangeMode = CType(1, NationalInstruments.UI.NumericOutOfRangeMode)
        Me.rangeOutputSetFrq.Size = New System.Drawing.Size(102, 40)
        Me.rangeOutputSetFrq.TabIndex = 203
        Me.rangeOutputSetFrq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(217, 270)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 23)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Freq"
        '
        'rangeOutputSetStopPhs
        '
        Me.rangeOutputSetStopPhs.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetStopPhs.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetStopPhs.Location = New System.Drawing.Point(98, 320)
        Me.rangeOutputSetStopPhs.Name = "rangeOutputSetStopPhs"
        Me.rangeOutputSetStopPhs.OutOfRangeMode = CType(1, NationalInstruments.UI.NumericOutOfRangeMode)
        Me.rangeOutputSetStopPhs.Range = New NationalInstruments.UI.Range(0.0R, 359.9R)
        Me.rangeOutputSetStopPhs.Size = New System.Drawing.Size(100, 40)
        Me.rangeOutputSetStopPhs.TabIndex = 207
        Me.rangeOutputSetStopPhs.Tag = "Fixed or Free"
        Me.rangeOutputSetStopPhs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.White
        Me.Label31.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(222, 291)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(59, 23)
        Me.Label31.TabIndex = 52
        Me.Label31.Text = "[Hz]"
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.White
        Me.Label62.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(29, 322)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(75, 27)
        Me.Label62.TabIndex = 37
        Me.Label62.Text = "Off Phase"
        '
        'rangeOutputSetStartPhs
        '
        Me.rangeOutputSetStartPhs.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetStartPhs.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetStartPhs.Location = New System.Drawing.Point(98, 269)
        Me.rangeOutputSetStartPhs.Name = "rangeOutputSetStartPhs"
        Me.rangeOutputSetStartPhs.OutOfRangeMode = CType(1, NationalInstruments.UI.NumericOutOfRangeMode)
        Me.rangeOutputSetStartPhs.Range = New NationalInstruments.UI.Range(0.0R, 359.9R)
        Me.rangeOutputSetStartPhs.Size = New System.Drawing.Size(100, 40)
        Me.rangeOutputSetStartPhs.TabIndex = 205
        Me.rangeOutputSetStartPhs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rangeOutputSetVolt
        '
        Me.rangeOutputSetVolt.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetVolt.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetVolt.Location = New System.Drawing.Point(59, 65)
        Me.rangeOutputSetVolt.Name = "rangeOutputSetVolt"
        Me.rangeOutputSetVolt.OutOfRangeMode = CType(1, NationalInstruments.UI.NumericOutOfRangeMode)
        Me.rangeOutputSetVolt.Size = New System.Drawing.Size(99, 40)
        Me.rangeOutputSetVolt.TabIndex = 201
        Me.rangeOutputSetVolt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rangeOutputSetVolt3
        '
        Me.rangeOutputSetVolt3.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetVolt3.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetVolt3.Location = New System.Drawing.Point(266, 65)
        Me.rangeOutputSetVolt3.Name = "rangeOutputSetVolt3"
        Me.rangeOutputSetVolt3.OutOfRangeMode = CType(1, NationalInstruments.UI.NumericOutOfRangeMode)
        Me.rangeOutputSetVolt3.Size = New System.Drawing.Size(99, 40)
        Me.rangeOutputSetVolt3.TabIndex = 215
        Me.rangeOutputSetVolt3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Gray
        Me.Label27.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(266, 34)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(99, 23)
        Me.Label27.TabIndex = 214
        Me.Label27.Text = "L3"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rangeOutputSetVolt2
        '
        Me.rangeOutputSetVolt2.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetVolt2.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetVolt2.Location = New System.Drawing.Point(164, 66)
        Me.rangeOutputSetVolt2.Name = "rangeOutputSetVolt2"
        Me.rangeOutputSetVolt2.OutOfRangeMode = CType(1, NationalInstruments.UI.NumericOutOfRangeMode)
        Me.rangeOutputSetVolt2.Size = New System.Drawing.Size(99, 40)
        Me.rangeOutputSetVolt2.TabIndex = 212
        Me.rangeOutputSetVolt2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Gray
        Me.Label26.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(164, 34)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(99, 23)
        Me.Label26.TabIndex = 211
        Me.Label26.Text = "L2"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(204, 338)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 23)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Wave"
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.White
        Me.Label70.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(29, 343)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(59, 23)
        Me.Label70.TabIndex = 56
        Me.Label70.Text = "[deg]"
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.White
        Me.Label68.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(29, 336)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(59, 23)
        Me.Label68.TabIndex = 56
        Me.Label68.Text = "[deg]"
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.White
        Me.Label67.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(29, 286)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(59, 23)
        Me.Label67.TabIndex = 53
        Me.Label67.Text = "[deg]"
        '
        'LabelUnit1
        '
        Me.LabelUnit1.BackColor = System.Drawing.Color.White
        Me.LabelUnit1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUnit1.Location = New System.Drawing.Point(9, 83)
        Me.LabelUnit1.Name = "LabelUnit1"
        Me.LabelUnit1.Size = New System.Drawing.Size(59, 23)
        Me.LabelUnit1.TabIndex = 39
        Me.LabelUnit1.Text = "[Vrms]"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Gray
        Me.Label17.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(58, 34)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(99, 23)
        Me.Label17.TabIndex = 17
        Me.Label17.Text = "L1"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(24, 63)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 31)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "ACV"
        '
        'cmbWaveform
        '
        Me.cmbWaveform.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWaveform.FormattingEnabled = True
        Me.cmbWaveform.Location = New System.Drawing.Point(254, 329)
        Me.cmbWaveform.Name = "cmbWaveform"
        Me.cmbWaveform.Size = New System.Drawing.Size(101, 41)
        Me.cmbWaveform.TabIndex = 208
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(29, 268)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 25)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "On Phase"
        '
        'txtSendBuffer
        '
        Me.txtSendBuffer.Location = New System.Drawing.Point(300, 7)
        Me.txtSendBuffer.Name = "txtSendBuffer"
        Me.txtSendBuffer.Size = New System.Drawing.Size(100, 22)
        Me.txtSendBuffer.TabIndex = 30
        Me.txtSendBuffer.Visible = False
        '
        'CheckOffPhase
        '
        Me.CheckOffPhase.BackColor = System.Drawing.Color.White
        Me.CheckOffPhase.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOffPhase.Location = New System.Drawing.Point(11, 307)
        Me.CheckOffPhase.Name = "CheckOffPhase"
        Me.CheckOffPhase.Size = New System.Drawing.Size(110, 50)
        Me.CheckOffPhase.TabIndex = 206
        Me.CheckOffPhase.Tag = "Fixed or Free"
        Me.CheckOffPhase.UseVisualStyleBackColor = False
        '
        'CheckOnPhase
        '
        Me.CheckOnPhase.BackColor = System.Drawing.Color.White
        Me.CheckOnPhase.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOnPhase.Location = New System.Drawing.Point(13, 256)
        Me.CheckOnPhase.Name = "CheckOnPhase"
        Me.CheckOnPhase.Size = New System.Drawing.Size(110, 47)
        Me.CheckOnPhase.TabIndex = 204
        Me.CheckOnPhase.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(460, 485)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 27)
        Me.Label12.TabIndex = 224
        Me.Label12.Text = "Output"
        '
        'btnReload
        '
        Me.btnReload.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReload.Image = CType(resources.GetObject("btnReload.Image"), System.Drawing.Image)
        Me.btnReload.Location = New System.Drawing.Point(464, 428)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(90, 42)
        Me.btnReload.TabIndex = 223
        Me.btnReload.Text = "Reload"
        Me.btnReload.UseVisualStyleBackColor = True
        '
        'btnSet
        '
        Me.btnSet.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSet.Image = CType(resources.GetObject("btnSet.Image"), System.Drawing.Image)
        Me.btnSet.Location = New System.Drawing.Point(464, 377)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(90, 42)
        Me.btnSet.TabIndex = 225
        Me.btnSet.Text = "Set"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'swOutput
        '
        Me.swOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.swOutput.Location = New System.Drawing.Point(464, 515)
        Me.swOutput.Name = "swOutput"
        Me.swOutput.OffColor = System.Drawing.SystemColors.ControlDarkDark
        Me.swOutput.OnColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.swOutput.Size = New System.Drawing.Size(87, 43)
        Me.swOutput.SwitchStyle = NationalInstruments.UI.SwitchStyle.HorizontalSlide3D
        Me.swOutput.TabIndex = 226
        '
        'btnConnCfg
        '
        Me.btnConnCfg.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnConnCfg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnConnCfg.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConnCfg.Image = My.Resources.Resources._1028_按鍵01
        Me.btnConnCfg.Location = New System.Drawing.Point(452, 44)
        Me.btnConnCfg.Name = "btnConnCfg"
        Me.btnConnCfg.Size = New System.Drawing.Size(147, 34)
        Me.btnConnCfg.TabIndex = 227
        Me.btnConnCfg.Text = "System Setting"
        Me.btnConnCfg.UseVisualStyleBackColor = True
        '
        'lblConnected
        '
        Me.lblConnected.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnected.Location = New System.Drawing.Point(5, 582)
        Me.lblConnected.Name = "lblConnected"
        Me.lblConnected.Size = New System.Drawing.Size(206, 23)
        Me.lblConnected.TabIndex = 228
        Me.lblConnected.Text = "Conntected Type: VISA"
        Me.lblConnected.Visible = False
        '
        'MainFormGSC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 530)
        Me.Controls.Add(Me.lblConnected)
        Me.Controls.Add(Me.btnConnCfg)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btnReload)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.swOutput)
        Me.Controls.Add(Me.PanelOutputSetting)
        Me.Controls.Add(Me.PanelOutputRange)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ToolStripBar1)
        Me.Name = "MainFormGSC"
        Me.Text = "CYDAREL GSC Application"
        Me.ToolStripBar1.ResumeLayout(False)
        Me.ToolStripBar1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PanelOutputRange.ResumeLayout(False)
        Me.PanelOutputRange.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelOutputSetting.ResumeLayout(False)
        Me.PanelOutputSetting.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.rangeOutputSetFrq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeOutputSetStopPhs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeOutputSetStartPhs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeOutputSetVolt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeOutputSetVolt3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeOutputSetVolt2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.swOutput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripBar1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbFileExp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFileImp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMemExp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMemImp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLogging As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEditWaveform As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MemoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoggingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditWaveformToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetWaveformToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelOutputRange As System.Windows.Forms.Panel
    Friend WithEvents rdoOutRange200 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOutRange100 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOutRangeAuto As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOutRange600 As System.Windows.Forms.RadioButton
    Friend WithEvents lblOutputRange As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutputMode As System.Windows.Forms.Label
    Friend WithEvents lblOutMode As System.Windows.Forms.Label
    Friend WithEvents PanelOutputSetting As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtPHASeL13 As System.Windows.Forms.TextBox
    Friend WithEvents txtPHASeL12 As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckLine As System.Windows.Forms.CheckBox
    Friend WithEvents rangeOutputSetFrq As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rangeOutputSetStopPhs As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents rangeOutputSetStartPhs As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeOutputSetVolt As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeOutputSetVolt3 As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents rangeOutputSetVolt2 As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents LabelUnit1 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbWaveform As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSendBuffer As System.Windows.Forms.TextBox
    Friend WithEvents CheckOffPhase As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOnPhase As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnReload As System.Windows.Forms.Button
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents swOutput As NationalInstruments.UI.WindowsForms.Switch
    Friend WithEvents btnConnCfg As System.Windows.Forms.Button
    Friend WithEvents lblConnected As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
End Class
