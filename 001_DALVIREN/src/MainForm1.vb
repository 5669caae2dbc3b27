' Declares the fields of the main application window, a Windows Forms form. These include toolbar
' buttons for file and memory export and import, logging and waveform editing; panels and inputs
' for output range, mode, voltage, frequency, phase, current limits and turn-off times; and
' buttons for converting between CSV and two parameter formats. Numeric inputs are National
' Instruments NumericEdit controls, and public Range fields with matching names can hold limits.
' Private fields hold the sequence mode, file path, checksum and waveform sample data that the
' class's members share.
Imports System.Threading
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on each control field lets methods declared with a Handles clause receive that
    ''' control's events. Reassigning the field detaches those handlers from the old instance and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripBar1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbFileExp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFileImp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMemExp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMemImp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLogging As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEditWaveform As System.Windows.Forms.ToolStripButton
    Friend WithEvents PanelOutputRange As System.Windows.Forms.Panel
    Friend WithEvents lblOutputRange As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblOutputMode As System.Windows.Forms.Label
    Friend WithEvents lblOutMode As System.Windows.Forms.Label
    Friend WithEvents PanelOutputSetting As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PanelAuto As System.Windows.Forms.Panel
    Friend WithEvents chkAGC As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutocal As System.Windows.Forms.CheckBox
    Friend WithEvents PanelRmtSensing As System.Windows.Forms.Panel
    Friend WithEvents chkRmtSensing As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These are radio buttons, so when they share a container, checking one unchecks the other,
    ''' leaving a single output range selected.
    ''' </summary>
    Friend WithEvents rdoOutRange200 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOutRange100 As System.Windows.Forms.RadioButton
    Friend WithEvents PanelCVFRange As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtOutputSetACV As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents txtOutputSetFrq As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LabelUnit2 As System.Windows.Forms.Label
    Friend WithEvents AC_Label As System.Windows.Forms.Label
    Friend WithEvents ACDC_Label As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtTurnOffTimeRMS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents chkTurnOffTimeRMS As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents chkTurnOffTimePk As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnReload As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents lblConnected As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents CheckOffPhase As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread. Its handler can therefore update these
    ''' controls directly without Invoke, but a slow handler freezes the window while it runs.
    ''' </summary>
    Friend WithEvents TimerQuery As System.Windows.Forms.Timer
    Friend WithEvents txtSendBuffer As System.Windows.Forms.TextBox
    Friend WithEvents btnConnCfg As System.Windows.Forms.Button
    ''' <summary>
    ''' The range-prefixed names here are NumericEdit input controls. They are distinct from the
    ''' r-prefixed Range fields declared further down, which are separate objects.
    ''' </summary>
    Friend WithEvents rangeOutputSetStopPhs As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeOutputSetStartPhs As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeOutputSetFrq As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents txtOutputWave As System.Windows.Forms.TextBox
    Friend WithEvents rangeCurrentApkLow As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeCurrentRms As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeCurrentApkHigh As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeFreqHigh As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeFreqLow As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeVoltRms As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeVoltVpkHigh As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents rangeVoltVpkLow As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents txtTurnOffTimePk As System.Windows.Forms.TextBox
    Friend WithEvents txtMemoryNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rangeOutputSetVolt As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents MiscSetting As System.Windows.Forms.Label
    Friend WithEvents Mask_0 As System.Windows.Forms.Panel
    Friend WithEvents Mask_0_End As System.Windows.Forms.Panel
    Friend WithEvents Mask_5 As System.Windows.Forms.Panel
    Friend WithEvents Mask_4 As System.Windows.Forms.Panel
    Friend WithEvents Mask_3 As System.Windows.Forms.Panel
    Friend WithEvents Mask_2 As System.Windows.Forms.Panel
    Friend WithEvents Mask_1 As System.Windows.Forms.Panel
    Friend WithEvents Sim_Mask_Panel_Edit As System.Windows.Forms.Panel
    Friend WithEvents Button_CPAR_To_CSV As System.Windows.Forms.Button
    Friend WithEvents Button_SPAR_To_CSV As System.Windows.Forms.Button
    Friend WithEvents Button_CSV_To_CPAR As System.Windows.Forms.Button
    Friend WithEvents Button_CSV_To_SPAR As System.Windows.Forms.Button
    Friend WithEvents TextBoxTipconnect As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Public, so other code holding this form can reach the data-log window through it; the field
    ''' is Nothing until assigned.
    ''' </summary>
    Public oDataLog As frmDatalogAPS

    Private sVar As String

    'For real range control object
    Public rFreq As NationalInstruments.UI.Range                'Frequency
    ''' <summary>
    ''' Start and stop phase have separate Range objects, so each can carry its own limits. Like
    ''' every Range field here, each is Public and starts as Nothing.
    ''' </summary>
    Public rPhaseState As NationalInstruments.UI.Range          'Phase
    Public rPhaseStop As NationalInstruments.UI.Range           'Phase
    Public rCurrLimPeakHigh As NationalInstruments.UI.Range     'Peak Current High
    Public rCurrLimPeakLow As NationalInstruments.UI.Range      'Peak Current Low
    Public rCurrLimRms As NationalInstruments.UI.Range          'Rms Current
    ''' <summary>
    ''' High and low voltage limits are kept as two Range objects, so the voltage band can be
    ''' bounded at both ends independently.
    ''' </summary>
    Public rVolLimHigh As NationalInstruments.UI.Range          'Voltage setting high voltage
    Public rVolLimLow As NationalInstruments.UI.Range           'Voltage setting low voltage
    Public rVolLimRms As NationalInstruments.UI.Range           'Rms Volt
    Public rFreqLimHigh As NationalInstruments.UI.Range         'Voltage setting Frequency High
    Public rFreqLimLow As NationalInstruments.UI.Range          'Voltage setting Frequency Low


    ''' <summary>
    ''' This public reference and the private _frmVISAConn are two independent fields of the same
    ''' type. Assigning one does not set the other, and each starts as Nothing.
    ''' </summary>
    Public oConn As frmVISAConn

    Private filePath As String

    'Sequence pattern macro definitions:
    '0 = New Sequence
    '1 = Import Sequence
    '-1 = Export Sequence
    '2 = Memory expand
    '3 = Memory Import

    Private iSeqMode As Integer
    Private sSettingValues As String

    ''' <summary>
    ''' WaveStart and WaveLength are Long, so sample offsets and counts above Integer's
    ''' 2,147,483,647 still fit without overflow.
    ''' </summary>
    Private SRate As Double
    Private WaveStart As Long
    Private WaveLength As Long

    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim or an assignment gives it
    ''' storage. Reading Length before that throws NullReferenceException.
    ''' </summary>
    Private PtsArray() As Double


    ''' <summary>
    ''' Only a ComboBox reference is declared here, with no control created for it, so it stays
    ''' Nothing until something is assigned.
    ''' </summary>
    Private _findControlX As ComboBox

    ''' <summary>
    ''' UInteger spans 0 to 4,294,967,295. Visual Basic checks integer arithmetic by default, so
    ''' summing bytes into it past that limit throws OverflowException unless the sum is widened or
    ''' masked first.
    ''' </summary>
    Private FileChecksum As UInteger

    ''' <summary>
    ''' Private counterpart of oConn; the two fields can refer to different connection windows.
    ''' </summary>
    Private _frmVISAConn As frmVISAConn


End Class
