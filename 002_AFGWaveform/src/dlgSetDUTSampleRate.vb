' Reads the instrument's current arbitrary-waveform sample rate when the dialog is shown, lets the
' user edit it as a value plus unit, and writes it back on OK. Shown opens a connection through
' Connect, which picks a transport object from the module-level interface settings, then queries
' the rate and splits it into a unit and a value. OK calls SetRate, which scales the value back to
' samples per second, sends the command and stores the rate in ActiveForm1. FormClosing calls
' Disconnect, so each showing of the dialog opens and closes its own connection. Option Compare
' Text makes the model and interface name comparisons case-insensitive.
Option Compare Text
Public Class dlgSetDUTSampleRate

    ''' <summary>
    ''' Declared without a type, so AFG is Object and every call on it is late-bound; each transport
    ''' class assigned in Connect only needs members with matching names.
    ''' </summary>
    Dim AFG
    Private AFGIsConnected As Boolean = False
    ''' <summary>
    ''' Holds the cursor from before the wait cursor is set, so Connect and SetRate can restore it.
    ''' </summary>
    Dim cu As Cursor = Me.Cursor

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' If SetRate fails, it shows its own message box and the dialog still closes with OK.
        SetRate()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Connect()
        AFGIsConnected = False
        Dim i As Integer
        Select Case SelectedInterface
            Case "USB", "VISA"
                ' Only these two models go through the VISA resource string: ASRL means a serial
                ' resource, and TCPIP on socket port 2268 means a raw socket. Any other string
                ' exits with AFGIsConnected still False.
                If SelectAFG = "AFG-3022/AFG-3032" Or SelectAFG = "AFG-3021/AFG-3031" Then
                    If VISA_Name.Contains("ASRL") Then
                        AFG = New VISAASRL
                        AFG.PortName = VISA_Name
                    Else
                        If VISA_Name.Contains("TCPIP") And VISA_Name.Contains("::2268::SOCKET") Then
                            AFG = New VISARAWSOCKET
                            AFG.PortName = VISA_Name
                        Else
                            Exit Sub
                        End If
                    End If
                Else
                    AFG = New VBCOM
                    AFG.PortName = VBCOMPortName
                End If

            Case "GPIB"
                AFG = New NI4882GPIB
                AFG.PortName = NI4882GPIBDescript

            Case "LAN"
                AFG = New VBSOCKET
                ' LAN sets an IP address instead of a port name. An interface matching no case
                ' leaves AFG unassigned, so the Connect call below throws and counts as a failed
                ' round.
                AFG.LanIPAddress = VBSOCKETIP
        End Select

        Try
            InterruptSend = False

            cu = Me.Cursor
            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor paint before the blocking connect attempts.
            Application.DoEvents()
            i = 0
            ' Runs at most three rounds, and each round calls Connect twice before counting a
            ' failure, so there are up to six attempts. An exception counts as one failed round.
            ' After three failures i reaches 3 and the loop ends with AFGIsConnected False.
            While Not AFGIsConnected And i < 3
                Try
                    If AFG.Connect Then
                        AFGIsConnected = True
                    Else
                        If AFG.connect Then
                            AFGIsConnected = True
                        Else
                            AFGIsConnected = False
                            i += 1
                        End If
                    End If
                Catch ex As Exception
                    AFGIsConnected = False
                    i += 1
                End Try
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Me.Cursor = cu
        End Try
    End Sub

    Private Sub Disconnect()
        ' Guards against a Connect that exited before creating a transport.
        If AFG IsNot Nothing Then
            AFG.disconnect()
        End If
        AFGIsConnected = False
    End Sub

    Private Sub SetRate()
        Dim Rate As Double
        Dim RstStr As String = ""

        Try
            If AFGIsConnected Then
                ' Does nothing unless Connect succeeded. The Decimal value is turned into text and
                ' parsed back, with only a decimal point allowed.
                Rate = Double.Parse(nupdnSamplerate.Value, Globalization.NumberStyles.AllowDecimalPoint)
                ' Scales to samples per second. For example, 2.5 with MSa/s gives 2500000, sent as
                ' "SOURce1:ARB:RATE 2500000". Sa/s is sent unchanged.
                Select Case UCase(cboFreqUnit.Text)
                    Case "MSA/S"
                        Rate *= 1000000
                    Case "KSA/S"
                        Rate *= 1000
                End Select
                If SelectChannel = "" Then
                    AFG.sendcmd("SOURce1:ARB:RATE " & CType(Rate, String))
                Else
                    ' SelectChannel is used verbatim as the command prefix, so it must carry its
                    ' own separator before "ARB:RATE".
                    AFG.sendcmd(SelectChannel & "ARB:RATE " & CType(Rate, String))
                End If
                Delay(300)
                ' Stores the computed rate, not a value read back from the instrument.
                ActiveForm1.SampleRate = Rate
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = cu
        End Try

    End Sub

    Private Sub dlgSetDUTSampleRate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs for OK, Cancel and closing the window.
        Disconnect()
    End Sub

    Private Sub dlgSetDUTSampleRate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim Rate As Double
        Dim RstStr As String = ""

        Try
            ' Even after a failed Connect the query still runs. Its failure is caught below and
            ' reported as "Connected Error!".
            If Not AFGIsConnected Then
                Connect()
            End If
            Delay(300)
            ' This model skips the query, so the controls keep the unit chosen in Load.
            If SelectAFG = "AFG-2000(SINGLE)" Then Exit Sub
            If SelectChannel = "" Then
                AFG.SendQuery("SOURce1:ARB:RATE?", RstStr)
            Else
                AFG.SendQuery(SelectChannel & "ARB:RATE?", RstStr, 300)
            End If
            ' NumberStyles.Any also accepts exponent replies such as "2.5E+06".
            Rate = Double.Parse(RstStr, Globalization.NumberStyles.Any)
            ' Picks the largest unit that keeps the value at 1 or more: 2500000 becomes 2.5 MSa/s,
            ' 250000 becomes 250 KSa/s, and 500 stays 500 Sa/s.
            Select Case Rate
                Case Is >= 1000000
                    ' The unit is set before the value, so ValueChanged clamps it against its own
                    ' unit.
                    cboFreqUnit.Text = "MSa/s"
                    nupdnSamplerate.Value = (Rate / 1000000)
                Case Is >= 1000
                    cboFreqUnit.Text = "KSa/s"
                    nupdnSamplerate.Value = (Rate / 1000)
                Case Else
                    cboFreqUnit.Text = "Sa/s"
                    nupdnSamplerate.Value = CType(Rate, Decimal)
            End Select
        Catch ex As Exception
            MsgBox("Connected Error!")
        End Try
    End Sub

    Private Sub dlgSetDUTSampleRate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Setting the index raises SelectedIndexChanged, which clamps the initial value against
        ' the first unit.
        cboFreqUnit.SelectedIndex = 0
    End Sub

    Private Sub txtMSRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case UCase(cboFreqUnit.Text)
            Case "MSA/S"
                If nupdnSamplerate.Value > SampRateMax Then
                    nupdnSamplerate.Value = SampRateMax
                End If
                If nupdnSamplerate.Value < 0.000000001 Then
                    nupdnSamplerate.Value = 0.000000001
                End If
            Case "KSA/S"
                If nupdnSamplerate.Value > SampRateMax * 1000 Then
                    nupdnSamplerate.Value = SampRateMax * 1000
                End If
                If nupdnSamplerate.Value < 0.000001 Then
                    nupdnSamplerate.Value = 0.000001
                End If
            Case "SA/S"
                If nupdnSamplerate.Value > SampRateMax * 1000000.0 Then
                    nupdnSamplerate.Value = SampRateMax * 1000000.0
                End If
                If nupdnSamplerate.Value < 0.001 Then
                    nupdnSamplerate.Value = 0.001
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The number is not rescaled when the unit changes, so 2.5 MSa/s switched to KSa/s becomes 2.5
    ''' KSa/s and is then clamped. The bounds describe the same rate in every unit: SampRateMax
    ''' MSa/s at the top and 1e-6 Sa/s at the bottom.
    ''' </summary>
    Private Sub cboUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFreqUnit.SelectedIndexChanged
        Select Case UCase(cboFreqUnit.Text)
            Case "MSA/S"
                If nupdnSamplerate.Value > SampRateMax Then
                    nupdnSamplerate.Value = SampRateMax
                End If
                If nupdnSamplerate.Value < 0.000000000001 Then
                    nupdnSamplerate.Value = 0.000000000001
                End If
            Case "KSA/S"
                If nupdnSamplerate.Value > SampRateMax * 1000 Then
                    nupdnSamplerate.Value = SampRateMax * 1000
                End If
                If nupdnSamplerate.Value < 0.000000001 Then
                    nupdnSamplerate.Value = 0.000000001
                End If
            Case "SA/S"
                If nupdnSamplerate.Value > SampRateMax * 1000000.0 Then
                    nupdnSamplerate.Value = SampRateMax * 1000000.0
                End If
                If nupdnSamplerate.Value < 0.000001 Then
                    nupdnSamplerate.Value = 0.000001
                End If
        End Select
    End Sub

#Region "UpDown events"
    ''' <summary>
    ''' Uses the same bounds as the unit handler. Assigning Value here raises ValueChanged again,
    ''' but the second pass finds the value in range and changes nothing.
    ''' </summary>
    Private Sub nupdnSamplerate_ValueChanged(sender As Object, e As EventArgs) Handles nupdnSamplerate.ValueChanged
        Select Case UCase(cboFreqUnit.Text)
            Case "MSA/S"
                If nupdnSamplerate.Value > SampRateMax Then
                    nupdnSamplerate.Value = SampRateMax
                End If
                If nupdnSamplerate.Value < 0.000000000001 Then
                    nupdnSamplerate.Value = 0.000000000001
                End If
            Case "KSA/S"
                If nupdnSamplerate.Value > SampRateMax * 1000 Then
                    nupdnSamplerate.Value = SampRateMax * 1000
                End If
                If nupdnSamplerate.Value < 0.000000001 Then
                    nupdnSamplerate.Value = 0.000000001
                End If
            Case "SA/S"
                If nupdnSamplerate.Value > SampRateMax * 1000000.0 Then
                    nupdnSamplerate.Value = SampRateMax * 1000000.0
                End If
                If nupdnSamplerate.Value < 0.000001 Then
                    nupdnSamplerate.Value = 0.000001
                End If
        End Select
    End Sub
#End Region

End Class
