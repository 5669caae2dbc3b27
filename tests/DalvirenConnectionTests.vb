Imports System.Net
Imports System.Net.Sockets
Imports DALVIREN

''' <summary>The connection dialog's jobs (frmVISAConn, FrmGPIBCfg) against the instrument stand-in.</summary>
Public Class DalvirenConnectionTests
    Inherits WindowTest

    ''' <summary>Opens the dialog as the program starts it; its Load connects to the saved resource.</summary>
    Private Function OpenDialog(saved As String) As frmVISAConn
        ' Written before the form is constructed, so the value is already in place when the dialog
        ' connects. Tests that pick a resource themselves pass "", and the others pass a routed
        ' name so the dialog comes up connected.
        DALVIREN.My.MySettings.Default.sLastVISAresource = saved
        Return Open(Function() New frmVISAConn)
    End Function

    Private Function Items(conn As frmVISAConn) As String()
        ' Cast(Of String) expects every entry to be a String; the array lets Assert.Equal compare
        ' the whole list in order.
        Return Ctl(Of ListBox)(conn, "availableResourcesListBox").Items.Cast(Of String).ToArray()
    End Function

    ''' <summary>A DALVIREN-3300 that answers the configuration and basic-setting queries MainForm1 reads first.</summary>
    Private Function SettingsInstrument() As Instrument
        ' The identity is maker, model, serial and firmware, separated by commas. Each answer line
        ' pairs a full query, arguments included, with its reply: ":VOLT? MAX=300" later gives the
        ' 300 V range maximum, and ":VOLT?=120.5" gives the set voltage.
        Return New Instrument("DALVIREN,DALVIREN-3300,SN2290,4.11.020", String.Join(vbLf, ":SYST:CONF?=CONT", "*OPC?=1", "FUNC?=SQU", ":CURRent:LIMit:PEAK:MODE?=0", ":CURRent:LIMit:RMS:MODE?=0",
                                                                        ":VOLT? MIN=0", ":VOLT? MAX=300", ":VOLT?=120.5", ":VOLT:OFFS? MIN=-424", ":VOLT:OFFS? MAX=424"))
    End Function

    Private Sub Click(f As Form, button As String)
        ' PerformClick runs the button's Click handlers before returning, so each assertion after
        ' it sees their effect; the tests call it only inside Run.
        Ctl(Of Button)(f, button).PerformClick()
    End Sub

    <Fact>
    Public Sub FindDeviceListsTheRoutedResources()
        Using inst As New Instrument()
            inst.Route("ASRL3::INSTR", "GPIB0::5::INSTR")
            Dim conn = OpenDialog("")
            Run(conn, Sub()
                          Click(conn, "openSessionButton")
                          ' The list is exactly "Demo" followed by the routed names in the order
                          ' Route got them, and editing becomes available once the search has run.
                          Assert.Equal({"Demo", "ASRL3::INSTR", "GPIB0::5::INSTR"}, Items(conn))
                          Assert.True(Ctl(Of Button)(conn, "btnEditResource").Enabled)
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAResourceOpensItWithTheInstrumentsIdentity()
        ' From this identity the dialog takes the second comma field, "DALVIREN-2101", as
        ' DeviceName and the first two dot parts of the fourth, "2.07", as FirmwareVer, split into
        ' "2" and "07"; the trailing ".011" is dropped.
        Using inst As New Instrument("DALVIREN,DALVIREN-2101,SN0042,2.07.011")
            inst.Route("ASRL3::INSTR")
            Dim conn = OpenDialog("")
            Run(conn, Sub()
                          Click(conn, "openSessionButton")
                          ' Setting SelectedItem alone opens the session; no button is clicked
                          ' after it.
                          Ctl(Of ListBox)(conn, "availableResourcesListBox").SelectedItem = "ASRL3::INSTR"
                          Assert.True(conn.bDevConnected)
                          Assert.Equal("ASRL3::INSTR", conn.Text)
                          Assert.Equal("DALVIREN-2101", conn.DeviceName)
                          Assert.Equal("2.07", conn.FirmwareVer)
                          Assert.Equal({"2", "07"}, conn.fwVersion)
                          Assert.True(Ctl(Of Button)(conn, "queryButton").Enabled)
                      End Sub)
            ' Read after Run returns: a single *IDN? shows that listing the resources and opening
            ' one send nothing else to the instrument.
            Assert.Equal({"*IDN?"}, inst.Received)
        End Using
    End Sub

    <Fact>
    Public Sub AResourceNobodyAnswersIsReportedAndTheDialogStaysUsable()
        ' Port 0 lets the system pick a free port. The listener is started but never accepts or
        ' replies, so a resource routed to it can be reached yet never answers *IDN?.
        Dim silent As New TcpListener(IPAddress.Loopback, 0)
        silent.Start()
        Using inst As New Instrument()
            ' The routes are set directly because one of them points at the silent listener, which
            ' no Instrument owns; entries are NAME=host:port, separated by semicolons.
            Environment.SetEnvironmentVariable("VISA_ROUTES", "ASRL7::INSTR=127.0.0.1:" & CType(silent.LocalEndpoint, IPEndPoint).Port & ";ASRL3::INSTR=127.0.0.1:" & inst.Port)
            Dim conn = OpenDialog("")
            Run(conn, Sub()
                          Dim list = Ctl(Of ListBox)(conn, "availableResourcesListBox")
                          Click(conn, "openSessionButton")
                          list.SelectedItem = "ASRL7::INSTR"
                          Assert.False(conn.bDevConnected)
                          ' A failed open leaves bDevConnected False and writes the reason, naming
                          ' the resource, into readTextBox.
                          Assert.StartsWith("Cannot connect ASRL7::INSTR", Ctl(Of TextBox)(conn, "readTextBox").Text)
                          Assert.True(list.Enabled)
                          ' Choosing the answering resource right after the failure shows the list
                          ' still works; the default identity gives DALVIREN-2100.
                          list.SelectedItem = "ASRL3::INSTR"
                          Assert.True(conn.bDevConnected)
                          Assert.Equal("DALVIREN-2100", conn.DeviceName)
                      End Sub)
        End Using
        ' Stopped only after the dialog is done, so the listener stays open but silent through the
        ' failed attempt.
        silent.Stop()
    End Sub

    <Fact>
    Public Sub EditBuildsSerialLanAndGpibNamesAndTheDialogConnects()
        Using inst As New Instrument()
            inst.Route("ASRL4::INSTR", "TCPIP0::127.0.0.1::2268::SOCKET", "GPIB::7::INSTR")
            Dim conn = OpenDialog("ASRL3::INSTR")
            Dim edit = Sub(setField As Action(Of FrmGPIBCfg), name As String)
                           ' Commands received before this round are counted, so the final check
                           ' looks only at what this round sent.
                           Dim idns = inst.Received.Length
                           ' Posted, not run, so the test thread is free to find and fill
                           ' FrmGPIBCfg while the click is still being handled.
                           Post(conn, Sub() Click(conn, "btnEditResource"))
                           Dim cfg = Find(Of FrmGPIBCfg)()
                           Run(cfg, Sub()
                                        setField(cfg)
                                        cfg.btnOK.PerformClick()
                                    End Sub)
                           ' Waited for rather than asserted, since the reconnect can go on after
                           ' OK has returned; the new title and the dialog being enabled again
                           ' both mark it done.
                           WaitUntil(conn, Function() conn.Text = name AndAlso conn.Enabled)
                           Run(conn, Sub()
                                         Assert.True(conn.bDevConnected)
                                         Assert.Equal(name, Ctl(Of ListBox)(conn, "availableResourcesListBox").SelectedItem)
                                     End Sub)
                           Assert.Contains("*IDN?", inst.Received.Skip(idns))
                       End Sub
            ' Each call sets one field and expects the name built from it: COM number 4 gives
            ' ASRL4::INSTR, the four address parts give a TCPIP0 socket name on port 2268, and
            ' GPIB address 7 gives GPIB::7::INSTR, with no board number.
            edit(Sub(cfg) cfg.numUsbCommNo.Value = 4, "ASRL4::INSTR")
            edit(Sub(cfg)
                     cfg.numIP1.Value = 127 : cfg.numIP2.Value = 0 : cfg.numIP3.Value = 0 : cfg.numIP4.Value = 1
                 End Sub, "TCPIP0::127.0.0.1::2268::SOCKET")
            edit(Sub(cfg) cfg.rangeBPIBAddr.Value = 7, "GPIB::7::INSTR")
        End Using
    End Sub

    <Fact>
    Public Sub DemoWithTheDalviren002ModelOpensMainFormGscWithoutTheInstrument()
        Dim conn = OpenDialog("")
        Run(conn, Sub()
                      Ctl(Of ListBox)(conn, "availableResourcesListBox").SelectedItem = "Demo"
                      ' The model list appears once Demo is chosen; picking DALVIREN-002 there is
                      ' what makes OK open MainFormGSC.
                      Assert.True(conn.ModelNameComboBox.Visible)
                      conn.ModelNameComboBox.SelectedItem = "DALVIREN-002"
                      Click(conn, "btnOK")
                  End Sub)
        Dim main = Find(Of MainFormGSC)()
        Activate(main)
        Run(main, Sub()
                      ' The main window keeps the dialog itself as oConn, and in Demo the dialog
                      ' stays unconnected.
                      Assert.Same(conn, main.oConn)
                      Assert.Equal("DALVIREN-002", main.DeviceName)
                      Assert.False(conn.bDevConnected)
                      Assert.EndsWith("Disconnected", main.Text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub ScpiTerminalWritesQueriesAndReads()
        Using inst As New Instrument()
            inst.Route("ASRL3::INSTR")
            Dim conn = OpenDialog("ASRL3::INSTR")
            Run(conn, Sub()
                          Dim w = Ctl(Of TextBox)(conn, "writeTextBox"), r = Ctl(Of TextBox)(conn, "readTextBox")
                          w.Text = ":VOLT 12.5"
                          Click(conn, "writeButton")
                          w.Text = ":VOLT?"
                          Click(conn, "queryButton")
                          ' queryButton writes and then reads; the text box shows the reply's line
                          ' end as the two characters \ and n, as this literal spells it.
                          Assert.Equal("12.5\n", r.Text)
                          w.Text = "*IDN?"
                          Click(conn, "writeButton")
                          ' writeButton only sends, and readButton then fetches the reply that is
                          ' waiting.
                          Click(conn, "readButton")
                          Assert.Equal("DALVIREN,DALVIREN-2100,SN0001,1.05.002\n", r.Text)
                      End Sub)
            ' The first *IDN? is the one sent when Load opened the saved resource; the rest follow
            ' in the order of the clicks.
            Assert.Equal({"*IDN?", ":VOLT 12.5", ":VOLT?", "*IDN?"}, inst.Received)
        End Using
    End Sub

    <Fact>
    Public Sub CloseConnectionEndsTheSessionAndResetsTheDialog()
        Using inst As New Instrument()
            inst.Route("ASRL3::INSTR")
            Dim conn = OpenDialog("ASRL3::INSTR")
            Run(conn, Sub()
                          ' Kept before closing so the old session object can be tried afterwards;
                          ' writing through it must throw.
                          Dim session = conn.dev488
                          Assert.True(conn.bDevConnected)
                          Click(conn, "closeSessionButton")
                          Assert.False(conn.bDevConnected)
                          ' Closing also resets the dialog: default title, only the Demo entry,
                          ' search enabled and the terminal buttons disabled.
                          Assert.Equal("System Setting", conn.Text)
                          Assert.Equal({"Demo"}, Items(conn))
                          Assert.True(Ctl(Of Button)(conn, "openSessionButton").Enabled)
                          Assert.False(Ctl(Of Button)(conn, "queryButton").Enabled)
                          Assert.ThrowsAny(Of Exception)(Sub() session.FormattedIO.WriteLine("*IDN?"))
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub OkOpensMainForm1WhichReadsTheConfigurationAndTheBasicSettings()
        Using inst = SettingsInstrument()
            inst.Route("ASRL3::INSTR")
            Dim conn = OpenDialog("")
            Run(conn, Sub()
                          Click(conn, "openSessionButton")
                          Ctl(Of ListBox)(conn, "availableResourcesListBox").SelectedItem = "ASRL3::INSTR"
                          Click(conn, "btnOK")
                      End Sub)
            Dim main = Find(Of MainForm1)()
            Activate(main)
            Run(main, Sub()
                          Assert.False(main.bTestMode)
                          Assert.Same(conn, main.oConn)
                          ' ModelName comes from the identity's second field, and "4.11.020" keeps
                          ' its first two parts, "4.11"; the title joins model and resource with
                          ' @.
                          Assert.Equal("DALVIREN-3300", main.ModelName)
                          Assert.Equal("4.11", main.FirmwareVer)
                          Assert.EndsWith("DALVIREN-3300@ASRL3::INSTR Connected", main.Text)
                          Assert.Equal("SQU", main.cmbWaveform.Text)
                          ' The waveform, set voltage and range maximum come from the FUNC?,
                          ' :VOLT? and :VOLT? MAX answers of SettingsInstrument.
                          Assert.Equal(120.5, main.rangeOutputSetVolt.Value)
                          Assert.Equal(300, main.rangeOutputSetVolt.Range.Maximum)
                      End Sub)
            Assert.Contains(":SYST:CONF?", inst.Received)
            Assert.Equal("ASRL3::INSTR", DALVIREN.My.MySettings.Default.sLastVISAresource)
        End Using
    End Sub

    <Fact>
    Public Sub ALostInstrumentIsReportedWithItsErrorAndConfigGoesBackToTheDialog()
        Using inst = SettingsInstrument()
            inst.Route("ASRL3::INSTR")
            Dim conn = OpenDialog("ASRL3::INSTR")
            Run(conn, Sub() Click(conn, "btnOK"))
            Dim main = Find(Of MainForm1)()
            Activate(main)
            ' The instrument is disposed while MainForm1 still holds its session, so the next
            ' query fails as a lost connection.
            inst.Dispose()
            ' The instrument is gone once its port refuses a connection.
            WaitUntil(conn, Function()
                                Try
                                    ' A connect that succeeds returns False, so WaitUntil keeps
                                    ' polling; inst.Port is still read after Dispose.
                                    Using c As New TcpClient("127.0.0.1", inst.Port)
                                    End Using
                                    Return False
                                Catch ex As SocketException
                                    Return True
                                End Try
                            End Function)
            Run(main, Sub() main.btnReload.PerformClick())
            ' Messages is read under its lock, as everywhere in these tests.
            SyncLock Messages
                ' Each detail is its own tab-indented line between CR LF pairs, so the match
                ' checks the layout as well as the code and name.
                Assert.Contains(vbCrLf & vbTab & "Error code: -1073807194" & vbCrLf & vbTab & "Error name: VI_ERROR_CONN_LOST" & vbCrLf, Messages)
            End SyncLock
            ' Disconnected, the window's config button goes back to the connection dialog, and the program goes on.
            Activate(main)
            Run(main, Sub() main.btnConnCfg.PerformClick())
            ' The main window must be disposed and the same dialog object shown again, as the next
            ' Run confirms.
            WaitUntil(conn, Function() conn.Visible AndAlso main.IsDisposed)
            Run(conn, Sub() Assert.False(conn.IsDisposed))
        End Using
    End Sub

    <Fact>
    Public Sub OkWithADalviren002IdentityOpensMainFormGscWithTheFirmwareVersion()
        ' No model is picked in the dialog; the DALVIREN-002 in the identity is what this test
        ' expects to open MainFormGSC.
        Using inst As New Instrument("DALVIREN,DALVIREN-002,SN0007,3.12.001", "FUNC?=TRI" & vbLf & "FREQ?=50")
            inst.Route("ASRL3::INSTR")
            Dim conn = OpenDialog("ASRL3::INSTR")
            Run(conn, Sub() Click(conn, "btnOK"))
            Dim main = Find(Of MainFormGSC)()
            Activate(main)
            Run(main, Sub()
                          Assert.Same(conn, main.oConn)
                          ' The title carries the resource, the firmware cut to "3.12", and two
                          ' spaces before Connected.
                          Assert.Contains("ASRL3::INSTR (Fw: 3.12)  Connected", main.Text)
                          Assert.Equal("TRI", main.cmbWaveform.Text)
                      End Sub)
            ' The configuration query this window sends is SYST:CONF:NPU?, without a leading
            ' colon.
            Assert.Contains("SYST:CONF:NPU?", inst.Received)
        End Using
    End Sub
End Class
