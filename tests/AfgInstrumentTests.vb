Imports System.Reflection
Imports AFGWaveform

''' <summary>
''' AFGWaveform's instrument jobs from the program's start, against the instrument stand-in: the
''' interface choice and the Options dialog (A15) and Send (A13).
''' </summary>
Public Class AfgInstrumentTests
    Inherits WindowTest
    Private Const Identity = "DALVIREN,AFG-3021,SN0001,1.00"
    Private main As mdiMain

    Private Sub Start()
        StartProgram(GetType(mdiMain).Assembly)
        main = Find(Of mdiMain)()
        ' The window shows while its Load still runs; Load ends by checking the start's interface, USB.
        WaitUntil(main, Function() main.USBToolStripMenuItem.Checked)
    End Sub

    ''' <summary>Calls a control's protected On... method, as the window system's event would.</summary>
    Private Sub Raise(c As Control, name As String)
        c.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub GpibMenuThenOptionsOkSavesTheAddressAndTestsTheConnection()
        ' A DALVIREN generator answers, which the AFG check refuses: "Connected Error!".
        Using inst As New Instrument()
            inst.Route("ASRL7::INSTR", "GPIB0::12::INSTR")
            Start()
            ' Setup is enabled when the Response window loses activation; no window manager raises it under Xvfb.
            Run(main, Sub() main.ResponseWithGDSToolStripMenuItem.PerformClick())
            Dim gds = Find(Of frmGDS)()
            Run(gds, Sub() Raise(gds, "OnDeactivate"))
            Run(main, Sub()
                          main.GPIBToolStripMenuItem.PerformClick()
                          Assert.Equal("GPIB", SelectedInterface)
                          Assert.False(main.USBToolStripMenuItem.Checked)
                      End Sub)
            Post(main, Sub() main.OptionsToolStripMenuItem.PerformClick())
            Dim dlg = Find(Of dlgOption)()
            Run(dlg, Sub()
                         Assert.True(dlg.GPIBRBtn.Checked)
                         Assert.False(dlg.cboComPort.Enabled)
                         Assert.Equal({"ASRL7::INSTR"}, dlg.cboComPort.Items.Cast(Of String).ToArray())
                         dlg.cboGPIBDescript.SelectedItem = 12
                     End Sub)
            Post(dlg, Sub() dlg.OK_Button.PerformClick())
            inst.WaitFor("*IDN?")
            Assert.Equal("12", AFGWaveform.My.MySettings.Default.NI4882GPIBName)
            WaitUntil(main, Function() Messages.Contains("Connected Error!"))
            WaitUntil(dlg, Function() dlg.OK_Button.Enabled)
            Run(dlg, Sub()
                         Assert.True(dlg.Visible)
                         dlg.Cancel_Button.PerformClick()
                     End Sub)
            WaitUntil(main, Function() Not dlg.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SendToInstrumentSendsTheWaveAsOneDataWavBlockOverVisa()
        Using inst As New Instrument(Identity)
            Start()
            ' The start chooses USB, that is VISA, with the resource of the setting VISA_Name.
            inst.Route(Run(main, Function() VISA_Name))
            Post(main, Sub() main.SendToAFGToolStripButton.PerformClick())
            Dim send = Find(Of frmSendOutProgress)()
            Post(send, Sub() send.btnSend.PerformClick())
            Assert.Equal(":DATA:WAV 1,#<block of 8192 bytes>", inst.WaitFor(":DATA:WAV"))
            WaitUntil(main, Function() send.DialogResult = DialogResult.OK AndAlso Not send.Visible)
            Dim pts = Run(main, Function() ActiveForm1.Pts)
            Using s As New Net.Sockets.TcpClient("127.0.0.1", inst.Port), st = s.GetStream()
                st.Write(Text.Encoding.ASCII.GetBytes("DATA:WAV?" & vbLf), 0, 10)
                Dim got(8200) As Byte, n = 0
                Do
                    n += st.Read(got, n, got.Length - n)
                Loop Until n = got.Length
                For i = 0 To 4095
                    Assert.Equal(CShort(pts(i)), CShort(got(8 + 2 * i)) << 8 Or got(9 + 2 * i))
                Next
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ImportThatGetsNoDataFromTheInstrumentIsReportedAndPastesNothing()
        Using inst As New Instrument(Identity)
            Start()
            inst.Route(Run(main, Function() VISA_Name))
            Dim pts = Run(main, Function() ActiveForm1.Pts.ToArray())
            Post(main, Sub() main.ImportAFGToolStripButton.PerformClick())
            Dim import = Find(Of frmSendOutProgress)()
            Post(import, Sub() import.btnImport.PerformClick())
            WaitUntil(main, Function()
                                SyncLock Messages
                                    Return Messages.Contains("Read Error!")
                                End SyncLock
                            End Function)
            Assert.Contains(inst.Received, Function(c) c.Contains("DATA:READ 0,"))
            WaitUntil(main, Function() Not import.Visible)
            Assert.Equal(pts, Run(main, Function() ActiveForm1.Pts.ToArray()))
        End Using
    End Sub
End Class
