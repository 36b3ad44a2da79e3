' SQL Server stand-in, written for the ZenneLin project: writes TDS 7.x tokens (COLMETADATA, ROW,
' TABNAME, COLINFO, DONE/DONEINPROC/DONEPROC, RETURNSTATUS, ERROR/INFO, ENVCHANGE, LOGINACK) into a
' buffer, and sends a buffer as TDS packets.
Option Strict On
Option Infer On

Imports System.IO
Imports System.Text

''' <summary>
''' Builds server-to-client TDS token streams in an in-memory buffer and splits a finished buffer
''' into TDS packets. Token methods append little-endian fields through the byte helpers, and tokens
''' with a length prefix reserve two bytes that are filled in once the body is written. The position
''' of the last DONE status is remembered, and Append carries it over, so FinishLastDone can clear
''' the more-results bit after a whole answer has been assembled.
''' </summary>
Public Class TdsWriter
    Public ReadOnly Buf As New MemoryStream
    Private lastDonePos As Long = -1
    Public ServerName As String = "localhost"
    ' collation sent with text columns (Thai_CI_AS: LCID 0x041E, CI, AS, KS off, WS off)
    Public Shared ReadOnly Collation As Byte() = {&H1E, &H4, &HD0, &H0, &H0}

    Public Const DONE_MORE As Integer = &H1
    Public Const DONE_ERROR As Integer = &H2
    Public Const DONE_COUNT As Integer = &H10
    Public Const DONE_ATTN As Integer = &H20

    Public Sub B(v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub

    Public Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub

    Public Sub I32(v As Integer)
        B(v) : B(v >> 8) : B(v >> 16) : B(v >> 24)
    End Sub

    Public Sub I64(v As Long)
        For i = 0 To 7
            B(CInt((v >> (8 * i)) And &HFF))
        Next
    End Sub

    Public Sub Bytes(b As Byte())
        Buf.Write(b, 0, b.Length)
    End Sub

    ' Appends what another writer holds (a statement's complete answer).
    Public Sub Append(other As TdsWriter)
        Dim off = Buf.Position
        other.Buf.WriteTo(Buf)
        If other.lastDonePos >= 0 Then lastDonePos = off + other.lastDonePos
    End Sub

    Public Sub UStr(s As String)
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub BVarchar(s As String)
        B(s.Length) : UStr(s)
    End Sub

    Public Sub UsVarchar(s As String)
        U16(s.Length) : UStr(s)
    End Sub

    ' A token with a USHORT length prefix; body writes the content.
    Private Sub WithLength(token As Integer, body As Action)
        B(token)
        Dim lenPos = Buf.Position
        U16(0)
        Dim st = Buf.Position
        body()
        Dim en = Buf.Position
        Buf.Position = lenPos
        U16(CInt(en - st))
        Buf.Position = en
    End Sub

    ' ------------------------------------------------------------------ tokens
    Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        WithLength(&HE3, Sub()
                             B(type)
                             BVarchar(newValue)
                             BVarchar(oldValue)
                         End Sub)
    End Sub

    Public Sub EnvChangeCollation()
        WithLength(&HE3, Sub()
                             B(7)
                             B(Collation.Length) : Bytes(Collation)
                             B(0)
                         End Sub)
    End Sub

    ' ENVCHANGE of a transaction (8 begin, 9 commit, 10 rollback): the new and old 8-byte descriptors, 0 for none.
    Public Sub EnvChangeTransaction(type As Integer, newId As Long, oldId As Long)
        WithLength(&HE3, Sub()
                             B(type)
                             For Each id In {newId, oldId}
                                 If id = 0 Then
                                     B(0)
                                 Else
                                     B(8) : I64(id)
                                 End If
                             Next
                         End Sub)
    End Sub

    Public Sub EnvChangeResetAck()
        WithLength(&HE3, Sub()
                             B(18)
                             B(0)
                             B(0)
                         End Sub)
    End Sub

    Public Sub Info(number As Integer, state As Integer, cls As Integer, msg As String)
        Message(&HAB, number, state, cls, msg)
    End Sub

    Public Sub ErrorTok(e As TsqlError)
        Message(If(e.Severity > 10, &HAA, &HAB), e.Number, e.State, e.Severity, e.Message)
        For Each f In e.Followups
            Message(If(f.Severity > 10, &HAA, &HAB), f.Number, f.State, f.Severity, f.Message)
        Next
    End Sub

    Private Sub Message(token As Integer, number As Integer, state As Integer, cls As Integer, msg As String)
        If msg.Length > 4000 Then msg = msg.Substring(0, 4000)
        WithLength(token, Sub()
                              I32(number)
                              B(state)
                              B(cls)
                              UsVarchar(msg)
                              BVarchar(ServerName)
                              ' The procedure name is always empty and the line number is always
                              ' 1, whereas SQL Server reports the procedure and the line that
                              ' raised the message.
                              BVarchar("")
                              I32(1)
                          End Sub)
    End Sub

    Public Sub LoginAck(tdsVersion As UInteger)
        WithLength(&HAD, Sub()
                             B(1)
                             B(CInt((tdsVersion >> 24) And &HFF)) : B(CInt((tdsVersion >> 16) And &HFF)) : B(CInt((tdsVersion >> 8) And &HFF)) : B(CInt(tdsVersion And &HFF))
                             ' The program name and version bytes are fixed whatever the
                             ' connection, whereas SQL Server reports its own version.
                             BVarchar("Microsoft SQL Server")
                             B(11) : B(0) : B(&HB) : B(&HB8)
                         End Sub)
    End Sub

    Public Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        B(token)
        lastDonePos = Buf.Position
        U16(status)
        U16(curCmd)
        I64(count)
    End Sub

    Public ReadOnly Property HasDone As Boolean
        Get
            Return lastDonePos >= 0
        End Get
    End Property

    ' Clears DONE_MORE on the last DONE token written.
    Public Sub FinishLastDone()
        If lastDonePos < 0 Then Return
        Dim en = Buf.Position
        Buf.Position = lastDonePos
        Dim lo = Buf.ReadByte()
        Buf.Position = lastDonePos
        B(lo And Not DONE_MORE)
        Buf.Position = en
    End Sub

    Public Sub ReturnStatus(v As Integer)
        B(&H79)
        I32(v)
    End Sub

    ' ------------------------------------------------------------------ result sets
    Public Enum Wire
        IntN
        BitN
        DecN
        FltN
        DateN
        NVarChar
        Plp
    End Enum

    Public Shared Function WireOf(t As TypeSpec, ByRef len As Integer) As Wire
        Select Case t.Name
            Case "int" : len = 4 : Return Wire.IntN
            Case "bigint" : len = 8 : Return Wire.IntN
            Case "smallint" : len = 2 : Return Wire.IntN
            Case "tinyint" : len = 1 : Return Wire.IntN
            Case "bit" : len = 1 : Return Wire.BitN
            Case "decimal", "numeric"
                Dim p = Math.Max(1, Math.Min(38, t.Precision))
                len = If(p <= 9, 5, If(p <= 19, 9, If(p <= 28, 13, 17)))
                Return Wire.DecN
            Case "float" : len = 8 : Return Wire.FltN
            Case "real" : len = 4 : Return Wire.FltN
            ' date columns go out as 8-byte DATETIMN, whereas SQL Server sends the DATE type to
            ' TDS 7.3 and later clients.
            Case "datetime", "date" : len = 8 : Return Wire.DateN
            Case "smalldatetime" : len = 4 : Return Wire.DateN
            ' text and ntext go out as NVARCHAR(MAX) with PLP chunks, not as the TEXT and NTEXT
            ' types that SQL Server sends.
            Case "text", "ntext" : len = -1 : Return Wire.Plp
            ' Every other type name, varchar and char included, goes out as NVARCHAR, or as
            ' NVARCHAR(MAX) above 4000 characters, whereas SQL Server keeps single-byte and binary
            ' types as they are.
            Case Else
                If t.Length < 0 OrElse t.Length > 4000 Then
                    len = -1
                    Return Wire.Plp
                End If
                len = Math.Max(1, t.Length) * 2
                Return Wire.NVarChar
        End Select
    End Function

    Private Shared Function IsFixed(c As OutColumn, w As Wire) As Boolean
        Return Not c.Nullable AndAlso (w = Wire.IntN OrElse w = Wire.BitN OrElse w = Wire.FltN OrElse w = Wire.DateN)
    End Function

    Public Sub ColMetadata(cols As List(Of OutColumn))
        B(&H81)
        U16(cols.Count)
        For Each c In cols
            I32(0)
            Dim flags = 0
            If c.Nullable Then flags = flags Or &H1
            If c.Identity Then flags = flags Or &H10
            ' updatable columns carry usUpdateable = 2 (bit 3), the bit SqlClient reads; identity and
            ' computed columns are read-only (0)
            If c.BaseColumn IsNot Nothing AndAlso Not c.Identity Then flags = flags Or &H8
            If c.Hidden Then flags = flags Or &H2000
            U16(flags)
            Dim len As Integer
            Dim wt = WireOf(c.Type, len)
            If IsFixed(c, wt) Then
                ' NOT NULL columns go out with SQL Server's fixed-length types
                Select Case wt
                    Case Wire.IntN : B(If(len = 1, &H30, If(len = 2, &H34, If(len = 4, &H38, &H7F))))
                    Case Wire.BitN : B(&H32)
                    Case Wire.FltN : B(If(len = 4, &H3B, &H3E))
                    Case Wire.DateN : B(If(len = 4, &H3A, &H3D))
                End Select
                BVarchar(c.Name)
                Continue For
            End If
            Select Case wt
                Case Wire.IntN : B(&H26) : B(len)
                Case Wire.BitN : B(&H68) : B(1)
                Case Wire.DecN
                    B(If(c.Type.Name = "numeric", &H6C, &H6A)) : B(len) : B(Math.Max(1, Math.Min(38, c.Type.Precision))) : B(Math.Min(38, c.Type.Scale))
                Case Wire.FltN : B(&H6D) : B(len)
                Case Wire.DateN : B(&H6F) : B(len)
                ' Every text column carries the same fixed collation, whereas SQL Server sends
                ' each column's own collation.
                Case Wire.NVarChar : B(&HE7) : U16(len) : Bytes(Collation)
                Case Wire.Plp : B(&HE7) : U16(&HFFFF) : Bytes(Collation)
            End Select
            BVarchar(c.Name)
        Next
    End Sub

    Public Sub TabName(tables As List(Of TableDef))
        WithLength(&HA4, Sub()
                             For Each t In tables
                                 B(2)
                                 ' The schema is always dbo, whereas SQL Server sends each table's
                                 ' actual schema.
                                 UsVarchar("dbo")
                                 UsVarchar(t.Name)
                             Next
                         End Sub)
    End Sub

    Public Sub ColInfo(cols As List(Of OutColumn), tables As List(Of TableDef))
        WithLength(&HA5, Sub()
                             For i = 0 To cols.Count - 1
                                 Dim c = cols(i)
                                 B(i + 1)
                                 Dim tn = If(c.BaseTable IsNot Nothing AndAlso c.BaseColumn IsNot Nothing, tables.IndexOf(c.BaseTable) + 1, 0)
                                 B(tn)
                                 Dim st = 0
                                 If tn = 0 Then st = st Or &H4
                                 If c.IsKey Then st = st Or &H8
                                 If c.Hidden Then st = st Or &H10
                                 Dim diff = tn > 0 AndAlso c.BaseColumn.Name <> c.Name
                                 If diff Then st = st Or &H20
                                 B(st)
                                 If diff Then BVarchar(c.BaseColumn.Name)
                             Next
                         End Sub)
    End Sub

    Public Sub Row(cols As List(Of OutColumn), vals As Object())
        B(&HD1)
        For i = 0 To cols.Count - 1
            Dim c = cols(i)
            Dim v = vals(i)
            Dim len As Integer
            Dim w = WireOf(c.Type, len)
            Dim fixedLen = IsFixed(c, w)
            If fixedLen AndAlso v Is Nothing Then v = If(w = Wire.FltN, CObj(0.0), If(w = Wire.DateN, CObj(Epoch), CObj(0L)))
            If v Is Nothing Then
                Select Case w
                    Case Wire.NVarChar : U16(&HFFFF)
                    Case Wire.Plp : I64(-1)
                    Case Else : B(0)
                End Select
                Continue For
            End If
            Select Case w
                Case Wire.IntN
                    Dim l = DirectCast(v, Long)
                    If Not fixedLen Then B(len)
                    For k = 0 To len - 1
                        B(CInt((l >> (8 * k)) And &HFF))
                    Next
                Case Wire.BitN
                    If Not fixedLen Then B(1)
                    B(If(DirectCast(v, Long) <> 0, 1, 0))
                Case Wire.DecN
                    Dim d = DirectCast(v, Decimal)
                    Dim scale = Math.Min(38, c.Type.Scale)
                    Dim scaled = Numerics.BigInteger.Abs(ScaledInteger(d, scale))
                    B(len)
                    B(If(d < 0, 0, 1))
                    Dim raw = scaled.ToByteArray()
                    For k = 0 To len - 2
                        B(If(k < raw.Length, raw(k), 0))
                    Next
                Case Wire.FltN
                    Dim d = DirectCast(v, Double)
                    If Not fixedLen Then B(len)
                    If len = 4 Then
                        Bytes(BitConverter.GetBytes(CSng(d)))
                    Else
                        Bytes(BitConverter.GetBytes(d))
                    End If
                Case Wire.DateN
                    Dim dt = DirectCast(v, DateTime)
                    If Not fixedLen Then B(len)
                    If len = 4 Then
                        Dim days = CInt((dt.Date - Epoch).TotalDays)
                        U16(days)
                        U16(dt.Hour * 60 + dt.Minute)
                    Else
                        Dim days = CInt(Math.Floor((dt.Date - Epoch).TotalDays))
                        Dim ms = (dt - dt.Date).Ticks / 10000.0
                        Dim ticks = CInt(Math.Round(ms * 0.3))
                        If ticks >= 25920000 Then
                            ticks = 0
                            days += 1
                        End If
                        I32(days)
                        I32(ticks)
                    End If
                Case Wire.NVarChar
                    Dim s = DirectCast(v, String)
                    Dim raw = Encoding.Unicode.GetBytes(s)
                    U16(raw.Length)
                    Bytes(raw)
                Case Wire.Plp
                    Dim s = DirectCast(v, String)
                    Dim raw = Encoding.Unicode.GetBytes(s)
                    I64(raw.Length)
                    If raw.Length > 0 Then
                        I32(raw.Length)
                        Bytes(raw)
                    End If
                    I32(0)
            End Select
        Next
    End Sub

    Private Shared Function ScaledInteger(d As Decimal, scale As Integer) As Numerics.BigInteger
        ' d * 10^scale as an integer, rounded
        Dim s = Decimal.Round(d, Math.Min(scale, 28), MidpointRounding.AwayFromZero)
        Dim bits = Decimal.GetBits(s)
        Dim lo = CUInt(CLng(bits(0)) And &HFFFFFFFFL), mid = CUInt(CLng(bits(1)) And &HFFFFFFFFL), hi = CUInt(CLng(bits(2)) And &HFFFFFFFFL)
        Dim dscale = (bits(3) >> 16) And &HFF
        Dim mant = (New Numerics.BigInteger(hi) << 64) + (New Numerics.BigInteger(mid) << 32) + New Numerics.BigInteger(lo)
        Dim diff = scale - dscale
        If diff > 0 Then
            mant *= Numerics.BigInteger.Pow(10, diff)
        ElseIf diff < 0 Then
            mant /= Numerics.BigInteger.Pow(10, -diff)
        End If
        Return mant
    End Function

    ' ------------------------------------------------------------------ packets
    Public Shared Sub SendPackets(stream As Stream, type As Byte, data As Byte(), packetSize As Integer, spid As Integer)
        Dim max = Math.Max(512, packetSize) - 8
        Dim off = 0
        Dim id = 1
        Do
            Dim n = Math.Min(max, data.Length - off)
            Dim last = off + n >= data.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = type
            pkt(1) = CByte(If(last, 1, 0))
            pkt(2) = CByte(((n + 8) >> 8) And &HFF)
            pkt(3) = CByte((n + 8) And &HFF)
            pkt(4) = CByte((spid >> 8) And &HFF)
            pkt(5) = CByte(spid And &HFF)
            pkt(6) = CByte(id And &HFF)
            pkt(7) = 0
            Array.Copy(data, off, pkt, 8, n)
            stream.Write(pkt, 0, pkt.Length)
            off += n
            id += 1
            If last Then Exit Do
        Loop
        stream.Flush()
    End Sub
End Class
