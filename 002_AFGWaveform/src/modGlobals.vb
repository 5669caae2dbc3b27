''' <summary>
''' Values and helpers shared by the forms and the instrument classes.
''' </summary>
Public Module modGlobals
    Public ActiveForm1 As Form1
    ' The start-up model (mdiMain.SetSelectAFG) is an AFG-3021/AFG-3031: 4096 points, ±32767, 20 MSa/s.
    Public DefaultPoints As Integer = 4096
    Public DefaultVpp As Double = 32767
    Public SampRateMax As Double = 20
    Public SelectAFG As String = "AFG-3021/AFG-3031"
    Public SelectChannel As String = ""
    Public SelectedInterface As String = "USB"
    ' Digital waveform levels; Form1 field initializers read LoLevel before any dialog sets them.
    Public HiLevel As Double = 32767
    Public LoLevel As Double = -32767
    Public ZeroLevel As Double = 0

    Public XGridlineAuto, YGridlineAuto As Boolean
    Public XGridlineVisible, XSubGridlineVisible, YGridlineVisible, YSubGridlineVisible As Boolean
    Public XGridlineSpacing, XSubGridlineSpacing, YGridlineSpacing, YSubGridlineSpacing As Double
    ' The defaults of My.Settings, which mdiMain_Load applies after the first window is drawn.
    Public GridBackgroundColor As Color = Color.FromArgb(250, 229, 211)
    Public GridPrimaryColor As Color = Color.White
    Public GridSecondaryColor As Color = Color.FromArgb(240, 240, 240)

    Public VBCOMPortName As String
    Public VISA_Name As String
    Public NI4882GPIBDescript As String
    Public VBSOCKETIP As String
    Public VISAUSBDescript As String

    Public InterruptSend As Boolean
    Public isSendOut As Boolean
    Public SendOutWaveStartPoint, SendOutWaveStopPoint, SendToMemoryAddress As Long

    ' Reference size for scaling fonts: the design size of the waveform window.
    Public DefaultFormSize As Size = New Size(948, 658)
    ' Clipboard of Copy and Cut.
    Public CopyPts() As Double
    ' The model dialog whose selectvalue tells the model family; the start-up model is family 0.
    Public afgselectvalue As dlgSelectAFG = dlgSelectAFG
    Public MyComPortList() As String
    Public MyCOMPortCount As Integer
    Public MouseLeftDownFlag As Boolean

    Public Sub ListComPorts(ByRef PortList() As String)
        PortList = System.IO.Ports.SerialPort.GetPortNames()
        MyCOMPortCount = PortList.Length
    End Sub

    ''' <summary>
    ''' Milliseconds since system start, wrapping as a 32-bit unsigned count (like winmm's).
    ''' </summary>
    Public Function timeGetTime() As Long
        Return Environment.TickCount And &HFFFFFFFFL
    End Function

    Public Function QueryPerformanceCounter(ByRef X As Long) As Short
        X = Stopwatch.GetTimestamp()
        Return 1
    End Function

    Public Function QueryPerformanceFrequency(ByRef X As Long) As Short
        X = Stopwatch.Frequency
        Return 1
    End Function

    ''' <summary>
    ''' Waits Delay_mS milliseconds while the windows keep handling their messages.
    ''' </summary>
    Public Sub Delay(ByVal Delay_mS As Long)
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Do While Watch.ElapsedMilliseconds < Delay_mS
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Y at X on the straight line through (X1, Y1) and (X2, Y2).
    ''' </summary>
    Public Function InterpolateY(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal X As Double) As Double
        If X2 = X1 Then Return Y1
        Return Y1 + (Y2 - Y1) * (X - X1) / (X2 - X1)
    End Function

    ''' <summary>
    ''' Maps Canvas so the edit area (Left, Top, EditWidth, EditHeight) has the same margins as the
    ''' waveform window, then draws on G: background, a grid of XDivisions by 8 divisions and Wave,
    ''' whose point i lies at x = i.
    ''' </summary>
    Public Sub DrawGridWave(ByVal Canvas As MyCanvas, ByVal G As Graphics, ByVal Width As Integer, ByVal Height As Integer, ByVal Left As Double, ByVal Top As Double, ByVal EditWidth As Double, ByVal EditHeight As Double, ByVal Wave() As Double, ByVal BackColor As Color, ByVal XDivisions As Integer)
        Canvas.CustomHeight = -EditHeight * 1.15
        Canvas.CustomWidth = EditWidth * 1.1
        Canvas.CustomLeft = Left - EditWidth * 0.075
        Canvas.CustomTop = Top + EditHeight * 0.05
        G.Clear(BackColor)
        Dim X0 As Integer = Canvas.CXtoPix(Left)
        Dim Y0 As Integer = Canvas.CYtoPix(Top)
        Dim W As Integer = Canvas.CWtoPix(EditWidth)
        Dim H As Integer = Canvas.CHtoPix(EditHeight)
        G.FillRectangle(New SolidBrush(GridBackgroundColor), X0, Y0, W, H)
        Dim GridPen As New Pen(GridPrimaryColor)
        For i As Integer = 1 To XDivisions - 1
            G.DrawLine(GridPen, X0 + CInt(W * i / XDivisions), Y0, X0 + CInt(W * i / XDivisions), Y0 + H)
        Next
        For i As Integer = 1 To 7
            G.DrawLine(GridPen, X0, Y0 + CInt(H * i / 8), X0 + W, Y0 + CInt(H * i / 8))
        Next
        G.DrawRectangle(Pens.Black, X0, Y0, W, H)
        If Wave Is Nothing OrElse Wave.Length < 2 Then Exit Sub
        Dim First As Integer = Math.Max(0, CInt(Math.Ceiling(Left)))
        Dim Last As Integer = Math.Min(UBound(Wave), CInt(Math.Floor(Left + EditWidth)))
        If Last <= First Then Exit Sub
        Dim Points(Last - First) As Point
        For i As Integer = First To Last
            Points(i - First) = New Point(Canvas.CXtoPix(i), Canvas.CYtoPix(Wave(i)))
        Next
        G.DrawLines(Pens.Red, Points)
    End Sub
End Module
