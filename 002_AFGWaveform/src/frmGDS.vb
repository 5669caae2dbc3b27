' Previews and imports a waveform from a GDS oscilloscope over a serial port. When the form is
' shown it fills the port list, adding "AUTO" as the last entry. Connect opens the chosen port, or
' each listed port in turn, and keeps the first one whose model name contains "GDS". Capture reads
' a channel into WaveInt and scales it into GDSWave, which picWave draws. Insert then hands
' GDSWave to ActiveForm1. GDSFound gates Capture and WaveInt gates Insert. Option Compare Text
' makes every "=" and "<>" string test here case-insensitive, including the port-name and "AUTO"
' checks.
Option Compare Text
Imports System.ComponentModel


Public Class frmGDS
    Dim GDS As New GDSSerialPort
    Private SerialPorts() As String
    Private PortCount As Integer    
    Private GDSCanvas As MyCanvas
    Private GDSGraphic As Graphics
    ''' <summary>
    ''' Starts with one element so DrawGridWave has an array to plot before the first capture.
    ''' </summary>
    Dim GDSWave(0) As Double
    Dim WaveInt() As Integer
    Dim WaveDbl() As Double
    Dim SampleRate As Double
    Dim Channel As Integer = 1
    Dim GDSFound As Boolean = False

    ''' <summary>
    ''' View window in wave units: x runs from EditLeft across EditWidth samples, and y runs from
    ''' EditTop down through EditHeight, so from +DefaultVpp to -DefaultVpp.
    ''' </summary>
    Private EditLeft As Double = 0
    Private EditTop As Double = DefaultVpp
    Private EditWidth As Double = 25000
    Private EditHeight As Double = 2 * DefaultVpp


    Private Sub frmGDS_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Called with False while this form is active and with True again on Deactivate, so the
        ' two handlers always come as a pair.
        mdiMain.GDSNoUseFunEnable(False)
    End Sub

    Private Sub frmGDS_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        mdiMain.GDSNoUseFunEnable(True)
    End Sub

    Private Sub frmGDS_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Repainting the form forces picWave to repaint, so Me.Invalidate after a capture also
        ' redraws the wave.
        picWave.Invalidate()
    End Sub
    Private Sub picWave_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picWave.Paint
        ' The canvas is rebuilt on every paint so its unit-to-pixel mapping matches the current
        ' client size.
        GDSCanvas = New MyCanvas(picWave.ClientSize.Width, picWave.ClientSize.Height, picWave.BackColor)
        Call DrawGridWave(GDSCanvas, e.Graphics, picWave.ClientSize.Width, picWave.ClientSize.Height, EditLeft, EditTop, EditWidth, EditHeight, GDSWave, Me.BackColor, 10)
        Using BluePen As New Pen(Color.Blue, 2), YellowPen As New Pen(Color.Yellow, 5)
            ' The rectangle's left edge is at mid-width, and its width is 0.16384 of the full
            ' window's pixel width.
            e.Graphics.DrawRectangle(BluePen, GDSCanvas.CXtoPix(EditWidth * 0.5), GDSCanvas.CYtoPix(EditTop), CInt(GDSCanvas.CWtoPix(EditWidth) * 0.16384), GDSCanvas.CHtoPix(EditHeight))
            ' The three yellow lines form a triangle marker. Its base is at EditTop+20 and spans
            ' ±5% of EditWidth, and its apex is at mid-width, 5% of EditHeight below EditTop. With
            ' EditWidth 25000, the base runs from 11250 to 13750 and the apex sits at 12500.
            e.Graphics.DrawLine(YellowPen, GDSCanvas.CXtoPix(EditWidth * 0.5 - EditWidth * 0.05), GDSCanvas.CYtoPix(EditTop + 20), GDSCanvas.CXtoPix(EditWidth * 0.5 + EditWidth * 0.05), GDSCanvas.CYtoPix(EditTop + 20))
            e.Graphics.DrawLine(YellowPen, GDSCanvas.CXtoPix(EditWidth * 0.5 - EditWidth * 0.05), GDSCanvas.CYtoPix(EditTop + 20), GDSCanvas.CXtoPix(EditWidth * 0.5), GDSCanvas.CYtoPix(EditTop - EditHeight * 0.05))
            e.Graphics.DrawLine(YellowPen, GDSCanvas.CXtoPix(EditWidth * 0.5 + EditWidth * 0.05), GDSCanvas.CYtoPix(EditTop + 20), GDSCanvas.CXtoPix(EditWidth * 0.5), GDSCanvas.CYtoPix(EditTop - EditHeight * 0.05))
        End Using
    End Sub


    Private Sub frmGDS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        GDS.ProductSeries = 1
        chkConnect.ForeColor = Color.Blue
        btnCapture.Enabled = False
        btnInsert.Enabled = False

        ' With no serial ports nothing is added, not even AUTO, so Connect falls through to an
        ' empty AUTO scan and reports that no scope was found.
        PortCount = My.Computer.Ports.SerialPortNames.Count
        If PortCount > 0 Then
            ReDim Preserve SerialPorts(0 To PortCount - 1)
            For i As Integer = 0 To PortCount - 1
                SerialPorts(i) = My.Computer.Ports.SerialPortNames(i)
                cboPort.Items.Add(My.Computer.Ports.SerialPortNames(i))
                If cboPort.Items(i) = My.Settings.GDSPortName Then cboPort.Text = CStr(cboPort.Items(i))
            Next

            cboPort.Items.Add("AUTO")
            If cboPort.Text = "" Then cboPort.Text = "AUTO"
        End If
    End Sub

    Private Sub frmGDS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Exceptions during teardown are swallowed so that closing the form is never blocked
            ' by the port.
            If GDS.IsOpen Then GDS.Close()
            GDS.SerialPort1 = Nothing
            GDS.Dispose()
            GDS = Nothing

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmGDS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub chkConnect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConnect.CheckedChanged
        Try
            If chkConnect.Checked Then
                chkConnect.ForeColor = Color.Red
                chkConnect.Text = "Disconnect"
            Else
                chkConnect.ForeColor = Color.Blue
                chkConnect.Text = "Connect"
                If GDS.IsOpen Then GDS.Disconnect()
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' By the time Click runs, Checked already holds its new state and CheckedChanged has updated
    ''' the caption. Capture stays disabled after a disconnect.
    ''' </summary>
    Private Sub chkConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConnect.Click
        chkConnect.Enabled = False
        btnCapture.Enabled = False
        If chkConnect.Checked Then
            Try

                If (Trim(CStr(cboPort.SelectedItem)) <> "") And (UCase(Trim(CStr(cboPort.SelectedItem))) <> "AUTO") Then
                    GDS.PortName = CStr(cboPort.SelectedItem)
                    ' If the port is already open, no new probe happens and GDSFound keeps its
                    ' previous value.
                    If Not GDS.IsOpen Then
                        GDS.Connect()
                        ' A port counts as the scope only if its reported model name contains
                        ' "GDS". On a match the port name is saved to settings for the next
                        ' session.
                        If InStr(GDS.ModelName, "GDS", CompareMethod.Text) > 0 Then
                            GDSFound = True
                            My.Settings.GDSPortName = GDS.PortName
                            My.Settings.Save()
                            My.Settings.Reload()
                            cboPort.Text = My.Settings.GDSPortName
                        Else
                            GDSFound = False
                            GDS.Close()
                        End If

                    End If
                Else
                    ' Probes the ports in list order, skipping the AUTO entry. Each non-matching
                    ' port is closed before the next is tried, and the loop stops at the first
                    ' match.
                    For i As Integer = 0 To cboPort.Items.Count - 1
                        If Trim(UCase(cboPort.Items(i))) <> "AUTO" Then
                            GDS.PortName = CStr(cboPort.Items(i))
                            If Not GDS.IsOpen Then
                                GDS.Connect()
                                If InStr(GDS.ModelName, "GDS", CompareMethod.Text) > 0 Then
                                    GDSFound = True
                                    My.Settings.GDSPortName = GDS.PortName
                                    My.Settings.Save()
                                    My.Settings.Reload()
                                    cboPort.Text = My.Settings.GDSPortName
                                    Exit For
                                Else
                                    GDSFound = False
                                    GDS.Close()
                                End If
                            End If
                        End If

                    Next

                End If

                If GDSFound = False Then
                    chkConnect.Checked = False
                    MsgBox(" GDS oscilloscope not found!", vbExclamation)
                Else
                    btnCapture.Enabled = True
                    btnCapture.ForeColor = Color.Blue
                End If

            Catch ex As Exception
                chkConnect.Checked = False
                MsgBox(ex.ToString)
            Finally
                chkConnect.Enabled = True
            End Try
        End If
        ' Re-enables the checkbox in the unchecked path too, where the Finally above does not run.
        chkConnect.Enabled = True
    End Sub

    Private Sub chkConnect_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConnect.ClientSizeChanged

    End Sub

    Private Sub btnCapture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCapture.Click
        ' Capture does nothing until a connect has found a scope.
        If GDSFound = False Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ' ReadWave fills WaveInt and SampleRate through its by-reference arguments for the
            ' selected Channel.
            GDS.ReadWave(WaveInt, SampleRate, Channel)
            ' At least two points are required, otherwise Insert is disabled and the previously
            ' captured GDSWave stays on screen.
            If WaveInt IsNot Nothing AndAlso UBound(WaveInt) > 0 Then
                ReDim GDSWave(UBound(WaveInt))
                ' Rounds the last index to a multiple of 10, so UBound 9999 gives
                ' CInt(999.9)=1000, which makes EditWidth 10000.
                EditWidth = (CInt(UBound(WaveInt) / 10) * 10)
                For i As Integer = 0 To UBound(WaveInt)
                    ' Raw readings are treated as percent of DefaultVpp, so a reading of 50
                    ' becomes 0.5*DefaultVpp and 100 becomes DefaultVpp.
                    GDSWave(i) = WaveInt(i) / 100 * DefaultVpp
                Next
                btnInsert.Enabled = True
                btnInsert.ForeColor = Color.Blue
            Else
                btnInsert.Enabled = False
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
            Me.Invalidate()
        End Try

    End Sub

    Private Sub frmGDS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the index raises SelectedIndexChanged, which initialises Channel from the first
        ' entry.
        cboChannel.SelectedIndex = 0
    End Sub

    Private Sub cboChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChannel.SelectedIndexChanged
        ' Val reads only the leading numeric part of the text, so an entry that does not start
        ' with digits yields channel 0.
        Channel = Val(cboChannel.Text)
    End Sub

    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        ' Ignores clicks before the first capture has filled WaveInt.
        If WaveInt Is Nothing Then Exit Sub
        ' use the points array of the active form
        ActiveForm1.FillPointToWaveArray_GDS3k(GDSWave)
        ' The undo snapshot is taken after the points are written, and only then is the active
        ' form redrawn.
        ActiveForm1.SaveToUndo()
        ActiveForm1.RedrawForm(True)
    End Sub

    Private Sub cboPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPort.SelectedIndexChanged

    End Sub


   
    Private Sub lblDSOPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub picWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picWave.Click

    End Sub

 
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub GDS3K_File_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GDS3K_File_Open.Click
        Dim OpenDialog As New OpenFileDialog
        Dim inpStream As IO.StreamReader
        ' Only .CSV files are offered in the dialog.
        OpenDialog.Filter = "GDS-3000 files (*.CSV)|*.CSV"
        If OpenDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            inpStream = New IO.StreamReader(OpenDialog.FileName)
            inpStream.Close()
        End If
        ' The dialog is disposed whether or not the user confirmed.
        OpenDialog.Dispose()
    End Sub
End Class
