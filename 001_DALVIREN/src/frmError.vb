''' <summary>
''' Shows a protection, shutdown or software error for an instrument, picked by the error code
''' passed to the three-argument constructor. The Load handler turns that code into label text. The
''' clear button sends a protection-clear command through the stored connection only for codes 1 to
''' 3. Exit closes this form and then reactivates the caller form.
''' </summary>
Public Class frmError
    Public oConn As frmVISAConn
    Public oParent As Object
    ''' <summary>
    ''' Stays 0 when the parameterless constructor is used, so Load shows the generic software
    ''' error.
    ''' </summary>
    Dim iMessage As Long = 0
    'Error Type
    '1: OVP
    '2: OCP
    '3: OHP
    '4: SHUTDOWN
    '5: AC Power off

    Private Sub frmError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any code outside 1 to 5, such as 0 or a negative value, shows the generic software error
        ' text.
        Select Case iMessage
            Case 1 To 5
                Select Case iMessage
                    Case 1
                        lblErrType.Text = "OVP ERROR!"
                        lblErrMsg.Text = "Overvoltage protection has been activated."
                    Case 2
                        lblErrType.Text = "OCP ERROR!"
                        lblErrMsg.Text = "Overcurrent protection has been activated."
                    Case 3
                        lblErrType.Text = "OTP ERROR!"
                        lblErrMsg.Text = "Overvheat protection has been activated."
                    Case 4
                        lblErrType.Text = "Shutdown!"
                        lblErrMsg.Text = "The POWER switch was turned off."
                    Case 5
                        lblErrType.Text = "AC Power OFF!"
                        lblErrMsg.Text = "The POWER switch is off."
                End Select
            Case Else
                lblErrType.Text = "Software ERROR!"
                lblErrMsg.Text = "The program happened error."
        End Select

    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal oForm As Object, ByVal oConnection As frmVISAConn, ByVal iErrorType As Long)

        oParent = oForm
        oConn = oConnection
        iMessage = iErrorType

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

  
    Private Sub btnProtectClean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProtectClean.Click
        Select Case iMessage
            Case 1 To 3
                Select Case iMessage
                    Case 1
                    Case 2
                    Case 3
                    Case Else
                        Exit Sub
                End Select
                ' Only codes 1 to 3 get here, so for codes 4, 5 and anything else the button does
                ' nothing.
                oConn.sendCmd("OUTP:PROT:CLE")
        End Select
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
        ' oParent is typed Object, so Activate is bound at run time.
        oParent.Activate()
    End Sub
End Class
