' Sets up this main form around a VISA connection form, builds the column layout of a
' step-sequence grid, and checks instrument replies against expected values. The constructor links
' the form and the connection form to each other before `InitializeComponent` runs. It also takes
' demo mode from the connection form's caption. `FormatDgvMstUser` replaces a grid's columns with
' step columns bound by `DataPropertyName`, so any table bound to the grid must use those `aps_`
' field names. `CallCleanErrForm` and `UnitTestSetAPS` both work through `oConn`. The many fields
' hold state shared with the other parts of this partial class.
Imports System.Windows.Forms
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports NationalInstruments
Imports NationalInstruments.VisaNS
Imports System.Math
Imports DALVIREN.MainForm1

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    Public bConnected As Boolean = False
    Public bOutputMode As Boolean = False
    Public sErrMsg As String = ""
    Public DeviceName As String = ""
    Public FirmwareVer As String = ""
    Public ModelName As String = ""
    Public ApplicationVer As String = "1.1.8.0"
    Private iCount As Integer = 0
    ''' <summary>
    ''' Field initializers run before the constructor body, so frmMisc receives this form before
    ''' `InitializeComponent` has created its controls.
    ''' </summary>
    Public oMisc As New frmMisc(Me)


    Private dsSeq As New DataSet

    ''' <summary>
    ''' Order matters here. The back-reference `oParent` and the `oConn` alias to the same
    ''' connection form are set first. `bTestMode` is then overwritten: the settings value from its
    ''' field initializer is replaced by a case-sensitive check of whether the connection form's
    ''' caption contains "Demo".
    ''' </summary>
    Public Sub New(ByVal frmVISAConn As frmVISAConn)
        _frmVISAConn = frmVISAConn
        _frmVISAConn.oParent = Me
        oConn = _frmVISAConn
        bTestMode = _frmVISAConn.Text.Contains("Demo")
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns True once all columns are added, or shows a message and returns False if clearing or
    ''' adding the columns throws. The on-screen column order is the `AddRange` order, not the order
    ''' of declaration.
    ''' </summary>
    Private Function FormatDgvMstUser(ByRef ObjDgv As DataGridView) As Boolean
        ' `NumericUpDownColumnRight` is a custom column type used only for the step number. All
        ' the other columns are stock text or combo box columns.
        Dim NUD_Step As New NumericUpDownColumnRight
        NUD_Step.Name = "aps_step"
        NUD_Step.HeaderText = "Step"
        NUD_Step.Width = 100
        NUD_Step.DataPropertyName = "aps_step"
        NUD_Step.Visible = True
        NUD_Step.ReadOnly = False

        Dim Tex_Time As New DataGridViewTextBoxColumn
        Tex_Time.Name = "aps_time"
        Tex_Time.HeaderText = "Time[s]"
        Tex_Time.Width = 100
        Tex_Time.DataPropertyName = "aps_time"
        Tex_Time.Visible = True
        Tex_Time.ReadOnly = False

        Dim Com_Phasebehavior As New DataGridViewComboBoxColumn
        ' Each combo list starts with an empty entry, so a cell can be left blank as one of the
        ' allowed choices.
        Dim ListPhasebehavior As New List(Of String)({"", "Const", "Keep"}) 'No need "Sweep" phase
        Com_Phasebehavior.Name = "aps_phasebehavior"
        Com_Phasebehavior.HeaderText = "Phase[deg] Behavior"
        Com_Phasebehavior.Width = 100
        Com_Phasebehavior.DataPropertyName = "aps_phasebehavior"
        Com_Phasebehavior.Visible = True
        Com_Phasebehavior.ReadOnly = False
        Com_Phasebehavior.DataSource = ListPhasebehavior

        Dim Tex_StartPhase As New DataGridViewTextBoxColumn
        Tex_StartPhase.Name = "aps_startphase"
        Tex_StartPhase.HeaderText = "StartPhase[deg]"
        Tex_StartPhase.Width = 100
        Tex_StartPhase.DataPropertyName = "aps_startphase"
        Tex_StartPhase.Visible = True
        Tex_StartPhase.ReadOnly = False

        Dim Tex_StopPhase As New DataGridViewTextBoxColumn
        Tex_StopPhase.Name = "aps_stopphase"
        Tex_StopPhase.HeaderText = "StopPhase[deg]"
        Tex_StopPhase.Width = 100
        Tex_StopPhase.DataPropertyName = "aps_stopphase"
        Tex_StopPhase.Visible = True
        Tex_StopPhase.ReadOnly = False

        Dim Com_StopPhaseBehavior As New DataGridViewComboBoxColumn
        ' A combo cell's value must match one of these strings exactly, including case. So
        ' "disable" and "enable" here are lower case, while the other lists use capitalised or
        ' upper-case words.
        Dim ListStopPhaseBehvior As New List(Of String)({"", "disable", "enable"})
        Com_StopPhaseBehavior.Name = "aps_stopphasebehavior"
        Com_StopPhaseBehavior.HeaderText = "Stop Phase Behavior"
        Com_StopPhaseBehavior.Width = 100
        Com_StopPhaseBehavior.DataPropertyName = "aps_stopphasebehavior"
        Com_StopPhaseBehavior.Visible = True
        Com_StopPhaseBehavior.ReadOnly = False
        Com_StopPhaseBehavior.DataSource = ListStopPhaseBehvior


        Dim Com_Termination As New DataGridViewComboBoxColumn
        Dim ListTermination As New List(Of String)({"", "CONTINUE", "END", "HOLD"})
        Com_Termination.Name = "aps_termination"
        Com_Termination.HeaderText = "Termination"
        Com_Termination.Width = 120
        Com_Termination.DataPropertyName = "aps_termination"
        Com_Termination.Visible = True
        Com_Termination.ReadOnly = False
        Com_Termination.DataSource = ListTermination


        Dim Tex_JumpTo As New DataGridViewTextBoxColumn
        Tex_JumpTo.Name = "aps_jumpto"
        Tex_JumpTo.HeaderText = "Jump To"
        Tex_JumpTo.Width = 100
        Tex_JumpTo.DataPropertyName = "aps_jumpto"
        Tex_JumpTo.Visible = True
        Tex_JumpTo.ReadOnly = False

        Dim Tex_JumpCount As New DataGridViewTextBoxColumn
        Tex_JumpCount.Name = "aps_jumpcount"
        Tex_JumpCount.HeaderText = "Jump Count"
        Tex_JumpCount.Width = 100
        Tex_JumpCount.DataPropertyName = "aps_jumpcount"
        Tex_JumpCount.Visible = True
        Tex_JumpCount.ReadOnly = False

        Dim Tex_Branch1 As New DataGridViewTextBoxColumn
        Tex_Branch1.Name = "aps_branch1"
        Tex_Branch1.HeaderText = "Branch1"
        Tex_Branch1.Width = 100
        Tex_Branch1.DataPropertyName = "aps_branch1"
        Tex_Branch1.Visible = True
        Tex_Branch1.ReadOnly = False

        Dim Tex_Branch2 As New DataGridViewTextBoxColumn
        Tex_Branch2.Name = "aps_branch2"
        Tex_Branch2.HeaderText = "Branch2"
        Tex_Branch2.Width = 100
        Tex_Branch2.DataPropertyName = "aps_branch2"
        Tex_Branch2.Visible = True
        Tex_Branch2.ReadOnly = False

        Dim Com_SyncCode As New DataGridViewComboBoxColumn
        Dim ListSyncCode As New List(Of String)({"", "LL", "LH", "HL", "HH"})
        Com_SyncCode.Name = "aps_synccode"
        Com_SyncCode.HeaderText = "Sync Code"
        Com_SyncCode.Width = 120
        Com_SyncCode.DataPropertyName = "aps_synccode"
        Com_SyncCode.Visible = True
        Com_SyncCode.ReadOnly = False
        Com_SyncCode.DataSource = ListSyncCode

        Dim Com_SyncCodeBehavior As New DataGridViewComboBoxColumn
        ' This list has no "Sweep" entry. It is shared with the wave behavior column below, so a
        ' change here changes both columns.
        Dim ListSyncCodeBehavior As New List(Of String)({"", "Const", "Keep"}) 'No need "Sweep" sync code
        Com_SyncCodeBehavior.Name = "aps_synccodebehavior"
        Com_SyncCodeBehavior.HeaderText = "Sync Code Behavior"
        Com_SyncCodeBehavior.Width = 100
        Com_SyncCodeBehavior.DataPropertyName = "aps_synccodebehavior"
        Com_SyncCodeBehavior.Visible = True
        Com_SyncCodeBehavior.ReadOnly = False
        Com_SyncCodeBehavior.DataSource = ListSyncCodeBehavior

        Dim Com_freqbehavior As New DataGridViewComboBoxColumn
        ' The same list instance is the DataSource for the freq, dcv and acv behavior columns, so
        ' only these three columns offer "Sweep".
        Dim Listfreqbehavior As New List(Of String)({"", "Const", "Keep", "Sweep"})
        Com_freqbehavior.Name = "aps_freqbehavior"
        Com_freqbehavior.HeaderText = "Freq Behavior"
        Com_freqbehavior.Width = 120
        Com_freqbehavior.DataPropertyName = "aps_freqbehavior"
        Com_freqbehavior.Visible = True
        Com_freqbehavior.ReadOnly = False
        Com_freqbehavior.DataSource = Listfreqbehavior


        Dim Tex_freq As New DataGridViewTextBoxColumn
        Tex_freq.Name = "aps_freq"
        Tex_freq.HeaderText = "Freq[Hz]"
        Tex_freq.Width = 100
        Tex_freq.DataPropertyName = "aps_freq"
        Tex_freq.Visible = True
        Tex_freq.ReadOnly = False

        Dim Com_dcvbehavior As New DataGridViewComboBoxColumn
        Com_dcvbehavior.Name = "aps_dcvbehavior"
        Com_dcvbehavior.HeaderText = "Dcv Behavior"
        Com_dcvbehavior.Width = 120
        Com_dcvbehavior.DataPropertyName = "aps_dcvbehavior"
        Com_dcvbehavior.Visible = True
        Com_dcvbehavior.ReadOnly = False
        Com_dcvbehavior.DataSource = Listfreqbehavior

        Dim Tex_dcv As New DataGridViewTextBoxColumn
        Tex_dcv.Name = "aps_dcv"
        Tex_dcv.HeaderText = "Dcv[V]"
        Tex_dcv.Width = 100
        Tex_dcv.DataPropertyName = "aps_dcv"
        Tex_dcv.Visible = True
        Tex_dcv.ReadOnly = False

        Dim Com_wavebehavior As New DataGridViewComboBoxColumn
        Com_wavebehavior.Name = "aps_wavebehavior"
        Com_wavebehavior.HeaderText = "Wave Behavior"
        Com_wavebehavior.Width = 120
        Com_wavebehavior.DataPropertyName = "aps_wavebehavior"
        Com_wavebehavior.Visible = True
        Com_wavebehavior.ReadOnly = False
        Com_wavebehavior.DataSource = ListSyncCodeBehavior

        Dim Com_wave As New DataGridViewComboBoxColumn
        ' Holds 19 choices: the blank entry, SIN, SQU and ARB1 through ARB16.
        Dim listwave As New List(Of String)({"", "SIN", "SQU", "ARB1", "ARB2", "ARB3", "ARB4", "ARB5", "ARB6", "ARB7", "ARB8", "ARB9", "ARB10", "ARB11", "ARB12", "ARB13", "ARB14", "ARB15", "ARB16"})
        Com_wave.Name = "aps_wave"
        Com_wave.HeaderText = "Wave"
        Com_wave.Width = 100
        Com_wave.DataPropertyName = "aps_wave"
        Com_wave.Visible = True
        Com_wave.ReadOnly = False
        Com_wave.DataSource = listwave

        Dim Com_acvbehavior As New DataGridViewComboBoxColumn
        Com_acvbehavior.Name = "aps_acvbehavior"
        Com_acvbehavior.HeaderText = "Acv Behavior"
        Com_acvbehavior.Width = 120
        Com_acvbehavior.DataPropertyName = "aps_acvbehavior"
        Com_acvbehavior.Visible = True
        Com_acvbehavior.ReadOnly = False
        Com_acvbehavior.DataSource = Listfreqbehavior

        Dim Tex_acv As New DataGridViewTextBoxColumn
        Tex_acv.Name = "aps_acv"
        Tex_acv.HeaderText = "Acv[V]"
        Tex_acv.Width = 100
        Tex_acv.DataPropertyName = "aps_acv"
        Tex_acv.Visible = True
        Tex_acv.ReadOnly = False


        Dim Tex_Phase As New DataGridViewTextBoxColumn
        Tex_Phase.Name = "aps_phase"
        Tex_Phase.HeaderText = "Phase"
        Tex_Phase.Width = 100
        Tex_Phase.DataPropertyName = "aps_phase"
        Tex_Phase.Visible = True
        Tex_Phase.ReadOnly = False

        Try
            ' Clearing first means calling this again on the same grid rebuilds the columns
            ' instead of appending duplicates.
            ObjDgv.Columns.Clear()
            ObjDgv.Columns.AddRange(NUD_Step, Tex_Time, Com_Phasebehavior, Tex_StartPhase, Com_StopPhaseBehavior, Tex_StopPhase, _
                                    Com_Termination, Tex_JumpTo, Tex_JumpCount, _
                                    Tex_Branch1, Tex_Branch2, _
                                    Com_SyncCode, Com_SyncCodeBehavior, Com_freqbehavior, Tex_freq, Com_dcvbehavior, Tex_dcv, _
                                    Com_wavebehavior, Com_wave, Com_acvbehavior, Tex_acv)
            ' Keeps the trailing new-row line so the user can type further steps directly into the
            ' grid.
            ObjDgv.AllowUserToAddRows = True
        Catch ex As Exception
            MsgBox("Cannot format datagridview.")
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Pauses `TimerQuery` while a modal frmError runs with the same connection, then puts the
    ''' timer back as it was. A timer that was already off stays off. `iMode` is passed to frmError
    ''' unchanged.
    ''' </summary>
    Private Sub CallCleanErrForm(ByVal iMode As Integer)
        Dim bTimer As Boolean = False
        If TimerQuery.Enabled Then
            bTimer = True
            TimerQuery.Enabled = False
        End If

        ' The form shares `oConn` with this form rather than opening a connection of its own.
        Dim f As New frmError(Me, oConn, iMode)

        ' `ShowDialog` blocks until the dialog closes. A form shown this way is not disposed when
        ' it closes, so `Dispose` is called explicitly.
        f.ShowDialog()
        f.Dispose()

        TimerQuery.Enabled = bTimer
    End Sub


#Region "MainForm Control"


#Region "Variable"

    Private iVolDigi As Integer = 1
    Private iCurrDigi As Integer = 1
    Private iFreqDigi As Integer = 1


#End Region


#Region "Menu"

#End Region


#End Region




    Private Sub ToolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolToolStripMenuItem.Click

    End Sub

    Private Sub StatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusToolStripMenuItem.Click
    End Sub

    ''' <summary>
    ''' Highlights the Tool menu with white text on an orange background (RGB 247,147,30) while the
    ''' pointer is over it. `MouseLeave` restores black on grey.
    ''' </summary>
    Private Sub ToolToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolToolStripMenuItem.MouseEnter
        ToolToolStripMenuItem.ForeColor = System.Drawing.Color.White
        ToolToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(247, 147, 30)
    End Sub

    Private Sub ToolToolStripMenuItem_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolToolStripMenuItem.MouseLeave
        ToolToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        ToolToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(221, 221, 221)
    End Sub
    Public languageOK As Boolean = True
    Public btnScriptEditor As Boolean = True
    ''' <summary>
    ''' This settings value only lasts until the constructor replaces it with the caption-based demo
    ''' check.
    ''' </summary>
    Public bTestMode As Boolean = My.Settings.bDemo2
    ''' <summary>
    ''' Chooses how `UnitTestSetAPS` reports a mismatch. False means it calls `Check_Err` and shows
    ''' that text. True means it shows `oConn.sErrorMessage` instead.
    ''' </summary>
    Public bSendSYSERR As Boolean = My.Settings.bSendErrCMD
    Private bInitSetting As Boolean = True
    Private vunitchange As Boolean = False
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
    Private bTabchangeDisconnect As Boolean = False
    Private bFirstInit As Boolean = False

    Public sConnStr As String = ""

    Private lRowCPAR As Long = 0
    Private lRowSPAR As Long = 0
    Private bFirstTimeBasicLoad As Boolean = False

    Private bFirstTimeSeqLoad As Boolean = False
    Private bFirstTimeSimLoad As Boolean = False


    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds 11 by 11 strings, indexed 0 to 10 in each
    ''' dimension.
    ''' </summary>
    Private SimData(10, 10) As String '[Rows, columns]




    ''' <summary>
    ''' Starts at -1, below every valid zero-based tab index.
    ''' </summary>
    Private iCurrentTabage As Integer = -1


    Private bSeqRunning As Boolean = False

#Region "New Simulation"


    Private bSimRunning As Boolean = False


    ''' <summary>
    ''' Declared with upper bound 19, so it has 20 elements, indexed 0 to 19.
    ''' </summary>
    Private fCFWaveform(19) As Double


#End Region


    ''' <summary>
    ''' Sends `sCMD` through `oConn.getCmdv` and compares the returned string with `sExpected`. The
    ''' function name serves as the result variable, starting at True and cleared on any mismatch or
    ''' exception.
    ''' </summary>
    Private Function UnitTestSetAPS(ByVal sCMD As String, ByVal sExpected As String) As Boolean
        UnitTestSetAPS = True
        Try
            Dim sret As String = oConn.getCmdv(sCMD)

            ' An exact string match passes at once. Otherwise a numeric reply is compared by
            ' value. For example, a reply of "1.000E+00" against an expected "1" gives `Val` 1 on
            ' both sides and passes. A non-numeric mismatch, such as "ON" against "1", fails.
            If sret <> sExpected Then
                If IsNumeric(sret) Then
                    If Val(sret) <> Val(sExpected) Then
                        UnitTestSetAPS = False
                    End If
                Else
                    UnitTestSetAPS = False
                End If
            End If
            ' On failure the user sees a message box whose detail comes from one of two sources,
            ' chosen by `bSendSYSERR`.
            If Not UnitTestSetAPS Then
                If bSendSYSERR = False Then
                    sret = Check_Err()
                    MsgBox("Error Happened!" & vbCrLf & sret, MsgBoxStyle.Information)
                Else
                    MsgBox("Error Happened!" & vbCrLf & oConn.sErrorMessage, MsgBoxStyle.Information)
                End If

            End If
        Catch ex As Exception
            ' Any exception, including one raised while reading or reporting an error, gives False
            ' with no message box.
            UnitTestSetAPS = False
        End Try

    End Function
End Class
