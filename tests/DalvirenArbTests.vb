Imports DALVIREN

''' <summary>
''' Drives the main window's arbitrary-waveform features through its real dialogs against the
''' Instrument object, then checks both what the instrument received and what the window shows.
''' Connect fills the connection dialog's list with the one routed resource, selects it and presses
''' OK, so both tests start from a connected MainForm1. One test uploads a 4096-point file to a
''' memory slot and reads that slot back over a separate TCP connection. The other finds the
''' external editor process through /proc and counts identity queries to show that the connection is
''' closed and reopened around the editor.
''' </summary>
Public Class DalvirenArbTests
    Inherits WindowTest
    ''' <summary>Connects through the dialog as the program does: select the resource, then OK.</summary>
    Private Function Connect(inst As Instrument) As MainForm1
        ' Routing comes first so that the OK press below connects to the Instrument.
        inst.Route("ASRL5::INSTR")
        Dim conn = Open(Function() New frmVISAConn)
        Run(conn, Sub()
                      Dim list = Ctl(Of ListBox)(conn, "availableResourcesListBox")
                      list.Items.Add("ASRL5::INSTR")
                      list.SelectedItem = "ASRL5::INSTR"
                      Ctl(Of Button)(conn, "btnOK").PerformClick()
                  End Sub)
        Return Find(Of MainForm1)()
    End Function

    <Fact>
    Public Sub SetWaveformUploadsTheArbFilePointsToTheChosenWaveform()
        Dim arb = IO.Path.GetTempFileName() & ".ARB"
        ' The upper bound 64+8192+3 gives 8260 bytes: a 64-byte lead-in, then 8192 bytes holding
        ' 4096 16-bit points, then 4 trailing bytes. Only the middle 8192 bytes are expected on
        ' the instrument.
        Dim bytes(64 + 8192 + 3) As Byte
        For i = 0 To 4095
            ' Point i is i*16-32767, rising from -32751 at i=1 to 32753 at i=4095. Point 0 is -256
            ' instead, so the first sample breaks the ramp.
            Dim v = BitConverter.GetBytes(If(i = 0, -256S, CShort(i * 16 - 32768 + 1)))
            ' The two bytes from BitConverter are stored swapped, high byte first, the order later
            ' compared with the instrument's block.
            bytes(64 + 2 * i) = v(1)
            bytes(65 + 2 * i) = v(0)
        Next
        IO.File.WriteAllBytes(arb, bytes)
        Using inst As New Instrument()
            Dim main = Connect(inst)
            ' The path is queued as the answer to the file prompt that the menu item opens.
            Files.Enqueue(arb)
            Post(main, Sub() main.SetWaveformToolStripMenuItem.PerformClick())
            Dim dlg = Find(Of FrmWaveform)()
            Run(dlg, Sub()
                         dlg.rangeMemory.Value = 7
                         dlg.BtnOK.PerformClick()
                     End Sub)
            ' The logged command shows the block only by its length: 8192 bytes into ARB7, the
            ' slot chosen in the dialog.
            Assert.Equal(":TRAC:WAV ARB7,#<block of 8192 bytes>", inst.WaitFor(":TRAC:WAV"))
            inst.WaitFor("SYST:ERR?")
            Run(main, Sub() Assert.True(main.oConn.bDevConnected))
            Using s As New Net.Sockets.TcpClient("127.0.0.1", inst.Port), st = s.GetStream()
                Dim q = Text.Encoding.ASCII.GetBytes(":TRAC:WAV?" & vbLf)
                st.Write(q, 0, q.Length)
                ' The reply can arrive in pieces, so reading goes on until more than 8192 bytes
                ' have come and the last one is a line feed.
                Dim got(8300) As Byte, n = 0
                Do
                    n += st.Read(got, n, got.Length - n)
                Loop Until n > 0 AndAlso got(n - 1) = 10 AndAlso n > 8192
                Dim block = Array.IndexOf(got, CByte(Asc("#")))
                ' The definite-length block header "#48192" is six characters: '#', the digit
                ' count 4 and the length 8192. The data therefore begins six bytes after the '#'.
                Assert.Equal(bytes.Skip(64).Take(8192).ToArray(), got.Skip(block + 6).Take(8192).ToArray())
            End Using
            Run(main, Sub() Assert.Equal("7", main.txtWaveform.Text))
        End Using
    End Sub

    <Fact>
    Public Sub EditWaveformRunsTheEditorWithTheResourceAndReconnectsAfterIt()
        Using inst As New Instrument()
            Dim main = Connect(inst)
            Post(main, Sub() main.EditWaveformToolStripMenuItem.PerformClick())
            Dim editor As Process = Nothing
            Dim until = Date.Now.AddSeconds(Bound)
            Do Until editor IsNot Nothing OrElse Date.Now > until
                Threading.Thread.Sleep(200)
                ' /proc cmdline separates arguments with NUL characters, so the match is the
                ' executable followed by its "VISA" argument.
                editor = Process.GetProcesses().FirstOrDefault(Function(p) CommandLine(p.Id).Contains("DALVIREN Arbitrary Waveform.exe" & vbNullChar & "VISA"))
            Loop
            Dim idns As Integer
            Try
                ' The last argument is the connected resource, followed by the NUL that /proc puts
                ' after every argument.
                Assert.EndsWith("DALVIREN Arbitrary Waveform.exe" & vbNullChar & "VISA" & vbNullChar & "ASRL5::INSTR" & vbNullChar, CommandLine(editor.Id))
                ' The window waits for the editor, so its connection flag is read from here.
                Assert.False(main.oConn.bDevConnected)
                ' Identity queries are counted while the editor still runs, so each later
                ' reconnection shows up as one more *IDN?.
                idns = inst.Received.Count(Function(c) c = "*IDN?")
            Finally
                If editor IsNot Nothing Then editor.Kill()  ' else the window waits on
            End Try
            WaitUntil(main, Function() main.oConn.bDevConnected)
            Assert.Equal(idns + 1, inst.Received.Count(Function(c) c = "*IDN?"))
            ' Without the editor the failure is shown and the connection is opened again.
            Dim exe = IO.Path.Combine(Application.StartupPath, "DALVIREN Arbitrary Waveform.exe")
            ' Renaming the executable makes the launch fail. The Finally puts it back so other
            ' tests still find it.
            IO.File.Move(exe, exe & ".away")
            Try
                Run(main, Sub() main.EditWaveformToolStripMenuItem.PerformClick())
            Finally
                IO.File.Move(exe & ".away", exe)
            End Try
            SyncLock Messages : Assert.Contains(Messages, Function(m) m.StartsWith("Cannot find ArbitraryWaveform Editor!")) : End SyncLock
            ' Even after the failure the connection is reopened, which is the second extra *IDN?.
            WaitUntil(main, Function() inst.Received.Count(Function(c) c = "*IDN?") = idns + 2)
            Run(main, Sub() Assert.True(main.oConn.bDevConnected))
        End Using
    End Sub

    ''' <summary>
    ''' Returns "" when a /proc entry can't be read, as for a process that has already ended, so the
    ''' search passes over it.
    ''' </summary>
    Private Function CommandLine(pid As Integer) As String
        Try
            Return IO.File.ReadAllText("/proc/" & pid & "/cmdline")
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
