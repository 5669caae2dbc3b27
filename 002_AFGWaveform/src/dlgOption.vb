' Lets the user pick the instrument interface (GPIB, serial port through the USB menu item, or
' LAN) and its address, then tests the choice by opening and closing a connection before accepting
' it. Load copies the main window's interface menu checks onto the radio buttons. Their
' CheckedChanged handlers keep those menu checks and SelectedInterface in step and enable only the
' matching input box. Shown then fills the address lists, and OK copies the inputs to shared
' globals and My.Settings before running the test. Option Compare Text makes the SelectAFG model
' comparisons case-insensitive.
Option Compare Text

Partial Public Class dlgOption
    Dim ResourceManager
    ''' <summary>
    ''' Resource manager that the Shown handler uses to look up VISA serial resources for the
    ''' AFG-3021/3031 and AFG-3022/3032 models.
    ''' </summary>
    Private _rm As NationalInstruments.Visa.ResourceManager

    Private Property rm() As NationalInstruments.Visa.ResourceManager
        Get
            Return Me._rm
        End Get
        Set(ByVal value As NationalInstruments.Visa.ResourceManager)
            Me._rm = value
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' Disabled while the test connection runs so a second click cannot start another test.
            ' It is re-enabled on every exit path, including an exception.
            OK_Button.Enabled = False
            ' All four inputs are copied whichever interface is selected. VISA_Name and
            ' VBCOMPortName both take the port box text, and the model check below decides which
            ' of the two is used.
            VBCOMPortName = cboComPort.Text
            VISA_Name = cboComPort.Text
            NI4882GPIBDescript = cboGPIBDescript.Text
            VBSOCKETIP = cboLANText.Text
            My.Settings.VBCOMPort = VBCOMPortName
            My.Settings.VISA_Name = VISA_Name
            My.Settings.NI4882GPIBName = NI4882GPIBDescript
            My.Settings.VBSOCKETIP = VBSOCKETIP

            ' Settings are stored before the connection test, so a failed test still keeps the
            ' chosen values. The dialog result is set to OK only when the test passes; after a
            ' failed test the dialog stays open.
            ' The radio button handlers set these menu checks, so they decide which interface is
            ' tested.
            If mdiMain.GPIBToolStripMenuItem.Checked = True Then
                ' The connection is opened and closed at once as a probe; only its success
                ' matters, and the connection is not kept.
                Dim xNI4882GPIB
                xNI4882GPIB = New NI4882GPIB
                xNI4882GPIB.PrimaryAddress = NI4882GPIBDescript
                If xNI4882GPIB.Connect Then
                    xNI4882GPIB.Disconnect()
                    Call Delay(100)
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    MsgBox("Connected Error!")
                End If
            ElseIf mdiMain.USBToolStripMenuItem.Checked = True Then
                Dim xVISAASRL
                Dim xVBCOM

                ' Both named models reach the port through a VISA serial session using VISA_Name,
                ' and any other model uses VBCOM with VBCOMPortName. Because of Option Compare
                ' Text, the model names match regardless of case.
                Select Case SelectAFG
                    Case "AFG-3021/AFG-3031"
                        xVISAASRL = New VISAASRL
                        xVISAASRL.PortName = VISA_Name
                        If xVISAASRL.Connect Then

                            xVISAASRL.Disconnect()
                            Call Delay(100)
                            Me.DialogResult = System.Windows.Forms.DialogResult.OK
                            Me.Close()
                        Else
                            MsgBox("Connected Error!")
                        End If
                    Case "AFG-3022/AFG-3032"
                        xVISAASRL = New VISAASRL
                        xVISAASRL.PortName = VISA_Name
                        If xVISAASRL.Connect Then
                            xVISAASRL.Disconnect()
                            Call Delay(100)
                            Me.DialogResult = System.Windows.Forms.DialogResult.OK
                            Me.Close()
                        Else
                            MsgBox("Connected Error!")
                        End If
                    Case Else
                        xVBCOM = New VBCOM
                        xVBCOM.PortName = VBCOMPortName
                        If xVBCOM.Connect Then
                            xVBCOM.Disconnect()
                            Call Delay(100)
                            Me.DialogResult = System.Windows.Forms.DialogResult.OK
                            Me.Close()
                        Else
                            MsgBox("Connected Error!")
                        End If
                End Select
            ElseIf mdiMain.LANToolStripMenuItem.Checked = True Then
                Dim xVBSOCKET
                xVBSOCKET = New VBSOCKET
                xVBSOCKET.LanIPAddress = VBSOCKETIP
                ' LAN calls ConnectDevice rather than Connect, and the address is whatever text
                ' remained after the Validating handler.
                If xVBSOCKET.ConnectDevice() Then
                    xVBSOCKET.Disconnect()
                    Call Delay(100)
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    MsgBox("Connected Error!")
                End If
            End If
            ' This line runs after both success and failure; after a success the form has already
            ' been closed.
            OK_Button.Enabled = True

        Catch exp As Exception
            ' Exceptions from the connection classes land here. The message is shown and the
            ' button is re-enabled so the user can retry.
            MsgBox(exp.Message)
            OK_Button.Enabled = True
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgOption_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim I As Integer

        ' Addresses 1 to 31 are offered. If the saved name matches none of them, SelectedIndex
        ' stays -1 and the check at the end falls back to the first entry, address 1.
        cboGPIBDescript.Items.Clear()
        For I = 1 To 31
            cboGPIBDescript.Items.Add(I)
        Next I
        cboGPIBDescript.Text = My.Settings.NI4882GPIBName

        cboComPort.Items.Clear()

        ' A new ResourceManager is created on each showing. Find with ASRL?*INSTR returns only
        ' VISA serial resources.
        rm = New NationalInstruments.Visa.ResourceManager()

        Select Case SelectAFG
            Case "AFG-3021/AFG-3031"
                MyComPortList = CType(rm.Find("ASRL?*INSTR"), String())
                If MyComPortList.Length > 0 Then
                    For I = 0 To UBound(MyComPortList)
                        cboComPort.Items.Add(MyComPortList(I))
                    Next
                End If
                cboComPort.Text = VISA_Name
            Case "AFG-3022/AFG-3032"
                MyComPortList = CType(rm.Find("ASRL?*INSTR"), String())
                If MyComPortList.Length > 0 Then
                    For I = 0 To UBound(MyComPortList)
                        cboComPort.Items.Add(MyComPortList(I))
                    Next
                End If
                cboComPort.Text = VISA_Name
            Case Else
                ' For other models, ListComPorts fills MyComPortList, and the count check guards
                ' the loop.
                Call ListComPorts(MyComPortList)
                If MyCOMPortCount > 0 Then
                    For I = 0 To UBound(MyComPortList)
                        cboComPort.Items.Add(MyComPortList(I))
                    Next
                End If
                cboComPort.Text = VBCOMPortName
        End Select


        ' When the saved port is not among those found, the last listed port is selected and
        ' copied into both globals, so the next OK tests that port. Example: saved COM9 with COM1
        ' and COM3 found selects COM3.
        If cboComPort.SelectedIndex = -1 And MyComPortList Is Nothing = False Then
            cboComPort.SelectedIndex = cboComPort.Items.Count - 1
            VBCOMPortName = cboComPort.Text
            VISA_Name = cboComPort.Text
        End If
        ' Falls back to the first entry when the earlier steps left nothing selected.
        If cboComPort.Items.Count >= 1 And cboComPort.SelectedIndex = -1 Then
            cboComPort.SelectedIndex = 0
        End If
        If cboGPIBDescript.Items.Count >= 1 And cboGPIBDescript.SelectedIndex = -1 Then
            cboGPIBDescript.SelectedIndex = 0
        End If

    End Sub

    Private Sub dlgOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before Shown. Setting a radio button raises its CheckedChanged handler, which
        ' enables the matching box, so only the other two boxes are disabled here. If no menu item
        ' is checked, no button is set and the boxes keep their designer state.
        If mdiMain.GPIBToolStripMenuItem.Checked Then
            GPIBRBtn.Checked = True
            cboComPort.Enabled = False
            cboLANText.Enabled = False

        ElseIf mdiMain.USBToolStripMenuItem.Checked Then
            COMRBtn.Checked = True
            cboGPIBDescript.Enabled = False
            cboLANText.Enabled = False
        ElseIf mdiMain.LANToolStripMenuItem.Checked Then
            LANRBtn.Checked = True
            cboComPort.Enabled = False
            cboGPIBDescript.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Each of the three radio handlers makes its own menu item the only checked one and records
    ''' SelectedInterface. Unchecking disables only that button's own box. The USB menu item pairs
    ''' with the COM port box.
    ''' </summary>
    Private Sub COMRBtnState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMRBtn.CheckedChanged
        If COMRBtn.Checked Then
            cboComPort.Enabled = True
            mdiMain.USBToolStripMenuItem.Checked = True
            mdiMain.GPIBToolStripMenuItem.Checked = False
            mdiMain.LANToolStripMenuItem.Checked = False
            SelectedInterface = "USB"
        Else
            cboComPort.Enabled = False
        End If
    End Sub

    Private Sub GPIBRBtnState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPIBRBtn.CheckedChanged
        If GPIBRBtn.Checked Then
            cboGPIBDescript.Enabled = True
            mdiMain.GPIBToolStripMenuItem.Checked = True
            mdiMain.USBToolStripMenuItem.Checked = False
            mdiMain.LANToolStripMenuItem.Checked = False
            SelectedInterface = "GPIB"
        Else
            cboGPIBDescript.Enabled = False
        End If
    End Sub

    Private Sub LANRBtnState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LANRBtn.CheckedChanged
        If LANRBtn.Checked Then
            cboLANText.Enabled = True
            mdiMain.LANToolStripMenuItem.Checked = True
            mdiMain.GPIBToolStripMenuItem.Checked = False
            mdiMain.USBToolStripMenuItem.Checked = False
            SelectedInterface = "LAN"
        Else
            cboLANText.Enabled = False
        End If
    End Sub

    Private Sub LANIPAddressValidate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLANText.Validating
        ' The pattern requires four dot-separated groups of one to three digits. This guarantees
        ' that Split yields exactly four parts and that each part converts to Int32 without
        ' overflow.
        Dim pattern As String = "^\d{1,3}\.\d{1,3}\.\d{1,3}\.\d{1,3}$"
        ' Create a Regex  
        Dim numericRegex As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex(pattern)
        ' Validate text. 
        Dim textErr As Boolean = False
        If numericRegex.IsMatch(cboLANText.Text) Then

            Dim stringArray As String() = cboLANText.Text.Split(".")
            If Convert.ToInt32(stringArray(0)) > 0 And Convert.ToInt32(stringArray(3)) > 0 Then
                Dim I As Integer
                For I = 0 To 3
                    If Convert.ToInt32(stringArray(I)) > 255 Then
                        textErr = True
                    End If
                Next
            Else
                textErr = True
            End If
        Else
            textErr = True
        End If

        ' Invalid text is not rejected with a cancel; it is replaced with 192.168.1.1. That
        ' address is then what OK tests and stores in settings.
        If textErr = True Then
            cboLANText.Text = "192.168.1.1"
        End If
    End Sub
End Class
