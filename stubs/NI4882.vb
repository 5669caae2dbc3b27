' Stands in for NI-488.2 for .NET (NationalInstruments.NI4882). A Device reaches "GPIB<board>::<address>::INSTR"
' over loopback TCP through VISA_ROUTES (the Link of Visa.vb); a line feed plays the part of END, and a
' timeout raises Ivi.Visa.IOTimeoutException.
Imports System.Threading
Imports System.Threading.Tasks

Namespace NationalInstruments.NI4882

    ''' <summary>Values are milliseconds.</summary>
    Public Enum TimeoutValue
        T3s = 3000
        T10s = 10000
        T1000s = 1000000
    End Enum

    <Flags> Public Enum GpibStatusFlags
        IOComplete = &H100
    End Enum

    Public Class Device
        Implements IDisposable

        Private ReadOnly conn As Visa.Link
        ' When set, BeginWrite's callback runs on the thread that called BeginWrite (its SynchronizationContext).
        Public Property SynchronizeCallbacks As Boolean
        ' Every call completes before it returns, so the status is always I/O complete.
        Public ReadOnly Property LastStatus As GpibStatusFlags = GpibStatusFlags.IOComplete

        Public Sub New(board As Integer, primaryAddress As Integer)
            conn = New Visa.Link("GPIB" & board & "::" & primaryAddress & "::INSTR")
            IOTimeout = TimeoutValue.T10s
        End Sub

        Public Property IOTimeout As TimeoutValue
            Get
                Return CType(conn.Timeout, TimeoutValue)
            End Get
            Set(value As TimeoutValue)
                conn.Timeout = value
            End Set
        End Property

        ' END (EOI) does not travel over TCP: these switches change nothing.
        Public Sub SetEndOnEndOfString(value As Boolean)
        End Sub

        Public Sub SetEndOnWrite(value As Boolean)
        End Sub

        Public Sub Write(s As String)
            conn.Send(Visa.Link.Latin1.GetBytes(s))
        End Sub

        Public Sub Write(data As Byte())
            conn.Send(data)
        End Sub

        ''' <summary>Reads through the line feed that ends the reply.</summary>
        Public Function ReadString() As String
            Return Visa.Link.Latin1.GetString(conn.Receive(-1, 10))
        End Function

        ''' <summary>count bytes; with 0, what has arrived.</summary>
        Public Function ReadByteArray(count As Integer) As Byte()
            Return conn.Receive(count, -1)
        End Function

        Public Function Wait(mask As GpibStatusFlags) As GpibStatusFlags
            Return LastStatus
        End Function

        Public Function BeginWrite(data As Byte(), callback As AsyncCallback, state As Object) As IAsyncResult
            Dim context = If(SynchronizeCallbacks, SynchronizationContext.Current, Nothing)
            Dim job = Task.Factory.StartNew(Sub(s) Write(data), state)
            job.ContinueWith(Sub(t)
                                  If context Is Nothing Then callback(t) Else context.Post(Sub(x) callback(t), Nothing)
                              End Sub)
            Return job
        End Function

        ''' <summary>Raises the error of the write, if any.</summary>
        Public Sub EndWrite(result As IAsyncResult)
            CType(result, Task).GetAwaiter().GetResult()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            conn.Close()
        End Sub
    End Class

End Namespace
