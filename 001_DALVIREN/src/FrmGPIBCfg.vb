''' <summary>
''' A dialog for choosing a VISA instrument resource: a serial port, a TCP/IP socket or a GPIB
''' address. The first time it is activated, it parses the last saved resource string from settings,
''' checks the matching option and fills in its numeric fields. When OK is pressed, it builds a new
''' string from whichever option is checked and sets DialogResult, so the caller can read
''' sResourceString. Editing any numeric field checks that field's option, so the group edited last
''' decides which string is built.
''' </summary>
Public Class FrmGPIBCfg
    ''' <summary>
    ''' This holds the result. The constructor can seed it, but Activated ignores it and reads
    ''' My.Settings. OK overwrites it, and Cancel leaves it as it was.
    ''' </summary>
    Public sResourceString As String = ""
    Private bLoaded As Boolean = False

    Private Sub FrmGPIBCfg_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated runs every time the form regains focus. bLoaded limits the parsing to the
        ' first activation, so the user's edits are not reset later.
        If (My.Settings.sLastVISAresource <> "") And Not (bLoaded) Then
            bLoaded = True 'load only once
            Dim vSplit(), vIPSplit() As String
            Dim sSplit As String
            Dim nInStr As Integer
            vSplit = Split(My.Settings.sLastVISAresource, "::")
            ' All three options are cleared here, and exactly one of them is checked below.
            ' Assigning the numeric values also fires their AfterChangeValue handlers, which check
            ' the same option.
            rdoGPIB.Checked = False : rdoIP.Checked = False : rdoUSB.Checked = False
            If vSplit.GetLength(0) > 0 Then
                nInStr = InStr(vSplit(0), "ASRL")
                If nInStr > 0 Then 'COM Port
                    rdoUSB.Checked = True
                    sSplit = Replace(vSplit(0), "ASRL", "")
                    numUsbCommNo.Value = Val(sSplit)
                Else
                    nInStr = InStr(vSplit(0), "TCPIP")
                    If nInStr > 0 Then 'IP
                        vIPSplit = Split(vSplit(1), ".")
                        rdoIP.Checked = True
                        numIP1.Value = vIPSplit(0)
                        numIP2.Value = vIPSplit(1)
                        numIP3.Value = vIPSplit(2)
                        numIP4.Value = vIPSplit(3)
                    Else 'GPIB
                        ' Any first field without ASRL or TCPIP is treated as GPIB. For example,
                        ' GPIB::12::INSTR gives address 12.
                        rdoGPIB.Checked = True
                        rangeBPIBAddr.Value = vSplit(1)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub FrmGPIBCfg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal sConnStr As String)
        MyBase.New()
        sResourceString = sConnStr
        InitializeComponent()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If rdoUSB.Checked Then
            ' XX is replaced by the port number, so COM 3 gives ASRL3::INSTR, which is the form
            ' Activated parses.
            sResourceString = Replace("ASRLXX::INSTR", "XX", CStr(numUsbCommNo.Value.ToString))
        ElseIf rdoIP.Checked Then
            Dim sAddress As String = CStr(numIP1.Value) & "." & CStr(numIP2.Value) & "." & CStr(numIP3.Value) & "." & CStr(numIP4.Value)
            sResourceString = Replace("TCPIP0::XX::2268::SOCKET", "XX", sAddress)
        Else
            sResourceString = Replace("GPIB::XX::INSTR", "XX", rangeBPIBAddr.Value.ToString)
        End If
        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = DialogResult.OK
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Changing any octet selects the IP option.
    ''' </summary>
    Private Sub numIP1_AfterChangeValue(ByVal sender As Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles numIP1.AfterChangeValue
        rdoIP.Checked = True
    End Sub

    Private Sub numIP2_AfterChangeValue(ByVal sender As Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles numIP2.AfterChangeValue
        rdoIP.Checked = True
    End Sub
    Private Sub numIP3_AfterChangeValue(ByVal sender As Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles numIP3.AfterChangeValue
        rdoIP.Checked = True
    End Sub
    Private Sub numIP4_AfterChangeValue(ByVal sender As Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles numIP4.AfterChangeValue
        rdoIP.Checked = True
    End Sub

    Private Sub numUsbCommNo_AfterChangeValue(ByVal sender As Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles numUsbCommNo.AfterChangeValue
        rdoUSB.Checked = True
    End Sub

    Private Sub rangeBPIBAddr_AfterChangeValue(ByVal sender As Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles rangeBPIBAddr.AfterChangeValue
        rdoGPIB.Checked = True

    End Sub

    ''' <summary>
    ''' The whole number is selected on focus, so typing replaces the octet instead of appending to
    ''' it.
    ''' </summary>
    Private Sub numIP1_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numIP1.GotFocus
        Dim v As String
        v = CStr(numIP1.Value)
        numIP1.Select(0, v.Length)
    End Sub
    Private Sub numIP2_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numIP2.GotFocus
        Dim v As String
        v = CStr(numIP2.Value)
        numIP2.Select(0, v.Length)
    End Sub
    Private Sub numIP3_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numIP3.GotFocus
        Dim v As String
        v = CStr(numIP3.Value)
        numIP3.Select(0, v.Length)
    End Sub
    Private Sub numIP4_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numIP4.GotFocus
        Dim v As String
        v = CStr(numIP4.Value)
        numIP4.Select(0, v.Length)
    End Sub

    ''' <summary>
    ''' The numeric keypad's decimal key acts as Tab and moves to the next field, so an address can
    ''' be typed as dotted digits. The main keyboard's period key is not handled here.
    ''' </summary>
    Private Sub numIP1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles numIP1.KeyDown, numIP2.KeyDown, numIP3.KeyDown, numIP4.KeyDown
        If e.KeyCode = Keys.Decimal Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
