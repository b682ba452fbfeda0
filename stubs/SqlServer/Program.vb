' A stand-in for Microsoft SQL Server: TCP listener and TDS protocol sessions; the SQL goes to SQLite (Engine.vb).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Public DataDir As String, InitScript As String

    Sub Main(args As String())
        Dim listen = "127.0.0.1", port = 14330
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--listen" : listen = args(i + 1)
                Case "--port" : port = CInt(args(i + 1))
                Case "--data" : DataDir = args(i + 1)
                Case "--init" : InitScript = Path.GetFullPath(args(i + 1))
            End Select
        Next
        DataDir = Path.GetFullPath(If(DataDir, "sqldata"))
        Directory.CreateDirectory(DataDir)
        Dim addr As IPAddress = Nothing
        If Not IPAddress.TryParse(listen, addr) Then addr = Dns.GetHostAddresses(listen)(0)
        Dim listener As New TcpListener(addr, port)
        listener.Start()
        Console.WriteLine($"listening on {listen}:{port}")
        Dim spid = 50
        Do
            Dim c = listener.AcceptTcpClient()
            spid += 1
            Dim s As New Session(c, spid)
            Call New Thread(AddressOf s.Run) With {.IsBackground = True}.Start()
        Loop
    End Sub
End Module

''' <summary>TDS token stream writer (little endian, UCS-2 strings).</summary>
Class TdsWriter
    Public ReadOnly Ms As New MemoryStream
    Private ReadOnly B As New BinaryWriter(Ms)
    Sub U8(v As Integer)
        B.Write(CByte(v And &HFF))
    End Sub
    Sub U16(v As Integer)
        B.Write(CUShort(v And &HFFFF))
    End Sub
    Sub I32(v As Integer)
        B.Write(v)
    End Sub
    Sub I64(v As Long)
        B.Write(v)
    End Sub
    Sub Raw(b() As Byte)
        Me.B.Write(b)
    End Sub
    Sub BStr(s As String)
        U8(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub
    Sub UsStr(s As String)
        U16(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub
    Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        U8(token) : U16(status) : U16(curCmd) : I64(count)
    End Sub
    Sub Err(num As Integer, cls As Integer, msg As String)
        Dim t As New TdsWriter
        ' State and line number are always sent as 1 and the procedure name as empty, whereas real
        ' SQL Server reports the actual state and the line of the failing statement.
        t.I32(num) : t.U8(1) : t.U8(cls) : t.UsStr(msg) : t.BStr(Environment.MachineName) : t.BStr("") : t.I32(1)
        U8(&HAA) : U16(CInt(t.Ms.Length)) : Raw(t.Ms.ToArray())
    End Sub
    Sub Env(type As Integer, newV() As Byte, oldV() As Byte)
        U8(&HE3) : U16(3 + newV.Length + oldV.Length) : U8(type)
        U8(newV.Length \ If(type = 7, 1, 2)) : Raw(newV) : U8(oldV.Length \ If(type = 7, 1, 2)) : Raw(oldV)
    End Sub
    Sub EnvStr(type As Integer, newV As String, oldV As String)
        Env(type, Encoding.Unicode.GetBytes(newV), Encoding.Unicode.GetBytes(oldV))
    End Sub
End Class

''' <summary>Reads values out of a TDS request payload.</summary>
Class TdsReader
    Public ReadOnly Data() As Byte
    Public Pos As Integer
    Sub New(d() As Byte, p As Integer)
        Me.Data = d : Me.Pos = p
    End Sub
    Function U8() As Integer
        Pos += 1 : Return Data(Pos - 1)
    End Function
    Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(Data, Pos - 2)
    End Function
    Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(Data, Pos - 4)
    End Function
    Function I64() As Long
        Pos += 8 : Return BitConverter.ToInt64(Data, Pos - 8)
    End Function
    Function Bytes(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(Data, Pos, r, 0, n) : Pos += n : Return r
    End Function
    Function Str(chars As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(chars * 2))
    End Function
    Function Plp() As Byte()
        If I64() = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Return ms.ToArray()
            ms.Write(Bytes(n), 0, n)
        Loop
    End Function
    ''' <summary>Reads one TYPE_INFO plus value (RPC parameter) into the value stored in SQLite.</summary>
    Function Value() As Object
        Dim t = U8()
        Select Case t
            Case &H26, &H68, &H6D, &H6F, &H24, &H6E, &H7A ' INTN BITN FLTN DATETIMN GUIDN MONEYN
                U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Dim b = Bytes(n)
                Select Case t
                    Case &H26 : Return If(n = 1, CLng(b(0)), If(n = 2, CLng(BitConverter.ToInt16(b, 0)), If(n = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
                    Case &H68 : Return If(b(0) <> 0, 1L, 0L)
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case &H24 : Return New Guid(b).ToString()
                    Case &H6F
                        If n = 4 Then Return DbFmt(New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2)))
                        Return DbFmt(New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddTicks(CLng(BitConverter.ToUInt32(b, 4) * 100000L / 3)))
                    Case Else ' money
                        Return If(n = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000.0
                End Select
            Case &H30, &H34, &H38, &H7F : Dim n = If(t = &H30, 1, If(t = &H34, 2, If(t = &H38, 4, 8))) : Dim b = Bytes(n) : Return If(n = 1, CLng(b(0)), If(n = 2, CLng(BitConverter.ToInt16(b, 0)), If(n = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
            Case &H32 : Return CLng(U8())
            Case &H3E : Pos += 8 : Return BitConverter.ToDouble(Data, Pos - 8)
            Case &H1F : Return DBNull.Value
            Case &H6A, &H6C ' DECIMALN / NUMERICN
                U8() : U8()
                Dim scale = U8(), n = U8()
                If n = 0 Then Return DBNull.Value
                Dim sign = U8(), b = Bytes(n - 1)
                ' The decimal is accumulated into a Double, so values with more than about 15
                ' significant digits lose precision, unlike SQL Server, which keeps decimal and
                ' numeric values exact up to 38 digits.
                Dim v As Double = 0
                For i = b.Length - 1 To 0 Step -1
                    v = v * 256 + b(i)
                Next
                Return If(sign = 1, 1, -1) * v / Math.Pow(10, scale)
            Case &H28, &H29, &H2A, &H2B ' DATE TIME DATETIME2 DATETIMEOFFSET
                Dim scale = If(t = &H28, 0, U8()), n = U8()
                If n = 0 Then Return DBNull.Value
                Dim b = Bytes(n), tl = If(t = &H28, 0, If(scale <= 2, 3, If(scale <= 4, 4, 5)))
                Dim ticks As Long = 0
                For i = tl - 1 To 0 Step -1
                    ticks = ticks * 256 + b(i)
                Next
                ticks *= CLng(Math.Pow(10, 7 - scale))
                If t = &H29 Then Return DbFmt(New DateTime(1900, 1, 1).AddTicks(ticks))
                Dim days = b(tl) Or (CInt(b(tl + 1)) << 8) Or (CInt(b(tl + 2)) << 16)
                Dim d = New DateTime(1, 1, 1).AddDays(days).AddTicks(ticks)
                If t = &H2B Then d = d.AddMinutes(BitConverter.ToInt16(b, tl + 3))
                Return DbFmt(d)
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' (N)VARCHAR, (N)CHAR, VARBINARY, BINARY
                Dim max = U16()
                If t <> &HA5 AndAlso t <> &HAD Then Pos += 5
                Dim b As Byte()
                If max = &HFFFF Then
                    b = Plp()
                Else
                    Dim n = U16()
                    b = If(n = &HFFFF, Nothing, Bytes(n))
                End If
                If b Is Nothing Then Return DBNull.Value
                If t = &HA5 OrElse t = &HAD Then Return b
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(b), Encoding.Latin1.GetString(b))
            Case &H63, &H23, &H22 ' NTEXT TEXT IMAGE
                I32()
                If t <> &H22 Then Pos += 5
                Dim n = I32()
                If n = -1 Then Return DBNull.Value
                Dim b = Bytes(n)
                Return If(t = &H63, Encoding.Unicode.GetString(b), If(t = &H23, Encoding.Latin1.GetString(b), CObj(b)))
        End Select
        ' Any other type, such as xml, sql_variant, user-defined types or table-valued parameters,
        ' is rejected here, whereas SQL Server accepts them.
        Throw New SqlErr(8016, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type 0x{t:X2} is not supported.")
    End Function
End Class

''' <summary>One client connection: reads TDS messages and answers them.</summary>
Class Session
    Private ReadOnly Client As TcpClient, NetStream As NetworkStream, Spid As Integer
    Private PacketSize As Integer = 4096, Db As Db

    Sub New(c As TcpClient, spid As Integer)
        Client = c : NetStream = c.GetStream() : Me.Spid = spid
    End Sub

    Sub Run()
        Try
            Do
                Dim type, status As Integer
                Dim msg = ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                Dim w As New TdsWriter
                Select Case type
                    Case &H12 : Prelogin(w)
                    Case &H10 : If Not Login(msg, w) Then Send(w) : Exit Do
                    Case &H1, &H3
                        ' A reset-connection flag only turns NoCount off here, whereas SQL Server
                        ' resets the whole session state before running the request.
                        If (status And &H18) <> 0 Then Db.NoCount = False
                        If type = 1 Then
                            Db.Run(Encoding.Unicode.GetString(msg, BitConverter.ToInt32(msg, 0), msg.Length - BitConverter.ToInt32(msg, 0)), Nothing, w, False)
                        Else
                            Rpc(msg, w)
                        End If
                    Case &H6 : w.Done(&HFD, &H20, 0, 0)
                    Case Else : w.Done(&HFD, 0, 0, 0)
                End Select
                Send(w)
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex)
        Finally
            Db?.Dispose()
            Client.Close()
        End Try
    End Sub

    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte, got = 0
        While got < n
            Dim r = NetStream.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    Private Function ReadMessage(ByRef type As Integer, ByRef status As Integer) As Byte()
        Dim ms As New MemoryStream, first = True
        Do
            Dim h = ReadExact(8)
            If h Is Nothing Then Return Nothing
            Dim len = h(2) * 256 + h(3)
            Dim body = ReadExact(len - 8)
            If body Is Nothing Then Return Nothing
            If first Then type = h(0) : status = h(1) : first = False
            ms.Write(body, 0, body.Length)
            If (h(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Private Sub Send(w As TdsWriter)
        Dim data = w.Ms.ToArray(), pos = 0, id = 1, chunk = PacketSize - 8
        Do
            Dim n = Math.Min(chunk, data.Length - pos), last = pos + n >= data.Length
            Dim h() As Byte = {4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), CByte(Spid >> 8), CByte(Spid And 255), CByte(id And 255), 0}
            NetStream.Write(h, 0, 8) : NetStream.Write(data, pos, n)
            pos += n : id += 1
            If last Then Exit Do
        Loop
    End Sub

    Private Sub Prelogin(w As TdsWriter)
        ' VERSION, ENCRYPTION=NOT_SUP, INSTOPT, THREADID (empty), MARS=0
        Dim opts() As Integer = {0, 6, 1, 1, 2, 1, 3, 0, 4, 1}, off = 26
        For i = 0 To opts.Length - 1 Step 2
            w.U8(opts(i)) : w.U8(off >> 8) : w.U8(off And 255) : w.U8(0) : w.U8(opts(i + 1))
            off += opts(i + 1)
        Next
        w.U8(&HFF)
        w.Raw({15, 0, 7, &HD0, 0, 0, 2, 0, 0})
    End Sub

    Private Function Login(m() As Byte, w As TdsWriter) As Boolean
        Dim s = Function(o As Integer) Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, o), BitConverter.ToUInt16(m, o + 2) * 2)
        ' The password in the login packet is never read, so any password is accepted, unlike SQL
        ' Server, which rejects a SQL login with a wrong password.
        Dim user = s(40), dbName = s(68), size = BitConverter.ToInt32(m, 8)
        ' Integrated (Windows) authentication is always refused here, whereas SQL Server can
        ' accept it.
        If (m(25) And &H80) <> 0 Then
            w.Err(18456, 14, "Login failed. The login is from an untrusted domain and cannot be used with Integrated authentication.")
            w.Done(&HFD, 2, 0, 0)
            Return False
        End If
        If dbName = "" Then dbName = "master"
        Try
            Db = New Db(dbName, user)
        Catch ex As Exception
            w.Err(4060, 11, $"Cannot open database ""{dbName}"" requested by the login. The login failed. ({ex.Message})")
            w.Done(&HFD, 2, 0, 0)
            Return False
        End Try
        w.EnvStr(1, dbName, "master")
        w.Env(7, Collation, {})
        w.EnvStr(2, "us_english", "")
        Dim ack As New TdsWriter
        ' The login acknowledgement always reports the same fixed product name and version.
        ack.U8(1) : ack.Raw({&H74, 0, 0, 4}) : ack.BStr("Microsoft SQL Server") : ack.Raw({15, 0, 7, &HD0})
        w.U8(&HAD) : w.U16(CInt(ack.Ms.Length)) : w.Raw(ack.Ms.ToArray())
        Dim old = PacketSize
        If size >= 512 AndAlso size <= 32767 Then PacketSize = size
        w.EnvStr(4, PacketSize.ToString(), old.ToString())
        w.Done(&HFD, 0, 0, 0)
        Return True
    End Function

    Private Sub Rpc(m() As Byte, w As TdsWriter)
        Dim r As New TdsReader(m, BitConverter.ToInt32(m, 0))
        Dim nl = r.U16(), proc = If(nl = &HFFFF, "#" & r.U16(), r.Str(nl))
        r.U16()
        Dim prms As New List(Of KeyValuePair(Of String, Object))
        Try
            While r.Pos < m.Length
                Dim name = r.Str(r.U8())
                ' The parameter status byte, which marks output parameters, is discarded here,
                ' whereas SQL Server uses it to send output values back.
                r.U8()
                prms.Add(New KeyValuePair(Of String, Object)(name, r.Value()))
            End While
        Catch ex As SqlErr
            w.Err(ex.Num, 16, ex.Message) : w.Done(&HFE, 2, 0, 0) : Return
        End Try
        If proc = "#10" OrElse proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Db.Run(CStr(prms(0).Value), prms.Skip(2).ToList(), w, True)
        Else
            Db.RunProc(proc.TrimStart("#"c), prms, w)
        End If
    End Sub
End Class
