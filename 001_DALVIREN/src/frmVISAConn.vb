' Lets the user pick a VISA resource, opens a message-based session to it with an identification
' query, and then serves as the link through which the main form sends SCPI commands, reads values
' and moves files. Every exchange goes through this form's own text boxes: callers put the command
' in writeTextBox, doQuery, doSend, doSendFile or doQueryFile act on it, and replies land in
' readTextBox, where the public helpers pick them up. The open session dev488, the bDevConnected
' flag and the DeviceName and FirmwareVer fields filled by DoCheckConnection are shared by all of
' these routines. Failures go through ExceptionHandler or local handlers that may ask the device
' for SYST:ERR? and call DevClose, which disposes the session and resets the controls. The public
' helpers return at once while the parent form is in test mode, so oParent must be set before any
' of them is called.
Imports System.IO
Imports Ivi.Visa
Imports NationalInstruments.Visa

Public Class frmVISAConn
    ''' <summary>
    ''' Firmware version split on dots, for example "1.2.3" gives the three parts "1", "2" and "3";
    ''' it is only filled by DoCheckConnection.
    ''' </summary>
    Public fwVersion() As String
    ''' <summary>
    ''' Counts failed sends in a row in doSend; a successful send, query or file transfer resets it
    ''' to zero.
    ''' </summary>
    Private iErrCount As Integer = 0
    ''' <summary>
    ''' The main form created in btnOK_Click; it is typed as Object, so members such as bTestMode
    ''' and bSendSYSERR are looked up at run time.
    ''' </summary>
    Public oParent As Object
    Public oCmdLog As Object
    ''' <summary>
    ''' Also set True when Demo is chosen, even though no session is opened then.
    ''' </summary>
    Public bDevConnected As Boolean = False     '設備連線
    Public DeviceName As String = ""
    Public FirmwareVer As String = ""
    Public iConnedMode As Integer = 0
    ''' <summary>
    ''' Mode text that getToken matches against the mode table when it looks up a command.
    ''' </summary>
    Public sMode As String = ""
    Private sSQL As String = ""
    ''' <summary>
    ''' Last device error text from SYST:ERR? or from a failed command lookup; getCmd, sendFile,
    ''' getFile and the sendCmd overloads clear it at entry.
    ''' </summary>
    Public sErrorMessage As String = ""
    Dim lastResourceString As String = Nothing
    ''' <summary>
    ''' One resource manager for the whole life of the form, used both to list resources and to open
    ''' sessions.
    ''' </summary>
    Dim VisaRM As New ResourceManager
    ''' <summary>
    ''' The current session; DoCheckConnection disposes any previous one before it opens a new one.
    ''' </summary>
    Public dev488 As IMessageBasedSession       'Visa device
    ''' <summary>
    ''' Read from the settings once, when the form is created; it decides whether the sendCmd
    ''' overloads follow each send with SYST:ERR?, while getCmd and getCmdv use the parent's flag
    ''' instead.
    ''' </summary>
    Public bSendSYSERR As Boolean = My.Settings.bSendErrCMD
    ''' <summary>
    ''' Set during Load when a saved resource is restored, so that the same Load skips
    ''' SetupControlState(False) and keeps the state the reconnect produced; Load resets it before
    ''' returning.
    ''' </summary>
    Private bLoaded As Boolean = False


    '使用 LAN and CDC Example
    Private Sub frmVISAConn_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Each activation puts back the identification query; the typed \n becomes a real line
        ' feed only when ReplaceCommonEscapeSequences runs on send.
        writeTextBox.Text = "*IDN?\n"
    End Sub


    '失去Focus
    Private Sub frmVISAConn_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
    End Sub


    '載入此表單
    Private Sub FormVISAConn_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Demo is listed first as an entry that needs no hardware.
        availableResourcesListBox.Items.Add("Demo")
        If My.Settings.sLastVISAresource <> "" And bLoaded = False Then
            bLoaded = True
            ' findDevice clears the list and adds Demo again, so the Demo item added above is
            ' replaced rather than doubled.
            findDevice()
            availableResourcesListBox.Items.Add(My.Settings.sLastVISAresource)
            ' FindString returns the first item that begins with the saved text, so an entry found
            ' by the scan is chosen ahead of the copy appended just above.
            Dim ptr As Integer = availableResourcesListBox.FindString(My.Settings.sLastVISAresource)
            If ptr >= 0 Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which opens and identifies
                ' the session through DoCheckConnection.
                availableResourcesListBox.SelectedIndex = ptr
                visaResourceNameTextBox.Text = My.Settings.sLastVISAresource
            End If
        End If
        If bLoaded Then
            bLoaded = False
        Else
            ' With no saved resource, the form starts with all session controls off.
            SetupControlState(False)
        End If

    End Sub

    '新增LAN v1.0.1.8
    Private Sub SelectResource()
        Try
            ' The pattern ?* matches every resource VISA can see; a failed search only shows a
            ' message and leaves the list as findDevice prepared it.
            Dim match As String() = VisaRM.Find("?*")
            For Each s As String In match
                availableResourcesListBox.Items.Add(s)
            Next
        Catch ex As Exception
            MessageBox.Show("Cannot find any connected device!" & vbCrLf & ex.Message)
        End Try
    End Sub

    '選擇裝置 v 1.0.1.9
    Private Sub availableResourcesListBox_DoubleClick(sender As Object, e As EventArgs) Handles availableResourcesListBox.DoubleClick
        ' A double-click on empty space gives Nothing, which VB compares as equal to an empty
        ' string, so the form stays open.
        Dim Value As String = availableResourcesListBox.SelectedItem
        ' Selecting the item has already tried to connect through SelectedIndexChanged, so
        ' accepting here only closes the form with OK.
        If Value <> "" Then
            visaResourceNameTextBox.Text = Value
            DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub availableResourcesListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles availableResourcesListBox.SelectedIndexChanged
        Dim Value As String = availableResourcesListBox.SelectedItem
        ' A real resource is opened and identified at once; Demo instead enables the model list
        ' for a manual choice and marks the form connected without a session.
        If Value <> "Demo" Then
            visaResourceNameTextBox.Text = Value
            Text = Value
            DoCheckConnection(visaResourceNameTextBox.Text)
            ModelNameComboBox.Visible = False
            ModelNameComboBox.Enabled = False
        Else
            ModelNameComboBox.Visible = True
            ModelNameComboBox.Enabled = True
            ' Lets btnOK_Click go ahead for Demo; that handler then switches on test mode and
            ' clears this flag again.
            bDevConnected = True
            Text = "Demo"
        End If
    End Sub

    '找設備
    Private Sub findDevice()
        Cursor.Current = Cursors.WaitCursor
        availableResourcesListBox.Items.Clear()
        ModelNameComboBox.Enabled = False
        availableResourcesListBox.Items.Add("Demo")
        visaResourceNameTextBox.Text = String.Empty

        SelectResource()
        ' Manual editing of the resource string becomes available only after a scan.
        btnEditResource.Enabled = True
        Cursor.Current = Cursors.Default

    End Sub

    '開啟連線
    Private Sub openSession_Click(sender As System.Object, e As System.EventArgs) Handles openSessionButton.Click
        findDevice()
    End Sub


    '關閉設備
    Public Sub DevClose()
        ' Puts the form back into its unconnected state; writeTextBox gets the query without the
        ' \n suffix used on activation.
        availableResourcesListBox.Items.Clear()
        availableResourcesListBox.Items.Add("Demo")
        visaResourceNameTextBox.Text = ("")
        writeTextBox.Text = "*IDN?"
        readTextBox.Text = ""
        ' The session is disposed only while the flag marks it open, and the flag is cleared
        ' first.
        If bDevConnected Then
            bDevConnected = False
            dev488.Dispose()
        End If
        btnEditResource.Enabled = False
        SetupControlState(False)
        Me.Text = "System Setting"
    End Sub

    Private Sub closeSession_Click(sender As System.Object, e As System.EventArgs) Handles closeSessionButton.Click
        DevClose()
    End Sub

    '傳送查詢指令至設備
    Private Sub doQuery()
        Dim sCmd As String
        Try
            ' Typed \n and \r become a real line feed and carriage return before the write.
            Dim newStr As String = ReplaceCommonEscapeSequences(writeTextBox.Text)

            ' Send the command string to the device
            dev488.FormattedIO.WriteLine(newStr)

            ' Read back the response
            Dim returnValue As String
            ' ReadLine waits for the termination character or until the session timeout runs out.
            returnValue = dev488.FormattedIO.ReadLine()

            ' Put the response message in the UI
            readTextBox.Text = InsertCommonEscapeSequences(returnValue)
            iErrCount = 0
        Catch ex As Exception
            ' ExceptionHandler returns True for VISA timeouts and VISA errors after it has already
            ' closed the session, and only then does this routine stop; for any other exception it
            ' goes on to ask the device for its error queue.
            Dim bError As Object = ExceptionHandler(ex)
            If bError = True Then Exit Sub
            sCmd = writeTextBox.Text
            ' When the failed command was itself SYST:ERR?, no second query is sent and
            ' readTextBox is judged as it stands.
            If Not writeTextBox.Text.Contains("SYST:ERR?") Then
                dev488.FormattedIO.WriteLine("SYST:ERR?")
                readTextBox.Text = dev488.FormattedIO.ReadLine()
            End If
            ' A non-empty error reply means the device answered but rejected the command; an empty
            ' box is taken as a lost device and the session is closed.
            If readTextBox.Text <> "" Then
                MsgBox("Query Error under current condiction." & vbCrLf & vbCrLf & "CMD: " & sCmd & vbCrLf & "Error: " & readTextBox.Text, MsgBoxStyle.Critical)
            Else
                bDevConnected = False
                MsgBox("Please Check Device is connected! " & vbCrLf & " Restart device and try again" & vbCrLf & "Caused by " & ex.Message & vbCrLf & readTextBox.Text, MsgBoxStyle.Critical)

                DevClose()
            End If
        Finally
        End Try
    End Sub

    '傳送檔案至設備
    Private Sub doSendFile(sFilename As String)
        Dim winPath As String = Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & "\Documents\DALVIREN\" & sFilename
        Dim dataToSend() As Byte
        Dim br As System.IO.BinaryReader
        Dim fs As System.IO.FileStream
        ' The file is opened before the Try, so a missing or locked file raises to the caller of
        ' sendFile instead of reaching the handler below.
        fs = New System.IO.FileStream(sFilename, IO.FileMode.Open, IO.FileAccess.Read)
        br = New System.IO.BinaryReader(fs)
        ' The formatted-I/O write buffer and, on serial links, the port write buffer are both
        ' sized to 8192 bytes.
        Dim writeBufferMax As Integer = 8192
        Try
            ' Open the requested file. Read all the bytes and close the file.
            dataToSend = br.ReadBytes(fs.Length)
            br.Close()
            fs.Close()
            ' Send the data to the device
            Dim newStr As String = ReplaceCommonEscapeSequences(writeTextBox.Text)
            dev488.FormattedIO.WriteBufferSize = writeBufferMax
            ' Termination handling is off while the raw file bytes go out and is switched back on
            ' before the closing line feed.
            dev488.TerminationCharacterEnabled = False

            If dev488.HardwareInterfaceType = HardwareInterfaceType.Serial Then
                Dim ser As ISerialSession = dev488
                ser.SetBufferSize(IOBuffers.Write, writeBufferMax)
                ' Serial writes are kept from ending the message after each piece until the
                ' closing line feed is sent.
                ser.SendEndEnabled = False
            End If
            dev488.FormattedIO.Write(newStr)

            dev488.FormattedIO.WriteBinary(dataToSend)

            ' Re-enable SendEnd for Serial devices
            If dev488.HardwareInterfaceType = HardwareInterfaceType.Serial Then
                Dim ser As ISerialSession = dev488
                ser.SendEndEnabled = True

            End If

            dev488.TerminationCharacterEnabled = True
            ' The final line feed ends the message, and FlushWrite pushes out whatever the
            ' formatted-I/O buffer still holds.
            dev488.FormattedIO.Write(vbLf)
            dev488.FormattedIO.FlushWrite(False)
            iErrCount = 0
        Catch ex As Exception
            ' Same recovery as doQuery: VISA errors close the session inside ExceptionHandler,
            ' other errors lead to an error-queue check.
            Dim bError As Object = ExceptionHandler(ex)
            If bError = True Then Exit Sub
            Dim sCmd As String = writeTextBox.Text
            If Not writeTextBox.Text.Contains("SYST:ERR?") Then
                dev488.FormattedIO.WriteLine("SYST:ERR?")
                readTextBox.Text = dev488.FormattedIO.ReadLine()
            End If
            If readTextBox.Text <> "" Then
                MsgBox("Query Error under current condiction." & vbCrLf & vbCrLf & "CMD: " & sCmd & vbCrLf & "Error: " & readTextBox.Text, MsgBoxStyle.Critical)
            Else
                bDevConnected = False
                MsgBox("Please Check Device is connected! " & vbCrLf & " Restart device and try again" & vbCrLf & "Caused by " & ex.Message & vbCrLf & readTextBox.Text, MsgBoxStyle.Critical)
                DevClose()
            End If
        Finally
        End Try
    End Sub

    '傳送查詢指令至設備 並把收到的內容儲存至檔案
    Private Sub doQueryFile(sFilename As String)
        ' The output file is created, or emptied if it exists, before the exchange starts, so a
        ' failed query leaves an empty file at that path.
        Dim wfs As New System.IO.FileStream(sFilename, IO.FileMode.Create)
        Dim bw As New System.IO.BinaryWriter(wfs)
        Dim sCmd As String
        ' The session timeout is saved so that the doubled value used for the block read can be
        ' undone.
        Dim timeout As UInt32 = dev488.TimeoutMilliseconds
        Try

            Const MULTIPLIER As Integer = 2
            Dim newStr As String = ReplaceCommonEscapeSequences(writeTextBox.Text)


            Debug.WriteLine(newStr)

            ' Send the command string to the device
            dev488.FormattedIO.WriteLine(newStr)
            ' The block read gets twice the session timeout, for example 2000 ms becomes 4000 ms.
            ' The original value is put back after the trailing ReadLine below, or in the Catch.
            dev488.TimeoutMilliseconds = timeout * MULTIPLIER
            ' Reads are taken from the session in pieces of 512 bytes.
            dev488.FormattedIO.ReadBufferSize = 512

            ' Configure serial port if used
            If dev488.HardwareInterfaceType = HardwareInterfaceType.Serial Then
                Dim ser As ISerialSession = dev488
                ' Serial reads must not stop at a termination byte while binary data is arriving.
                ' The setting is restored right after the block read, or in the Catch.
                ser.ReadTermination = SerialTerminationMethod.None
            End If

            ' Read back the response byte array
            dev488.TerminationCharacterEnabled = False
            ' ReadBinaryBlockOfByte parses an IEEE 488.2 definite-length block, a # header giving
            ' the byte count and then that many bytes, and returns only the payload.
            Dim data() As Byte = dev488.FormattedIO.ReadBinaryBlockOfByte()
            dev488.TerminationCharacterEnabled = True

            ' Configure serial port if used
            If dev488.HardwareInterfaceType = HardwareInterfaceType.Serial Then
                Dim ser As ISerialSession = dev488
                ser.ReadTermination = SerialTerminationMethod.TerminationCharacter

            End If

            ' Read through the termination character to flush the message
            dev488.FormattedIO.ReadLine()
            dev488.TimeoutMilliseconds = timeout

            ' Write the data to the file
            bw.Write(data, 0, data.Length)
            bw.Close()
            wfs.Close()
            ' The data is written to the file only after the whole block and the trailing line are
            ' read.
            iErrCount = 0

        Catch ex As Exception
            ' A failed read leaves the doubled timeout and no termination, so both are put back
            ' before the error queue is read.
            dev488.TimeoutMilliseconds = timeout
            dev488.TerminationCharacterEnabled = True
            If dev488.HardwareInterfaceType = HardwareInterfaceType.Serial Then
                Dim ser As ISerialSession = dev488
                ser.ReadTermination = SerialTerminationMethod.TerminationCharacter
            End If
            ' A timeout here does not close the session at once, unlike doQuery. It first asks the
            ' error queue.
            If TypeOf ex Is IOTimeoutException Then

                sCmd = writeTextBox.Text
                If Not writeTextBox.Text.Contains("SYST:ERR?") Then
                    dev488.FormattedIO.WriteLine("SYST:ERR?")
                    readTextBox.Text = dev488.FormattedIO.ReadLine()
                End If
                If readTextBox.Text <> "" Then
                    MsgBox("Query Error under current condiction." & vbCrLf & vbCrLf & "CMD: " & sCmd & vbCrLf & "Error: " & readTextBox.Text, MsgBoxStyle.Critical)
                Else
                    bDevConnected = False
                    MsgBox("Please Check Device is connected! " & vbCrLf & " Restart device and try again" & vbCrLf & "Caused by " & ex.Message & vbCrLf & readTextBox.Text, MsgBoxStyle.Critical)
                    DevClose()
                End If

            ElseIf TypeOf ex Is NativeVisaException Then
                ' Native VISA errors report the numeric status and its macro name, then the
                ' session is closed.
                MsgBox("A native VISA exception has occurred!" & vbCrLf)

                Dim errCode As Integer = DirectCast(ex, NativeVisaException).ErrorCode
                MsgBox(String.Format(vbCrLf & vbTab & "Error code: {0}" & vbCrLf & vbTab _
                    & "Error name: {1}" & vbCrLf, errCode, NativeErrorCode.GetMacroNameFromStatusCode(errCode)))
                bDevConnected = False
                DevClose()
            ElseIf TypeOf ex Is VisaException Then
                MsgBox("A VISA exception has occurred!" & vbCrLf)
                bDevConnected = False
                DevClose()
            Else
                ' Any other exception only shows its type; the session stays open and no error
                ' query is made.
                MsgBox("Some other type of exception occurred: {0}" & vbCrLf & ex.[GetType]().ToString())
            End If
        Finally

        End Try
    End Sub

    '傳送一般查詢指令
    Private Sub query_Click(sender As System.Object, e As System.EventArgs) Handles queryButton.Click
        Cursor.Current = Cursors.WaitCursor
        doQuery()
        Cursor.Current = Cursors.Default
    End Sub


    '-------------------------------------------------'
    '傳送查詢指令
    Private Function doSend(Optional bCmd() As Byte = Nothing) As Boolean    '0:傳送失敗
        ' Starts as success, and only the Catch turns it False.
        doSend = True

        Try
            ' Send the given bytes as they are, else the value of the writeTextBox, to the device
            Dim newValue As String = ReplaceCommonEscapeSequences(writeTextBox.Text)
            ' A byte array goes out through RawIO unchanged, with no escape handling and no added
            ' line feed; text goes through FormattedIO.WriteLine, which appends the termination.
            If bCmd IsNot Nothing Then dev488.RawIO.Write(bCmd) Else dev488.FormattedIO.WriteLine(newValue)
            iErrCount = 0
        Catch ex As Exception
            iErrCount = iErrCount + 1
            doSend = False
            ' The flag is cleared before doQuery runs SYST:ERR?, and doQuery does not check the
            ' flag, so the error query is still tried on the same session and its reply appears in
            ' the message below.
            bDevConnected = False
            writeTextBox.Text = "SYST:ERR?"
            doQuery()
            MsgBox("Please Check Device is connected! " & vbCrLf & " Restart device or try again" & vbCrLf & "Caused by " & ex.Message & vbCrLf & readTextBox.Text, MsgBoxStyle.Critical)
        Finally
        End Try
    End Function

    '傳送寫入指令
    Private Sub write_Click(sender As System.Object, e As System.EventArgs) Handles writeButton.Click
        doSend()
    End Sub


    '傳送讀取指令
    Private Sub read_Click(sender As System.Object, e As System.EventArgs) Handles readButton.Click

        Cursor.Current = Cursors.WaitCursor
        Try
            ' Read back the response and display it in the UI
            Dim input As String = dev488.FormattedIO.ReadLine()
            readTextBox.Text = InsertCommonEscapeSequences(input)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    '清除指令
    Private Sub clear_Click(sender As System.Object, e As System.EventArgs) Handles clearButton.Click
        readTextBox.Text = String.Empty
    End Sub


    '設定開關值
    Private Sub SetupControlState(ByVal isSessionOpen As Boolean)
        ' Enable/disable controls based on whether a session is open.
        openSessionButton.Enabled = Not isSessionOpen
        closeSessionButton.Enabled = isSessionOpen
        queryButton.Enabled = isSessionOpen
        writeButton.Enabled = isSessionOpen
        readButton.Enabled = isSessionOpen
        writeTextBox.Enabled = isSessionOpen
        clearButton.Enabled = isSessionOpen
        ' The resource list is locked while a session is open, so picking another item cannot
        ' replace dev488 in the middle of a session; closing unlocks it.
        availableResourcesListBox.Enabled = Not isSessionOpen

        ' Clear the read text box and focus the write text box.
        If isSessionOpen Then
            ' A new session starts with an empty reply box and the cursor in the command box.
            readTextBox.Text = String.Empty
            writeTextBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Turns the two-character sequences \n and \r typed in the UI into control characters, for
    ''' example "*IDN?\n" becomes *IDN? followed by one line feed.
    ''' </summary>
    Private Function ReplaceCommonEscapeSequences(ByVal s As String) As String
        Return s.Replace("\n", vbLf).Replace("\r", vbCr)
    End Function

    ''' <summary>
    ''' Reverse of ReplaceCommonEscapeSequences for display: a reply ending in a line feed shows as
    ''' text ending in \n, which is why callers strip "\n" from readTextBox.
    ''' </summary>
    Private Function InsertCommonEscapeSequences(ByVal s As String) As String
        Return s.Replace(vbLf, "\n").Replace(vbCr, "\r")
    End Function

    Private Sub visaResourceNameTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles visaResourceNameTextBox.KeyDown
        ' Press Enter to open the currently listed resource.
        If e.KeyCode = Keys.Enter Then
            ' The typed resource is opened and identified without being added to the list.
            DoCheckConnection(visaResourceNameTextBox.Text)
        End If
    End Sub

    Private Sub visaResourceNameTextBox_TextChanged(sender As Object, e As EventArgs) Handles visaResourceNameTextBox.TextChanged
    End Sub

    '取消
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        bDevConnected = False
        DevClose()
        ' The form is disposed rather than hidden, so this instance cannot be shown again.
        Me.Dispose()
    End Sub

    '確認連線
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' The text box content is saved for the next start, where Load reads it back; choosing
        ' Demo does not change that box, so it keeps whatever it held before.
        If bDevConnected Then
            My.Settings.sLastVISAresource = visaResourceNameTextBox.Text
            My.Settings.Save()
        End If

        If bDevConnected Then               'is DALVIREN DEV
            ' The device name from the identification reply, or the model chosen for Demo, decides
            ' which main form class is created.
            If DeviceName.Contains("DALVIREN-002") Then
                oParent = New MainFormGSC
            Else
                oParent = New MainForm1(Me)
            End If

            ' The list's Text is the selected item, so Demo puts the main form into test mode,
            ' where every public helper here returns at once.
            If availableResourcesListBox.Text = "Demo" Then
                oParent.bTestMode = True
                bDevConnected = False
            Else
                oParent.bTestMode = False
            End If
            oParent.FirmwareVer = FirmwareVer
            oParent.DeviceName = DeviceName
            oParent.sConnStr = visaResourceNameTextBox.Text
            oParent.ModelName = ModelNameComboBox.Text
            Me.Hide()
            ' The main form keeps this form as its link and calls the public helpers through it;
            ' this form is only hidden, so the session stays open.
            oParent.oConn = Me
            oParent.show()
        Else

            MessageBox.Show("Cannnot connect anyone DALVIREN Device!")
        End If
    End Sub


    '取得指令
    Private Function getToken(ByVal sCmd As String) As String
        ' Takes the first word of the command, for example "VOLT 5" gives "VOLT" because Mid keeps
        ' up to the space and Trim drops it, then looks it up: a match returns the whole command,
        ' no match returns an empty string, and a failed lookup returns the word with the reason
        ' in sErrorMessage.
        getToken = sCmd
        If sCmd.Length > 0 Then
            Dim i As Integer = InStr(sCmd, " ")
            If i = 0 Then
                i = sCmd.Length
            End If
            getToken = Mid(sCmd, 1, i).Trim

            ' Single quotes are doubled in both values so they stay inside the SQL string
            ' literals; the pattern is the upper-cased word followed by *.
            sSQL = "select * from CmdList,DALVIRENMode where CmdList.kind=DALVIRENMode.kind and DALVIRENMode.txt='" & sMode.Replace("'", "''") & "' and  CmdList.cmd like '" & getToken.ToUpper.Replace("'", "''") & "*' "
            Dim ds As DataSet = DataOper.getds(sSQL)
            If DataOper.sErrMsg <> "" Then
                sErrorMessage = "搜尋指令時發生問題，原因:" & DataOper.sErrMsg
            Else
                If ds.Tables(0).Rows.Count() > 0 Then
                    getToken = sCmd         '找到指令，傳回原值
                Else
                    If Not (sCmd = "" Or sCmd = "") Then
                        getToken = ""           '找不到指令，傳空值
                    End If
                End If
            End If
            ds.Dispose()
        End If
    End Function

    '取得指令數字1
    Public Function getCmdv(sCmd As String) As Double
        ' The reply is converted with Val, which reads the leading number and stops at the first
        ' character it cannot use, so "1.25E+00\n" gives 1.25 and a reply with no leading number
        ' gives 0.
        getCmdv = 0
        ' iStep records how far the exchange got, so the Catch can tell which step failed.
        Dim iStep As Integer = 0
        Try
            ' In test mode the result stays 0.
            If oParent.bTestMode Then Exit Function
            If bDevConnected = True And sCmd <> String.Empty Then
                If sCmd <> "" Then
                    readTextBox.Text = String.Empty         'Clear Read Text
                    writeTextBox.Text = sCmd                'Write CMD
                    iStep = 1
                    doQuery()
                    iStep = 2
                    If readTextBox.Text <> String.Empty Then
                        iStep = 3
                        ' Val always uses a period as the decimal separator, whatever the current
                        ' culture.
                        getCmdv = Val(readTextBox.Text.ToString(System.Globalization.CultureInfo.InvariantCulture))
                    End If
                    iStep = 4
                    ' This check follows the parent's bSendSYSERR, not this form's own field.
                    If oParent.bSendSYSERR Then
                        Dim sError As String = ""

                        readTextBox.Text = String.Empty         'Clear Read Text
                        writeTextBox.Text = "SYST:ERR?"         'Write CMD
                        doQuery()
                        iStep = 5
                        If readTextBox.Text <> String.Empty Then
                            sError = readTextBox.Text
                        End If

                    End If
                Else
                    getCmdv = "-999"
                End If
            End If
        Catch ex As Exception
            ' An exception returns the string "-999", converted to the Double -999; only steps 3
            ' and 4 show a message.
            getCmdv = "-999"
            Select Case iStep
                Case 2
                Case 3
                    MessageBox.Show("Return Data is not numeric format! Command:" & sCmd & vbCrLf & ex.Message)
                Case 4
                    MessageBox.Show("Checking Error Status happen Error Command:" & sCmd & vbCrLf & ex.Message)
            End Select
        End Try
    End Function

    '查表單
    Public Function getCmd(ByVal sCmd As String) As String
        ' Returns the reply with \n markers removed, or an empty string in test mode, when not
        ' connected or when there is no reply.
        getCmd = ""
        sErrorMessage = ""
        If oParent.bTestMode Then Exit Function
        If bDevConnected = True And sCmd <> String.Empty Then
            If sCmd <> "" Then
                readTextBox.Text = String.Empty         'Clear Read Text
                writeTextBox.Text = sCmd                'Write CMD
                doQuery()
                If readTextBox.Text = String.Empty Then
                    getCmd = ""
                Else
                    ' Replies come back with line feeds shown as the two characters \n, for
                    ' example "DALVIREN-2100\n" becomes "DALVIREN-2100".
                    getCmd = readTextBox.Text.Replace("\n", "").ToString(System.Globalization.CultureInfo.InvariantCulture)
                End If
                If oParent.bSendSYSERR Then
                    Dim sError As String = ""
                    readTextBox.Text = String.Empty         'Clear Read Text
                    writeTextBox.Text = "SYST:ERR?"         'Write CMD
                    doQuery()

                    If readTextBox.Text <> String.Empty Then
                        sError = readTextBox.Text
                        ' Only an error reply that lacks the text "No error" is kept in
                        ' sErrorMessage.
                        If Not sError.Contains("No error") Then
                            sErrorMessage = sError
                        End If
                    End If
                End If
            Else
                getCmd = "NIL"
            End If
        End If
        Return getCmd.Replace("\n", "")
    End Function

    Public Function sendFile(sCmd As String, sFilename As String) As String
        sendFile = ""
        sErrorMessage = ""
        If oParent.bTestMode Then Exit Function
        If bDevConnected = True And sCmd <> String.Empty Then
            If sCmd <> "" Then

                readTextBox.Text = String.Empty         'Clear Read Text
                writeTextBox.Text = sCmd                'Write CMD
                ' The command goes through writeTextBox because doSendFile sends that text ahead
                ' of the file bytes.
                doSendFile(sFilename)

            Else
                sendFile = "NIL"
            End If
        End If
        ' The result does not tell whether the transfer worked; errors surface through message
        ' boxes and bDevConnected.
        Return sendFile.Replace("\n", "")
    End Function

    Public Function getFile(sCmd As String, fileName As String) As String
        getFile = ""
        sErrorMessage = ""
        If oParent.bTestMode Then Exit Function
        If bDevConnected = True And sCmd <> String.Empty Then
            If sCmd <> "" Then

                readTextBox.Text = String.Empty         'Clear Read Text
                writeTextBox.Text = sCmd                'Write CMD
                ' doQueryFile sends the command, reads one binary block and writes its payload to
                ' fileName.
                doQueryFile(fileName)

            Else
                getFile = "NIL"
            End If
        End If
        Return getFile.Replace("\n", "")
    End Function

    '傳送SCPI指令 帶實數值
    Public Function sendCmd(sCmd As String, sVal As Double) As Boolean
        sendCmd = False
        sErrorMessage = ""
        If oParent.bTestMode Then Exit Function
        If bDevConnected = True And sCmd <> String.Empty Then
            Dim sTmp As String = sVal.ToString(System.Globalization.CultureInfo.InvariantCulture)
            sCmd = sCmd & sTmp
            writeTextBox.Text = sCmd               'Write CMD
            ' Returns doSend's result; the later error check stores any non-empty reply in
            ' sErrorMessage, including a reply that reports no error.
            sendCmd = doSend()
            If bSendSYSERR Then
                Dim sError As String = ""

                readTextBox.Text = String.Empty         'Clear Read Text
                writeTextBox.Text = "SYST:ERR?"         'Write CMD
                doQuery()

                If readTextBox.Text <> String.Empty Then
                    sError = readTextBox.Text
                    sErrorMessage = sError
                End If

            End If
        End If
    End Function

    ''' <summary>
    ''' Raw bytes go out with no escape handling or added termination; bCmd must not be Nothing,
    ''' because its Length is read before anything is sent.
    ''' </summary>
    Public Function sendCmd(bCmd() As Byte) As Boolean
        sendCmd = False
        Dim sError As String = ""
        sErrorMessage = sError
        Dim oResult As Boolean = False
        If oParent.bTestMode Then Exit Function
        If bDevConnected = True And bCmd.Length > 0 Then
            sendCmd = doSend(bCmd)
            If bSendSYSERR Then

                readTextBox.Text = String.Empty         'Clear Read Text
                writeTextBox.Text = "SYST:ERR?"         'Write CMD
                doQuery()

                If readTextBox.Text <> String.Empty Then
                    sError = readTextBox.Text
                    sErrorMessage = sError
                End If

            End If
            oResult = sendCmd
        End If
        sendCmd = oResult
    End Function

    '傳送SCPI指令
    Public Function sendCmd(sCmd As String) As String
        sendCmd = ""
        Dim sError As String = ""
        sErrorMessage = sError
        If oParent.bTestMode Then Exit Function
        If bDevConnected = True And sCmd <> String.Empty Then
            writeTextBox.Text = sCmd               'Write CMD
            Dim oResult As Boolean = doSend()
            If bSendSYSERR Then

                readTextBox.Text = String.Empty         'Clear Read Text
                writeTextBox.Text = "SYST:ERR?"         'Write CMD
                doQuery()

                If readTextBox.Text <> String.Empty Then
                    sError = readTextBox.Text
                    sErrorMessage = sError
                End If

            End If
        End If
    End Function

    Private Sub btnEditResource_Click(sender As Object, e As EventArgs) Handles btnEditResource.Click
        ' FrmGPIBCfg edits the resource string in a modal dialog; only a changed string is opened,
        ' added to the list and selected.
        Dim oForm As New FrmGPIBCfg(visaResourceNameTextBox.Text)
        oForm.ShowDialog()
        If visaResourceNameTextBox.Text <> oForm.sResourceString Then
            visaResourceNameTextBox.Text = oForm.sResourceString
            DoCheckConnection(visaResourceNameTextBox.Text)
            availableResourcesListBox.Items.Add(visaResourceNameTextBox.Text)
            Dim ptr As Integer = availableResourcesListBox.FindString(visaResourceNameTextBox.Text)
            If ptr >= 0 Then
                ' Selecting the added item raises SelectedIndexChanged, which can run
                ' DoCheckConnection again on the same string.
                availableResourcesListBox.SelectedIndex = ptr
            End If
            Me.Text = visaResourceNameTextBox.Text
        End If
    End Sub


    ''' <summary>
    ''' Returns True after it has shown a VISA error and closed the session, and False for any other
    ''' exception so the caller can try the error queue; it has no declared return type, so it
    ''' returns Object, which callers compare with True.
    ''' </summary>
    Private Function ExceptionHandler(ex As Exception)
        If TypeOf ex Is IOTimeoutException Then
            MsgBox("A timeout has occurred!" & vbCrLf)
            bDevConnected = False
            DevClose()
            Return True
        ElseIf TypeOf ex Is NativeVisaException Then
            MsgBox("A native VISA exception has occurred!" & vbCrLf)
            Dim errCode As Integer = DirectCast(ex, NativeVisaException).ErrorCode
            MsgBox(String.Format(vbCrLf & vbTab & "Error code: {0}" & vbCrLf & vbTab _
                & "Error name: {1}" & vbCrLf, errCode, NativeErrorCode.GetMacroNameFromStatusCode(errCode)))
            bDevConnected = False
            DevClose()
            Return True
        ElseIf TypeOf ex Is VisaException Then
            MsgBox("A VISA exception has occurred!" & vbCrLf)
            bDevConnected = False
            DevClose()
            Return True
        Else
            MsgBox("Some other type of exception occurred: {0}" & vbCrLf & ex.[GetType]().ToString())
            Return False
        End If
    End Function

    '檢查連線
    Public Sub DoCheckConnection(ByVal sResource As String)
        Try
            ' Any earlier session is disposed first, so the form holds one session at a time.
            If dev488 IsNot Nothing Then dev488.Dispose()
            dev488 = VisaRM.Open(sResource)
            dev488.FormattedIO.WriteLine("*IDN?")
            ' The identification reply is handed to GetDeviceName and GetFirmVer, and is also
            ' shown in readTextBox.
            Dim sIDN As String = dev488.FormattedIO.ReadLine()
            DeviceName = GetDeviceName(sIDN)
            ModelNameComboBox.Text = DeviceName
            FirmwareVer = GetFirmVer(sIDN)
            ' For example a firmware text "2.0.15" gives the parts "2", "0" and "15".
            fwVersion = FirmwareVer.Split("."c)
            bDevConnected = True
            SetupControlState(True)
            readTextBox.Text = InsertCommonEscapeSequences(sIDN)
        Catch ex As Exception
            ' A failed connection shows its reason in readTextBox instead of a message box and
            ' turns the session controls off.
            bDevConnected = False
            SetupControlState(False)
            readTextBox.Text = "Cannot connect " & sResource & ": " & ex.Message
        End Try
    End Sub

    Private Sub ModelNameComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ModelNameComboBox.SelectedIndexChanged
        ' DeviceName follows the model list only on a selection change. The default text DALVIREN-2100
        ' does not set it.
        DeviceName = ModelNameComboBox.Text
    End Sub
End Class
