' SQL Server stand-in, written for the ZenneLin project: one client connection speaking TDS 7.x as
' System.Data.SqlClient needs it: PRELOGIN (answered without encryption), LOGIN7 with a SQL login,
' SQL batches, RPC requests (sp_executesql with typed parameters, sp_reset_connection), the
' reset-connection flag of pooled connections, local transactions, and ATTENTION.
Option Strict On
Option Infer On

Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Serves one TCP client the way SQL Server would over TDS. A loop reads whole messages and
''' dispatches each by packet type to the prelogin, login, batch, RPC, transaction or attention
''' handler. Each reply goes out through TdsWriter in packets of the size agreed at login. A Session
''' exists only after a successful login, so a batch, RPC or transaction message that arrives before
''' one ends the connection. RpcReader turns RPC parameter TYPE_INFO into plain .NET values for that
''' session.
''' </summary>
Public Class TdsConnection
    Public Shared LoginName As String = "sa"
    Public Shared LoginPassword As String = ""
    Public Shared Verbose As Boolean
    Private Shared nextSpid As Integer = 51

    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private packetSize As Integer = 4096
    Private ReadOnly spid As Integer
    Private session As Session
    Private tdsVersion As UInteger = &H74000004UI

    Public Sub New(c As TcpClient)
        client = c
        client.NoDelay = True
        stream = c.GetStream()
        spid = Threading.Interlocked.Increment(nextSpid)
    End Sub

    Private Sub Log(msg As String)
        If Verbose Then Console.Error.WriteLine("[" & spid & "] " & msg)
    End Sub

    Public Sub Run()
        Try
            While True
                Dim type As Byte, status As Byte
                Dim data = ReadMessage(type, status)
                If data Is Nothing Then Exit While
                Select Case type
                    Case &H12
                        HandlePrelogin(data)
                    Case &H10
                        If Not HandleLogin(data) Then Exit While
                    Case &H1, &H3
                        If session Is Nothing Then Exit While
                        If (status And &H18) <> 0 Then session.Reset()
                        Dim w As New TdsWriter
                        If (status And &H18) <> 0 Then w.EnvChangeResetAck()
                        If type = &H1 Then
                            HandleBatch(data, w)
                        Else
                            Try
                                HandleRpc(data, w)
                            Catch ex As Exception When TypeOf ex Is InvalidDataException OrElse TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is ArgumentException
                                Log("bad RPC: " & ex.Message)
                                w = New TdsWriter
                                w.ErrorTok(New TsqlError(8009, 16, 1, "The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. " & ex.Message))
                                w.Done(&HFD, TdsWriter.DONE_ERROR, 0, 0)
                            End Try
                        End If
                        Send(w)
                    Case &H6
                        ' The attention is acknowledged with DONE_ATTN at once, because messages
                        ' are handled one at a time and no earlier request is still running. SQL
                        ' Server instead cancels the request in progress before it acknowledges.
                        Dim w As New TdsWriter
                        w.Done(&HFD, TdsWriter.DONE_ATTN, 0, 0)
                        Send(w)
                    Case &HE
                        If session Is Nothing Then Exit While
                        If (status And &H18) <> 0 Then session.Reset()
                        Dim w As New TdsWriter
                        If (status And &H18) <> 0 Then w.EnvChangeResetAck()
                        HandleTransaction(data, w)
                        Send(w)
                    Case Else
                        Log("unknown packet type " & type)
                        Exit While
                End Select
            End While
        Catch ex As IOException
            Log("closed: " & ex.Message)
        Catch ex As ObjectDisposedException
            Log("closed: " & ex.Message)
        Catch ex As Exception
            Console.Error.WriteLine("[" & spid & "] connection error: " & ex.ToString())
        Finally
            Log("connection ends")
            If session IsNot Nothing Then session.EndTransaction(False)
            Try
                client.Close()
            Catch
            End Try
        End Try
    End Sub

    Private Sub Send(w As TdsWriter)
        If Verbose Then
            Dim hex = BitConverter.ToString(w.Buf.ToArray()).Replace("-", "")
            Console.Error.WriteLine("[" & spid & "] response " & If(hex.Length > 2000, hex.Substring(0, 2000) & "...", hex))
        End If
        TdsWriter.SendPackets(stream, 4, w.Buf.ToArray(), packetSize, spid)
    End Sub

    Private Function ReadExact(buf As Byte(), off As Integer, count As Integer) As Boolean
        While count > 0
            Dim n = stream.Read(buf, off, count)
            If n <= 0 Then Return False
            off += n
            count -= n
        End While
        Return True
    End Function

    ' Reads one TDS message (all packets up to end-of-message).
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim first = True
        While True
            Dim hdr(7) As Byte
            If Not ReadExact(hdr, 0, 8) Then Return Nothing
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            If len < 8 Then Return Nothing
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadExact(body, 0, len - 8) Then Return Nothing
            If first Then
                type = hdr(0)
                status = hdr(1)
                first = False
            End If
            ms.Write(body, 0, body.Length)
            If (hdr(1) And 1) <> 0 Then Exit While
        End While
        Return ms.ToArray()
    End Function

    ' ------------------------------------------------------------------ PRELOGIN / LOGIN7
    Private Sub HandlePrelogin(data As Byte())
        Dim opts As New List(Of KeyValuePair(Of Byte, Byte()))
        opts.Add(New KeyValuePair(Of Byte, Byte())(0, {11, 0, &HB, &HB8, 0, 0}))   ' VERSION 11.0.3000
        ' Encryption is reported as not supported whatever the client asks, so the login and all
        ' later traffic stay unencrypted. SQL Server can negotiate TLS at this step, and a client
        ' that requires encryption cannot connect here.
        opts.Add(New KeyValuePair(Of Byte, Byte())(1, {2}))                       ' ENCRYPTION: not supported
        opts.Add(New KeyValuePair(Of Byte, Byte())(2, {0}))                       ' INSTOPT
        opts.Add(New KeyValuePair(Of Byte, Byte())(3, {}))                        ' THREADID
        ' MARS is always reported off, even when the client asks for it. SQL Server supports
        ' multiple active result sets when requested.
        opts.Add(New KeyValuePair(Of Byte, Byte())(4, {0}))                       ' MARS off
        Dim ms As New MemoryStream
        Dim headerLen = opts.Count * 5 + 1
        Dim off = headerLen
        For Each o In opts
            ms.WriteByte(o.Key)
            ms.WriteByte(CByte((off >> 8) And &HFF)) : ms.WriteByte(CByte(off And &HFF))
            ms.WriteByte(CByte((o.Value.Length >> 8) And &HFF)) : ms.WriteByte(CByte(o.Value.Length And &HFF))
            off += o.Value.Length
        Next
        ms.WriteByte(&HFF)
        For Each o In opts
            ms.Write(o.Value, 0, o.Value.Length)
        Next
        TdsWriter.SendPackets(stream, 4, ms.ToArray(), packetSize, spid)
    End Sub

    Private Shared Function U16At(d As Byte(), off As Integer) As Integer
        Return d(off) Or (CInt(d(off + 1)) << 8)
    End Function

    Private Shared Function StrAt(d As Byte(), offPos As Integer) As String
        Dim ib = U16At(d, offPos)
        Dim cch = U16At(d, offPos + 2)
        If cch = 0 OrElse ib + cch * 2 > d.Length Then Return ""
        Return Encoding.Unicode.GetString(d, ib, cch * 2)
    End Function

    Private Function HandleLogin(d As Byte()) As Boolean
        tdsVersion = BitConverter.ToUInt32(d, 4)
        Dim reqPacket = BitConverter.ToInt32(d, 8)
        Dim user = StrAt(d, 40)
        Dim ibPwd = U16At(d, 44), cchPwd = U16At(d, 46)
        Dim pwdBytes(cchPwd * 2 - 1) As Byte
        For i = 0 To cchPwd * 2 - 1
            Dim b = d(ibPwd + i) Xor &HA5
            pwdBytes(i) = CByte(((b And &HF) << 4) Or (b >> 4))
        Next
        Dim pwd = Encoding.Unicode.GetString(pwdBytes)
        Dim dbName = StrAt(d, 68)
        Dim cbSspi = U16At(d, 80)
        Log("LOGIN7 tds=" & tdsVersion.ToString("X8") & " user=" & user & " db=" & dbName & " packet=" & reqPacket)
        Dim w As New TdsWriter
        ' Integrated (SSPI) authentication is always refused here, as is an empty user name. SQL
        ' Server accepts Windows logins when it is configured for them.
        If cbSspi > 0 OrElse user = "" Then
            w.ErrorTok(New TsqlError(18452, 14, 1, "Login failed. The login is from an untrusted domain and cannot be used with Integrated authentication."))
            w.Done(&HFD, TdsWriter.DONE_ERROR, 0, 0)
            Send(w)
            Return False
        End If
        ' Only the one shared LoginName/LoginPassword pair is accepted. The name is compared
        ' case-insensitively and the password exactly. SQL Server checks the credentials against
        ' its own set of logins.
        If Not String.Equals(user, LoginName, StringComparison.OrdinalIgnoreCase) OrElse pwd <> LoginPassword Then
            w.ErrorTok(New TsqlError(18456, 14, 1, "Login failed for user '" & user & "'."))
            w.Done(&HFD, TdsWriter.DONE_ERROR, 0, 0)
            Send(w)
            Return False
        End If
        If dbName = "" Then dbName = "master"
        Dim db As Database
        Try
            If Not Catalogs.ValidName(dbName) Then Throw New ArgumentException("bad name")
            db = Catalogs.Open(dbName)
        Catch ex As Exception
            Log("cannot open database: " & ex.Message)
            w.ErrorTok(New TsqlError(4060, 11, 1, "Cannot open database """ & dbName & """ requested by the login. The login failed."))
            w.ErrorTok(New TsqlError(18456, 14, 1, "Login failed for user '" & user & "'."))
            w.Done(&HFD, TdsWriter.DONE_ERROR, 0, 0)
            Send(w)
            Return False
        End Try
        session = New Session(db, user)
        w.EnvChange(1, db.Name, "master")
        w.Info(5701, 2, 0, "Changed database context to '" & db.Name & "'.")
        w.EnvChangeCollation()
        w.EnvChange(2, "us_english", "")
        w.Info(5703, 1, 0, "Changed language setting to us_english.")
        w.LoginAck(tdsVersion)
        Dim newSize = If(reqPacket <= 0, 4096, Math.Max(512, Math.Min(32767, reqPacket)))
        w.EnvChange(4, newSize.ToString(), packetSize.ToString())
        w.Done(&HFD, 0, 0, 0)
        Send(w)
        packetSize = newSize
        Return True
    End Function

    ' ------------------------------------------------------------------ SQL batch
    Private Shared Function SkipAllHeaders(d As Byte()) As Integer
        If d.Length < 4 Then Return 0
        Dim total = BitConverter.ToInt32(d, 0)
        If total >= 4 AndAlso total <= d.Length AndAlso total < 1024 Then Return total
        Return 0
    End Function

    Private Sub HandleBatch(d As Byte(), w As TdsWriter)
        Dim off = SkipAllHeaders(d)
        Dim sql = Encoding.Unicode.GetString(d, off, d.Length - off)
        Log("BATCH " & sql)
        session.ExecuteBatch(sql, Nothing, Nothing, w, False)
        If w.HasDone Then
            w.FinishLastDone()
        Else
            w.Done(&HFD, 0, 0, 0)
        End If
    End Sub

    ' Transaction manager request of SqlConnection.BeginTransaction and SqlTransaction.Commit/Rollback:
    ' begin (5), commit (7) and rollback (8) of a local transaction, answered with its ENVCHANGE.
    Private Sub HandleTransaction(d As Byte(), w As TdsWriter)
        Dim off = SkipAllHeaders(d)
        Dim request = BitConverter.ToUInt16(d, off)
        Select Case request
            Case 5
                session.BeginTransaction()
                w.EnvChangeTransaction(8, session.TransactionId, 0)
            Case 7, 8
                Dim id = session.TransactionId
                session.EndTransaction(request = 7)
                w.EnvChangeTransaction(If(request = 7, 9, 10), 0, id)
            ' Only begin (5), commit (7) and rollback (8) are handled. Save-point and
            ' distributed-transaction requests, which SQL Server accepts, get error 50000 here.
            Case Else
                w.ErrorTok(New TsqlError(50000, 16, 1, "Transaction manager request " & request & " is not supported by this server."))
                w.Done(&HFD, TdsWriter.DONE_ERROR, 0, 0)
                Return
        End Select
        w.Done(&HFD, 0, 0, 0)
    End Sub

    ' ------------------------------------------------------------------ RPC
    Private Class RpcParam
        Public Name As String
        Public Value As Object
        Public Type As TypeSpec
    End Class

    Private Sub HandleRpc(d As Byte(), w As TdsWriter)
        Dim r As New RpcReader(d, SkipAllHeaders(d))
        While Not r.AtEnd
            Dim procName As String
            Dim nameLen = r.U16()
            If nameLen = &HFFFF Then
                Dim id = r.U16()
                Select Case id
                    Case 10 : procName = "sp_executesql"
                    Case 11 : procName = "sp_prepare"
                    Case 12 : procName = "sp_execute"
                    Case 13 : procName = "sp_prepexec"
                    Case 15 : procName = "sp_unprepare"
                    Case Else : procName = "sp_procid" & id
                End Select
            Else
                procName = r.UStr(nameLen)
            End If
            r.U16() ' option flags
            Dim ps As New List(Of RpcParam)
            While Not r.AtEnd AndAlso r.PeekByte() <> &HFF AndAlso r.PeekByte() <> &H80 AndAlso r.PeekByte() <> &HFE
                Dim p As New RpcParam
                p.Name = r.UStr(r.Byte1())
                r.Byte1() ' status flags
                p.Value = r.ReadTypedValue(p.Type)
                ps.Add(p)
            End While
            Dim more = False
            If Not r.AtEnd Then
                r.Byte1()
                more = Not r.AtEnd
            End If
            ExecuteRpc(procName, ps, w, more)
        End While
    End Sub

    Private Sub ExecuteRpc(procName As String, ps As List(Of RpcParam), w As TdsWriter, more As Boolean)
        Dim pname = procName
        If pname.Contains(".") Then pname = pname.Substring(pname.LastIndexOf("."c) + 1)
        pname = pname.Trim("["c, "]"c).ToLowerInvariant()
        Dim doneMore = If(more, TdsWriter.DONE_MORE, 0)
        Select Case pname
            Case "sp_executesql"
                If ps.Count = 0 OrElse Not TypeOf ps(0).Value Is String Then
                    w.ErrorTok(New TsqlError(214, 16, 2, "Procedure expects parameter '@statement' of type 'ntext/nchar/nvarchar'."))
                    w.ReturnStatus(1)
                    w.Done(&HFE, TdsWriter.DONE_ERROR Or doneMore, 0, 0)
                    Return
                End If
                Dim sql = DirectCast(ps(0).Value, String)
                Dim decl = If(ps.Count > 1, TryCast(ps(1).Value, String), Nothing)
                Dim ptypes = Parser.ParseParamDecls(decl)
                Dim declNames = ptypes.Keys.ToList()
                Dim vals As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For i = 2 To ps.Count - 1
                    Dim nm = ps(i).Name
                    If String.IsNullOrEmpty(nm) AndAlso i - 2 < declNames.Count Then nm = declNames(i - 2)
                    If String.IsNullOrEmpty(nm) Then Continue For
                    vals(nm.TrimStart("@"c)) = ps(i).Value
                    If Not ptypes.ContainsKey(nm) AndAlso ps(i).Type IsNot Nothing Then ptypes(nm) = ps(i).Type
                Next
                Log("RPC sp_executesql " & sql & " | " & decl & " | " & String.Join(", ", vals.Select(Function(kv) kv.Key & "=" & If(kv.Value Is Nothing, "NULL", kv.Value.ToString()))))
                session.ExecuteBatch(sql, vals, ptypes, w, True)
                w.ReturnStatus(0)
                w.Done(&HFE, doneMore, 0, 0)
            Case "sp_reset_connection"
                session.Reset()
                w.Done(&HFE, doneMore, 0, 0)
            ' sp_prepare, sp_execute, sp_prepexec and sp_unprepare are given names above but land
            ' in this branch, so they fail with error 2812. SQL Server implements all of them, so
            ' clients that prepare statements fail here.
            Case Else
                w.ErrorTok(New TsqlError(2812, 16, 62, "Could not find stored procedure '" & procName & "'."))
                w.Done(&HFE, TdsWriter.DONE_ERROR Or doneMore, 0, 0)
        End Select
    End Sub
End Class

' Reads RPC parameter TYPE_INFO and values.
Public Class RpcReader
    Private ReadOnly d As Byte()
    Private pos As Integer

    Public Sub New(data As Byte(), start As Integer)
        d = data
        pos = start
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return pos >= d.Length
        End Get
    End Property

    Public Function PeekByte() As Integer
        Return d(pos)
    End Function

    Public Function Byte1() As Integer
        Dim b = d(pos)
        pos += 1
        Return b
    End Function

    Public Function U16() As Integer
        Dim v = d(pos) Or (CInt(d(pos + 1)) << 8)
        pos += 2
        Return v
    End Function

    Public Function I32() As Integer
        Dim v = BitConverter.ToInt32(d, pos)
        pos += 4
        Return v
    End Function

    Public Function U32() As UInteger
        Dim v = BitConverter.ToUInt32(d, pos)
        pos += 4
        Return v
    End Function

    Public Function I64() As Long
        Dim v = BitConverter.ToInt64(d, pos)
        pos += 8
        Return v
    End Function

    Public Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(d, pos, b, 0, n)
        pos += n
        Return b
    End Function

    Public Function UStr(chars As Integer) As String
        Dim s = Encoding.Unicode.GetString(d, pos, chars * 2)
        pos += chars * 2
        Return s
    End Function

    Private Shared Function CodePageOf(coll As Byte()) As Encoding
        Dim lcid = coll(0) Or (CInt(coll(1)) << 8) Or ((CInt(coll(2)) And &HF) << 16)
        Dim sortId = coll(4)
        Dim cp = 1252
        Select Case lcid And &HFFFF
            Case &H41E : cp = 874
            Case &H411 : cp = 932
            Case &H804, &H1004 : cp = 936
            Case &H412 : cp = 949
            Case &H404, &HC04, &H1404 : cp = 950
            Case &H405, &H415, &H40E, &H418, &H41A, &H41B, &H424 : cp = 1250
            Case &H419, &H422, &H423, &H402 : cp = 1251
            Case &H408 : cp = 1253
            Case &H41F : cp = 1254
            Case &H40D : cp = 1255
            Case &H401 : cp = 1256
            Case &H425, &H426, &H427 : cp = 1257
            Case &H42A : cp = 1258
        End Select
        Try
            Return Encoding.GetEncoding(cp)
        Catch
            Return Encoding.GetEncoding(28591)
        End Try
    End Function

    Private Shared Function TS(name As String, Optional len As Integer = 0, Optional prec As Integer = 0, Optional scale As Integer = 0) As TypeSpec
        Return New TypeSpec With {.Name = name, .Length = len, .Precision = prec, .Scale = scale}
    End Function

    Private Function ReadPlp() As Byte()
        Dim total = I64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        While True
            Dim chunk = I32()
            If chunk = 0 Then Exit While
            ms.Write(d, pos, chunk)
            pos += chunk
        End While
        Return ms.ToArray()
    End Function

    Private Shared Function DecimalFrom(sign As Integer, mag As Byte(), scale As Integer) As Decimal
        Dim bi As New Numerics.BigInteger(mag.Concat({CByte(0)}).ToArray())
        Dim v As Decimal
        Dim s = bi.ToString()
        If scale > 0 Then
            s = s.PadLeft(scale + 1, "0"c)
            s = s.Substring(0, s.Length - scale) & "." & s.Substring(s.Length - scale)
        End If
        v = Decimal.Parse(s, Globalization.CultureInfo.InvariantCulture)
        Return If(sign = 0, -v, v)
    End Function

    ' Reads TYPE_INFO then the value; returns the value as a .NET object for SQLite
    ' (String, Long, Double, canonical datetime text, byte()) or Nothing for NULL.
    Public Function ReadTypedValue(ByRef t As TypeSpec) As Object
        Dim tt = Byte1()
        Select Case tt
            Case &H1F : t = Nothing : Return Nothing                                       ' NULL
            Case &H30 : t = TS("tinyint") : Return CLng(Byte1())                            ' INT1
            Case &H32 : t = TS("bit") : Return CLng(Byte1())                                ' BIT
            Case &H34                                                                     ' INT2
                t = TS("smallint")
                Dim b = Bytes(2)
                Return CLng(BitConverter.ToInt16(b, 0))
            Case &H38 : t = TS("int") : Return CLng(I32())                                  ' INT4
            Case &H7F : t = TS("bigint") : Return I64()                                    ' INT8
            Case &H3B                                                                     ' FLT4
                t = TS("real")
                Dim b = Bytes(4)
                Return CDbl(BitConverter.ToSingle(b, 0))
            Case &H3E                                                                     ' FLT8
                t = TS("float")
                Dim b = Bytes(8)
                Return BitConverter.ToDouble(b, 0)
            Case &H3D : t = TS("datetime") : Return DateValue(8)
            Case &H3A : t = TS("smalldatetime") : Return DateValue(4)
            Case &H3C : t = TS("decimal", 0, 19, 4) : Return MoneyValue(8)
            Case &H7A : t = TS("decimal", 0, 10, 4) : Return MoneyValue(4)
            Case &H26                                                                     ' INTN
                Dim maxLen = Byte1()
                t = TS(If(maxLen = 8, "bigint", If(maxLen = 2, "smallint", If(maxLen = 1, "tinyint", "int"))))
                Dim l = Byte1()
                Select Case l
                    Case 0 : Return Nothing
                    Case 1 : Return CLng(Byte1())
                    Case 2 : Return CLng(BitConverter.ToInt16(Bytes(2), 0))
                    Case 4 : Return CLng(I32())
                    Case Else : Return I64()
                End Select
            Case &H68                                                                     ' BITN
                Byte1()
                t = TS("bit")
                Dim l = Byte1()
                If l = 0 Then Return Nothing
                Return CLng(If(Byte1() <> 0, 1, 0))
            Case &H6D                                                                     ' FLTN
                Dim maxLen = Byte1()
                t = TS(If(maxLen = 4, "real", "float"))
                Dim l = Byte1()
                If l = 0 Then Return Nothing
                If l = 4 Then Return CDbl(BitConverter.ToSingle(Bytes(4), 0))
                Return BitConverter.ToDouble(Bytes(8), 0)
            Case &H6E                                                                     ' MONEYN
                Byte1()
                t = TS("decimal", 0, 19, 4)
                Dim l = Byte1()
                If l = 0 Then Return Nothing
                Return MoneyValue(l)
            Case &H6F                                                                     ' DATETIMN
                Dim maxLen = Byte1()
                t = TS(If(maxLen = 4, "smalldatetime", "datetime"))
                Dim l = Byte1()
                If l = 0 Then Return Nothing
                Return DateValue(l)
            Case &H6A, &H6C, &H37, &H3F                                                   ' DECIMALN / NUMERICN
                Byte1()
                Dim prec = Byte1(), scale = Byte1()
                t = TS("decimal", 0, prec, scale)
                Dim l = Byte1()
                If l = 0 Then Return Nothing
                Dim sign = Byte1()
                Dim mag = Bytes(l - 1)
                Dim dv = DecimalFrom(sign, mag, scale)
                If scale = 0 AndAlso dv >= Long.MinValue AndAlso dv <= Long.MaxValue Then Return CLng(dv)
                Return CDbl(dv)
            Case &H28                                                                     ' DATEN
                t = TS("date")
                Dim l = Byte1()
                If l = 0 Then Return Nothing
                Dim b = Bytes(3)
                Dim days = b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16)
                Return Canon(New DateTime(1, 1, 1).AddDays(days))
            Case &H29, &H2A, &H2B                                                         ' TIMEN, DATETIME2N, DATETIMEOFFSETN
                Dim scale = Byte1()
                t = TS("datetime")
                Dim l = Byte1()
                If l = 0 Then Return Nothing
                Dim tlen = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim tb = Bytes(tlen)
                Dim units As Long = 0
                For i = tlen - 1 To 0 Step -1
                    units = (units << 8) Or tb(i)
                Next
                Dim ticks = units * CLng(Math.Pow(10, 7 - scale))
                If tt = &H29 Then Return Canon(Epoch.AddTicks(ticks))
                Dim db = Bytes(3)
                Dim days = db(0) Or (CInt(db(1)) << 8) Or (CInt(db(2)) << 16)
                ' For DATETIMEOFFSET the two-byte offset is read and discarded. The returned text
                ' is therefore the stored time with no zone, whereas SQL Server keeps the offset
                ' as part of the value.
                If tt = &H2B Then Bytes(2)
                Return Canon(New DateTime(1, 1, 1).AddDays(days).AddTicks(ticks))
            Case &HE7, &HEF                                                               ' NVARCHAR, NCHAR
                Dim maxLen = U16()
                Bytes(5)
                t = TS(If(tt = &HE7, "nvarchar", "nchar"), If(maxLen = &HFFFF, -1, maxLen \ 2))
                If maxLen = &HFFFF Then
                    Dim b = ReadPlp()
                    Return If(b Is Nothing, Nothing, Encoding.Unicode.GetString(b))
                End If
                Dim l = U16()
                If l = &HFFFF Then Return Nothing
                Dim s = Encoding.Unicode.GetString(d, pos, l)
                pos += l
                Return s
            Case &HA7, &HAF                                                               ' BIGVARCHAR, BIGCHAR
                Dim maxLen = U16()
                Dim coll = Bytes(5)
                t = TS(If(tt = &HA7, "varchar", "char"), If(maxLen = &HFFFF, -1, maxLen))
                Dim enc = CodePageOf(coll)
                If maxLen = &HFFFF Then
                    Dim b = ReadPlp()
                    Return If(b Is Nothing, Nothing, enc.GetString(b))
                End If
                Dim l = U16()
                If l = &HFFFF Then Return Nothing
                Dim s = enc.GetString(d, pos, l)
                pos += l
                Return s
            Case &HA5, &HAD                                                               ' BIGVARBINARY, BIGBINARY
                Dim maxLen = U16()
                t = TS("varbinary", If(maxLen = &HFFFF, -1, maxLen))
                If maxLen = &HFFFF Then Return ReadPlp()
                Dim l = U16()
                If l = &HFFFF Then Return Nothing
                Return Bytes(l)
            Case &H63, &H23                                                               ' NTEXT, TEXT
                I32()
                Dim coll = Bytes(5)
                t = TS(If(tt = &H63, "ntext", "text"))
                Dim l = I32()
                If l = -1 Then Return Nothing
                Dim s = If(tt = &H63, Encoding.Unicode.GetString(d, pos, l), CodePageOf(coll).GetString(d, pos, l))
                pos += l
                Return s
            Case &H22                                                                     ' IMAGE
                I32()
                t = TS("varbinary", -1)
                Dim l = I32()
                If l = -1 Then Return Nothing
                Return Bytes(l)
            Case &H24                                                                     ' GUID
                Byte1()
                t = TS("nvarchar", 36)
                Dim l = Byte1()
                If l = 0 Then Return Nothing
                Return New Guid(Bytes(16)).ToString().ToUpperInvariant()
        End Select
        ' Any type not listed above, such as sql_variant, xml, a user-defined type or a
        ' table-valued parameter, throws here. Run reports this to the client as error 8009, while
        ' SQL Server accepts those parameter types.
        Throw New InvalidDataException("unsupported parameter type 0x" & tt.ToString("X2"))
    End Function

    Private Function DateValue(l As Integer) As String
        If l = 4 Then
            Dim days = U16(), mins = U16()
            Return Canon(Epoch.AddDays(days).AddMinutes(mins))
        End If
        Dim dd = I32()
        Dim ticks = U32()
        Return Canon(Epoch.AddDays(dd).AddMilliseconds(ticks / 0.3))
    End Function

    Private Function MoneyValue(l As Integer) As Double
        Dim v As Long
        If l = 4 Then
            v = I32()
        Else
            Dim hi = CLng(I32()), lo = CLng(U32())
            v = (hi << 32) Or lo
        End If
        Return v / 10000.0
    End Function
End Class
