' Stands in for the instrument itself (the DALVIREN device or the AFG), reached over loopback TCP.
' Usage: mono Instrument.exe <port> "<*IDN? identity>" [answers-file]
' Listens on 127.0.0.1:<port>, prints every command it receives (binary blocks as "#<block of N bytes>"),
' keeps what a command sets ("HEADER value") and answers "HEADER?" with the value last set, else with the
' answers file's line "HEADER?=text" (or "HEADER?=@path": that file's bytes, sent as they are), else with
' an empty line. A query with a parameter is first looked up whole in the answers file ("HEADER? MIN=text").
' Commands end at a line feed or ';'. Headers are compared case-insensitively.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Instrument
    ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
    ReadOnly Values As New Dictionary(Of String, Byte())(StringComparer.OrdinalIgnoreCase)   ' reply bytes by header
    ReadOnly Answers As New Dictionary(Of String, Byte())(StringComparer.OrdinalIgnoreCase)
    Dim Identity As String

    Sub Main(args As String())
        Identity = args(1)
        If args.Length > 2 Then
            For Each line In File.ReadAllLines(args(2))
                Dim i = line.IndexOf("="c, line.IndexOf("?"c) + 1)
                If i < 0 OrElse line.IndexOf("?"c) < 0 Then Continue For
                Dim v = line.Substring(i + 1)
                Answers(Key(line.Substring(0, i))) = If(v.StartsWith("@"),
                    File.ReadAllBytes(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(args(2))), v.Substring(1))),
                    Latin1.GetBytes(v & vbLf))
            Next
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Dim t As New Thread(AddressOf Serve)
            t.IsBackground = True
            t.Start(listener.AcceptTcpClient())
        Loop
    End Sub

    Function Key(header As String) As String
        Return header.TrimStart(":"c).TrimEnd("?"c)
    End Function

    Sub Serve(o As Object)
        Using client = CType(o, TcpClient)
            Dim ns = client.GetStream()
            Dim s As New BufferedStream(ns)
            Dim cmd As New List(Of Byte)
            Dim shown As New StringBuilder      ' cmd as printed
            Dim blockEnd = 0                    ' cmd.Count at the end of the last block: nothing before it is trimmed
            Try
                Dim b = s.ReadByte()
                While b >= 0
                    If b = 10 OrElse b = AscW(";") Then
                        Handle(cmd.ToArray(), blockEnd, shown.ToString().Trim(), ns)
                        cmd.Clear()
                        shown.Clear()
                        blockEnd = 0
                    Else
                        cmd.Add(CByte(b))
                        shown.Append(ChrW(b))
                        If b = AscW("#") Then
                            ' IEEE 488.2 definite-length block "#<n><len><bytes>", whose bytes may hold line feeds or ';'
                            b = s.ReadByte()
                            If b < AscW("1") OrElse b > AscW("9") Then Continue While
                            Dim digits = ReadN(s, b - AscW("0"))
                            Dim data = ReadN(s, CInt(Latin1.GetString(digits)))
                            cmd.Add(CByte(b))
                            cmd.AddRange(digits)
                            cmd.AddRange(data)
                            blockEnd = cmd.Count
                            shown.Append("<block of " & data.Length & " bytes>")
                        End If
                    End If
                    b = s.ReadByte()
                End While
            Catch ex As IOException     ' the client went away
            End Try
        End Using
    End Sub

    Function ReadN(s As Stream, n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim k = s.Read(r, got, n - got)
            If k = 0 Then Throw New EndOfStreamException()
            got += k
        End While
        Return r
    End Function

    Sub Handle(raw As Byte(), blockEnd As Integer, shown As String, out As Stream)
        Dim text = (Latin1.GetString(raw, 0, blockEnd) & Latin1.GetString(raw, blockEnd, raw.Length - blockEnd).TrimEnd()).TrimStart()
        If text = "" Then Return
        Dim sp = text.IndexOf(" "c)
        Dim header = If(sp < 0, text, text.Substring(0, sp))
        Dim reply As Byte() = Nothing
        SyncLock Values
            Console.WriteLine(shown)
            Console.Out.Flush()
            If Not header.EndsWith("?") Then
                Values(Key(header)) = Latin1.GetBytes(If(sp < 0, "", text.Substring(sp + 1)) & vbLf)
                Return
            ElseIf header.ToUpper() = "*IDN?" Then
                reply = Latin1.GetBytes(Identity & vbLf)
            ElseIf (sp < 0 OrElse Not Answers.TryGetValue(Key(text), reply)) AndAlso Not Values.TryGetValue(Key(header), reply) AndAlso Not Answers.TryGetValue(Key(header), reply) Then
                reply = {10}
            End If
        End SyncLock
        out.Write(reply, 0, reply.Length)
    End Sub
End Module
