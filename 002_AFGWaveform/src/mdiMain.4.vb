' Fills a caller's Double array with waveform samples from four kinds of file: two big-endian
' binary layouts told apart by total file size, a binary layout with a fixed 326-byte prefix, a
' one-number-per-line text file, and a comma-separated text file with a three-line header. Each
' reader returns False when it fails and sets the shared WaveLength; the CSV reader also sets
' WaveStart and SRate. The other handlers respond to toolbar and menu events. They arrange the
' toolstrips and start a send or import by setting isSendOut before showing frmSendOutProgress.
' They also turn the four typed selection boxes into a clamped selection or zoom on ActiveForm1,
' and open setting dialogs. The selection handlers use DefaultPoints and DefaultVpp as bounds and
' call SaveToUndo before redrawing or zooming.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.IO

Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form

#Region "File operations"

    '*************************************************************************************
    ' Name:		Read_DALVIREN_ArbFile
    ' Inputs:	2, Incoming path of file to read (FileName)
    '			   Point Array (PointArray)
    ' Returns:  True if successful, False if not
    '
    ' Description: Subroutine reads values from filename into point array
    '
    '*************************************************************************************
    Private Function Read_DALVIREN_ArbFile(ByVal FileName As String, ByRef PointArray() As Double) As Boolean

        Dim dummy As Boolean = False
        Dim badSave As Boolean = False
        Dim errstr As String
        ' The stream is opened before the name checks below so that its Length can pick the
        ' layout; FileStream throws to the caller if the file cannot be opened.
        Dim ArbReader As FileStream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
        Dim BinReader As BinaryReader = New BinaryReader(ArbReader)

        Dim style As System.Globalization.NumberStyles
        style = System.Globalization.NumberStyles.Any

        Dim dummyInt As Integer = -3
        Dim DataPoint As Integer = -3
        Dim bValueOk As Boolean

        Dim intNullByteCount_PW As Integer
        Dim bArbName As Byte
        Dim rawHeader() As Byte
        Dim DataCount As Short

        Dim intSegmentSize_Sample As Integer
        Dim intChannelIni_Sample As Integer
        Dim intDataPoint As Integer

        '*************
        'BEGIN EXECUTION
        '*************
        If ArbReader.Length = 8244 Then        'PW Arb
            ' An 8244-byte file is read as the shorter layout: 12 + 4 + 8 + 24 = 48 header bytes,
            ' 4096 two-byte samples (8192 bytes) and a 4-byte checksum. Any other size goes to the
            ' Else branch, whose fields add up to 64 + 8192 + 4 = 8260 bytes.
            If Trim(FileName) <> "" And My.Computer.FileSystem.FileExists(FileName) = True Then
                Try

                    ' FileChecksum is shared state. It is reset here and then fed every header and
                    ' sample block except the trailing four checksum bytes.
                    CalCSUM_Reset(FileChecksum)

                    Dim strFileType As String
                    Dim intFileVersion As UInteger
                    Dim intNumber_PW As Integer
                    Dim strArbName_PW As String
                    Dim strArbNameLong_PW As String

                    '(40) File Type 
                    rawHeader = BinReader.ReadBytes(12) '(12)File Type 
                    strFileType = System.Text.Encoding.UTF8.GetString(rawHeader)
                    CalCSUM_APS(rawHeader, FileChecksum)

                    rawHeader = BinReader.ReadBytes(4)
                    CalCSUM_APS(rawHeader, FileChecksum)
                    ' Multi-byte fields are stored most significant byte first. Reversing them
                    ' lets BitConverter decode them, because it uses the machine's byte order
                    ' (little-endian on usual Windows hardware).
                    Array.Reverse(rawHeader)
                    intNumber_PW = BitConverter.ToInt32(rawHeader, 0)     '(4)Number of Arbs

                    rawHeader = BinReader.ReadBytes(8) '(8)Arb Initial_String  
                    CalCSUM_APS(rawHeader, FileChecksum)
                    strArbName_PW = System.Text.Encoding.UTF8.GetString(rawHeader)

                    rawHeader = BinReader.ReadBytes(24) '(24)Arb Name  
                    CalCSUM_APS(rawHeader, FileChecksum)
                    strArbNameLong_PW = System.Text.Encoding.UTF8.GetString(rawHeader)

                    ' WaveLength is fixed at 4096 here, matching the 8192 sample bytes of this
                    ' layout.
                    WaveLength = 4096

                    ReDim PointArray(WaveLength - 1)
                    For DataPoint = 0 To 4095

                        rawHeader = BinReader.ReadBytes(2) '(2)Data1 last byte
                        CalCSUM_APS(rawHeader, FileChecksum)
                        Array.Reverse(rawHeader)
                        ' Each sample is a signed 16-bit value, so the 4096 entries range from
                        ' -32768 to 32767, stored as Double.
                        PointArray(DataPoint) = BitConverter.ToInt16(rawHeader, 0)

                    Next

                    Dim intChecksum As UInteger
                    rawHeader = BinReader.ReadBytes(4) '(4)Checksum 
                    Array.Reverse(rawHeader)
                    intChecksum = BitConverter.ToUInt32(rawHeader, 0)

                    ' Under Option Compare Text this comparison ignores case, so a name field
                    ' starting with arb also passes. In this layout the name prefix is the only
                    ' test before success.
                    If Mid(strArbName_PW, 1, 3) <> "ARB" Then
                        If languageOK = True Then
                            errstr = "File format error!"
                        Else
                            errstr = "文件格式错误！"
                        End If
                        MsgBox(errstr)
                        Return False
                    End If

                    BinReader.Close()
                    ArbReader.Close()
                    ' GoTo leaves the Try block. The Finally still runs and closes the stream
                    ' again, which a FileStream allows.
                    GoTo EndPW
                Catch ex As Exception
                    ' Any failure in reading or decoding returns False, for example a short read
                    ' that leaves BitConverter fewer than two bytes. The Finally block still
                    ' closes the stream.
                    Return False
                Finally
                    If ArbReader IsNot Nothing Then
                        ArbReader.Close()
                    End If
                End Try

EndPW:
            End If
        Else    'Normal Arb
            If Trim(FileName) <> "" And My.Computer.FileSystem.FileExists(FileName) = True Then
                Try

                    CalCSUM_Reset(FileChecksum)

                    Dim strFileType As String                 '(40) File Type Arb Initial
                    Dim intFileVersion As UInteger

                    Dim intNumber As Integer            '(4)Number of Arbs
                    Dim strArbName As String            '(8)Arb Name
                    Dim strArbNameLong As String        '(24)Long Arb Name
                    Dim FlagA, FlagB As Short            '(2)FlagA and FlagB

                    Dim intStride As Short              '(2)Stride
                    Dim intReserve As Short             '(2)Reserve
                    Dim intAvgPts As Short              '(2)Average Points
                    Dim intActLength As Short           '(2)Active Points
                    Dim intBurstCount As Short          '(2)Burst Count

                    '(40) File Type 
                    rawHeader = BinReader.ReadBytes(12) '(12)File Type 
                    strFileType = System.Text.Encoding.UTF8.GetString(rawHeader)
                    CalCSUM(rawHeader, FileChecksum)

                    rawHeader = BinReader.ReadBytes(4)
                    CalCSUM(rawHeader, FileChecksum)
                    Array.Reverse(rawHeader)
                    intNumber = BitConverter.ToInt32(rawHeader, 0)     '(4)Number of Arbs

                    rawHeader = BinReader.ReadBytes(8) '(8)Arb Initial_String  
                    CalCSUM(rawHeader, FileChecksum)
                    strArbName = System.Text.Encoding.UTF8.GetString(rawHeader)

                    rawHeader = BinReader.ReadBytes(24) '(24)Arb Name  
                    CalCSUM(rawHeader, FileChecksum)
                    strArbNameLong = System.Text.Encoding.UTF8.GetString(rawHeader)

                    ' The longer layout adds four 16-bit fields after the name. Only FlagB is
                    ' tested later, and it must equal 3.
                    rawHeader = BinReader.ReadBytes(2) '(2)Flags A 
                    CalCSUM(rawHeader, FileChecksum)
                    Array.Reverse(rawHeader)
                    FlagA = BitConverter.ToInt16(rawHeader, 0)

                    rawHeader = BinReader.ReadBytes(2) '(2)Flags B
                    CalCSUM(rawHeader, FileChecksum)
                    Array.Reverse(rawHeader)
                    FlagB = BitConverter.ToInt16(rawHeader, 0)

                    rawHeader = BinReader.ReadBytes(2) '(2)Stride
                    CalCSUM(rawHeader, FileChecksum)
                    Array.Reverse(rawHeader)
                    intStride = BitConverter.ToInt16(rawHeader, 0)

                    rawHeader = BinReader.ReadBytes(2) '(2)Reserve
                    CalCSUM(rawHeader, FileChecksum)
                    Array.Reverse(rawHeader)
                    intReserve = BitConverter.ToInt16(rawHeader, 0)

                    ' These eight bytes are skipped but still fed to the checksum, which brings
                    ' the header to 64 bytes.
                    rawHeader = BinReader.ReadBytes(8) '(8)Previous for future expansion
                    CalCSUM(rawHeader, FileChecksum)

                    WaveLength = 4096

                    ReDim PointArray(WaveLength - 1)
                    DataPoint = 0
                    ' This is a post-test loop. It still fills exactly indexes 0 to 4095, because
                    ' the test follows the increment.
                    Do                                                  '(8192)Data1 
                        rawHeader = BinReader.ReadBytes(2)
                        CalCSUM(rawHeader, FileChecksum)
                        Array.Reverse(rawHeader)
                        PointArray(DataPoint) = BitConverter.ToInt16(rawHeader, 0)
                        DataPoint = DataPoint + 1
                    Loop Until DataPoint > 4095

                    rawHeader = BinReader.ReadBytes(4)                 '(4)Checksum 
                    Array.Reverse(rawHeader)
                    Dim intChecksum As UInteger = BitConverter.ToUInt32(rawHeader, 0)

                    ' The file is rejected in three cases: the name does not start with ARB
                    ' (case-insensitive), FlagB is not 3, or the stored checksum differs from
                    ' FileChecksum. A file whose sample bytes were changed without updating its
                    ' last four bytes fails the third test.
                    If (Mid(strArbName, 1, 3) <> "ARB") Or (FlagB <> &H3S) Or intChecksum <> FileChecksum Then
                        If languageOK = True Then
                            errstr = "File format error!"
                        Else
                            errstr = "文件格式错误！"
                        End If
                        MsgBox(errstr)
                        Return False
                    End If

                    BinReader.Close()
                    ArbReader.Close()
                    GoTo EndNormal
                Catch ex As Exception
                    Return False
                Finally
                    If ArbReader IsNot Nothing Then
                        ArbReader.Close()
                    End If
                End Try

EndNormal:
            End If
        End If

        ' Both branches reach this line after success; every error path has already returned
        ' False.
        Return True

    End Function
    ''' <summary>
    ''' Reads a binary waveform made of a fixed 326-byte prefix followed by 4096 16-bit samples. It
    ''' fills PointArray, sets WaveLength to 4096, and returns False on a blank name, a missing file
    ''' or a read failure.
    ''' </summary>
    Private Function Read_APS_ArbFile(ByVal FileName As String, ByRef PointArray() As Double) As Boolean

        Dim dummy As Boolean = False
        Dim badSave As Boolean = False
        Dim ArbReader As FileStream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
        Dim BinReader As BinaryReader = New BinaryReader(ArbReader)

        Dim rawHeader() As Byte

        '*************
        'BEGIN EXECUTION
        '*************
        If Trim(FileName) <> "" And My.Computer.FileSystem.FileExists(FileName) = True Then
            Try
                ' The first 326 bytes are read and discarded without any check; the samples start
                ' right after them.
                rawHeader = BinReader.ReadBytes(326)
                WaveLength = 4096
                ReDim PointArray(4095)
                Dim DataPoint As Integer = 0

                ' No bytes are reversed and no checksum is kept, so each pair is decoded in the
                ' machine's byte order. A file shorter than 326 + 8192 = 8518 bytes makes
                ' BitConverter throw, and the function returns False.
                Do
                    rawHeader = BinReader.ReadBytes(2)
                    PointArray(DataPoint) = BitConverter.ToInt16(rawHeader, 0)
                    DataPoint = DataPoint + 1
                Loop Until DataPoint > 4095

                BinReader.Close()
                ArbReader.Close()
                GoTo EndSub
            Catch ex As Exception
                Return False
            Finally
                If ArbReader IsNot Nothing Then
                    ArbReader.Close()
                End If
            End Try

EndSub:
            ' Success path; the Finally block has closed the stream before control arrives here.
            Return True
        End If

        Return False

    End Function
    ''' <summary>
    ''' Reads one number per line into a 4096-entry array, treating each value as an unsigned 16-bit
    ''' word to be stored signed. Lines after the 4096th are ignored, and entries past the last line
    ''' read stay 0 because ReDim clears the array.
    ''' </summary>
    Private Function ReadArbTxtFile(ByVal FileName As String, ByRef PointArray() As Double) As Boolean

        Dim PointCounter As Integer
        Dim arbStreamReader As StreamReader
        Dim dblDataPoint As Double
        Dim DataString As String
        Dim style As System.Globalization.NumberStyles
        style = System.Globalization.NumberStyles.Any
        PointCounter = 0

        If Trim(FileName) <> "" And My.Computer.FileSystem.FileExists(FileName) = True Then
            Try
                arbStreamReader = New StreamReader(FileName, False)
                WaveLength = 4096
                ReDim PointArray(4095)
                ' Peek returns -1 at end of file, which ends the loop. The index test ends it at
                ' 4096 entries, since UBound is 4095.
                While arbStreamReader.Peek > 0 And PointCounter <= UBound(PointArray)
                    DataString = arbStreamReader.ReadLine()
                    ' A blank or non-numeric line makes Parse throw, and the whole read returns
                    ' False.
                    dblDataPoint = Double.Parse(DataString, style)
                    ' For example, 65535 becomes -1 and 32768 becomes -32768, while 1000 and -5
                    ' pass unchanged.
                    If dblDataPoint <= 32767 Then
                        PointArray(PointCounter) = dblDataPoint
                    Else
                        PointArray(PointCounter) = dblDataPoint - 65536
                    End If

                    PointCounter = PointCounter + 1
                End While
                GoTo EndSub

            Catch ex As Exception
                Return False
            Finally
                If arbStreamReader IsNot Nothing Then
                    arbStreamReader.Close()
                End If
            End Try

EndSub:
            Return True
        End If

        Return False

    End Function
    ''' <summary>
    ''' Reads a comma-separated text file whose first three lines give start, length and sample rate
    ''' in any order, followed by one sample per line in the first column. The first pass only
    ''' checks the header; the second re-reads it, sizes PointArray from WaveLength and fills it.
    ''' </summary>
    Private Function ReadArbFile(ByVal FileName As String, ByRef PointArray() As Double) As Boolean

        Dim DataArray() As String
        Dim DataString As String
        Dim FileStatus As Boolean
        Dim checkLength As Boolean
        Dim checkSampleRate As Boolean
        Dim style As System.Globalization.NumberStyles
        Dim arbStreamReader As StreamReader
        Dim arbDataReader As StreamReader
        Dim dblDataPoint As Double
        Dim dummyInt As Integer
        Dim errstr As String
        checkLength = False
        checkSampleRate = False
        style = System.Globalization.NumberStyles.Any
        dummyInt = -3
        Dim DataPoint As Integer
        DataPoint = -3

        If Trim(FileName) <> "" And My.Computer.FileSystem.FileExists(FileName) = True Then
            Try
                ' dummyInt starts at -3, so this pass reads at most three lines. Keys are matched
                ' after spaces are removed and case is lowered. A header line without a comma
                ' makes DataArray(1) throw, and the function returns False.
                arbStreamReader = New StreamReader(FileName, False)
                'Execute until end of stream. Gather file parameters

                While arbStreamReader.Peek > 0 And dummyInt < 0
                    If dummyInt < 0 Then           'Not yet reading data points part of file. First few lines
                        DataString = arbStreamReader.ReadLine()
                        DataArray = Split(DataString, ",")

                        Select Case LCase(Trim(Replace(DataArray(0), " ", "")))
                            Case "start:", "start"
                                ' WaveStart, WaveLength and SRate are shared fields of the form.
                                ' They are overwritten as soon as their lines are read, even if
                                ' the file is rejected afterwards.
                                WaveStart = Long.Parse(DataArray(1), style)        'instead of val
                            Case "length:", "length"
                                WaveLength = Long.Parse(DataArray(1), style)
                                ' A negative length marks the header invalid. A length of zero is
                                ' accepted and gives an empty array in the second pass.
                                If WaveLength >= 0 Then
                                    checkLength = True
                                Else
                                    checkLength = False
                                End If
                            Case "sample rate:", "sample rate", "samplerate:", "samplerate"
                                SRate = Double.Parse(DataArray(1), style)
                                checkSampleRate = True
                        End Select
                    End If
                    dummyInt = dummyInt + 1
                End While
                arbStreamReader.Close()
                ' Both a non-negative length and a sample rate must appear within the first three
                ' lines; a start line is optional.
                If checkLength = False Or checkSampleRate = False Then
                    If languageOK = True Then
                        errstr = "File format error!"
                    Else
                        errstr = "文件格式错误！"
                    End If
                    MsgBox(errstr)
                    Return False
                End If

NotOldFormat:
                ' The file is reopened so that its header is consumed again. DataPoint starts at
                ' -3, so indexes -3 to -1 cover the three header lines and sample 0 is the fourth
                ' line.
                arbDataReader = New StreamReader(FileName, False)
                ReDim PointArray(WaveLength - 1)
                ' Reading stops at end of file or after WaveLength samples. With Length 1000 and
                ' 5000 data lines, only the first 1000 are kept; with fewer lines than the length,
                ' the tail stays 0.
                While arbDataReader.Peek > 0 And DataPoint <= UBound(PointArray)

                    If DataPoint < 0 Then
                        DataString = arbDataReader.ReadLine()
                        DataArray = Split(DataString, ",")
                        Select Case LCase(Trim(Replace(DataArray(0), " ", "")))
                            Case "start:", "start"
                                WaveStart = Long.Parse(DataArray(1), style)       'instead of val
                            Case "length:", "length"
                                WaveLength = Long.Parse(DataArray(1), style)
                                If WaveLength >= 0 Then
                                    checkLength = True
                                Else
                                    checkLength = False
                                End If
                            Case "sample rate:", "sample rate", "samplerate:", "samplerate"
                                SRate = Double.Parse(DataArray(1), style)
                                checkSampleRate = True
                        End Select
                    ElseIf DataPoint >= 0 Then
                        DataString = arbDataReader.ReadLine()
                        DataArray = Split(DataString, ",")
                        ' Only the first field of each data line is used, so any further columns
                        ' are ignored. Values are stored as parsed, without the 16-bit conversion
                        ' used by the plain text reader.
                        dblDataPoint = Double.Parse(DataArray(0), style)
                        PointArray(DataPoint) = dblDataPoint
                    End If
                    DataPoint = DataPoint + 1
                End While

                GoTo EndSub

            Catch ex As Exception
                Return False
            Finally
                ' Both readers are closed here on every exit path, including the GoTo and the
                ' error returns.
                If arbStreamReader IsNot Nothing Then
                    arbStreamReader.Close()
                End If
                If arbDataReader IsNot Nothing Then
                    arbDataReader.Close()
                End If
            End Try

EndSub:
            Return True
        End If

        Return False
    End Function
#End Region

#Region "Language Support Routines"
    ''' <summary>
    ''' Switches the six waveform math menu items (add, subtract, multiply, absolute, invert,
    ''' mirror) on or off together.
    ''' </summary>
    Public Sub EableMathFunction(ByVal En As Boolean)
        If En Then
            AddToolStripMenuItem.Enabled = True
            SubtractToolStripMenuItem.Enabled = True
            MultiplyToolStripMenuItem.Enabled = True
            AbsoluteToolStripMenuItem.Enabled = True
            InvertToolStripMenuItem.Enabled = True
            MirrorToolStripMenuItem.Enabled = True
        Else
            AddToolStripMenuItem.Enabled = False
            SubtractToolStripMenuItem.Enabled = False
            MultiplyToolStripMenuItem.Enabled = False
            AbsoluteToolStripMenuItem.Enabled = False
            InvertToolStripMenuItem.Enabled = False
            MirrorToolStripMenuItem.Enabled = False
        End If

    End Sub
#End Region

    Private Sub mdiMain_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles Me.Scroll

    End Sub

    ''' <summary>
    ''' Places the four toolstrips in one row, left to right, each 5 pixels after the previous one's
    ''' right edge, using their sizes when the form is first shown. It also attaches PrintDocument1
    ''' to the page setup dialog with landscape as the default.
    ''' </summary>
    Private Sub mdiMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        FileToolStrip.Location = New System.Drawing.Point(0, 0)

        EditToolStrip.Location = New System.Drawing.Point(FileToolStrip.Size.Width + 5, 0)
        ToolStrip1.Location = New System.Drawing.Point(EditToolStrip.Location.X + EditToolStrip.Size.Width + 5, 0)
        WaveFormToolsToolStrip.Location = New System.Drawing.Point(ToolStrip1.Location.X + ToolStrip1.Size.Width + 5, 0)

        PageSetupDialog1.Document = PrintDocument1
        PageSetupDialog1.PageSettings.Landscape = True

    End Sub

#Region "Menu"

#Region "Toolbar"

    ''' <summary>
    ''' Uses the same progress dialog as the send command. isSendOut is cleared here, while the send
    ''' handler sets it to True before its ShowDialog call.
    ''' </summary>
    Private Sub ImportAFGToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportAFGToolStripMenuItem.Click, ImportAFGToolStripButton.Click
        isSendOut = False
        frmSendOutProgress.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Sets the shared send range and target address from the active child's selection, then shows
    ''' the progress dialog modally with isSendOut set to True.
    ''' </summary>
    Private Sub SendOutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendOutToolStripMenuItem.Click, SendToAFGToolStripButton.Click

        Dim StartPoint As Long, EndPoint As Long
        If ActiveMdiChild Is Nothing Then Exit Sub
        ' With no selection (start equal to end), or a start beyond EndPosition, the whole
        ' waveform from 0 to EndPosition goes to address 0. Otherwise the selected start serves as
        ' both first point and address, and the end is clamped: a selection of 100 to 5000 with
        ' EndPosition 4095 sends points 100 to 4095 to address 100.
        If ActiveForm1.SelectStartX = ActiveForm1.SelectEndX Or ActiveForm1.SelectStartX > ActiveForm1.EndPosition Then
            SendOutWaveStartPoint = 0
            SendOutWaveStopPoint = ActiveForm1.EndPosition
            SendToMemoryAddress = 0
        Else
            SendOutWaveStartPoint = ActiveForm1.SelectStartX
            If ActiveForm1.SelectEndX <= ActiveForm1.EndPosition Then
                SendOutWaveStopPoint = ActiveForm1.SelectEndX
            Else
                SendOutWaveStopPoint = ActiveForm1.EndPosition
            End If
            SendToMemoryAddress = ActiveForm1.SelectStartX

        End If
        isSendOut = True
        frmSendOutProgress.ShowDialog(Me)

    End Sub
#End Region

#Region "Editbar"
    ''' <summary>
    ''' Shows or hides the file toolstrip to match the menu check mark; PerformLayout makes the form
    ''' re-arrange its docked controls at once.
    ''' </summary>
    Private Sub FileToolStripMenuItem_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.CheckStateChanged
        FileToolStrip.Visible = FileToolStripMenuItem.Checked
        PerformLayout() ' as in ToolBarToolStripMenuItem_Click
    End Sub

    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.Click

    End Sub

    Private Sub EditToolStripMenuItem_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.CheckStateChanged
        EditToolStrip.Visible = EditToolStripMenuItem.Checked
        PerformLayout() ' as in ToolBarToolStripMenuItem_Click
    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click

    End Sub

    Private Sub PeriodOrNumberToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub


#End Region

#End Region


    ''' <summary>
    ''' Applies the four typed values (X start, X length, Y start and Y stop) as the active child's
    ''' selection. A value that fails to parse ends the handler with nothing changed. The style
    ''' allows surrounding spaces, a sign and thousands separators, and Long parsing accepts a
    ''' decimal point only with zero fractional digits.
    ''' </summary>
    Private Sub SelectToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectToolStripButton.Click
        Dim i As Long, j As Long, k As Long, m As Long, StartPoint As Long, StopPoint As Long
        Dim style As System.Globalization.NumberStyles
        style = System.Globalization.NumberStyles.AllowLeadingWhite Or _
        System.Globalization.NumberStyles.AllowTrailingWhite Or _
        System.Globalization.NumberStyles.AllowLeadingSign Or _
        System.Globalization.NumberStyles.AllowDecimalPoint Or _
        System.Globalization.NumberStyles.AllowThousands
        If ActiveMdiChild Is Nothing Then Exit Sub

        If Not Long.TryParse(SelectedXToolStripTextBox.Text, style, Nothing, i) Then Exit Sub 'instead of val
        If Not Long.TryParse(SelectedXLengthToolStripTextBox.Text, style, Nothing, j) Then Exit Sub

        If Not Long.TryParse(SelectedYToolStripTextBox.Text, style, Nothing, k) Then Exit Sub
        If Not Long.TryParse(SelectedYStopToolStripTextBox.Text, style, Nothing, m) Then Exit Sub
        i = Long.Parse(SelectedXToolStripTextBox.Text, style)


        ' Example: start 100 with length -30 becomes start 70 with length 30, the same span
        ' counted forwards.
        If j < 0 Then                           'Convert from negative length to positive
            i = i + j
            j = Math.Abs(j)
        End If

        If k > m Then                           'If for some reason start value higher than end value, swap them.
            Dim kk As Double
            kk = k : k = m : m = kk
        End If
        ' The X span is clamped to 0..DefaultPoints and the Y range to -DefaultVpp..DefaultVpp.
        ' With DefaultPoints at 4096, start 4000 and length 500 give length 96.
        If i < 0 Then i = 0
        If i + j > DefaultPoints Then j = DefaultPoints - i
        If k < -DefaultVpp Then k = -DefaultVpp
        If m > DefaultVpp Then m = DefaultVpp
        ' The clamped values are written back to the boxes. SelectEndX is set to start plus length
        ' here, whereas ViewToSelectedToolStripButton_Click stores start plus length minus one.
        SelectedXToolStripTextBox.Text = FormatNumber(i, 0, , , True)
        SelectedXLengthToolStripTextBox.Text = FormatNumber(j, 0, , , True)
        SelectedYToolStripTextBox.Text = FormatNumber(k, 0, , , True)
        SelectedYStopToolStripTextBox.Text = FormatNumber(m, 0, , , True)
        ActiveForm1.SelectStartX = i
        ActiveForm1.SelectEndX = i + j
        ActiveForm1.SelectStartY = k
        ActiveForm1.SelectEndY = m
        ' The undo snapshot is taken after the new selection is set and before the redraw.
        ActiveForm1.SaveToUndo()
        ActiveForm1.RedrawForm(True)

    End Sub

    ''' <summary>
    ''' Zooms the active child to the typed range and then clears its selection. The range is kept
    ''' at least 8 units wide in both X and Y.
    ''' </summary>
    Private Sub ViewToSelectedToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewToSelectedToolStripButton.Click
        Dim i As Long, j As Long, k As Long, m As Long, StartPoint As Long, StopPoint As Long
        Dim style As System.Globalization.NumberStyles
        style = System.Globalization.NumberStyles.AllowLeadingWhite Or _
        System.Globalization.NumberStyles.AllowTrailingWhite Or _
        System.Globalization.NumberStyles.AllowLeadingSign Or _
        System.Globalization.NumberStyles.AllowDecimalPoint Or _
        System.Globalization.NumberStyles.AllowThousands

        If ActiveMdiChild Is Nothing Then Exit Sub
        If IsNumeric(SelectedXToolStripTextBox.Text) = False Then Exit Sub
        If IsNumeric(SelectedXLengthToolStripTextBox.Text) = False Then Exit Sub
        If IsNumeric(SelectedYToolStripTextBox.Text) = False Then Exit Sub
        If IsNumeric(SelectedYStopToolStripTextBox.Text) = False Then Exit Sub
        ' Text longer than Str(DefaultPoints) is replaced by DefaultPoints itself. Str adds a
        ' leading space to non-negative numbers, so one character more than its digits is allowed.
        If SelectedXToolStripTextBox.Text.Length > Str(DefaultPoints).Length Then SelectedXToolStripTextBox.Text = DefaultPoints
        If SelectedXLengthToolStripTextBox.Text.Length > Str(DefaultPoints).Length Then SelectedXLengthToolStripTextBox.Text = DefaultPoints
        i = CInt(Double.Parse(SelectedXToolStripTextBox.Text, style))       'instead of val
        ' Start is capped at DefaultPoints - 8, and length is forced into 8..DefaultPoints -
        ' start, so at least 8 points stay in view. With DefaultPoints at 4096, start 5000 and
        ' length 3 become 4088 and 8.
        If i > DefaultPoints - 8 Then
            i = DefaultPoints - 8
            SelectedXToolStripTextBox.Text = i
        End If
        j = CInt(Double.Parse(SelectedXLengthToolStripTextBox.Text, style))
        If j < 8 Then j = 8
        If j > DefaultPoints - i Then j = DefaultPoints - i
        SelectedXLengthToolStripTextBox.Text = j

        ' An over-long Y entry is replaced by the active child's current Y selection, not by a
        ' limit.
        If SelectedYToolStripTextBox.Text.Length > Str(DefaultVpp).Length + 1 Then SelectedYToolStripTextBox.Text = ActiveForm1.SelectStartY
        If SelectedYStopToolStripTextBox.Text.Length > Str(DefaultVpp).Length + 1 Then SelectedYStopToolStripTextBox.Text = ActiveForm1.SelectEndY
        k = CInt(Double.Parse(SelectedYToolStripTextBox.Text, style))
        m = CInt(Double.Parse(SelectedYStopToolStripTextBox.Text, style))
        ' Y values closer than 8 move the start to 8 below the stop: 100 and 104 become 92 and
        ' 104.
        If Math.Abs(m - k) < 8 Then k = m - 8

        If j < 0 Then                           'Convert from negative length to positive
            i = i + j
            j = Math.Abs(j)
        End If
        If k > m Then                           'If for some reason start value higher than end value, swap them.
            Dim kk As Double
            kk = k : k = m : m = kk
        End If
        If i < 0 Then i = 0
        If i + j > DefaultPoints Then j = DefaultPoints - i
        If k < -DefaultVpp Then k = -DefaultVpp
        If m > DefaultVpp Then m = DefaultVpp
        ' After clamping, these two lines restore the 8-unit Y gap when both values are pinned at
        ' the same edge. Both at DefaultVpp give a start of DefaultVpp - 8; both at -DefaultVpp
        ' give a stop of -DefaultVpp + 8.
        If DefaultVpp - m < 8 And k = DefaultVpp Then k = m - 8
        If k + DefaultVpp < 8 And m = -DefaultVpp Then m = k + 8
        SelectedXToolStripTextBox.Text = FormatNumber(i, 0, , , True)
        SelectedXLengthToolStripTextBox.Text = FormatNumber(j, 0, , , True)
        SelectedYToolStripTextBox.Text = FormatNumber(k, 0, , , True)
        SelectedYStopToolStripTextBox.Text = FormatNumber(m, 0, , , True)

        ActiveForm1.SelectStartX = i
        ActiveForm1.SelectEndX = i + j - 1
        ActiveForm1.SelectStartY = k
        ActiveForm1.SelectEndY = m
        ' The selection is set before SaveToUndo and ZoomToSelect are called, and reset to zero
        ' after them.
        ActiveForm1.SaveToUndo()
        ActiveForm1.ZoomToSelect()
        ActiveForm1.SelectStartX = 0
        ActiveForm1.SelectEndX = 0
        ActiveForm1.SelectStartY = 0
        ActiveForm1.SelectEndY = 0

    End Sub

    ''' <summary>
    ''' Pressing Enter (character 13) in any of the four boxes runs the zoom handler, called with
    ''' Nothing arguments, which it does not use.
    ''' </summary>
    Private Sub SelectedXToolStripTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SelectedXToolStripTextBox.KeyPress, SelectedXLengthToolStripTextBox.KeyPress, SelectedYToolStripTextBox.KeyPress, SelectedYStopToolStripTextBox.KeyPress
        If e.KeyChar = Chr(13) Then
            ViewToSelectedToolStripButton_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub ToolStripLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripLabel2.Click

    End Sub


    
    Private Sub GridlinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridlinesToolStripMenuItem.Click

        ' The dialog's Owner is set to the active child each time. On OK the child saves an undo
        ' state and redraws; any other result changes nothing.
        dlgGridlines.Owner = ActiveForm1

        If dlgGridlines.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ActiveForm1.SaveToUndo()
            ActiveForm1.RedrawForm(True)
        End If
    End Sub

    ''' <summary>
    ''' Each of these six handlers preselects one entry of the waveform list, indexes 11 to 16 in
    ''' order, and then shows the settings dialog modally over this form.
    ''' </summary>
    Private Sub NRZLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dlgWaveformSetting.cboWaveform.SelectedIndex = 11
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub NRZIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dlgWaveformSetting.cboWaveform.SelectedIndex = 12
        dlgWaveformSetting.ShowDialog(Me)

    End Sub

    Private Sub BipolarAMIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dlgWaveformSetting.cboWaveform.SelectedIndex = 13
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub PseudoternaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dlgWaveformSetting.cboWaveform.SelectedIndex = 14
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub ManchesterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dlgWaveformSetting.cboWaveform.SelectedIndex = 15
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub DifferentialManchesterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dlgWaveformSetting.cboWaveform.SelectedIndex = 16
        dlgWaveformSetting.ShowDialog(Me)
    End Sub


End Class
