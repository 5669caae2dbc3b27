Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports DALVIREN

''' <summary>
''' Drives MainForm1's sequence and simulation tabs, its two step grids, their files and the datalog
''' window. Most tests work in Demo. The others build an instrument with StartInstrument or with
''' their own answers and reach it through a routed ASRL name. Paths and dialog answers are queued
''' before the clicks that need them, and forms are touched only inside Run.
''' </summary>
Public Class DalvirenSequenceTests
    Inherits WindowTest

    ''' <summary>Opens the main window from the connection dialog as the program does: select the resource (or Demo), then OK.</summary>
    Private Function Connect(resource As String) As MainForm1
        Dim conn = Open(Function() New frmVISAConn)
        Run(conn, Sub()
                      Dim list = Ctl(Of ListBox)(conn, "availableResourcesListBox")
                      ' No search is run, so the list may lack the name; adding it lets the
                      ' selection open a routed resource, or Demo, without Find Device.
                      If Not list.Items.Contains(resource) Then list.Items.Add(resource)
                      list.SelectedItem = resource
                      Ctl(Of Button)(conn, "btnOK").PerformClick()
                  End Sub)
        Dim main = Find(Of MainForm1)()
        ' Created here so each test can save to or read from the data folder right after
        ' connecting.
        IO.Directory.CreateDirectory(DataDir)
        ' Xvfb has no window manager to activate the new window; the user's click on it raises Activated.
        Activate(main)
        Return main
    End Function

    ''' <summary>The program's data folder, Documents\DALVIREN beside the Personal folder.</summary>
    Private ReadOnly Property DataDir As String
        Get
            ' The parent of the Personal folder is joined with Documents and DALVIREN, so where
            ' Personal is itself a folder named Documents, the result is its DALVIREN subfolder.
            Return IO.Path.Combine(IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.Personal)), "Documents", "DALVIREN")
        End Get
    End Property

    ''' <summary>A key pressed on a grid: its KeyDown handlers run as for a real key.</summary>
    Private Sub Press(grid As Control, key As Keys)
        ' OnKeyDown is protected, so it is reached by reflection; key and modifiers travel
        ' together in one Keys value, as in Keys.C Or Keys.Control.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New KeyEventArgs(key)})
    End Sub

    Private Function Cells(grid As C1FlexGrid, col As Object) As String()
        ' Row 0 is the header, so rows 1 to Count - 1 are read: a grid of 3 rows gives the values
        ' of rows 1 and 2. Convert.ToString turns an empty cell into an empty string, and col may
        ' be a column name or an index.
        Return Enumerable.Range(1, grid.Rows.Count - 1).Select(Function(r) Convert.ToString(grid(r, col))).ToArray()
    End Function

    ''' <summary>
    ''' Answers shared by the instrument tests: range 100, configuration CONT, output state 0 and an
    ''' error reply of 0,"No error". Each ends in vbLf, so more lines can be appended.
    ''' </summary>
    Private Const Common As String = ":VOLT:RANG?=100" & vbLf & ":SYST:CONF?=CONT" & vbLf & ":OUTP:STAT?=0" & vbLf &
        "SEQ:COND?=0" & vbLf & "SIM:COND?=0" & vbLf & ":SYST:ERR?=0,""No error""" & vbLf

    ''' <summary>
    ''' An instrument in the given output mode whose present sequence and simulation are files the
    ''' program itself saved in Demo (step 1 of 2.5 s; initial simulation voltage 123.4 V), kept as
    ''' binary blocks. It answers through the VISA name ASRL7::INSTR.
    ''' </summary>
    Private Function StartInstrument(mode As String) As Instrument
        Dim main = Connect("Demo")
        Dim seq = IO.Path.Combine(DataDir, "h9_present.SEQ"), sim = IO.Path.Combine(DataDir, "h9_present.SIM")
        Run(main, Sub()
                      ' Tab 1 is the sequence tab. ToolStripButton5 clears the grid to step 0, and
                      ' btnStepInsert adds step 1, which is grid row 2 because row 1 holds step 0.
                      main.TabControl1.SelectedIndex = 1
                      main.ToolStripButton5.PerformClick()
                      main.btnStepInsert.PerformClick()
                      main.flexSPAR(2, "stp_Step_time") = "2.5"
                      main.cmbModeSeq.Text = mode
                      main.cmbRangeSeq.Text = "(LO) 100"
                      main.Init_Volt_sim.Value = 123.4
                  End Sub)
        ' Each path is queued just before the save that uses it: ToolStripButton2 writes the
        ' sequence, and ToolStripButton8 writes the simulation.
        Files.Enqueue(seq)
        Run(main, Sub() main.ToolStripButton2.PerformClick())
        Files.Enqueue(sim)
        Run(main, Sub() main.ToolStripButton8.PerformClick())
        ' The mode answer comes first, then Common, then one line per file from the loop below.
        Dim answers = ":MODE?=" & mode & vbLf & Common
        For Each f In {seq, sim}
            Dim bytes = IO.File.ReadAllBytes(f), len = bytes.Length.ToString()
            ' The file is wrapped as a definite-length block. A file of 336324 bytes, the size a
            ' saved .SEQ has in these tests, gets the header "#6336324" (the digit count, then the
            ' length), followed by the bytes and a closing LF.
            IO.File.WriteAllBytes(f & ".blk", Text.Encoding.ASCII.GetBytes("#" & len.Length & len).Concat(bytes).Concat({CByte(10)}).ToArray())
            ' The answer is an @ followed by the .blk path rather than literal text. f Is seq
            ' compares references, which matches because f is taken from an array built from seq
            ' and sim themselves.
            answers &= If(f Is seq, ":DATA:SEQ:PRES?=@", ":DATA:SIM:PRES?=@") & f & ".blk" & vbLf
        Next
        ' Built only after both .blk files exist, and with the default identity.
        Dim inst As New Instrument(answers:=answers)
        inst.Route("ASRL7::INSTR")
        Return inst
    End Function

    ''' <summary>The block the instrument keeps for a header, as its query returns it (without "#n&lt;len&gt;").</summary>
    Private Function Stored(inst As Instrument, query As String) As Byte()
        ' A connection of its own to the instrument's port asks the query directly, outside any
        ' session of the program.
        Using s As New Net.Sockets.TcpClient("127.0.0.1", inst.Port), st = s.GetStream()
            Dim q = Text.Encoding.ASCII.GetBytes(query & vbLf)
            st.Write(q, 0, q.Length)
            Dim r As New IO.BinaryReader(st)
            ' Skips the "#". The next byte is the digit count in ASCII, so subtracting 48 gives
            ' the number: for "#6336324" the reader takes 6 digits, "336324", and then that many
            ' bytes.
            r.ReadByte()
            Dim n = CInt(Text.Encoding.ASCII.GetString(r.ReadBytes(r.ReadByte() - 48)))
            Return r.ReadBytes(n)
        End Using
    End Function

    ''' <summary>A big-endian 32-bit field of a saved .SEQ: step n (from 1) of table t, field k of its 14.</summary>
    Private Function SeqField(seq As Byte(), t As Integer, n As Integer, k As Integer) As Integer
        ' Fields start after 64 bytes, and the formula reserves 1000 steps of 14 four-byte fields
        ' per table. Table 3, step 2, field 5 lies at 64 + ((3*1000 + 1)*14 + 5)*4 = 168140.
        Dim at = 64 + ((t * 1000 + n - 1) * 14 + k) * 4
        ' Shifts bind tighter than Or in Visual Basic, so the four bytes combine most significant
        ' first; each is widened to Integer before shifting.
        Return CInt(seq(at)) << 24 Or CInt(seq(at + 1)) << 16 Or CInt(seq(at + 2)) << 8 Or seq(at + 3)
    End Function

    <Fact>
    Public Sub SavedSeqFileLoadsBackTheSameSteps()
        Dim main = Connect("Demo")
        Dim seq = IO.Path.Combine(DataDir, "h9_saved.SEQ")
        Run(main, Sub()
                      main.TabControl1.SelectedIndex = 1
                      main.ToolStripButton5.PerformClick()
                      main.btnStepInsert.PerformClick()
                      ' Row 2 of flexSPAR and of flexCPAR is step 1; the two grids hold different
                      ' columns of the same steps.
                      main.flexSPAR(2, "stp_Step_time") = "2.5"
                      main.flexSPAR(2, "aps_acv") = "110.5"
                      main.flexSPAR(2, "aps_freq") = "400"
                      main.flexSPAR(2, "stp_term_settings") = "END"
                      main.flexCPAR(2, "stp_on_phase") = "90"
                      main.flexCPAR(2, "stp_code") = "HL"
                  End Sub)
        Files.Enqueue(seq)
        Run(main, Sub() main.ToolStripButton2.PerformClick())
        ' The size is an exact byte count; the upload in the trigger test reports a block of the
        ' same size.
        Assert.Equal(336324, New IO.FileInfo(seq).Length)
        ' A Yes is queued for the confirmation the load is expected to ask.
        SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
        Files.Enqueue(seq)
        Run(main, Sub()
                      ' Step time is changed first so the assertions show that the load replaced
                      ' it. Step 0 keeps its defaults of 0.1 s, 0 V, 60 Hz, CONTINUE, phase 0 and
                      ' code LL.
                      main.flexSPAR(2, "stp_Step_time") = "9"
                      main.ToolStripButton1.PerformClick()
                      Assert.Equal({"0.1", "2.5"}, Cells(main.flexSPAR, "stp_Step_time"))
                      Assert.Equal({"0", "110.5"}, Cells(main.flexSPAR, "aps_acv"))
                      Assert.Equal({"60", "400"}, Cells(main.flexSPAR, "aps_freq"))
                      Assert.Equal({"CONTINUE", "END"}, Cells(main.flexSPAR, "stp_term_settings"))
                      Assert.Equal({"0", "90"}, Cells(main.flexCPAR, "stp_on_phase"))
                      Assert.Equal({"LL", "HL"}, Cells(main.flexCPAR, "stp_code"))
                  End Sub)
    End Sub

    <Fact>
    Public Sub StepGridEditsKeepTheCodesLimits()
        Dim main = Connect("Demo")
        Dim g = main.flexSPAR, c = main.flexCPAR
        Run(main, Sub()
                      main.TabControl1.SelectedIndex = 1
                      main.ToolStripButton5.PerformClick()
                      ' Insert copies the selected step below it; the grids keep numbering their steps.
                      g.Row = 1
                      main.btnStepInsert.PerformClick()
                      Press(g, Keys.Insert)
                      ' The button and the Insert key each insert once, giving steps 0, 1 and 2,
                      ' all with 0.1 s.
                      Assert.Equal({"0", "1", "2"}, Cells(c, 0))
                      Assert.Equal({"0.1", "0.1", "0.1"}, Cells(g, "stp_Step_time"))
                      main.btnMoveDown.PerformClick()
                      ' Both grids move their selection together; two moves up from row 2 stop at
                      ' row 1 and never reach the header.
                      Assert.Equal({2, 2}, {g.Row, c.Row})
                      main.btnMoveUp.PerformClick()
                      main.btnMoveUp.PerformClick()
                      Assert.Equal(1, c.Row)
                      ' Space steps a combo column to its next entry (step 0's list has no KEEP).
                      g.CurrentCell = DirectCast(g, DataGridView).Rows(0).Cells(3)
                      Press(g, Keys.Space)
                      Assert.Equal("SWEEP", g(1, "aps_acvbehavior"))
                  End Sub)
        ' Ctrl+C copies the selected step, Ctrl+V pastes it back with the limits applied.
        Run(main, Sub()
                      g(2, "aps_freq") = "400"
                      g.Row = 2
                      Press(g, Keys.C Or Keys.Control)
                      ' Copy gives one tab-separated line: the nine columns from Time to Term
                      ' Setting, then a trailing tab and CR LF. Step 1 differs from the defaults
                      ' only in its 400 Hz.
                      Assert.Equal("0.1" & vbTab & "0" & vbTab & "CONST" & vbTab & "0" & vbTab & "CONST" & vbTab & "400" & vbTab & "CONST" & vbTab & "SIN [Vrms]" & vbTab & "CONTINUE" & vbTab & vbCrLf, Clipboard.GetText())
                      g.Row = 3
                      Press(g, Keys.V Or Keys.Control)
                      Assert.Equal("400", Convert.ToString(g(3, "aps_freq")))
                      ' Out-of-range text to paste: 0.00005 s, an unknown ACV behavior BAD, and 25
                      ' Hz.
                      Clipboard.SetText("0.00005" & vbTab & "100" & vbTab & "BAD" & vbTab & "0" & vbTab & "KEEP" & vbTab & "25" & vbTab & "SWEEP" & vbTab & "TRI [Vrms]" & vbTab & "HOLD" & vbTab & vbCrLf)
                      Press(g, Keys.Insert Or Keys.Shift)
                      ' The third step shows what the paste kept: 0.00005 rises to 0.0001, 25 Hz
                      ' becomes 40, BAD falls back to CONST, and HOLD is taken as it is.
                      Assert.Equal({"0.1", "0.1", "0.0001"}, Cells(g, "stp_Step_time").Take(3))
                      Assert.Equal({"60", "400", "40"}, Cells(g, "aps_freq").Take(3))
                      Assert.Equal({"SWEEP", "CONST", "CONST"}, Cells(g, "aps_acvbehavior").Take(3))
                      Assert.Equal({"CONTINUE", "CONTINUE", "HOLD"}, Cells(g, "stp_term_settings").Take(3))
                  End Sub)
    End Sub

    <Fact>
    Public Sub StepGridChecksEditsDrawsFrequenciesAndDeletesAndClears()
        Dim main = Connect("Demo")
        Dim g = main.flexSPAR, c = main.flexCPAR
        Run(main, Sub()
                      main.TabControl1.SelectedIndex = 1
                      main.ToolStripButton5.PerformClick()
                      main.btnStepInsert.PerformClick()
                      g(2, "aps_freq") = "400"
                      ' Frequencies under 100 Hz are drawn with two decimals, others with one.
                      Assert.Equal({"60.00", "400.0"}, {1, 2}.Select(Function(r) CStr(DirectCast(g, DataGridView).Rows(r - 1).Cells(6).FormattedValue)))
                      ' A typed step time is brought into 0.0001..999.9999 s; a jump count must be 0..999.
                      g.CurrentCell = DirectCast(g, DataGridView).Rows(1).Cells(1)
                      g.BeginEdit(True)
                      g.Editor.Text = "5000"
                      g.EndEdit()
                      ' 5000 is cut to the top value, while the jump count 1000 below is refused
                      ' outright and the earlier 5 stays.
                      Assert.Equal("999.9999", g(2, "stp_Step_time"))
                      c(2, "stp_jump_count") = "5"
                      c.CurrentCell = DirectCast(c, DataGridView).Rows(1).Cells(6)
                      c.BeginEdit(True)
                      c.Editor.Text = "1000"
                      c.EndEdit()
                      Assert.Equal("5", c(2, "stp_jump_count"))
                      ' Step 0 offers only CONTINUE as its end and takes no jump or branch.
                      g.CurrentCell = DirectCast(g, DataGridView).Rows(0).Cells(9)
                      Assert.True(g.BeginEdit(True))
                      ' The list text begins with a separator before CONTINUE; flexCPAR's cell 6
                      ' refuses editing on step 0, so BeginEdit returns False.
                      Assert.Equal("|CONTINUE", g.Cols(9).ComboList)
                      g.EndEdit()
                      c.CurrentCell = DirectCast(c, DataGridView).Rows(0).Cells(6)
                      Assert.False(c.BeginEdit(True))
                  End Sub)
        ' Step 0 is never deleted; a later step is, with Delete as with its button.
        Run(main, Sub()
                      g.Row = 1
                      main.btnStepDel.PerformClick()
                      ' The refused delete of step 0 leaves the header and two steps, 3 rows, and
                      ' reports the message checked after Run; Delete on step 1 then leaves 2 rows
                      ' in both grids.
                      Assert.Equal(3, g.Rows.Count)
                      g.Row = 2
                      Press(g, Keys.Delete)
                      Assert.Equal({2, 2}, {g.Rows.Count, c.Rows.Count})
                  End Sub)
        Assert.Contains("The row #0 cannot be deleted!", Messages)
        ' Queued for the clear's confirmation. Clearing drops step 1 and turns step 0's 7 s back
        ' to 0.1, leaving flexCPAR with the header and step 0.
        SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
        Run(main, Sub()
                      g(1, "stp_Step_time") = "7"
                      main.ToolStripButton5.PerformClick()
                      Assert.Equal({"0.1"}, Cells(g, "stp_Step_time"))
                      Assert.Equal(2, c.Rows.Count)
                  End Sub)
    End Sub

    <Fact>
    Public Sub SqdFileFillsTheStepsAfterStepZero()
        Dim sqd = IO.Path.Combine(DataDir, "h9.SQD")
        IO.Directory.CreateDirectory(DataDir)
        ' The XML step is read as step 1, after step 0. Time 15000 becomes 1.5 s, OffPhase 900
        ' becomes 90, and Freq 500 becomes 50 Hz. Mode AC and Range V200 become AC-INT and (HI)
        ' 200, and words such as sweep and End come out in upper case.
        IO.File.WriteAllText(sqd, "<SQD><Header><Model>APS-1102A</Model><Mode>AC</Mode><Range>V200</Range></Header><Sequence>" &
            "<Step><Time>15000</Time><OffPhase>900</OffPhase><OffEnable>true</OffEnable><Term>End</Term><Jump>0</Jump><JumpEnable>false</JumpEnable><Count>1</Count><Br1>0</Br1><Br1Enable>false</Br1Enable><Br2>0</Br2><Br2Enable>false</Br2Enable>" &
            "<Output><Freq>500</Freq><FreqBeh>const</FreqBeh><Acv>115</Acv><X>0</X><AcvBeh>sweep</AcvBeh><Dcv>0</Dcv><DcvBeh>const</DcvBeh><Wave>sin [vrms]</Wave><Y>0</Y><OnPhase>450</OnPhase><Z>0</Z><Sync>Sync2</Sync></Output></Step>" &
            "</Sequence></SQD>")
        Dim main = Connect("Demo")
        Files.Enqueue(sqd)
        Run(main, Sub()
                      main.TabControl1.SelectedIndex = 1
                      main.ToolStripButton1.PerformClick()
                      Assert.Equal("AC-INT", main.cmbModeSeq.Text)
                      Assert.Equal("(HI) 200", main.cmbRangeSeq.Text)
                      Assert.Equal({"0.1", "1.5"}, Cells(main.flexSPAR, "stp_Step_time"))
                      Assert.Equal({"0", "115"}, Cells(main.flexSPAR, "aps_acv"))
                      Assert.Equal({"60", "50"}, Cells(main.flexSPAR, "aps_freq"))
                      Assert.Equal({"CONST", "SWEEP"}, Cells(main.flexSPAR, "aps_acvbehavior"))
                      Assert.Equal({"CONTINUE", "END"}, Cells(main.flexSPAR, "stp_term_settings"))
                      Assert.Equal({"0", "90"}, Cells(main.flexCPAR, "stp_off_phase"))
                      Assert.Equal({"OFF", "ON"}, Cells(main.flexCPAR, "stp_off_phase_Behvior"))
                      Assert.Equal({"LL", "HL"}, Cells(main.flexCPAR, "stp_code"))
                  End Sub)
    End Sub

    <Fact>
    Public Sub StepGridGoesToATabSeparatedTextFileAndBack()
        Dim main = Connect("Demo")
        Dim txt = IO.Path.Combine(DataDir, "h9_spar.TXT")
        Run(main, Sub()
                      main.TabControl1.SelectedIndex = 1
                      main.ToolStripButton5.PerformClick()
                  End Sub)
        Files.Enqueue(txt)
        Run(main, Sub() main.Button_SPAR_To_CSV.PerformClick())
        Dim lines = IO.File.ReadAllLines(txt)
        Assert.Equal("" & vbTab & "Time(s)" & vbTab & "ACV(V)" & vbTab & "ACV Behavior" & vbTab & "DCV(V)" & vbTab & "DCV Behavior" & vbTab & "Freq(Hz)" & vbTab & "Freq Behavior" & vbTab & "Waveform" & vbTab & "Term Setting", lines(0))
        Assert.Equal("0" & vbTab & "0.1" & vbTab & "0" & vbTab & "CONST" & vbTab & "0" & vbTab & "CONST" & vbTab & "60" & vbTab & "CONST" & vbTab & "SIN [Vrms]" & vbTab & "CONTINUE", lines(1))
        ' Step 1 is made from a copy of the step 0 line by replacing its leading 0, tab, 0.1 with
        ' 1, tab, 3.5. That text occurs once in the line, so only the step number and time change.
        IO.File.WriteAllLines(txt, {lines(0), lines(1), lines(1).Replace("0" & vbTab & "0.1", "1" & vbTab & "3.5")})
        Files.Enqueue(txt)
        Run(main, Sub()
                      main.Button_CSV_To_SPAR.PerformClick()
                      Assert.Equal({"0.1", "3.5"}, Cells(main.flexSPAR, "stp_Step_time"))
                      ' Loading leaves the captions in header row 0.
                      Assert.Equal("Time(s)", main.flexSPAR(0, "stp_Step_time"))
                  End Sub)
    End Sub

    <Fact>
    Public Sub SequenceTabPutsTheInstrumentInSeqModeShowsItsModeColumnsAndDownloadsItsSequence()
        Using inst = StartInstrument("AC-INT")
            Dim main = Connect("ASRL7::INSTR")
            SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
            ' Selecting tab 1 with an instrument answers a confirmation, switches the instrument
            ' to SEQ and fetches the present sequence; WaitFor holds until each command has
            ' arrived.
            Run(main, Sub() main.TabControl1.SelectedIndex = 1)
            inst.WaitFor(":SYST:CONF SEQ")
            inst.WaitFor(":DATA:SEQ:PRES?")
            Run(main, Sub()
                          Assert.Equal("AC-INT", main.cmbModeSeq.Text)
                          ' In AC-INT the ACV and waveform columns are shown, and both DCV columns
                          ' are hidden.
                          Assert.Equal({True, True, False, False}, {"aps_acv", "aps_wave", "aps_dcv", "aps_dcvbehavior"}.Select(Function(n) main.flexSPAR.Cols(n).Visible))
                          Assert.Equal({"0.1", "2.5"}, Cells(main.flexSPAR, "stp_Step_time"))
                          main.flexSPAR(2, "stp_Step_time") = "9"
                      End Sub)
            SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
            Run(main, Sub()
                          ' ToolStripButton3 fetches the sequence again after its confirmation,
                          ' undoing the edit to 9; the count below shows the two fetches.
                          main.ToolStripButton3.PerformClick()
                          Assert.Equal({"0.1", "2.5"}, Cells(main.flexSPAR, "stp_Step_time"))
                      End Sub)
            Assert.Equal(2, inst.Received.Count(Function(c) c = ":DATA:SEQ:PRES?"))
        End Using
    End Sub

    <Fact>
    Public Sub ASequenceTheInstrumentDoesNotSendIsReportedAndTheSessionKeepsItsSettings()
        Using inst As New Instrument(answers:=":MODE?=AC-INT" & vbLf & Common)
            inst.Route("ASRL7::INSTR")
            Dim main = Connect("ASRL7::INSTR")
            ' Read before the failing fetch, so it can be compared afterwards.
            Dim timeout = Run(main, Function() main.oConn.dev488.TimeoutMilliseconds)
            SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
            Run(main, Sub() main.TabControl1.SelectedIndex = 1)
            ' The instrument has no :DATA:SEQ:PRES? answer, so the fetch fails, and the test waits
            ' for the error message.
            WaitUntil(main, Function()
                                SyncLock Messages
                                    Return Messages.Any(Function(m) m.StartsWith("Query Error under current condiction."))
                                End SyncLock
                            End Function)
            Run(main, Sub()
                          ' After the failure the session still has its timeout and termination
                          ' character.
                          Assert.Equal(timeout, main.oConn.dev488.TimeoutMilliseconds)
                          Assert.True(main.oConn.dev488.TerminationCharacterEnabled)
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SwControlSendsTheStepsAndTheRunKeysAndTriggerSettingsReachTheInstrument()
        Using inst = StartInstrument("AC-INT")
            Dim main = Connect("ASRL7::INSTR")
            SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
            Run(main, Sub() main.TabControl1.SelectedIndex = 1)
            inst.WaitFor(":DATA:SEQ:PRES?")
            Run(main, Sub()
                          main.NumericEdit1.Value = 5
                          main.RadioButton2.Checked = True
                          main.flexSPAR(2, "stp_Step_time") = "3.25"
                          main.swControl.Value = True
                      End Sub)
            ' WaitFor's result is the whole command, so its argument is checked as well: width 5,
            ' and NEG from RadioButton2.
            Assert.Equal(":TRIG:WIDT 5", inst.WaitFor(":TRIG:WIDT"))
            Assert.Equal(":TRIG:POL NEG", inst.WaitFor(":TRIG:POL"))
            ' Turning swControl on uploads the sequence; Received records the block by its size.
            Assert.Equal(":DATA:SEQ:PRES #<block of 336324 bytes>", inst.WaitFor(":DATA:SEQ:PRES #"))
            ' AC-INT on the 100 V range is table 3; field 5 is the step time in 0.1 ms.
            Assert.Equal(32500, SeqField(Stored(inst, ":DATA:SEQ:PRES?"), 3, 2, 5))
            Run(main, Sub()
                          ' Each button sends one execute command, in this order.
                          For Each b In {main.btnProgRun, main.btnProgStopSeq, main.btnProgPaused, main.btnProgJump0, main.btnProgJump1}
                              b.PerformClick()
                          Next
                      End Sub)
            SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
            Run(main, Sub()
                          main.swControl.Value = False
                          ' With swControl off after its confirmation, F1 to F5 on the grid send
                          ' the same five commands as the buttons.
                          For Each k In {Keys.F1, Keys.F2, Keys.F3, Keys.F4, Keys.F5}
                              Press(main.flexSPAR, k)
                          Next
                      End Sub)
            ' Both execute prefixes are 19 characters long, so Substring(19) leaves only the
            ' command word.
            Assert.Equal({"STAR", "STOP", "HOLD", "BRAN1", "BRAN2", "STAR", "STOP", "HOLD", "BRAN1", "BRAN2"},
                         inst.Received.Where(Function(c) c.StartsWith(":TRIG:SEQ:SEL:EXEC ")).Select(Function(c) c.Substring(19)))
        End Using
    End Sub

    <Fact>
    Public Sub SimulateTabPutsTheInstrumentInSimModeAndDownloadsItsSimulation()
        Using inst = StartInstrument("ACDC-INT")
            Dim main = Connect("ASRL7::INSTR")
            Run(main, Sub() main.TabControl1.SelectedIndex = 2)
            ' Tab 2 is the simulation tab; unlike the sequence tab, no confirmation is queued
            ' before selecting it.
            inst.WaitFor(":SYST:CONF SIM")
            inst.WaitFor(":DATA:SIM:PRES?")
            Run(main, Sub()
                          ' 123.4 V is the initial voltage StartInstrument saved in Demo, so the
                          ' fetched simulation filled the field.
                          Assert.Equal(123.4, main.Init_Volt_sim.Value)
                          main.Init_Volt_sim.Value = 50
                      End Sub)
            SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
            Run(main, Sub()
                          ' ToolStripButton9 fetches the simulation again after its confirmation,
                          ' replacing the 50.
                          main.ToolStripButton9.PerformClick()
                          Assert.Equal(123.4, main.Init_Volt_sim.Value)
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SavedSimFileLoadsBackTheSameSettings()
        Dim main = Connect("Demo")
        Dim sim = IO.Path.Combine(DataDir, "h9_saved.SIM")
        Run(main, Sub()
                      main.TabControl1.SelectedIndex = 2
                      ' The range the instrument reports; Demo leaves it empty.
                      main.cmbRangeSeq.Text = "(HI) 200"
                      main.Init_Volt_sim.Value = 100.5
                      main.Norm1_Time_sim.Value = 2.5
                  End Sub)
        Files.Enqueue(sim)
        ' ToolStripButton8 saves. After the queued Yes and path, ToolStripButton7 loads, and the
        ' values set to 1 must come back as 100.5 and 2.5.
        Run(main, Sub() main.ToolStripButton8.PerformClick())
        SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
        Files.Enqueue(sim)
        Run(main, Sub()
                      main.Init_Volt_sim.Value = 1
                      main.Norm1_Time_sim.Value = 1
                      main.ToolStripButton7.PerformClick()
                      Assert.Equal({100.5, 2.5}, {main.Init_Volt_sim.Value, main.Norm1_Time_sim.Value})
                  End Sub)
    End Sub

    <Fact>
    Public Sub Switch1SendsTheSimulationAndRunPauseStopReachTheInstrument()
        Using inst = StartInstrument("ACDC-INT")
            Dim main = Connect("ASRL7::INSTR")
            Run(main, Sub() main.TabControl1.SelectedIndex = 2)
            inst.WaitFor(":DATA:SIM:PRES?")
            Run(main, Sub()
                          main.Init_Volt_sim.Value = 77
                          ' Turning Switch1 on uploads the simulation with the 77 V just set.
                          main.Switch1.Value = True
                      End Sub)
            Assert.StartsWith(":DATA:SIM:PRES #", inst.WaitFor(":DATA:SIM:PRES #"))
            Run(main, Sub()
                          main.btnSimulateRun.PerformClick()
                          main.btnSimulatePause.PerformClick()
                          main.btnSimulateStop.PerformClick()
                      End Sub)
            ' Run, pause and stop each send one command: STAR, HOLD and STOP.
            Assert.Equal({"STAR", "HOLD", "STOP"}, inst.Received.Where(Function(c) c.StartsWith(":TRIG:SIM:SEL:EXEC ")).Select(Function(c) c.Substring(19)))
            ' The uploaded simulation loads back with the voltage that was sent.
            Dim sent = IO.Path.Combine(DataDir, "h9_sent.SIM")
            ' The block is written without its header, the form a saved .SIM has, so a second Demo
            ' window can load it.
            IO.File.WriteAllBytes(sent, Stored(inst, ":DATA:SIM:PRES?"))
            Dim demo = Connect("Demo")
            SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
            Files.Enqueue(sent)
            Run(demo, Sub()
                          demo.ToolStripButton7.PerformClick()
                          Assert.Equal(77, demo.Init_Volt_sim.Value)
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DatalogRecordsMeasurementsEachSecondAndSavesThemUnderTheLogFolder()
        Using inst As New Instrument(answers:=":MEASure:VOLTage?=230.5" & vbLf & ":MEASure:CURRent?=1.25" & vbLf)
            inst.Route("ASRL8::INSTR")
            Dim main = Connect("ASRL8::INSTR")
            ' The menu item opens frmDatalogAPS for the connected main window.
            Run(main, Sub() main.LoggingToolStripMenuItem.PerformClick())
            Dim log = Find(Of frmDatalogAPS)()
            Dim grid = Ctl(Of C1FlexGrid)(log, "flexLog1")
            Run(log, Sub() Ctl(Of Button)(log, "btnDataLogRun").PerformClick())
            ' Waits for the header plus two records.
            WaitUntil(log, Function() grid.Rows.Count >= 3)
            Run(log, Sub()
                         Ctl(Of Button)(log, "btnDataLogStop").PerformClick()
                         ' Both records hold the fixed :MEASure answers.
                         Assert.Equal({"230.5", "230.5"}, Cells(grid, "dalviren_Vrms").Take(2))
                         Assert.Equal({"1.25", "1.25"}, Cells(grid, "dalviren_Irms").Take(2))
                     End Sub)
            Dim rows = Run(log, Function() grid.Rows.Count)
            ' After Stop, no row may be added in 1.5 s, longer than the one second between
            ' records.
            Threading.Thread.Sleep(1500)
            Assert.Equal(rows, Run(log, Function() grid.Rows.Count))
            Run(log, Sub() Ctl(Of Button)(log, "btnSaveDataLog").PerformClick())
            ' The newest .csv in the log folder is taken, since the folder may hold files from
            ' earlier runs.
            Dim csv = IO.Directory.GetFiles(IO.Path.Combine(DataDir, "log"), "*.csv").OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last()
            Dim lines = IO.File.ReadAllLines(csv)
            ' One line per grid row: the header and one per record.
            Assert.Equal(rows, lines.Length)
            ' Leading commas are trimmed before the check, so the header may begin with empty
            ' columns.
            Assert.StartsWith("Time[s],Vavg,Vrms", lines(0).TrimStart(","c))
            Assert.Contains(",230.5,", lines(1))
            SyncLock Answers : Answers.Enqueue(DialogResult.Yes) : End SyncLock
            Run(log, Sub()
                         Ctl(Of Button)(log, "btnDataReload").PerformClick()
                         ' Reload, after its queued Yes, leaves only the header row.
                         Assert.Equal(1, grid.Rows.Count)
                     End Sub)
        End Using
    End Sub
End Class
