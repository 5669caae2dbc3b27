' Drives the simulation and sequence pages of the main form and talks to the connected instrument
' through the shared oConn link. SetSimulationEdit locks or unlocks the simulation editors.
' SimControl downloads the simulation and checks the instrument's error queue, which decides
' whether the Run, Stop and Pause buttons can be used. The Run, Stop and Pause handlers send
' trigger commands and read oConn.sErrorMessage to show or hide the mask overlays. Other handlers
' switch the AC voltage unit, keep the two parameter grids scrolled together, load and save
' sequence and simulation files, and read the instrument's present sequence or simulation back
' through a temporary file.
Imports System.IO
Imports System.Threading
Imports NationalInstruments.UI
Imports NationalInstruments.UI.WindowsForms
Imports System.Drawing.Drawing2D
Imports NationalInstruments
Imports NationalInstruments.Visa
Imports DALVIREN.modCommand
Imports System.Math

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    'Simulation

    Private Sub SetSimulationEdit(ByVal bControl As Boolean)
        ToolStripButton9.Enabled = bControl
        ToolStripButton8.Enabled = bControl
        ToolStripButton7.Enabled = bControl

        Init_Volt_sim.Enabled = bControl
        Norm1_Volt_sim.Enabled = bControl
        Abnorm_Volt_sim.Enabled = bControl

        Init_Freq_sim.Enabled = bControl
        Norm1_Freq_sim.Enabled = bControl
        Abnorm_Freq_sim.Enabled = bControl

        Norm1_Time_sim.Enabled = bControl
        Trans1_Time_sim.Enabled = bControl
        Abnorm_Time_sim.Enabled = bControl
        Trans2_Time_sim.Enabled = bControl
        Norm2_Time_sim.Enabled = bControl

        Init_OnPha_sim.Enabled = bControl
        Init_OnPha_EnCheckBox_sim.Enabled = bControl
        Norm1_OnPha_sim.Enabled = bControl
        Norm1_OnPha_EnCheckBox_sim.Enabled = bControl
        Abnorm_OnPha_sim.Enabled = bControl
        Abnorm_OnPha_EnCheckBox_sim.Enabled = bControl
        Norm2_OnPha_sim.Enabled = bControl
        Norm2_OnPha_EnCheckBox_sim.Enabled = bControl

        Init_OffPha_sim.Enabled = bControl
        Init_OffPha_EnCheckBox_sim.Enabled = bControl
        Norm1_OffPha_sim.Enabled = bControl
        Norm1_OffPha_EnCheckBox_sim.Enabled = bControl
        Abnorm_OffPha_sim.Enabled = bControl
        Abnorm_OffPha_EnCheckBox_sim.Enabled = bControl
        Norm2_OffPha_sim.Enabled = bControl
        Norm2_OffPha_EnCheckBox_sim.Enabled = bControl

        Init_Code_sim.Enabled = bControl
        Norm1_Code_sim.Enabled = bControl
        Trans1_Code_sim.Enabled = bControl
        Abnorm_Code_sim.Enabled = bControl
        Trans2_Code_sim.Enabled = bControl
        Norm2_Code_sim.Enabled = bControl

        chkRepeat.Enabled = bControl
        ' The repeat count is editable only when editing is allowed and repeat is ticked.
        ' Disabling everything therefore also disables it, and chkRepeat_CheckedChanged keeps it
        ' in step later.
        Repeat_sim.Enabled = bControl AndAlso chkRepeat.Checked

        Switch1.Enabled = bControl
        swOutput.Enabled = bControl

    End Sub
    ''' <summary>
    ''' Switch1 off asks before stopping; answering No leaves the buttons as they were. Switch1 on
    ''' sends the set-simulation condition, turns the output switch off, downloads the simulation
    ''' and reads the error queue. The buttons are enabled only if the reply contains "No error";
    ''' otherwise the error text is shown and Switch1 is reset to off.
    ''' </summary>
    Private Sub SimControl()
        If bConnected Then
            If Switch1.Value = False Then

                If vbYes = MsgBox("Simulate action will be stopped!", vbYesNo) Then
                    btnSimulateRun.Enabled = False
                    btnSimulateStop.Enabled = False
                    btnSimulatePause.Enabled = False
                End If

            Else

                oConn.sendCmd(cmdSetSimCond)

                swOutput.Value = False

                Cursor.Current = Cursors.WaitCursor
                ' Lets the wait cursor appear before the blocking download starts.
                Application.DoEvents()
                SendSimViaFile()
                Dim sRet As String = ""
                sRet = Check_Err()
                If Not sRet.Contains("No error") Then
                    MsgBox("Error Happened!" & vbCrLf & sRet, vbInformation)

                    Switch1.Value = False
                    btnSimulateRun.Enabled = False
                    btnSimulateStop.Enabled = False
                    btnSimulatePause.Enabled = False
                Else
                    btnSimulateRun.Enabled = True
                    btnSimulateStop.Enabled = True
                    btnSimulatePause.Enabled = True

                End If
                Cursor.Current = Cursors.Default

            End If

        End If

    End Sub
    ''' <summary>
    ''' Takes seconds and converts them to milliseconds with CInt, so delay(1.5) sleeps 1500 ms on
    ''' the calling thread. When called from the UI thread, the form stops responding for that time.
    ''' </summary>
    Private Sub delay(ByVal p1 As Double)
        Thread.Sleep(CInt(p1 * 1000))
    End Sub
    ''' <summary>
    ''' Reads one entry of the instrument error queue. The reply is also left in the shared sVar,
    ''' and callers test it for the text "No error".
    ''' </summary>
    Private Function Check_Err() As String
        sVar = oConn.getCmd(":SYST:ERR?")
        Return sVar
    End Function
    ''' <summary>
    ''' Run uses this together with Mask_Vis(True), and Stop uses it with Mask_Vis(False); both act
    ''' on the same seven mask controls.
    ''' </summary>
    Private Sub Mask_Enabled(ByVal b As Boolean)
        Mask_0.Enabled = b
        Mask_0_End.Enabled = b
        Mask_1.Enabled = b
        Mask_2.Enabled = b
        Mask_3.Enabled = b
        Mask_4.Enabled = b
        Mask_5.Enabled = b
    End Sub
    Private Sub Mask_Vis(ByVal b As Boolean)
        Mask_0.Visible = b
        Mask_0_End.Visible = b
        Mask_1.Visible = b
        Mask_2.Visible = b
        Mask_3.Visible = b
        Mask_4.Visible = b
        Mask_5.Visible = b
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSimulateRun.Click

        If Not bConnected Then
            Exit Sub
        End If

        ' After the command, oConn.sErrorMessage is read as "code,text". For example, "-200,..."
        ' splits to a(0) = "-200", and Val gives -200.
        sVar = oConn.sendCmd(":TRIG:SIM:SEL:EXEC STAR")

        If oConn.sErrorMessage <> "" Then
            Dim sTemp As String = oConn.sErrorMessage
            Dim a() As String = Split(sTemp, ",")
            ' Code -200 is reported to the user as the output being off.
            If Val(a(0)) = -200 Then
                MsgBox("Please turn the Output On, before execut RUN!", vbInformation)
            Else
                ' The masks and bSimRunning change only in this branch, which is reached when
                ' sErrorMessage is non-empty and its code is not -200. bSimRunning is set only
                ' while the output switch is on.
                Mask_Vis(True)
                Mask_Enabled(True)
                If swOutput.Value Then
                    bSimRunning = True
                End If
            End If
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSimulateStop.Click

        If Not bConnected Then
            Exit Sub
        End If

        ' Uses the same "code,text" check as Run. Here the masks are hidden and disabled instead.
        sVar = oConn.sendCmd(":TRIG:SIM:SEL:EXEC STOP")
        If oConn.sErrorMessage <> "" Then
            Dim sTemp As String = oConn.sErrorMessage
            Dim a() As String = Split(sTemp, ",")
            If Val(a(0)) = -200 Then
                MsgBox("Please turn the Output On, before execut RUN!", vbInformation)
            Else
                Mask_Vis(False)
                Mask_Enabled(False)
            End If
        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSimulatePause.Click

        If Not bConnected Then
            Exit Sub
        End If

        ' Pause only reports the -200 case; it does not touch the masks or bSimRunning.
        sVar = oConn.sendCmd(":TRIG:SIM:SEL:EXEC HOLD")
        If oConn.sErrorMessage <> "" Then
            Dim sTemp As String = oConn.sErrorMessage
            Dim a() As String = Split(sTemp, ",")
            If Val(a(0)) = -200 Then
                MsgBox("Please turn the Output On, before execut RUN!", vbInformation)
            End If
        End If

    End Sub
    Private Sub CheckOffPhase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckOffPhase.CheckedChanged
        rangeOutputSetStopPhs.Enabled = CheckOffPhase.Checked
    End Sub

    Private Sub SwitchInit_StateChanged(ByVal sender As System.Object, ByVal e As NationalInstruments.UI.ActionEventArgs) Handles SwitchInit.StateChanged

        ' Only the first tab reacts; index 1 does nothing.
        Select Case TabControl1.SelectedIndex
            Case 0
                ' SIN and SQU are always shown in RMS whatever the switch says. Other waveforms
                ' show Vpp/Peak when the switch is off and Vrms/RMS when it is on.
                If cmbWaveform.Text = "SIN" Or cmbWaveform.Text = "SQU" Then
                    LabelUnit1.Text = "[Vrms]"
                    LabelUnit2.Text = "[Vrms]"
                    AC_Label.Text = "RMS"
                ElseIf Not SwitchInit.Value Then
                    LabelUnit1.Text = "[Vpp]"
                    LabelUnit2.Text = "[Vpp]"
                    AC_Label.Text = "Peak"
                Else
                    LabelUnit1.Text = "[Vrms]"
                    LabelUnit2.Text = "[Vrms]"
                    AC_Label.Text = "RMS"
                End If

                ' While bInitSetting is set, only the labels change. The voltage is not reset and
                ' nothing is sent.
                If Not bInitSetting Then
                    ' The voltage is zeroed because a value typed in the old unit would mean
                    ' something different in the new one.
                    rangeOutputSetVolt.Value = 0

                    If oConn.bDevConnected Or bTestMode Then
                        vunitchange = True

                        ' Switch on sends unit 0 (RMS) and switch off sends unit 1, matching the
                        ' labels above. In test mode the command is also shown in a box.
                        If SwitchInit.Value Then

                            If bTestMode Then
                                MsgBox("SetUNIT CMD :=:SYST:ACV:UNIT 0")
                            End If
                            oConn.sendCmd(":SYST:ACV:UNIT ", 0)
                        Else
                            If bTestMode Then
                                MsgBox("SetUNIT CMD :=:SYST:ACV:UNIT 1")
                            End If
                            oConn.sendCmd(":SYST:ACV:UNIT ", 1)
                        End If


                        ' Reload runs after the unit command so the panel is refreshed from the
                        ' instrument in the new unit.
                        Reload()
                    End If
                End If
            Case 1
        End Select

    End Sub

    Private Sub PanelOutputSetting_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelOutputSetting.Paint

    End Sub

    Private Sub CheckOnPhase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckOnPhase.CheckedChanged
        rangeOutputSetStartPhs.Enabled = CheckOnPhase.Checked
    End Sub


    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Both grids mirror each other's top row, so a row in flexSPAR stays lined up with the same
    ''' row in flexCPAR.
    ''' </summary>
    Private Sub flexSPAR_AfterScroll(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flexSPAR.AfterScroll
        flexCPAR.TopRow = flexSPAR.TopRow
    End Sub

    Private Sub flexCPAR_AfterScroll(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flexCPAR.AfterScroll
        flexSPAR.TopRow = flexCPAR.TopRow
    End Sub

    ''' <summary>
    ''' Column 8 of flexSPAR offers the same waveform list in either unit. SIN and SQU stay [Vrms]
    ''' in both cases and TRI follows the switch, the same rule SwitchInit_StateChanged uses for the
    ''' labels.
    ''' </summary>
    Private Sub UnitSwitch_StateChanged(ByVal sender As System.Object, ByVal e As NationalInstruments.UI.ActionEventArgs)

        If SwitchInit.Value Then
            flexSPAR.Cols(8).ComboList = "|ARB1 [Vrms]|ARB2 [Vrms]|ARB3 [Vrms]|ARB4 [Vrms]|ARB5 [Vrms]|ARB6 [Vrms]|ARB7 [Vrms]|ARB8 [Vrms]|ARB9 [Vrms]|ARB10 [Vrms]|" & _
                                        "ARB11 [Vrms]|ARB12 [Vrms]|ARB13 [Vrms]|ARB14 [Vrms]|ARB15 [Vrms]|ARB16 [Vrms]|SIN [Vrms]|SQU [Vrms]|TRI [Vrms]"
        Else
            flexSPAR.Cols(8).ComboList = "|ARB1 [Vpp]|ARB2 [Vpp]|ARB3 [Vpp]|ARB4 [Vpp]|ARB5 [Vpp]|ARB6 [Vpp]|ARB7 [Vpp]|ARB8 [Vpp]|ARB9 [Vpp]|ARB10 [Vpp]|" & _
                                        "ARB11 [Vpp]|ARB12 [Vpp]|ARB13 [Vpp]|ARB14 [Vpp]|ARB15 [Vpp]|ARB16 [Vpp]|SIN [Vrms]|SQU [Vrms]|TRI [Vpp]"
        End If

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        Dim OFD As New OpenFileDialog
        OFD.Filter = "DALVIREN Seqence Control File(*.SEQ)|*.SEQ|APS Sequence Control File(*.SQD)|*.SQD"
        OFD.InitialDirectory = IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & "\Documents\" & "DALVIREN"

        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor
            ' FilterIndex is 1-based: 1 is the DALVIREN .SEQ filter and 2 is the APS .SQD filter.
            Select Case OFD.FilterIndex
                Case 1
                    Application.DoEvents()
                    Dim sfName As String
                    sfName = OFD.FileName
                    Read_DALVIREN_SeqFile(sfName)
                    filePath = sfName

                Case 2 'Read APS Control File
                    Application.DoEvents()
                    Dim sfName As String
                    sfName = OFD.FileName
                    filePath = sfName
                    Read_APS_SqdFile(sfName)

            End Select

            Cursor.Current = Cursors.Default
        End If

    End Sub


    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        SaveSequenceFile()
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        seqClear()
        flexSPAR.Focus()
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Dim OFD As New OpenFileDialog
        OFD.Filter = "DALVIREN Simulate Control File(*.SIM)|*.SIM"
        OFD.InitialDirectory = IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & "\Documents\" & "DALVIREN"
        Cursor.Current = Cursors.WaitCursor
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Select Case OFD.FilterIndex

                Case 1
                    Application.DoEvents()
                    Dim sfName As String
                    sfName = OFD.FileName

                    ' True is passed as the Query argument of Read_DALVIREN_SimFile, the same
                    ' default QuerySimToPanel_ViaFile uses.
                    Read_DALVIREN_SimFile(sfName, True)

                    filePath = sfName
                    Cursor.Current = Cursors.Default
            End Select
        End If

    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click

    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click

    End Sub

    Private Sub chkRepeat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepeat.CheckedChanged
        Repeat_sim.Enabled = chkRepeat.Checked
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        CallWaveEditProc()
    End Sub


    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        SaveSimultaeFile()
    End Sub

    Private Sub MiscSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MiscSetting.Click
        ' oParent is set before Show so the settings form has this form available as soon as it
        ' opens.
        oMisc.oParent = Me
        oMisc.Show()
    End Sub

    Private Sub flexSPAR_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexSPAR.BeforeEdit
        Dim ComboList_Normal As String = "|CONST|KEEP|SWEEP"
        Dim ComboList_Amplitude As String = "|CONST|SWEEP"
        Dim ComboList_Last As String = "|CONTINUE|END|HOLD"
        Dim ComboList_Last_Normal As String = "|CONTINUE"

        ' ComboList belongs to a whole column, so the lists are rebuilt each time an edit starts,
        ' according to the row being edited. In row 1, columns 3, 5 and 7 offer CONST or SWEEP
        ' without KEEP, and column 9 offers only CONTINUE. All other rows get the full lists,
        ' including END and HOLD in column 9.
        If e.Row = 1 Then
            Select Case e.Col
                Case 9
                    flexSPAR.Cols(9).ComboList = ComboList_Last_Normal
                Case 3, 5, 7
                    ' The cell's current text is kept in the shared sVar.
                    sVar = flexSPAR.Item(e.Row, e.Col)
                    flexSPAR.Cols(3).ComboList = ComboList_Amplitude
                    flexSPAR.Cols(5).ComboList = ComboList_Amplitude
                    flexSPAR.Cols(7).ComboList = ComboList_Amplitude

            End Select

            e.Cancel = False
        Else

            flexSPAR.Cols(3).ComboList = ComboList_Normal
            flexSPAR.Cols(5).ComboList = ComboList_Normal
            flexSPAR.Cols(7).ComboList = ComboList_Normal
            flexSPAR.Cols(9).ComboList = ComboList_Last

        End If


    End Sub

    Private Sub QuerySeqToPanel_ViaFile()


        Dim sFile As String
        'always use the default data folder
        sFile = IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & "\Documents\" & "DALVIREN\" & "temp.SEQ"
        ' A stale temp file is removed first, so the existence check after getFile shows the
        ' instrument wrote a fresh one. Without this, an old sequence would be loaded with no
        ' error shown.
        If My.Computer.FileSystem.FileExists(sFile) Then
            My.Computer.FileSystem.DeleteFile(sFile)
        End If
        ' The present sequence is written into sFile by getFile and then read as an ordinary
        ' DALVIREN sequence file. The temp file stays on disk afterward.
        oConn.getFile(":DATA:SEQ:PRES?", sFile)

        If My.Computer.FileSystem.FileExists(sFile) Then
            Read_DALVIREN_SeqFile(sFile)
        Else
            MsgBox("Execution Error, No Sequence file exist!", vbCritical)
        End If

    End Sub

    ''' <summary>
    ''' Same round trip for the simulation, except that the temp file is also removed after reading.
    ''' Query is passed straight through to Read_DALVIREN_SimFile.
    ''' </summary>
    Private Sub QuerySimToPanel_ViaFile(Optional ByVal Query As Boolean = True)

        Dim sFile As String
        'always use the default data folder
        sFile = IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & "\Documents\" & "DALVIREN\" & "temp.SIM"
        If My.Computer.FileSystem.FileExists(sFile) Then
            My.Computer.FileSystem.DeleteFile(sFile)
        End If
        oConn.getFile(":DATA:SIM:PRES?", sFile)

        ' As with the sequence, a missing file after getFile means nothing was received, because
        ' any earlier copy was deleted above.
        If My.Computer.FileSystem.FileExists(sFile) Then
            Read_DALVIREN_SimFile(sFile, Query)
        Else
            MsgBox("Execution Error, No Simulate file exist!", vbCritical)
        End If

        If My.Computer.FileSystem.FileExists(sFile) Then
            My.Computer.FileSystem.DeleteFile(sFile)
        End If

    End Sub
End Class
