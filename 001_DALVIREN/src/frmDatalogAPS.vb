' Records measurements from a connected DALVIREN instrument into the C1FlexGrid flexLog1, one row
' per Timer1 tick, and can save the grid as a comma-separated file. Run starts the timer and each
' tick calls DoQryMeasure. That call appends a row holding a timestamp and either the normal
' voltage, current and power readings or up to forty harmonic values. Stop or OK halts the timer.
' The grid is bound to the DataTable in _dt, which InitLogFormC1 or InitLogFormHarmonicC1 rebuilds
' on load, on reload and whenever the mode radio buttons change, dropping earlier rows. iTotIdx
' counts samples from 1 and is shared by the tick, reload and stop logic, while the parent form,
' typed Object, is reached by late binding for its test-mode flag, device details and bSendSYSERR.
Imports System.IO
Imports System.Xml
Imports C1.Win.C1FlexGrid

Public Class frmDatalogAPS
    ''' <summary>
    ''' Connection form used for every device query: getCmdv for single readings and getCmd for
    ''' comma-separated harmonic lists. It stays Nothing after the parameterless constructor, and
    ''' Run refuses to start in that case.
    ''' </summary>
    Public oConn As frmVISAConn
    ''' <summary>
    ''' Typed Object, so bTestMode, DeviceName, FirmwareVer, bSendSYSERR, DataLogDisable and
    ''' Activate are resolved at run time, and a parent lacking one of them fails only when that
    ''' member is reached.
    ''' </summary>
    Public oParent As Object
    Dim dsDatalog As New DataSet
    Dim filePath As String = Application.StartupPath & "\DALVIRENDatalogNormal.xml"
    Dim filePathHarmonic As String = Application.StartupPath & "\DALVIRENDatalogHarmonic.xml"
    ''' <summary>
    ''' Paths for XML files beside the executable; filePathSave carries a literal ?DATETIME? token
    ''' in its name.
    ''' </summary>
    Dim filePathSave As String = Application.StartupPath & "\DALVIRENLog_?DATETIME?.xml"
    ''' <summary>
    ''' iTotIdx is the next sample number. Each table rebuild sets it to 1 and each DoQryMeasure
    ''' adds one, so after three ticks it is 4 and LabelIdx shows 3. iDataIdx receives iTotIdx in
    ''' DataLogStop.
    ''' </summary>
    Dim iDataIdx As Double = 0, iTotIdx As Double = 0
    Public sErrMsg As String = ""
    ''' <summary>
    ''' Copied from the parent once, in the constructor. When True, no device traffic happens and
    ''' DoQryMeasure writes placeholder values instead.
    ''' </summary>
    Dim bTestMode As Boolean = False
    ''' <summary>
    ''' Sent to the device as the display mode whenever the normal radio button ends up selected.
    ''' </summary>
    Dim sDISPMODE As String = "RMS"
    ''' <summary>
    ''' Table currently bound to flexLog1; each init method replaces it with a new empty one.
    ''' </summary>
    Dim _dt As DataTable

    ''' <summary>
    ''' Builds a file with a Table root holding one element named TableName, whose children are
    ''' empty elements named after each column. With "Row", "A", "B" the result is Row containing
    ''' empty A and B. The writer is created outside the Try, so a path that cannot be opened throws
    ''' to the caller instead of returning False.
    ''' </summary>
    Private Function CreateEmptyTable(ByVal CreateFilePath As String, ByVal TableName As String, ByVal ParamArray ColumnNames() As String) As Boolean
        Dim xmlTextWriter As XmlTextWriter = New XmlTextWriter(CreateFilePath, System.Text.Encoding.UTF8)
        Try
            ' True writes the XML declaration with standalone set to yes.
            xmlTextWriter.WriteStartDocument(True)
            xmlTextWriter.Formatting = Formatting.Indented
            xmlTextWriter.Indentation = 2
            xmlTextWriter.WriteStartElement("Table")
            xmlTextWriter.WriteStartElement(TableName)
            For Each _col As String In ColumnNames
                xmlTextWriter.WriteStartElement(_col)
                xmlTextWriter.WriteString(String.Empty)
                xmlTextWriter.WriteEndElement()
            Next
            xmlTextWriter.WriteEndElement()
            xmlTextWriter.WriteEndElement()
            xmlTextWriter.WriteEndDocument()
            xmlTextWriter.Close()
        Catch err As Exception
            MsgBox("Cannot create new table.")
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Binds the column to the data field named by sProperty, and leaves it visible and editable.
    ''' Callers pass the same text for sName and sProperty.
    ''' </summary>
    Private Sub SetDataGridTextCol(ByRef colTxt As DataGridViewTextBoxColumn, ByVal sName As String, ByVal sHead As String, _
                                   ByVal sProperty As String, ByVal iWidth As Integer)
        colTxt.Name = sName
        colTxt.HeaderText = sHead
        colTxt.Width = iWidth

        colTxt.DataPropertyName = sProperty
        colTxt.Visible = True
        colTxt.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Builds fifteen 100-pixel text columns whose DataPropertyName values equal the DataTable
    ''' column names made by InitLogFormC1, so a DataGridView bound to that table would show the
    ''' same fields in the same order. Clearing first keeps repeat calls from duplicating columns. A
    ''' failure shows a message and returns False.
    ''' </summary>
    Private Function FormatDgvMstUser(ByRef ObjDgv As DataGridView) As Boolean
        Dim colPk As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colPk, "dalviren_time", "Time[s]", "dalviren_time", 100)
        Dim colCode As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colCode, "dalviren_Vavg", "Vavg", "dalviren_Vavg", 100)

        Dim colName As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colName, "dalviren_Vrms", "Vrms", "dalviren_Vrms", 100)
        Dim colAddress As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colAddress, "dalviren_Vmax", "Vmax", "dalviren_Vmax", 100)
        Dim colPostalCode As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colPostalCode, "dalviren_Vmin", "Vmin", "dalviren_Vmin", 100)
        Dim colContactPerson As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colContactPerson, "dalviren_Iavg", "Iavg", "dalviren_Iavg", 100)
        Dim colTel As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colTel, "dalviren_Irms", "Irms", "dalviren_Irms", 100)
        Dim colFax As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colFax, "dalviren_Imax", "Imax", "dalviren_Imax", 100)

        Dim colEmail As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colEmail, "dalviren_Imin", "Imin", "dalviren_Imin", 100)
        Dim colTaxCode As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colTaxCode, "dalviren_IpkHold", "IpkHold", "dalviren_IpkHold", 100)
        Dim colCreditQuota As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colCreditQuota, "dalviren_CF", "CF", "dalviren_CF", 100)
        Dim colCurrencyPk As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colCurrencyPk, "dalviren_S", "S", "dalviren_S", 100)
        Dim colSalesManPk As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colSalesManPk, "dalviren_P", "P", "dalviren_P", 100)
        Dim colPaymentTermPk As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colPaymentTermPk, "dalviren_Q", "Q", "dalviren_Q", 100)
        Dim colActive As New DataGridViewTextBoxColumn()
        SetDataGridTextCol(colActive, "dalviren_PF", "PF", "dalviren_PF", 100)

        Try
            ObjDgv.Columns.Clear()
            ObjDgv.Columns.AddRange(New DataGridViewColumn() {colPk, colCode, colName, colAddress, colPostalCode, colContactPerson, _
                                                        colTel, colFax, colEmail, colTaxCode, colCreditQuota, colCurrencyPk, _
                                                        colSalesManPk, colPaymentTermPk, colActive})
            ' Leaves the trailing blank row in which a user can type a new record.
            ObjDgv.AllowUserToAddRows = True
        Catch ex As Exception
            MsgBox("Cannot format datagridview.")
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same pattern for harmonic mode: a time column plus forty columns, one per order, named to
    ''' match InitLogFormHarmonicC1.
    ''' </summary>
    Private Function FormatDgvMstUserHarmonic(ByRef ObjDgv As DataGridView) As Boolean
        Dim arrColName As String() = {"dalviren_time", "_1st", "_2nd", "_3rd", "_4th", "_5th", "_6th", "_7th", "_8th", "_9th", _
                                      "_10th", "_11th", "_12th", "_13th", "_14th", "_15th", "_16th", "_17th", "_18th", "_19th", "_20th", _
      "_21st", "_22nd", "_23rd", "_24th", "_25th", "_26th", "_27th", "_28th", "_29th", "_30th", "_31st", "_32nd", "_33rd", "_34th", "_35th", "_36th", "_37th", "_38th", "_39th", "_40th"}
        Dim colArr As New DataGridViewColumn
        Dim iIdx As Integer = 0
        ' An upper bound of 41 gives 42 slots, 0 to 41. The loop fills slots 0 to 40 from the 41
        ' names and only those are added, so slot 41 stays Nothing.
        Dim colAllHarm(41) As DataGridViewTextBoxColumn
        For Each sColName As String In arrColName
            colAllHarm(iIdx) = New DataGridViewTextBoxColumn()
            SetDataGridTextCol(colAllHarm(iIdx), arrColName(iIdx), arrColName(iIdx), arrColName(iIdx), 100)
            iIdx += 1
        Next
        ' Rebuilds column 0 so its header reads Time[s] while its binding stays dalviren_time.
        SetDataGridTextCol(colAllHarm(0), "dalviren_time", "Time[s]", "dalviren_time", 100)
        Try
            ObjDgv.Columns.Clear()
            ObjDgv.Columns.AddRange(New DataGridViewColumn() {colAllHarm(0), _
                                                              colAllHarm(1), _
                                                              colAllHarm(2), _
                                                              colAllHarm(3), _
                                                              colAllHarm(4), _
                                                              colAllHarm(5), _
                                                              colAllHarm(6), _
                                                              colAllHarm(7), _
                                                              colAllHarm(8), _
                                                              colAllHarm(9), _
                                                              colAllHarm(10), _
                                                              colAllHarm(11), _
                                                              colAllHarm(12), _
                                                              colAllHarm(13), _
                                                              colAllHarm(14), _
                                                              colAllHarm(15), _
                                                              colAllHarm(16), _
                                                              colAllHarm(17), _
                                                              colAllHarm(18), _
                                                              colAllHarm(19), _
                                                              colAllHarm(20), _
                                                              colAllHarm(21), _
                                                              colAllHarm(22), _
                                                              colAllHarm(23), _
                                                              colAllHarm(24), _
                                                              colAllHarm(25), _
                                                              colAllHarm(26), _
                                                              colAllHarm(27), _
                                                              colAllHarm(28), _
                                                              colAllHarm(29), _
                                                              colAllHarm(30), _
                                                              colAllHarm(31), _
                                                              colAllHarm(32), _
                                                              colAllHarm(33), _
                                                              colAllHarm(34), _
                                                              colAllHarm(35), _
                                                              colAllHarm(36), _
                                                              colAllHarm(37), _
                                                              colAllHarm(38), _
                                                              colAllHarm(39), _
                                                              colAllHarm(40)})
            ObjDgv.AllowUserToAddRows = True
        Catch ex As Exception
            MsgBox("Cannot format datagridview.")
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Writes flexLog1 to a timestamped CSV file under the user's documents area and reports the
    ''' file name. Any exception is caught and shown as a message.
    ''' </summary>
    Private Sub SaveLogCSV()
        Try
            ' GetDirectoryName strips the last folder of the Personal path before
            ' \Documents\DALVIREN\log is appended. If Personal were D:\Home\Docs, the log folder
            ' would be D:\Home\Documents\DALVIREN\log.
            Dim sPath As String = Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.Personal)) & "\Documents\DALVIREN\log"
            ' The name joins the parent's DeviceName, FirmwareVer and a timestamp to the second,
            ' for example Dev_1.0_20240102030405.csv. Two saves within the same second give the
            ' same name.
            Dim sFileName As String = sPath + "\" + oParent.DeviceName + "_" + oParent.FirmwareVer + "_" + Format(Now(), "yyyyMMddHHmmss") + ".csv"

            If (Not System.IO.Directory.Exists(sPath)) Then
                System.IO.Directory.CreateDirectory(sPath)
            End If

            'CSV format the same
            flexLog1.ClipSeparators = "," & vbCr
            ' The ClipSeparators set above make TextCustom put a comma between cells and a
            ' carriage return between rows, and IncludeFixedCells adds the header row. The file is
            ' written only when Rows.Count exceeds 2.
            If flexLog1.Rows.Count > 2 Then
                flexLog1.SaveGrid("" & sFileName, FileFormatEnum.TextCustom, FileFlags.IncludeFixedCells)
            End If

            MsgBox("Log Data has been saved into [" & sFileName & "]", MsgBoxStyle.Information)
        Catch ex As Exception
            ' This also catches a late-binding failure on oParent and a folder that cannot be
            ' created.
            MsgBox("Log Data cannot be saved.Caused by:" & ex.Message)
        End Try

        Return
    End Sub



    ''' <summary>
    ''' Appends one row to flexLog1 and fills it according to the mode radio buttons, from the
    ''' device or from placeholders in test mode, then advances iTotIdx. It runs on the UI thread
    ''' from Timer1_Tick, so each blocking query delays the form.
    ''' </summary>
    Private Sub DoQryMeasure()
        Dim arrVal() As String
        Dim sCmd() As String = {iTotIdx.ToString, "dalviren_oFeq", "dalviren_oWave", "dalviren_oStartPh", "dalviren_oStopPh", "dalviren_oACV", _
        "dalviren_clPeakL", "dalviren_clPeakU", "dalviren_clPeakRms", "dalviren_vsPeakL", "dalviren_vsPeakU", "dalviren_fsPeakL", "dalviren_fsPeakU"}
        Dim sCmdDSP() As String = {":MEASure:VOLTage:AVErage?", ":MEASure:VOLTage?", ":MEASure:FREQuency?", ":MEASure:VOLTage:LOW?", _
                                   ":MEASure:CURRent:AVErage?", ":MEASure:CURRent?", ":MEASure:CURRent:HIGH?", ":MEASure:CURRent:LOW?", _
                                   ":MEASure:CURRent:PEAK:HOLD?", ":MEASure:CURRent:CFACtor?", _
                                   ":MEASure:POWer:AC:APParent?", ":MEASure:POWer?", ":MEASure:POWer:REACtive?", _
                                   ":MEASure:POWer:PFACtor?", "."}

        Dim sTmpCurr As String
        Dim sTmpRet As String
        Dim iCalc As Integer
        Dim iIdx, iHar, iIdxVal As Integer
        Dim dVal As Double
        Dim arrCurr() As String



        sErrMsg = ""


        flexLog1.Rows.Add()
        ' The time column holds wall-clock date and time text, even though its caption reads
        ' Time[s].
        flexLog1(flexLog1.Rows.Count - 1, "dalviren_time") = Format(Now(), "yyyy/MM/dd HH:mm:ss")
        ' Each normal-mode reading goes to its named column by sCmdDSP index, for example index 5
        ' to Irms. Index 2, the frequency query, feeds no column, and Vmax uses its own literal
        ' query.
        If rdoNormal.Checked Then
            'read data from DALVIREN-XXX
            If Not bTestMode Then
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Vavg") = oConn.getCmdv(sCmdDSP(0))
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Vrms") = oConn.getCmdv(sCmdDSP(1))
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Vmin") = oConn.getCmdv(sCmdDSP(3))
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Vmax") = oConn.getCmdv(":MEASure:VOLTage:HIGH?")

                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Iavg") = oConn.getCmdv(sCmdDSP(4))
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Imin") = oConn.getCmdv(sCmdDSP(7))
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_CF") = oConn.getCmdv(sCmdDSP(9))

                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Irms") = oConn.getCmdv(sCmdDSP(5))
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Imax") = oConn.getCmdv(sCmdDSP(6))
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_IpkHold") = oConn.getCmdv(sCmdDSP(8))

                flexLog1(flexLog1.Rows.Count - 1, "dalviren_S") = oConn.getCmdv(sCmdDSP(10))
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_P") = oConn.getCmdv(sCmdDSP(11))
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Q") = oConn.getCmdv(sCmdDSP(12))
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_PF") = oConn.getCmdv(sCmdDSP(13))

            Else

                ' In test mode each cell receives the query text itself instead of a reading. The
                ' half-second sleep then stands in for device delay, and the UI stays blocked for
                ' that time.
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Vavg") = sCmdDSP(0)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Vrms") = sCmdDSP(1)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Vmin") = sCmdDSP(3)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Iavg") = sCmdDSP(4)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Imin") = sCmdDSP(7)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_CF") = sCmdDSP(9)

                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Vrms") = sCmdDSP(1)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Irms") = sCmdDSP(5)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Imax") = sCmdDSP(6)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_IpkHold") = sCmdDSP(8)

                flexLog1(flexLog1.Rows.Count - 1, "dalviren_S") = sCmdDSP(10)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_P") = sCmdDSP(11)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_Q") = sCmdDSP(12)
                flexLog1(flexLog1.Rows.Count - 1, "dalviren_PF") = sCmdDSP(13)

                Threading.Thread.Sleep(500)
            End If
        Else
            'Harmonic Selected
            sTmpCurr = "CURR"
            ' rdoHarmonic selects current harmonics; any other non-normal choice, such as
            ' rdoHarmonic_V, selects voltage.
            If rdoHarmonic.Checked Then
                'harmonic current
            Else
                sTmpCurr = "VOLT"
            End If
            If Not bTestMode Then
                'read data from DALVIREN-XXX
                iCalc = 0
                iCalc = 2
                iHar = 1 : iIdxVal = 0
                sTmpRet = oConn.getCmd(":MEAS:" & sTmpCurr & ":HARM? " & iHar.ToString)

                ' Four queries, each passing its loop number as the argument. rdoHarmCurrVal
                ' selects absolute values; otherwise the ratio query is sent. The % suffix depends
                ' separately on rdoHarmRatio.
                For iHar = 1 To 4
                    If rdoHarmCurrVal.Checked Then
                        sTmpRet = oConn.getCmd(":MEAS:" & sTmpCurr & ":HARM? " & iHar.ToString) 'Harmonic Val
                    Else
                        sTmpRet = oConn.getCmd(":MEAS:" & sTmpCurr & ":HARM:RAT? " & iHar.ToString) 'Harmonic %
                    End If
                    arrCurr = sTmpRet.Split(",")

                    ' iCalc is the grid column index. Column 2 takes the first value, so the grid
                    ' must keep dalviren_time at column 1 and _1st at column 2. Values from all four
                    ' replies are placed one after another, and the iCalc < 42 guard drops
                    ' anything past column 41 (_40th). With 10 values per reply, the four queries
                    ' fill columns 2 to 41 exactly.
                    For iIdx = 1 To arrCurr.Length
                        If iCalc < 42 Then
                            ' Invariant culture makes "0.125" parse as 0.125 on any locale. A
                            ' reply that does not parse throws here, nothing in this method
                            ' catches it, and the already-added row stays partly filled.
                            dVal = Double.Parse(arrCurr(iIdx - 1), System.Globalization.CultureInfo.InvariantCulture)
                            ' Cells hold text, so a ratio of 3.5 is stored as "3.5%". If a reply
                            ' had 12 values, the next reply would start at column 14 and the tail
                            ' of the fourth reply would fall past 41 and be dropped.
                            flexLog1(flexLog1.Rows.Count - 1, iCalc) = dVal.ToString + IIf(rdoHarmRatio.Checked, "%", "")
                        End If
                        iCalc += 1
                    Next
                Next

            Else
                iCalc = 0
                iCalc = 2
                iHar = 1 : iIdxVal = 0
                For iHar = 1 To 4
                    ' A fixed reply of ten values, so the four passes fill columns 2 to 41 with 1
                    ' to 10 repeated four times.
                    sTmpRet = "1,2,3,4,5,6,7,8,9,10"
                    arrVal = sTmpRet.Split(",")

                    For iIdx = 1 To arrVal.Length
                        flexLog1(flexLog1.Rows.Count - 1, iCalc) = arrVal(iIdx - 1)
                        iCalc += 1
                    Next
                Next

            End If
        End If

        ' Advanced only after the row is complete; an exception above leaves it unchanged.
        iTotIdx += 1
    End Sub


    ''' <summary>
    ''' Rebuilds the normal-mode table, binds it to flexLog1 and resets the buttons to the idle
    ''' state. The previously bound rows are lost unless they were saved first.
    ''' </summary>
    Private Sub InitLogFormC1()
        btnSaveDataLog.Enabled = False
        btnDataLogRun.Enabled = True
        btnDataLogStop.Enabled = False

        iTotIdx = 1

        Dim sVal As String = "dalviren_time,dalviren_Vavg,dalviren_Vrms,dalviren_Vmax,dalviren_Vmin,dalviren_Iavg,dalviren_Irms,dalviren_Imax,dalviren_Imin," & _
        "dalviren_IpkHold,dalviren_CF,dalviren_S,dalviren_P,dalviren_Q,dalviren_PF"

        Dim objArr() As String = sVal.Split(",")
        Dim iIdx As Integer
        _dt = New DataTable("my table")
        Dim _cols As DataColumnCollection = _dt.Columns
        Dim _col As DataColumn

        For iIdx = 1 To objArr.Length
            ' Every column is String, so cells accept readings, query text and %-suffixed values
            ' alike.
            _cols.Add(objArr(iIdx - 1), GetType(String))
            _col = _cols.Item(iIdx - 1)
            ' The caption drops the prefix, so "dalviren_Vrms" is shown as "Vrms".
            _col.Caption = objArr(iIdx - 1).Replace("dalviren_", "")
        Next
        _col = _cols.Item(0)
        ' Overrides the caption the loop gave column 0, which would otherwise read "time".
        _col.Caption = "Time[s]"
        flexLog1.DataSource = _dt

    End Sub
    ''' <summary>
    ''' Harmonic counterpart of InitLogFormC1. Captions are not set here, so the order columns keep
    ''' their names, such as "_1st", as captions.
    ''' </summary>
    Private Sub InitLogFormHarmonicC1()
        btnSaveDataLog.Enabled = False
        btnDataLogRun.Enabled = True
        btnDataLogStop.Enabled = False

        iTotIdx = 1

        Dim sVal As String = "dalviren_time,_1st,_2nd,_3rd,_4th,_5th,_6th,_7th,_8th,_9th,_10th,_11th,_12th,_13th,_14th,_15th,_16th,_17th,_18th,_19th,_20th," & _
                             "_21st,_22nd,_23rd,_24th,_25th,_26th,_27th,_28th,_29th,_30th,_31st,_32nd,_33rd,_34th,_35th,_36th,_37th,_38th,_39th,_40th"
        Dim objArr() As String = sVal.Split(",")
        Dim iIdx As Integer
        ' This gives 41 columns, dalviren_time plus 40 orders, matching the 40 values per row that
        ' DoQryMeasure can write.
        _dt = New DataTable("my table")
        Dim _cols As DataColumnCollection = _dt.Columns
        Dim _col As DataColumn

        For iIdx = 1 To objArr.Length
            _cols.Add(objArr(iIdx - 1), GetType(String))
        Next
        _col = _cols.Item(0)
        _col.Caption = "Time[s]"
        flexLog1.DataSource = _dt


    End Sub


    ''' <summary>
    ''' Reads bTestMode from the parent before InitializeComponent, which fixes test mode for the
    ''' life of this form.
    ''' </summary>
    Sub New(ByVal oForm As Object, ByVal oConnection As frmVISAConn)

        ' This call is required by the designer.

        oParent = oForm
        bTestMode = oParent.bTestMode
        oConn = oConnection
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Leaves oParent and oConn as Nothing, so Run reports that no device is connected.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Like the Stop button, this also enables btnDataReload and PanelOutputRange again.
    ''' </summary>
    Private Sub DataLogStop()
        btnDataLogRun.Enabled = True
        btnDataLogStop.Enabled = False
        Timer1.Enabled = False
        ' Only this stop path copies the sample counter into iDataIdx; the Stop button handler
        ' does not.
        iDataIdx = iTotIdx
        btnSaveDataLog.Enabled = True
        btnDataReload.Enabled = True
        PanelOutputRange.Enabled = True

        Return
    End Sub

    ''' <summary>
    ''' An enabled Stop button is taken to mean recording is active, so the user must confirm before
    ''' the timer is stopped.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If btnDataLogStop.Enabled Then
            If MsgBoxResult.No = MsgBox("Do you want to stop Record and exit this screen?", MsgBoxStyle.YesNo) Then
                Return
            End If
            DataLogStop()
        End If
        ' Hiding keeps the instance, so the grid contents and the chosen mode remain when the form
        ' is shown again. The parent's bSendSYSERR flag, cleared by Run, is restored here.
        Me.Hide()
        oParent.bSendSYSERR = True
        oParent.DataLogDisable(True)
        oParent.Activate()

    End Sub

    ''' <summary>
    ''' Load always starts with the normal-mode table, whatever radio button the designer left
    ''' checked.
    ''' </summary>
    Private Sub frmDatalogAPS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitLogFormC1()
    End Sub


    Private Sub btnDataLogRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataLogRun.Click
        If Not oConn Is Nothing Then
            ' Or evaluates both sides, so oConn must not be Nothing even in test mode; the outer
            ' check guarantees that.
            If oConn.bDevConnected Or bTestMode Then
                oParent.bSendSYSERR = False
                ' From here each Timer1 tick records one row until Stop or OK. Disabling reload,
                ' save and PanelOutputRange keeps them from being used while recording.
                Timer1.Enabled = True
                btnDataLogStop.Enabled = True
                btnDataLogRun.Enabled = False
                btnSaveDataLog.Enabled = False
                btnDataReload.Enabled = False
                PanelOutputRange.Enabled = False
                LabelIdx.Visible = True
            Else
                MsgBox("Please Connect to DALVIREN first and try again!")

            End If
        Else
            MsgBox("Please Connect to DALVIREN first and try again!")
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' If the device disconnects, ticks record nothing, but the timer stays enabled until Stop.
        If oConn.bDevConnected Or bTestMode Then
            DoQryMeasure()

            ' iTotIdx has already been advanced by DoQryMeasure, so subtracting one gives the
            ' number of rows recorded.
            LabelIdx.Text = (iTotIdx - 1).ToString
            flexLog1.ExtendLastCol = True
            ' Resizes every non-fixed column after each new row, with a 10-pixel margin.
            flexLog1.AutoSizeCols(flexLog1.Cols.Fixed, flexLog1.Cols.Count - 1, 10)
        End If
    End Sub

    ''' <summary>
    ''' Stops sampling and allows saving and reloading again; the rows recorded so far remain in the
    ''' grid.
    ''' </summary>
    Private Sub btnDataLogStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataLogStop.Click
        Timer1.Enabled = False
        btnDataLogStop.Enabled = False
        btnDataLogRun.Enabled = True
        btnSaveDataLog.Enabled = True
        btnDataReload.Enabled = True
        PanelOutputRange.Enabled = True

    End Sub

    ''' <summary>
    ''' Acts only after at least one sample (iTotIdx above 1). After the user confirms, it rebuilds
    ''' the empty table for the current mode. Reload then stays disabled until the next stop.
    ''' </summary>
    Private Sub btnDataReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataReload.Click
        If iTotIdx > 1 Then
            If MsgBoxResult.No = MsgBox("System will clear wave data of data log !", MsgBoxStyle.YesNo) Then
                Return
            End If
            iTotIdx = 1
            LabelIdx.Text = "0"

            If rdoNormal.Checked Then
                InitLogFormC1()
            Else
                InitLogFormHarmonicC1()
            End If
            btnDataReload.Enabled = False

        End If
    End Sub

    Private Sub btnSaveDataLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveDataLog.Click

        ' A count above 1 means at least one row besides the header. SaveLogCSV applies its own
        ' stricter count before writing.
        If flexLog1.Rows.Count > 1 Then

            SaveLogCSV()
        Else
            MsgBox("Not Record Data Found!", MsgBoxStyle.Information)
        End If

    End Sub
    

    ''' <summary>
    ''' Handles all three mode radio buttons. Either harmonic choice builds the 41-column table and
    ''' enables pnlHarmonic, while normal mode rebuilds the 15-column table and sends the stored
    ''' display mode when a connection exists. Every branch discards recorded rows without the
    ''' confirmation that reload asks for.
    ''' </summary>
    Private Sub rdoHarmonic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNormal.CheckedChanged, rdoHarmonic.CheckedChanged, rdoHarmonic_V.CheckedChanged
        If rdoHarmonic.Checked Then
            InitLogFormHarmonicC1()
            pnlHarmonic.Enabled = True
        ElseIf rdoHarmonic_V.Checked Then
            InitLogFormHarmonicC1()
            pnlHarmonic.Enabled = True
        Else
            InitLogFormC1()
            If oConn IsNot Nothing Then
                oConn.sendCmd("DISP:MEAS:MODE " & sDISPMODE)
            End If
            pnlHarmonic.Enabled = False
        End If

    End Sub
End Class
