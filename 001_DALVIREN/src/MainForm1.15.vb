' Holds the step-table editing and tab-page logic of the main form. Steps are edited in the two
' grids flexSPAR and flexCPAR, which always get rows inserted and removed at the same indexes so
' each step stays on one row in both. SetPageIdx runs on a tab change; it switches the device
' configuration and the visible button set, then calls DoSeqInit or DoSimInit. Those two query the
' device over oConn for output and run state and enable the matching run, stop and pause buttons.
' Sequence and simulation data go to the device as a temporary file passed to oConn.sendFile and
' deleted afterwards.
Imports vb = Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

#Region "Sequence Code"

#Region "insertion"

    ''' <summary>
    ''' Duplicates the selected block of steps directly below itself in both grids. The selection
    ''' comes from whichever grid has the taller selection; on a tie flexCPAR wins.
    ''' </summary>
    Private Sub SeqInsert()
        Dim _Pos As Long
        Dim _Add As Long
        Dim _RowCnt As Long
        ' |Row - RowSel| is the selection height minus one, so it becomes _Add. For example,
        ' flexSPAR rows 5..3 and flexCPAR rows 2..2 give _Pos 5, _Add 2, _RowCnt 3.
        _Pos = IIf(Math.Abs(flexSPAR.Row - flexSPAR.RowSel) > Math.Abs(flexCPAR.Row - flexCPAR.RowSel), flexSPAR.Row, flexCPAR.Row)
        _Add = IIf(Math.Abs(flexSPAR.Row - flexSPAR.RowSel) > Math.Abs(flexCPAR.Row - flexCPAR.RowSel), Math.Abs(flexSPAR.Row - flexSPAR.RowSel), Math.Abs(flexCPAR.Row - flexCPAR.RowSel))
        _RowCnt = IIf(Math.Abs(flexSPAR.Row - flexSPAR.RowSel) > Math.Abs(flexCPAR.Row - flexCPAR.RowSel), flexSPAR.RowSel, flexCPAR.RowSel)
        Dim _i As Long, _iEnd As Long
        ' _iEnd is the top row of the selection, whichever way it was dragged: Row 5 and RowSel 3
        ' give 3.
        If _RowCnt >= _Pos Then
            _iEnd = _Pos
        Else
            _iEnd = _RowCnt
        End If
        Dim _ii As Integer
        Dim _js As Integer, _jc As Integer

        Dim lngNumAllowedRows As Long

        ' 1001 grid rows is the cap, matching the 0~999 step range in the message.
        If flexSPAR.Rows.Count = 1001 Then
            MsgBox("Sequence length is out of range 0~ 999.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' A full copy adds _Add + 1 rows. If that would pass the cap, only 1001 - Rows.Count rows
        ' are copied, taken from the top of the selection. For example, 999 rows and a three-row
        ' selection (_Add 2) copy just the first two selected rows.
        If flexSPAR.Rows.Count + _Add + 1 > 1001 Then

            lngNumAllowedRows = 1001 - flexSPAR.Rows.Count

            For _i = 0 To lngNumAllowedRows - 1
                ' The new rows go after the selection, so the source rows _iEnd + _i above them
                ' never shift. Selection 3..5 puts copies of rows 3, 4 and 5 at rows 6, 7 and 8.
                _ii = _iEnd + _Add + _i + 1
                flexSPAR.Rows.Insert(_ii)
                ' Inserting at the same index in both grids keeps a step's SPAR and CPAR values on
                ' one row.
                flexCPAR.Rows.Insert(_ii)

                For _js = 0 To flexSPAR.Cols.Count - 1
                    flexSPAR.Item(_ii, _js) = flexSPAR.Item(_iEnd + _i, _js)
                Next
                For _jc = 0 To flexCPAR.Cols.Count - 1
                    flexCPAR.Item(_ii, _jc) = flexCPAR.Item(_iEnd + _i, _jc)
                Next
            Next

            ' ReIdxFlex is called once after all rows are placed, not per row.
            ReIdxFlex()
            MsgBox("Inserting " & lngNumAllowedRows.ToString & " rows, Incompleted.", MsgBoxStyle.Information)
        Else
            For _i = 0 To _Add
                _ii = _iEnd + _Add + _i + 1
                flexSPAR.Rows.Insert(_ii)
                flexCPAR.Rows.Insert(_ii)
                For _js = 0 To flexSPAR.Cols.Count - 1
                    flexSPAR.Item(_ii, _js) = flexSPAR.Item(_iEnd + _i, _js)
                Next
                For _jc = 0 To flexCPAR.Cols.Count - 1
                    flexCPAR.Item(_ii, _jc) = flexCPAR.Item(_iEnd + _i, _jc)
                Next
            Next
            ReIdxFlex()
        End If
    End Sub

#End Region

#Region "deletion"

    ''' <summary>
    ''' Removes the selected steps from both grids, finding the selection exactly as SeqInsert does.
    ''' </summary>
    Private Sub SeqDelete()
        Dim _Pos As Long
        Dim _Add As Long
        Dim _RowCnt As Long
        _Pos = IIf(Math.Abs(flexSPAR.Row - flexSPAR.RowSel) > Math.Abs(flexCPAR.Row - flexCPAR.RowSel), flexSPAR.Row, flexCPAR.Row)
        _Add = IIf(Math.Abs(flexSPAR.Row - flexSPAR.RowSel) > Math.Abs(flexCPAR.Row - flexCPAR.RowSel), Math.Abs(flexSPAR.Row - flexSPAR.RowSel), Math.Abs(flexCPAR.Row - flexCPAR.RowSel))
        _RowCnt = IIf(Math.Abs(flexSPAR.Row - flexSPAR.RowSel) > Math.Abs(flexCPAR.Row - flexCPAR.RowSel), flexSPAR.RowSel, flexCPAR.RowSel)
        Dim _iEnd As Long
        If _RowCnt >= _Pos Then
            _iEnd = _Pos
        Else
            _iEnd = _RowCnt
        End If
        Dim i As Long
        ' When the selection starts at grid row 1 (step #0 in the message), that row is kept and
        ' only the _Add rows below it go. Each removal hits index 2, since later rows shift up:
        ' selection 1..3 removes the original rows 2 and 3.
        If _iEnd = 1 Then
            If Not _Add = 0 Then
                For i = 0 To _Add - 1
                    flexSPAR.Rows.Remove(_iEnd + 1)
                    flexCPAR.Rows.Remove(_iEnd + 1)
                Next
            End If
            ReIdxFlex()
            flexSPAR.Row = 1
            flexCPAR.Row = 1
            MsgBox("The row #0 cannot be deleted!", MsgBoxStyle.Information)
        Else
            ' Otherwise _Add + 1 rows are removed at the fixed index _iEnd. Each removal pulls the
            ' next selected row into that index.
            For i = 0 To _Add
                flexSPAR.Rows.Remove(_iEnd)
                flexCPAR.Rows.Remove(_iEnd)
            Next
            ReIdxFlex()
        End If
        flexSPAR.Focus()
    End Sub

    ''' <summary>
    ''' Handles btnStepInsert despite its name.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStepInsert.Click
        SeqInsert()
        flexSPAR.Focus()
    End Sub

    Private Sub btnStepDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStepDel.Click
        SeqDelete()
    End Sub

#End Region

#Region "move up down"

    ''' <summary>
    ''' Moves only flexSPAR's current row up by one, never above row 1; flexCPAR's row is not moved.
    ''' Any exception is discarded.
    ''' </summary>
    Private Sub SeqMoveup()
        Try
            Dim _Pos As Long
            _Pos = flexSPAR.Row
            If _Pos - 1 > 0 Then
                flexSPAR.Row = flexSPAR.Row - 1
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        SeqMoveup()
        flexSPAR.Focus()
    End Sub

    ''' <summary>
    ''' Stops at the last grid row, Rows.Count - 1.
    ''' </summary>
    Private Sub SeqMoveDown()
        Try
            Dim _Pos As Long
            _Pos = flexSPAR.Row
            If _Pos + 1 < flexSPAR.Rows.Count Then
                flexSPAR.Row = flexSPAR.Row + 1
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        SeqMoveDown()
        flexSPAR.Focus()
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' iPage matches TabControl1's index: 0 is the basic controller page, 1 the sequence page, 2
    ''' the simulation page. Each case sets the bSeqRunning and bSimRunning flags and the page's
    ''' button set, then does device work only while oConn reports a connection.
    ''' </summary>
    Public Sub SetPageIdx(ByVal iPage As Integer)
        Select Case iPage
            Case 0
                bSeqRunning = False
                bSimRunning = False
                btnSet.Visible = True
                btnReload.Visible = True
                btnProgRun.Visible = False
                btnProgStopSeq.Visible = False
                btnProgPaused.Visible = False
                btnProgJump0.Visible = False
                btnProgJump1.Visible = False
                btnSimulateRun.Visible = False
                btnSimulatePause.Visible = False
                btnSimulateStop.Visible = False

                Label39.Visible = False

                If oConn.bDevConnected = True Then
                    ' The first connected visit runs the full output-mode and query
                    ' initialisation. Later visits send ":SYST:CONF CONT" and call Reload instead.
                    If bFirstTimeBasicLoad = False Then
                        bFirstTimeBasicLoad = True
                        If oConn.bDevConnected Then
                            OutputModeChage()
                            bFirstInit = True
                            DoQryInit()
                        End If

                    Else '保证session保持状态，直接连接
                        oConn.sendCmd(":SYST:CONF CONT")
                        Reload()

                    End If
                End If

            Case 1
                bSeqRunning = True
                bSimRunning = False
                btnSet.Visible = False
                btnReload.Visible = False
                btnProgRun.Visible = True
                btnProgStopSeq.Visible = True
                btnProgPaused.Visible = True
                btnProgJump0.Visible = True
                btnProgJump1.Visible = True
                btnSimulateRun.Visible = False
                btnSimulatePause.Visible = False
                btnSimulateStop.Visible = False

                Label39.Visible = True

                ' The one-time sequence setup needs a connection. A first visit while disconnected
                ' leaves bFirstTimeSeqLoad False, so the setup runs on a later connected visit.
                ' The buttons are disabled first; DoSeqInit then enables them from the device
                ' state.
                If bFirstTimeSeqLoad = False And oConn.bDevConnected = True Then
                    btnProgRun.Enabled = False
                    btnProgStopSeq.Enabled = False
                    btnProgPaused.Enabled = False
                    btnProgJump0.Enabled = False
                    btnProgJump1.Enabled = False
                    DoSeqInit()
                    seqClear()
                    flexSPAR.Focus()
                    bFirstTimeSeqLoad = True

                End If
                If oConn.bDevConnected Then


                    ' This block runs when cmbModeSeq has text, equals cmbMode, or cmbMode is a
                    ' sequence mode. Once the Case Else below clears cmbModeSeq, later visits with
                    ' any other non-empty cmbMode skip the block, so the message is not sent again.
                    If Not "" = cmbModeSeq.Text Or cmbModeSeq.Text = cmbMode.Text Or cmbMode.Text = "AC-INT" Or cmbMode.Text = "ACDC-INT" Or cmbMode.Text = "DC-INT" Then

                        ' Only the three INT output modes allow sequences. The device is switched
                        ' to SEQ, and cmbModeSeq records the mode so later visits pass the test
                        ' above.
                        Select Case cmbMode.Text
                            Case "AC-INT", "ACDC-INT", "DC-INT" ''All Sequence lock modes here!
                                oConn.sendCmd(":SYST:CONF SEQ")
                                cmbModeSeq.Text = cmbMode.Text
                                SetSequencePanel()
                            Case Else

                                cmbModeSeq.Text = ""
                                MsgBox("Sequence supports only for Output Mode under" & vbCrLf & "AC-INT,ACDC-INT and DC-INT" & vbCrLf _
                                & "return to Basic Controller Page and change Output Mode.", MsgBoxStyle.Information)
                                SetSequenceEdit_All_Items(False)
                        End Select
                    End If

                Else
                    ' This flag makes the connect prompt appear after the Select.
                    bTabchangeDisconnect = True

                End If


            Case 2
                bSeqRunning = False
                bSimRunning = True
                btnSet.Visible = False
                btnReload.Visible = False
                btnProgRun.Visible = False
                btnProgStopSeq.Visible = False
                btnProgPaused.Visible = False
                btnProgJump0.Visible = False
                btnProgJump1.Visible = False
                btnSimulateRun.Visible = True
                btnSimulatePause.Visible = True
                btnSimulateStop.Visible = True

                ' The repeat control follows the chkRepeat check state.
                Repeat_sim.Enabled = chkRepeat.Checked

                ' The range label is copied from the text kept in lblOutputRange.Tag.
                lblOutputRangeSim.Text = lblOutputRange.Tag

                Label39.Visible = False


                ' Unlike the sequence page, the first simulation visit only disables the buttons.
                ' DoSimInit runs on every connected visit in ACDC-INT mode.
                If bFirstTimeSimLoad = False And oConn.bDevConnected = True Then
                    btnSimulateRun.Enabled = False
                    btnSimulateStop.Enabled = False
                    btnSimulatePause.Enabled = False
                    bFirstTimeSimLoad = True
                End If

                If oConn.bDevConnected Then

                    ' Simulation needs ACDC-INT. Editing is enabled only while Switch1 is off.
                    If lblOutputModeSim.Text = "ACDC-INT" Then
                        oConn.sendCmd(":SYST:CONF SIM")
                        DoSimInit()
                        lblOutputModeSim.BackColor = Color.White
                        SetSimulationEdit(Not Switch1.Value)
                    Else
                        MsgBox("Simulate supports only for" & vbCrLf & "Output Mode under ACDC-INT only." & vbCrLf & "return to Basic Controller Page and change the Output Mode.", MsgBoxStyle.Information)
                        SetSimulationEdit(False)
                    End If
                Else
                    bTabchangeDisconnect = True

                End If
        End Select
        ' The prompt and bold connect button appear whenever bTabchangeDisconnect is set, unless
        ' bTestMode is on.
        If bTabchangeDisconnect And Not bTestMode Then
            TextBoxTipconnect.Text = "Please connect the device first. ➙"
            btnConnCfg.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If

    End Sub

    ''' <summary>
    ''' A page switch is handled only while output is off (swOutput False). With output on, the
    ''' buttons and device configuration stay as they were. The basic-page buttons are restored
    ''' first, then SetPageIdx sets the buttons for the chosen page.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If Not swOutput.Value Then
            btnSimulateRun.Visible = False
            btnSimulatePause.Visible = False
            btnSimulateStop.Visible = False
            btnSet.Visible = True
            btnReload.Visible = True
            SetPageIdx(TabControl1.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Reads the device's output state and sequence condition to set the grid and button state.
    ''' DoQryModeRange runs first, and Run, Stop and Pause start disabled.
    ''' </summary>
    Private Sub DoSeqInit()
        DoQryModeRange()
        btnProgRun.Enabled = False
        btnProgStopSeq.Enabled = False
        btnProgPaused.Enabled = False

        If oConn.bDevConnected Then
            sVar = oConn.getCmd(cmdQryOutp)
            ' Val returns a Double, and VB converts "1" to a number for the comparison.
            ' swOutput.Tag keeps the switch state as the text "True" or "False".
            If Val(sVar) = "1" Then
                swOutput.Value = True
            Else
                swOutput.Value = False
            End If
            swOutput.Tag = swOutput.Value.ToString
            ' Any reply other than 0, not only 1, takes the Else branch. That branch treats the
            ' output as running: grids and editing locked, all run buttons enabled, TimerQuery
            ' started.
            If Val(sVar) = "0" Then
                flexSPAR.Enabled = True
                flexCPAR.Enabled = True
                sVar = oConn.getCmd(":SYST:CONF?")
                ' The buttons are set only when the device reports the SEQ configuration.
                ' Condition 0 allows only Run, conditions 1 and 2 allow Stop, Pause and both Jump
                ' buttons, and other values leave the buttons unchanged.
                If sVar = "SEQ" Then
                    sVar = oConn.getCmd(cmdQrySeqCond)
                    Select Case CInt(sVar)
                        Case 0
                            btnProgRun.Enabled = True
                            btnProgStopSeq.Enabled = False
                            btnProgPaused.Enabled = False
                            btnProgJump0.Enabled = False
                            btnProgJump1.Enabled = False
                        Case 1
                            btnProgRun.Enabled = False
                            btnProgStopSeq.Enabled = True
                            btnProgPaused.Enabled = True
                            btnProgJump0.Enabled = True
                            btnProgJump1.Enabled = True
                        Case 2
                            btnProgRun.Enabled = False
                            btnProgStopSeq.Enabled = True
                            btnProgPaused.Enabled = True
                            btnProgJump0.Enabled = True
                            btnProgJump1.Enabled = True
                    End Select
                    ' Stores the current frequency value as text in the control's Tag.
                    rangeOutputSetFrq.Tag = rangeOutputSetFrq.Value.ToString
                End If
            Else
                swControl.Value = True
                btnProgRun.Enabled = True
                btnProgStopSeq.Enabled = True
                btnProgPaused.Enabled = True
                btnProgJump0.Enabled = True
                btnProgJump1.Enabled = True
                TimerQuery.Enabled = True
                flexSPAR.Enabled = False
                flexCPAR.Enabled = False
                SetSequenceEdit(False)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Does for the simulation page what DoSeqInit does for the sequence page, using the SIM
    ''' configuration and cmdQrySimCond.
    ''' </summary>
    Private Sub DoSimInit()
        DoQryModeRange()
        btnSimulateRun.Enabled = False
        btnSimulateStop.Enabled = False
        btnSimulatePause.Enabled = False

        If oConn.bDevConnected Then
            sVar = oConn.getCmd(cmdQryOutp)
            If Val(sVar) = "1" Then
                swOutput.Value = True
            Else
                swOutput.Value = False
            End If
            swOutput.Tag = swOutput.Value.ToString
            ' With output off the mask panel is hidden. Condition 0 also loads the device's
            ' simulation data into the panel through QuerySimToPanel_ViaFile(False).
            If Val(sVar) = "0" Then
                Sim_Mask_Panel_Edit.Enabled = False
                Sim_Mask_Panel_Edit.Visible = False
                sVar = oConn.getCmd(":SYST:CONF?")
                If sVar = "SIM" Then
                    sVar = oConn.getCmd(cmdQrySimCond)
                    Select Case CInt(sVar)
                        Case 0
                            btnSimulateRun.Enabled = True
                            btnSimulateStop.Enabled = True
                            btnSimulatePause.Enabled = False
                            QuerySimToPanel_ViaFile(False)
                        Case 1
                            btnSimulateRun.Enabled = False
                            btnSimulateStop.Enabled = True
                            btnSimulatePause.Enabled = True
                        Case 2
                            btnSimulateRun.Enabled = False
                            btnSimulateStop.Enabled = True
                            btnSimulatePause.Enabled = True
                    End Select
                End If
            Else
                ' With output on, Switch1 is set on, so SetSimulationEdit gets False and editing
                ' is locked. The mask panel is shown and TimerQuery is started.
                Switch1.Value = True
                btnSimulateRun.Enabled = True
                btnSimulateStop.Enabled = True
                btnSimulatePause.Enabled = False
                SetSimulationEdit(Not Switch1.Value)
                Sim_Mask_Panel_Edit.Enabled = True
                Sim_Mask_Panel_Edit.Visible = True

                TimerQuery.Enabled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Raised when TabControl1's TabStop property changes, not when a tab is selected. It repeats
    ''' SetPageIdx's button visibility for pages 0 and 1 without touching the running flags, and
    ''' leaves page 2 alone. DoSeqInit here depends on bConnected, not oConn.bDevConnected.
    ''' </summary>
    Private Sub TabControl1_TabStopChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.TabStopChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                btnSet.Visible = True
                btnReload.Visible = True
                btnProgRun.Visible = False
                btnProgStopSeq.Visible = False
                btnProgPaused.Visible = False
                btnProgJump0.Visible = False
                btnProgJump1.Visible = False

                Label39.Visible = False
            Case 1
                btnSet.Visible = False
                btnReload.Visible = False
                btnProgRun.Visible = True
                btnProgStopSeq.Visible = True
                btnProgPaused.Visible = True
                btnProgJump0.Visible = True
                btnProgJump1.Visible = True

                Label39.Visible = True
                If bConnected Then
                    DoSeqInit()
                End If
        End Select

    End Sub

    Private Sub SendSeqViaFile()
        Dim sFileNameL1 As String
        ' GetDirectoryName drops the last folder of the MyDocuments path, and
        ' "\Documents\DALVIREN\tempTx.SEQ" is appended to its parent. A profile\Documents folder
        ' therefore gives profile\Documents\DALVIREN\tempTx.SEQ.
        sFileNameL1 = System.IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & "\Documents\DALVIREN\" & "tempTx.SEQ"
        '--------------------------------------------------------------
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor                   'Change cursor to hourglass

        ' A leftover file is deleted so Save_DALVIREN_SeqFile writes a fresh one.
        If My.Computer.FileSystem.FileExists(sFileNameL1) Then
            My.Computer.FileSystem.DeleteFile(sFileNameL1)
        End If
        '--------------------------------------------------------------
        Save_DALVIREN_SeqFile(sFileNameL1)
        ' The file goes to the device with the ":DATA:SEQ:PRES " header and is deleted once
        ' sendFile returns.
        oConn.sendFile(":DATA:SEQ:PRES ", sFileNameL1)

        '--------------------------------------------------------------
        If My.Computer.FileSystem.FileExists(sFileNameL1) Then
            My.Computer.FileSystem.DeleteFile(sFileNameL1)
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default  'Change cursor to default

    End Sub

    Private Sub SendSimViaFile()
        Dim sFileNameL1 As String
        ' Same temporary-file path rule as SendSeqViaFile, with the .SIM extension and the
        ' ":DATA:SIM:PRES " header.
        sFileNameL1 = System.IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & "\Documents\DALVIREN\" & "tempTx.SIM"
        '--------------------------------------------------------------
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor                   'Change cursor to hourglass

        If My.Computer.FileSystem.FileExists(sFileNameL1) Then
            My.Computer.FileSystem.DeleteFile(sFileNameL1)
        End If
        '--------------------------------------------------------------
        Save_DALVIREN_SimFile(sFileNameL1)
        oConn.sendFile(":DATA:SIM:PRES ", sFileNameL1)

        '--------------------------------------------------------------
        If My.Computer.FileSystem.FileExists(sFileNameL1) Then
            My.Computer.FileSystem.DeleteFile(sFileNameL1)
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default  'Change cursor to default

    End Sub

End Class
