' Runs SQL text, queries and stored procedures over OLE DB against an Oracle or an Access
' database, rewriting Oracle-style SQL to suit the chosen kind before it is sent. Every public
' call clears sErrMsg and stores any exception message there instead of throwing, so callers check
' it after each call. One shared connection is built lazily by getcon. In connection mode 1 it
' stays open between calls, and in mode 2 it is rebuilt and closed on each call. getds keeps its
' data adapter in a field so that updateds can later write changes back, and when tracing is on
' each statement is logged by running an insert through getcmd itself.
Imports System.Data.OleDb
Imports System.Net


Public Class clsDataOperate

    Dim oledbcon As OleDbConnection             '資料庫連线資訊
    Dim oledbcmd As OleDbCommand                '資料庫命令
    Dim oledbda As OleDbDataAdapter             '資料庫適配器
    Dim myds As DataSet                         '資料集
    ''' <summary>
    ''' Holds the last reader handed out by getUpdateDS.
    ''' </summary>
    Dim myUpdateDS As OleDbDataReader

    ''' <summary>
    ''' 1 keeps one connection open across calls; 2 builds a connection per call and closes it
    ''' afterwards.
    ''' </summary>
    Private iDBConnMethod As Integer
    ''' <summary>
    ''' 1 selects the Oracle connection and syntax rewrites, 3 the Access ones; the constructor
    ''' leaves it at 1.
    ''' </summary>
    Private iDBKind As Integer
    ''' <summary>
    ''' True once getcon has built a connection object, whether or not it has been opened.
    ''' </summary>
    Private bDBConnected As Boolean

    Public sErrMsg As String
    Public sAreaName As String
    Public bTrace As Boolean
    ''' <summary>
    ''' True except while TraceSQL is writing its own trace row.
    ''' </summary>
    Private bKeep As Boolean
    Private sMachineName As String
    Private sIP As String

    Public bTestMode As Boolean


    ''' <summary>
    ''' Values other than 1, 2 or 3 fall back to 3, the Access kind.
    ''' </summary>
    Public Sub setDBKind(ByVal iDB As Integer)
        Select Case iDB
            Case 1, 2, 3
                iDBKind = iDB
            Case Else
                iDBKind = 3
        End Select
    End Sub

    ''' <summary>
    ''' Any value other than 1 or 2 is ignored, leaving the previous mode in place.
    ''' </summary>
    Public Sub setDBConnMethod(ByVal iMode As Integer)
        Select Case iMode
            Case 1
                iDBConnMethod = iMode
            Case 2
                iDBConnMethod = iMode
        End Select
    End Sub

    Public Function getcon() As OleDbConnection                                     '获取数据库连线
        Dim oledbconstring As String

        sErrMsg = ""
        ' If building the connection from the string fails, this empty object is what gets
        ' returned, with the reason in sErrMsg.
        oledbcon = New OleDbConnection
        Try

            oledbconstring = ""
            Select Case iDBKind
                Case 3  'access                                             'access 2007 small database
                    oledbconstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|ASRCMDS.accdb;"
                    oledbconstring = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=|DataDirectory|\SRCMDS.accdb;"

                Case 1                                                      'Orlace
                    If bTestMode Then
                        oledbconstring = "Provider=OraOLEDB.Oracle.1;Data Source=apdg1;User Id=mrp2;Password=YOUR_PASSWORD;"
                        sAreaName = "測試區"
                    End If
            End Select

            '獲取數據庫聯綫
            oledbcon = New OleDbConnection(oledbconstring)
            ' The connection is only constructed here, and callers open it themselves; in mode 1
            ' this flag lets later calls reuse it instead of calling getcon again.
            bDBConnected = True
        Catch ex As Exception
            sErrMsg = ex.Message
        End Try

        Return (oledbcon)
    End Function


    Public Sub getStoredProcedure(ByVal SPName As String, ByVal oColPrars As Collection)
        Dim spCmd As OleDbCommand

        sErrMsg = ""
        Try
            ' Mode 2 always gets a fresh connection; mode 1 builds one only on first use.
            If Not bDBConnected Or iDBConnMethod = 2 Then
                oledbcon = getcon()
                oledbcon.Open()
            End If


            ' Reopens a mode-1 connection that has been closed since it was built.
            If oledbcon.State = ConnectionState.Closed Then
                oledbcon.Open()
            End If

            spCmd = oledbcon.CreateCommand

            '参数赋初值

            Dim oItem As clsNameNo
            Dim i As Integer
            ' The Collection is 1-based. Each item is a clsNameNo whose Name is the parameter
            ' name, whose No is the input value, and whose Note is the literal OUTPUT for output
            ' parameters. Every parameter is sent as VarChar of size 30, in collection order.
            For i = 1 To oColPrars.Count
                oItem = DirectCast(oColPrars.Item(i), clsNameNo)

                If oItem.Note = "OUTPUT" Then
                    spCmd.Parameters.Add(oItem.Name, OleDbType.VarChar, 30).Direction = ParameterDirection.Output
                Else
                    spCmd.Parameters.Add(oItem.Name, OleDbType.VarChar, 30).Direction = ParameterDirection.Input
                    spCmd.Parameters(oItem.Name).Value = oItem.No

                End If

            Next


            spCmd.CommandText = SPName
            spCmd.CommandType = System.Data.CommandType.StoredProcedure

            spCmd.ExecuteNonQuery()


            ' Output values are written back into the same items' No, so the caller reads results
            ' from the collection it passed in; a null output becomes an empty string through
            ' Convert.ToString.
            For i = 1 To oColPrars.Count
                oItem = DirectCast(oColPrars.Item(i), clsNameNo)

                If oItem.Note = "OUTPUT" Then
                    oItem.No = Convert.ToString(spCmd.Parameters(oItem.Name).Value)
                End If

            Next

            spCmd.Dispose()
            spCmd = Nothing

            If iDBConnMethod = 2 Then
                oledbcon.Close()
            End If

        Catch ex As Exception
            sErrMsg = ex.Message
        End Try
    End Sub

    Public Sub getcmd(ByVal strSql As String)                                          '運行程序的數据庫連接方式
        Dim Begin_date As Date
        Dim End_Date As Date
        Dim scalarReturn As Double
        ' The statement keeps its case. The keyword replacements below compare as text,
        ' so they match whatever case the caller used.
        Dim strSql1 As String = strSql

        Begin_date = Now
        sErrMsg = ""
        Try
            If Not bDBConnected Or iDBConnMethod = 2 Then
                oledbcon = getcon()
                oledbcon.Open()
            End If


            If oledbcon.State = ConnectionState.Closed Then
                oledbcon.Open()
            End If

            Select Case iDBKind
                Case 3      'access
                    ' For Access, SYSDATE becomes a quoted local timestamp, and TO_DATE wrappers
                    ' are stripped, so TO_DATE('x','YYYY/MM/DD') leaves just 'x'; only these two
                    ' format masks are removed.
                    If InStr(1, strSql1, "SYSDATE", CompareMethod.Text) Then
                        strSql1 = Replace(strSql1, "SYSDATE", "'" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "'", 1, -1, CompareMethod.Text)
                    End If
                    If InStr(1, strSql1, "TO_DATE", CompareMethod.Text) Then
                        strSql1 = Replace(strSql1, "TO_DATE(", "", 1, -1, CompareMethod.Text)
                        strSql1 = Replace(strSql1, ",'YYYY/MM/DD')", "", 1, -1, CompareMethod.Text)
                        strSql1 = Replace(strSql1, ",'YYYY/MM/DD HH24:MI:SS')", "", 1, -1, CompareMethod.Text)
                    End If

                Case 1      'ORACLE
                    ' For Oracle, aliases lose their AS, VAL( becomes TO_NUMBER( and brackets are
                    ' dropped, so [col] AS c becomes col c.
                    strSql1 = Replace(strSql1, " AS ", " ", 1, -1, CompareMethod.Text)
                    strSql1 = Replace(strSql1, "VAL(", "TO_NUMBER(", 1, -1, CompareMethod.Text)
                    strSql1 = Replace(strSql1, "[", "")
                    strSql1 = Replace(strSql1, "]", "")

            End Select

            End_Date = Now

            ' The trace row is written before the statement itself runs. Because bKeep is false
            ' during TraceSQL's own call to getcmd, this branch does not recurse.
            If bTrace And bKeep Then
                Dim oTraceCon As OleDbConnection = oledbcon
                oledbcmd = New OleDbCommand
                oledbcmd.CommandTimeout = 10                     '超时时间秒
                oledbcmd.CommandType = System.Data.CommandType.Text
                oledbcmd.Connection = oledbcon
                TraceSQL(strSql1, scalarReturn.ToString, Begin_date, End_Date)
                oledbcon = oTraceCon
            End If


            oledbcmd = New OleDbCommand
            oledbcmd.CommandTimeout = 10                     '超时时间秒
            oledbcmd.CommandType = System.Data.CommandType.Text
            oledbcmd.Connection = oledbcon
            oledbcmd.CommandText = strSql1
            scalarReturn = oledbcmd.ExecuteNonQuery

            oledbcmd.Dispose()
            oledbcmd = Nothing

            If iDBConnMethod = 2 Then
                oledbcon.Close()
            End If
        Catch ex As Exception
            sErrMsg = ex.Message
            ' In mode 2 the connection is closed on the failure path as well as on success.
            If iDBConnMethod = 2 Then
                oledbcon.Close()
            End If
        End Try


    End Sub

    Public Function getds(ByVal strSql As String) As DataSet    '運行程序的數据庫連接方式
        Dim Begin_date As Date
        Dim End_date As Date
        ' The whole statement, string literals included, is upper-cased, so the case-sensitive
        ' Replace calls below match however the caller typed keywords.
        Dim strSql1 As String = strSql.ToUpper

        sErrMsg = ""

        Begin_date = Now
        myds = New DataSet

        Try
            ' There is no Open here because the data adapter opens a closed connection for Fill
            ' and closes it again afterwards.
            If Not bDBConnected Or iDBConnMethod = 2 Then
                oledbcon = getcon()
            End If


            Select Case iDBKind
                Case 3                      '        access small database
                    ' For Access, SYSDATE becomes a cdate() of the current time and TO_CHAR
                    ' becomes FORMAT; when the mask is not the plain date mask, HH24:MI:SS is also
                    ' rewritten to HH:mm:ss.
                    If InStr(strSql1, "SYSDATE") Then
                        strSql1 = Replace(strSql1, "SYSDATE", "cdate('" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "')")
                    End If
                    If InStr(strSql1, "TO_CHAR") Then
                        If InStr(strSql1, "'YYYY/MM/DD'") > 0 Then
                            strSql1 = Replace(strSql1, "TO_CHAR", "FORMAT")
                        Else
                            strSql1 = Replace(strSql1, "TO_CHAR", "FORMAT")
                            strSql1 = Replace(strSql1, "HH24:MI:SS", "HH:mm:ss")
                        End If

                    End If
                Case 1                      'Oracle
                    strSql1 = Replace(strSql1, " AS ", " ")
                    strSql1 = Replace(strSql1, "VAL(", "TO_NUMBER(")

            End Select

            ' The adapter is kept in a field because updateds reuses it.
            oledbda = New OleDbDataAdapter(strSql1, oledbcon)
            oledbda.Fill(myds)
            ' The command builder attaches to the adapter and generates its insert, update and
            ' delete commands from the select, which updateds depends on.
            Dim oledbcb As New OleDbCommandBuilder(oledbda)


            End_date = Now

            If bTrace And bKeep Then
                TraceSQL(strSql1, "", Begin_date, End_date)
            End If
        Catch ex As Exception
            sErrMsg = ex.Message
        End Try

        Return (myds)
    End Function

    ''' <summary>
    ''' The returned reader keeps the shared connection busy until the caller closes it; on failure
    ''' the earlier reader in myUpdateDS, or Nothing, is returned.
    ''' </summary>
    Public Function getUpdateDS(ByRef strSql As String) As OleDbDataReader
        Dim myOleDbCommand As New OleDbCommand(strSql)

        sErrMsg = ""
        Try
            If Not bDBConnected Or iDBConnMethod = 2 Then
                oledbcon = getcon()
            End If

            If oledbcon.State = ConnectionState.Closed Then
                oledbcon.Open()
            End If

            myOleDbCommand.Connection = oledbcon


            myUpdateDS = myOleDbCommand.ExecuteReader()
        Catch ex As Exception
            sErrMsg = ex.Message
        End Try

        Return myUpdateDS
    End Function

    ''' <summary>
    ''' getds must have run first, since this uses the adapter and command builder it left behind.
    ''' Only the changed rows of the first table are sent, and with no changes GetChanges gives
    ''' Nothing, so the resulting exception lands in sErrMsg.
    ''' </summary>
    Public Sub updateds(ByVal ds As DataSet)
        sErrMsg = ""
        Try
            oledbda.Update(ds.Tables(0).GetChanges())
        Catch ex As Exception
            sErrMsg = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Builds an Oracle-style insert with to_date timestamps, doubling apostrophes so embedded
    ''' quotes stay inside the literals; EWORKER is always written empty.
    ''' </summary>
    Private Sub TraceSQL(ByVal sSQLPass As String, ByVal sReturn As String, ByVal dDate1 As Date, ByVal dDate2 As Date)
        Dim strSql As String

        strSql = "insert into ramlsqltrace(BeginDate,EndDate,SqlCmd,ErrMsg,EWORKER,MachineName,IP) values("

        strSql = strSql & "to_date('" & Format(dDate1, "yyyy/MM/dd HH:mm:ss") & "','YYYY/MM/DD HH24:MI:SS')," & "to_date('" & Format(dDate2, "yyyy/MM/dd HH:mm:ss") & "','YYYY/MM/DD HH24:MI:SS'),"
        strSql = strSql & "'" & Replace(sSQLPass, "'", "''") & "',"
        strSql = strSql & "'" & Replace(sErrMsg, "'", "''") & "',"
        strSql = strSql & "'" & "" & "',"
        strSql = strSql & "'" & Replace(sMachineName, "'", "''") & "',"
        strSql = strSql & "'" & Replace(sIP, "'", "''") & "')"
        ' Clearing bKeep keeps getcmd from tracing this insert again, and it is restored
        ' afterwards.
        bKeep = False
        getcmd(strSql)
        bKeep = True
    End Sub

    ''' <summary>
    ''' Sets the defaults: Oracle kind, mode 1 persistent connection, test mode on, and tracing
    ''' taken from application settings. The earlier iDBKind = 3 is overwritten.
    ''' </summary>
    Sub New()
        iDBKind = 3
        sErrMsg = ""
        sAreaName = ""
        bTrace = My.Settings.MyTrace
        bKeep = True
        sMachineName = My.Computer.Name
        bTestMode = True
        iDBConnMethod = 1       '同時保留多个連接方式的數據庫連接
        bDBConnected = False
        iDBKind = 1             'Defualt ORACLE
        Dim AddressList(25) As IPAddress
        Dim s As String = My.Computer.Info.OSVersion
        Dim t As String = My.Computer.Name

        ' sIP is filled with the first ten characters of the OS version string.
        sIP = Mid(s, 1, 10)

    End Sub


End Class
