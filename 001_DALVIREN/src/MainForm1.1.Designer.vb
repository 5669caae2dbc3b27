Partial Class MainForm1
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBoxTipconnect = New System.Windows.Forms.TextBox()
        Me.btnConnCfg = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblCmdResult = New System.Windows.Forms.Label()
        Me.MiscSetting = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.SwitchInit = New NationalInstruments.UI.WindowsForms.Switch()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.lblSlew = New System.Windows.Forms.Label()
        Me.RadioSelwTime = New System.Windows.Forms.RadioButton()
        Me.RadioSelwSlop = New System.Windows.Forms.RadioButton()
        Me.ChkSlew = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMemoryNo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtWaveform = New System.Windows.Forms.TextBox()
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
        Me.PanelRmtSensing = New System.Windows.Forms.Panel()
        Me.chkRmtSensing = New System.Windows.Forms.CheckBox()
        Me.PanelAuto = New System.Windows.Forms.Panel()
        Me.chkAutocal = New System.Windows.Forms.CheckBox()
        Me.chkAGC = New System.Windows.Forms.CheckBox()
        Me.PanelCVFRange = New System.Windows.Forms.Panel()
        Me.rangeCurrentRms = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeCurrentApkLow = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeCurrentApkHigh = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeVoltRms = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeVoltVpkLow = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeVoltVpkHigh = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeFreqLow = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeFreqHigh = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.chkIRMS_LimitEnable = New System.Windows.Forms.CheckBox()
        Me.chkIPK_LimitEnable = New System.Windows.Forms.CheckBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.AC_Title_Label = New System.Windows.Forms.Label()
        Me.ACDC_Title_Label = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.AC_Label = New System.Windows.Forms.Label()
        Me.LabelUnit2 = New System.Windows.Forms.Label()
        Me.ACDC_Label = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.chkTurnOffTimePk = New System.Windows.Forms.CheckBox()
        Me.txtTurnOffTimePk = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.chkTurnOffTimeRMS = New System.Windows.Forms.CheckBox()
        Me.txtTurnOffTimeRMS = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.PanelOutputSetting = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.rangeOutputSetStopPhs = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmbSIG = New System.Windows.Forms.ComboBox()
        Me.rangeGain = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.rangeOutputSetVoltDCV = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.LabelUnit1 = New System.Windows.Forms.Label()
        Me.rangeOutputSetVolt = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbWaveform = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rangeOutputSetStartPhs = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeOutputSetFrq = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.txtOutputSetACV = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.txtOutputSetFrq = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSendBuffer = New System.Windows.Forms.TextBox()
        Me.CheckOffPhase = New System.Windows.Forms.CheckBox()
        Me.CheckOnPhase = New System.Windows.Forms.CheckBox()
        Me.GroupClip = New System.Windows.Forms.GroupBox()
        Me.rangeCrestFactor = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.rangeClipRate = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.btnClipClose = New System.Windows.Forms.Button()
        Me.cmbClipType = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtOutputWave = New System.Windows.Forms.TextBox()
        Me.btnClipOpen = New System.Windows.Forms.Button()
        Me.PanelOutputRange = New System.Windows.Forms.Panel()
        Me.rdoOutRange200 = New System.Windows.Forms.RadioButton()
        Me.rdoOutRange100 = New System.Windows.Forms.RadioButton()
        Me.rdoOutRangeAuto = New System.Windows.Forms.RadioButton()
        Me.rdoOutRange600 = New System.Windows.Forms.RadioButton()
        Me.lblOutputRange = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbMode = New System.Windows.Forms.ComboBox()
        Me.lblOutputMode = New System.Windows.Forms.Label()
        Me.lblOutMode = New System.Windows.Forms.Label()
        Me.ToolStripBar1 = New System.Windows.Forms.ToolStrip()
        Me.tsbFileExp = New System.Windows.Forms.ToolStripButton()
        Me.tsbFileImp = New System.Windows.Forms.ToolStripButton()
        Me.tsbMemExp = New System.Windows.Forms.ToolStripButton()
        Me.tsbMemImp = New System.Windows.Forms.ToolStripButton()
        Me.tsbLogging = New System.Windows.Forms.ToolStripButton()
        Me.tsbEditWaveform = New System.Windows.Forms.ToolStripButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.cmbRangeSeq = New System.Windows.Forms.ComboBox()
        Me.cmbModeSeq = New System.Windows.Forms.ComboBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.NumericEdit1 = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button_CSV_To_CPAR = New System.Windows.Forms.Button()
        Me.Button_CSV_To_SPAR = New System.Windows.Forms.Button()
        Me.Button_CPAR_To_CSV = New System.Windows.Forms.Button()
        Me.Button_SPAR_To_CSV = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.btnStepDel = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.swControl = New NationalInstruments.UI.WindowsForms.Switch()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnStepInsert = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.flexSPAR = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.flexCPAR = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Repeat_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Abnorm_Freq_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Abnorm_Volt_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Norm2_Time_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Trans2_Time_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Abnorm_Time_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Trans1_Time_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Norm2_OffPha_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Norm2_OnPha_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Abnorm_OffPha_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Abnorm_OnPha_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Norm1_OffPha_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Norm1_OnPha_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Norm1_Time_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Norm1_Freq_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Norm1_Volt_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Init_OffPha_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Init_OnPha_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Init_Freq_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Init_Volt_sim = New NationalInstruments.UI.WindowsForms.NumericEdit()
        Me.Norm2_OffPha_EnCheckBox_sim = New System.Windows.Forms.CheckBox()
        Me.Norm2_OnPha_EnCheckBox_sim = New System.Windows.Forms.CheckBox()
        Me.Abnorm_OffPha_EnCheckBox_sim = New System.Windows.Forms.CheckBox()
        Me.Abnorm_OnPha_EnCheckBox_sim = New System.Windows.Forms.CheckBox()
        Me.Norm1_OffPha_EnCheckBox_sim = New System.Windows.Forms.CheckBox()
        Me.Norm1_OnPha_EnCheckBox_sim = New System.Windows.Forms.CheckBox()
        Me.Init_OffPha_EnCheckBox_sim = New System.Windows.Forms.CheckBox()
        Me.Init_OnPha_EnCheckBox_sim = New System.Windows.Forms.CheckBox()
        Me.chkRepeat = New System.Windows.Forms.CheckBox()
        Me.Norm2_Freq_sim = New System.Windows.Forms.TextBox()
        Me.Norm2_Volt_sim = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lblOutputRangeSim = New System.Windows.Forms.Label()
        Me.lblOutputModeSim = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Switch1 = New NationalInstruments.UI.WindowsForms.Switch()
        Me.Norm2_Code_sim = New System.Windows.Forms.ComboBox()
        Me.Trans2_Code_sim = New System.Windows.Forms.ComboBox()
        Me.Abnorm_Code_sim = New System.Windows.Forms.ComboBox()
        Me.Trans1_Code_sim = New System.Windows.Forms.ComboBox()
        Me.Norm1_Code_sim = New System.Windows.Forms.ComboBox()
        Me.Init_Code_sim = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.Mask_0_End = New System.Windows.Forms.Panel()
        Me.Mask_5 = New System.Windows.Forms.Panel()
        Me.Mask_3 = New System.Windows.Forms.Panel()
        Me.Mask_2 = New System.Windows.Forms.Panel()
        Me.Mask_1 = New System.Windows.Forms.Panel()
        Me.Mask_0 = New System.Windows.Forms.Panel()
        Me.Mask_4 = New System.Windows.Forms.Panel()
        Me.Sim_Mask_Panel_Edit = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.swOutput = New NationalInstruments.UI.WindowsForms.Switch()
        Me.LabelSenWar = New System.Windows.Forms.Label()
        Me.LabelIpk2 = New System.Windows.Forms.Label()
        Me.LabelFreq = New System.Windows.Forms.Label()
        Me.LabelOH = New System.Windows.Forms.Label()
        Me.LabelIrms2 = New System.Windows.Forms.Label()
        Me.LabelSenErr = New System.Windows.Forms.Label()
        Me.LabelFAN = New System.Windows.Forms.Label()
        Me.LabelWatt = New System.Windows.Forms.Label()
        Me.LabelIStartup = New System.Windows.Forms.Label()
        Me.LabelLine = New System.Windows.Forms.Label()
        Me.LabelShort = New System.Windows.Forms.Label()
        Me.LabelOP = New System.Windows.Forms.Label()
        Me.LabelOCPK = New System.Windows.Forms.Label()
        Me.LabelCal = New System.Windows.Forms.Label()
        Me.LabelOCRMS = New System.Windows.Forms.Label()
        Me.LabelOV = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnProgJump0 = New System.Windows.Forms.Button()
        Me.btnProgJump1 = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btnProgPaused = New System.Windows.Forms.Button()
        Me.btnProgStopSeq = New System.Windows.Forms.Button()
        Me.btnProgRun = New System.Windows.Forms.Button()
        Me.btnSimulateRun = New System.Windows.Forms.Button()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.btnSimulateStop = New System.Windows.Forms.Button()
        Me.btnReload = New System.Windows.Forms.Button()
        Me.btnSimulatePause = New System.Windows.Forms.Button()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.lblConnected = New System.Windows.Forms.Label()
        Me.TimerQuery = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.miniToolStrip = New System.Windows.Forms.ToolStrip()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.PanelRmtSensing.SuspendLayout()
        CType(Me.SwitchInit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAuto.SuspendLayout()
        Me.PanelCVFRange.SuspendLayout()
        CType(Me.rangeFreqLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeVoltVpkLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeCurrentApkLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeCurrentRms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeFreqHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeCurrentApkHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeVoltRms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeVoltVpkHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOutputSetting.SuspendLayout()
        CType(Me.rangeOutputSetStopPhs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeGain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeOutputSetVoltDCV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeOutputSetVolt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeOutputSetStartPhs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeOutputSetFrq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupClip.SuspendLayout()
        CType(Me.rangeCrestFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeClipRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOutputRange.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStripBar1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.NumericEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.swControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexSPAR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexCPAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.Repeat_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Abnorm_Freq_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Abnorm_Volt_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Norm2_Time_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Trans2_Time_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Abnorm_Time_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Trans1_Time_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Norm2_OffPha_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Norm2_OnPha_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Abnorm_OffPha_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Abnorm_OnPha_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Norm1_OffPha_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Norm1_OnPha_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Norm1_Time_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Norm1_Freq_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Norm1_Volt_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Init_OffPha_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Init_OnPha_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Init_Freq_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Init_Volt_sim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Switch1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.swOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(1011, 620)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblCmdResult)
        Me.TabPage1.Controls.Add(Me.MiscSetting)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label65)
        Me.TabPage1.Controls.Add(Me.SwitchInit)
        Me.TabPage1.Controls.Add(Me.Label66)
        Me.TabPage1.Controls.Add(Me.lblSlew)
        Me.TabPage1.Controls.Add(Me.RadioSelwTime)
        Me.TabPage1.Controls.Add(Me.RadioSelwSlop)
        Me.TabPage1.Controls.Add(Me.ChkSlew)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtMemoryNo)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.txtWaveform)
        Me.TabPage1.Controls.Add(Me.MenuStrip1)
        Me.TabPage1.Controls.Add(Me.PanelRmtSensing)
        Me.TabPage1.Controls.Add(Me.PanelAuto)
        Me.TabPage1.Controls.Add(Me.PanelCVFRange)
        Me.TabPage1.Controls.Add(Me.PanelOutputSetting)
        Me.TabPage1.Controls.Add(Me.PanelOutputRange)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.ToolStripBar1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 38)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1003, 578)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Basic"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblCmdResult
        '
        Me.lblCmdResult.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.lblCmdResult.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCmdResult.ForeColor = System.Drawing.Color.DimGray
        Me.lblCmdResult.Location = New System.Drawing.Point(560, 8)
        Me.lblCmdResult.Name = "lblCmdResult"
        Me.lblCmdResult.Size = New System.Drawing.Size(430, 20)
        Me.lblCmdResult.TabIndex = 60
        Me.lblCmdResult.Text = "Ready"
        Me.lblCmdResult.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MiscSetting
        '
        Me.MiscSetting.AutoSize = True
        Me.MiscSetting.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.MiscSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MiscSetting.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MiscSetting.ForeColor = System.Drawing.Color.Blue
        Me.MiscSetting.Location = New System.Drawing.Point(400, 57)
        Me.MiscSetting.Name = "MiscSetting"
        Me.MiscSetting.Size = New System.Drawing.Size(101, 23)
        Me.MiscSetting.TabIndex = 61
        Me.MiscSetting.Text = "Misc Setting"
        Me.ToolTip1.SetToolTip(Me.MiscSetting, "Open the Misc Setting window")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(520, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 23)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "ACV Unit"
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Label65.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(612, 58)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(44, 23)
        Me.Label65.TabIndex = 63
        Me.Label65.Text = "Vpp"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SwitchInit
        '
        Me.SwitchInit.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.SwitchInit.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SwitchInit.Location = New System.Drawing.Point(656, 47)
        Me.SwitchInit.Name = "SwitchInit"
        Me.SwitchInit.OffColor = System.Drawing.SystemColors.ControlDarkDark
        Me.SwitchInit.OnColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SwitchInit.Size = New System.Drawing.Size(87, 43)
        Me.SwitchInit.SwitchStyle = NationalInstruments.UI.SwitchStyle.HorizontalSlide3D
        Me.SwitchInit.TabIndex = 64
        Me.ToolTip1.SetToolTip(Me.SwitchInit, "AC voltage unit: Vrms (on) or Vpp (off)")
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Label66.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(745, 58)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(39, 19)
        Me.Label66.TabIndex = 65
        Me.Label66.Text = "Vrms"
        '
        'lblSlew
        '
        Me.lblSlew.AutoSize = True
        Me.lblSlew.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.lblSlew.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSlew.Location = New System.Drawing.Point(800, 57)
        Me.lblSlew.Name = "lblSlew"
        Me.lblSlew.Size = New System.Drawing.Size(82, 23)
        Me.lblSlew.TabIndex = 66
        Me.lblSlew.Text = "Slew Rate"
        '
        'RadioSelwTime
        '
        Me.RadioSelwTime.AutoSize = True
        Me.RadioSelwTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.RadioSelwTime.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioSelwTime.Location = New System.Drawing.Point(905, 44)
        Me.RadioSelwTime.Name = "RadioSelwTime"
        Me.RadioSelwTime.Size = New System.Drawing.Size(55, 23)
        Me.RadioSelwTime.TabIndex = 67
        Me.RadioSelwTime.TabStop = True
        Me.RadioSelwTime.Text = "Time"
        Me.RadioSelwTime.UseVisualStyleBackColor = False
        '
        'RadioSelwSlop
        '
        Me.RadioSelwSlop.AutoSize = True
        Me.RadioSelwSlop.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.RadioSelwSlop.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioSelwSlop.Location = New System.Drawing.Point(905, 68)
        Me.RadioSelwSlop.Name = "RadioSelwSlop"
        Me.RadioSelwSlop.Size = New System.Drawing.Size(60, 23)
        Me.RadioSelwSlop.TabIndex = 68
        Me.RadioSelwSlop.TabStop = True
        Me.RadioSelwSlop.Text = "Slope"
        Me.RadioSelwSlop.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(400, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 23)
        Me.Label5.TabIndex = 69
        Me.Label5.Text = "Waveform No"
        Me.Label5.Visible = False
        '
        'txtWaveform
        '
        Me.txtWaveform.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtWaveform.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWaveform.Location = New System.Drawing.Point(510, 3)
        Me.txtWaveform.Name = "txtWaveform"
        Me.txtWaveform.ReadOnly = True
        Me.txtWaveform.Size = New System.Drawing.Size(55, 35)
        Me.txtWaveform.TabIndex = 70
        Me.txtWaveform.Text = "1"
        Me.txtWaveform.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWaveform.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.MenuStrip1.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.MemoryToolStripMenuItem, Me.StatusToolStripMenuItem, Me.ToolToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(997, 34)
        Me.MenuStrip1.TabIndex = 0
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
        Me.EditWaveformToolStripMenuItem.Name = "EditWaveformToolStripMenuItem"
        Me.EditWaveformToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.EditWaveformToolStripMenuItem.Text = "Edit Waveform"
        '
        'SetWaveformToolStripMenuItem
        '
        Me.SetWaveformToolStripMenuItem.Name = "SetWaveformToolStripMenuItem"
        Me.SetWaveformToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.SetWaveformToolStripMenuItem.Text = "Set Waveform"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(76, 30)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'PanelRmtSensing
        '
        Me.PanelRmtSensing.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.PanelRmtSensing.Controls.Add(Me.chkRmtSensing)
        Me.PanelRmtSensing.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelRmtSensing.Location = New System.Drawing.Point(606, 97)
        Me.PanelRmtSensing.Name = "PanelRmtSensing"
        Me.PanelRmtSensing.Size = New System.Drawing.Size(192, 48)
        Me.PanelRmtSensing.TabIndex = 4
        '
        'chkRmtSensing
        '
        Me.chkRmtSensing.AutoSize = True
        Me.chkRmtSensing.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRmtSensing.Location = New System.Drawing.Point(8, 12)
        Me.chkRmtSensing.Name = "chkRmtSensing"
        Me.chkRmtSensing.Size = New System.Drawing.Size(146, 27)
        Me.chkRmtSensing.TabIndex = 0
        Me.chkRmtSensing.Text = "Remote Sensing"
        Me.chkRmtSensing.UseVisualStyleBackColor = True
        '
        'PanelAuto
        '
        Me.PanelAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.PanelAuto.Controls.Add(Me.chkAutocal)
        Me.PanelAuto.Controls.Add(Me.chkAGC)
        Me.PanelAuto.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelAuto.Location = New System.Drawing.Point(801, 97)
        Me.PanelAuto.Name = "PanelAuto"
        Me.PanelAuto.Size = New System.Drawing.Size(199, 48)
        Me.PanelAuto.TabIndex = 5
        '
        'chkAutocal
        '
        Me.chkAutocal.AutoSize = True
        Me.chkAutocal.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutocal.Location = New System.Drawing.Point(6, 12)
        Me.chkAutocal.Name = "chkAutocal"
        Me.chkAutocal.Size = New System.Drawing.Size(95, 27)
        Me.chkAutocal.TabIndex = 0
        Me.chkAutocal.Text = "Auto Cal"
        Me.ToolTip1.SetToolTip(Me.chkAutocal, "Output Auto Calibration")
        Me.chkAutocal.UseVisualStyleBackColor = True
        '
        'chkAGC
        '
        Me.chkAGC.AutoSize = True
        Me.chkAGC.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAGC.Location = New System.Drawing.Point(118, 12)
        Me.chkAGC.Name = "chkAGC"
        Me.chkAGC.Size = New System.Drawing.Size(64, 27)
        Me.chkAGC.TabIndex = 1
        Me.chkAGC.Text = "AGC"
        Me.ToolTip1.SetToolTip(Me.chkAGC, "Automatic Gain Control")
        Me.chkAGC.UseVisualStyleBackColor = True
        '
        'PanelCVFRange
        '
        Me.PanelCVFRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.PanelCVFRange.BackgroundImage = My.Resources.Resources._0_141
        Me.PanelCVFRange.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelCVFRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCVFRange.Controls.Add(Me.rangeCurrentRms)
        Me.PanelCVFRange.Controls.Add(Me.rangeCurrentApkLow)
        Me.PanelCVFRange.Controls.Add(Me.rangeCurrentApkHigh)
        Me.PanelCVFRange.Controls.Add(Me.rangeVoltRms)
        Me.PanelCVFRange.Controls.Add(Me.rangeVoltVpkLow)
        Me.PanelCVFRange.Controls.Add(Me.rangeVoltVpkHigh)
        Me.PanelCVFRange.Controls.Add(Me.rangeFreqLow)
        Me.PanelCVFRange.Controls.Add(Me.rangeFreqHigh)
        Me.PanelCVFRange.Controls.Add(Me.chkIRMS_LimitEnable)
        Me.PanelCVFRange.Controls.Add(Me.chkIPK_LimitEnable)
        Me.PanelCVFRange.Controls.Add(Me.Label73)
        Me.PanelCVFRange.Controls.Add(Me.Label74)
        Me.PanelCVFRange.Controls.Add(Me.Label75)
        Me.PanelCVFRange.Controls.Add(Me.AC_Title_Label)
        Me.PanelCVFRange.Controls.Add(Me.ACDC_Title_Label)
        Me.PanelCVFRange.Controls.Add(Me.Label7)
        Me.PanelCVFRange.Controls.Add(Me.Label8)
        Me.PanelCVFRange.Controls.Add(Me.Label9)
        Me.PanelCVFRange.Controls.Add(Me.Label50)
        Me.PanelCVFRange.Controls.Add(Me.Label29)
        Me.PanelCVFRange.Controls.Add(Me.Label19)
        Me.PanelCVFRange.Controls.Add(Me.Label20)
        Me.PanelCVFRange.Controls.Add(Me.Label21)
        Me.PanelCVFRange.Controls.Add(Me.Label22)
        Me.PanelCVFRange.Controls.Add(Me.Label18)
        Me.PanelCVFRange.Controls.Add(Me.Label6)
        Me.PanelCVFRange.Controls.Add(Me.AC_Label)
        Me.PanelCVFRange.Controls.Add(Me.LabelUnit2)
        Me.PanelCVFRange.Controls.Add(Me.ACDC_Label)
        Me.PanelCVFRange.Controls.Add(Me.Label28)
        Me.PanelCVFRange.Controls.Add(Me.chkTurnOffTimePk)
        Me.PanelCVFRange.Controls.Add(Me.txtTurnOffTimePk)
        Me.PanelCVFRange.Controls.Add(Me.Label23)
        Me.PanelCVFRange.Controls.Add(Me.chkTurnOffTimeRMS)
        Me.PanelCVFRange.Controls.Add(Me.txtTurnOffTimeRMS)
        Me.PanelCVFRange.Controls.Add(Me.Label24)
        Me.PanelCVFRange.Location = New System.Drawing.Point(427, 148)
        Me.PanelCVFRange.Name = "PanelCVFRange"
        Me.PanelCVFRange.Size = New System.Drawing.Size(573, 429)
        Me.PanelCVFRange.TabIndex = 7
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.BackColor = System.Drawing.Color.White
        Me.Label73.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(9, 35)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(69, 23)
        Me.Label73.TabIndex = 40
        Me.Label73.Text = "Current"
        '
        'rangeCurrentRms
        '
        Me.rangeCurrentRms.BackColor = System.Drawing.Color.White
        Me.rangeCurrentRms.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeCurrentRms.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Me.rangeCurrentRms.Location = New System.Drawing.Point(246, 34)
        Me.rangeCurrentRms.Name = "rangeCurrentRms"
        Me.rangeCurrentRms.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeCurrentRms.Size = New System.Drawing.Size(85, 27)
        Me.rangeCurrentRms.TabIndex = 211
        Me.rangeCurrentRms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkIRMS_LimitEnable
        '
        Me.chkIRMS_LimitEnable.AutoSize = True
        Me.chkIRMS_LimitEnable.BackColor = System.Drawing.Color.White
        Me.chkIRMS_LimitEnable.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIRMS_LimitEnable.Location = New System.Drawing.Point(410, 36)
        Me.chkIRMS_LimitEnable.Name = "chkIRMS_LimitEnable"
        Me.chkIRMS_LimitEnable.Size = New System.Drawing.Size(60, 23)
        Me.chkIRMS_LimitEnable.TabIndex = 212
        Me.chkIRMS_LimitEnable.Text = "Limit"
        Me.ToolTip1.SetToolTip(Me.chkIRMS_LimitEnable, "RMS current limit mode")
        Me.chkIRMS_LimitEnable.UseVisualStyleBackColor = False
        '
        'rangeCurrentApkLow
        '
        Me.rangeCurrentApkLow.BackColor = System.Drawing.Color.White
        Me.rangeCurrentApkLow.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeCurrentApkLow.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Me.rangeCurrentApkLow.Location = New System.Drawing.Point(246, 109)
        Me.rangeCurrentApkLow.Name = "rangeCurrentApkLow"
        Me.rangeCurrentApkLow.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeCurrentApkLow.Size = New System.Drawing.Size(85, 27)
        Me.rangeCurrentApkLow.TabIndex = 213
        Me.rangeCurrentApkLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkIPK_LimitEnable
        '
        Me.chkIPK_LimitEnable.AutoSize = True
        Me.chkIPK_LimitEnable.BackColor = System.Drawing.Color.White
        Me.chkIPK_LimitEnable.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIPK_LimitEnable.Location = New System.Drawing.Point(480, 111)
        Me.chkIPK_LimitEnable.Name = "chkIPK_LimitEnable"
        Me.chkIPK_LimitEnable.Size = New System.Drawing.Size(60, 23)
        Me.chkIPK_LimitEnable.TabIndex = 214
        Me.chkIPK_LimitEnable.Text = "Limit"
        Me.ToolTip1.SetToolTip(Me.chkIPK_LimitEnable, "Peak current limit mode")
        Me.chkIPK_LimitEnable.UseVisualStyleBackColor = False
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.Color.White
        Me.Label74.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(9, 177)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(68, 23)
        Me.Label74.TabIndex = 41
        Me.Label74.Text = "Voltage"
        '
        'AC_Title_Label
        '
        Me.AC_Title_Label.AutoSize = True
        Me.AC_Title_Label.BackColor = System.Drawing.Color.White
        Me.AC_Title_Label.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AC_Title_Label.Location = New System.Drawing.Point(110, 178)
        Me.AC_Title_Label.Name = "AC_Title_Label"
        Me.AC_Title_Label.Size = New System.Drawing.Size(26, 19)
        Me.AC_Title_Label.TabIndex = 42
        Me.AC_Title_Label.Text = "AC"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Gray
        Me.Label7.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(246, 222)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 23)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "Lower"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Gray
        Me.Label8.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(388, 222)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 23)
        Me.Label8.TabIndex = 44
        Me.Label8.Text = "Upper"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ACDC_Title_Label
        '
        Me.ACDC_Title_Label.AutoSize = True
        Me.ACDC_Title_Label.BackColor = System.Drawing.Color.White
        Me.ACDC_Title_Label.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ACDC_Title_Label.Location = New System.Drawing.Point(110, 251)
        Me.ACDC_Title_Label.Name = "ACDC_Title_Label"
        Me.ACDC_Title_Label.Size = New System.Drawing.Size(56, 19)
        Me.ACDC_Title_Label.TabIndex = 45
        Me.ACDC_Title_Label.Text = "AC+DC"
        '
        'rangeVoltVpkLow
        '
        Me.rangeVoltVpkLow.BackColor = System.Drawing.Color.White
        Me.rangeVoltVpkLow.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeVoltVpkLow.Location = New System.Drawing.Point(246, 249)
        Me.rangeVoltVpkLow.Name = "rangeVoltVpkLow"
        Me.rangeVoltVpkLow.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeVoltVpkLow.Size = New System.Drawing.Size(85, 27)
        Me.rangeVoltVpkLow.TabIndex = 217
        Me.rangeVoltVpkLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.BackColor = System.Drawing.Color.White
        Me.Label75.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(9, 331)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(89, 23)
        Me.Label75.TabIndex = 46
        Me.Label75.Text = "Frequency"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Gray
        Me.Label9.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(246, 303)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 23)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "Lower"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Gray
        Me.Label50.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.White
        Me.Label50.Location = New System.Drawing.Point(388, 303)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(85, 23)
        Me.Label50.TabIndex = 48
        Me.Label50.Text = "Upper"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rangeFreqLow
        '
        Me.rangeFreqLow.BackColor = System.Drawing.Color.White
        Me.rangeFreqLow.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeFreqLow.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Me.rangeFreqLow.Location = New System.Drawing.Point(246, 330)
        Me.rangeFreqLow.Name = "rangeFreqLow"
        Me.rangeFreqLow.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeFreqLow.Size = New System.Drawing.Size(85, 27)
        Me.rangeFreqLow.TabIndex = 219
        Me.rangeFreqLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.White
        Me.Label29.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(331, 332)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(35, 19)
        Me.Label29.TabIndex = 49
        Me.Label29.Text = "[Hz]"
        '
        'rangeFreqHigh
        '
        Me.rangeFreqHigh.BackColor = System.Drawing.Color.White
        Me.rangeFreqHigh.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeFreqHigh.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Me.rangeFreqHigh.Location = New System.Drawing.Point(388, 330)
        Me.rangeFreqHigh.Name = "rangeFreqHigh"
        Me.rangeFreqHigh.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeFreqHigh.Size = New System.Drawing.Size(85, 27)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
