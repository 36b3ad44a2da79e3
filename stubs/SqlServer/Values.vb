' SQL Server stand-in, written for the ZenneLin project: SQL Server's value rules done in .NET and
' registered into SQLite (Mono.Data.Sqlite): conversion to a column's declared type on write
' (datetime normalised to 'yyyy-MM-dd HH:mm:ss.fff', char padded, declared lengths enforced), the
' string '+' rule, CAST/CONVERT, GETDATE/YEAR/MONTH/DAY/LEN/..., and the case-insensitive,
' trailing-space-insensitive text collation TSQLCI.
Option Strict On
Option Infer On

Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>
''' Converts, computes and compares values by SQL Server's rules for statements run on SQLite. The
''' tsql_fn function takes a name as its first argument and hands it, with the remaining arguments,
''' to CallFn, which dispatches to the conversion, addition, date and string helpers. The TSQLCI
''' collation compares text through CompareCI. FuncErr, DateFormat and BatchNow are per-thread state
''' shared by these callbacks, and RaiseFunc keeps only the first error until FuncErr is cleared.
''' </summary>
Public Module Values
    ' Error raised inside a SQLite callback; checked by the executor after each statement.
    <ThreadStatic> Public FuncErr As TsqlError
    ' The session's DATEFORMAT (mdy, dmy, ymd, ...), set by the executor before running statements.
    <ThreadStatic> Private _dateFormat As String
    ' GETDATE() is one value per batch, as in SQL Server within a statement.
    <ThreadStatic> Public BatchNow As DateTime

    Public Property DateFormat As String
        Get
            Return If(_dateFormat, "mdy")
        End Get
        Set(value As String)
            _dateFormat = value
        End Set
    End Property

    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public ReadOnly Epoch As New DateTime(1900, 1, 1)

    Public Sub RaiseFunc(e As TsqlError)
        If FuncErr Is Nothing Then FuncErr = e
    End Sub

    ' ------------------------------------------------------------------ type classes
    Public Function IsIntType(t As TypeSpec) As Boolean
        If t Is Nothing Then Return False
        Select Case t.Name
            Case "int", "bigint", "smallint", "tinyint", "bit" : Return True
        End Select
        Return False
    End Function

    Public Function IsNumType(t As TypeSpec) As Boolean
        If t Is Nothing Then Return False
        Select Case t.Name
            Case "int", "bigint", "smallint", "tinyint", "bit", "decimal", "numeric", "float", "real" : Return True
        End Select
        Return False
    End Function

    Public Function IsDateType(t As TypeSpec) As Boolean
        If t Is Nothing Then Return False
        Select Case t.Name
            Case "datetime", "smalldatetime", "date" : Return True
        End Select
        Return False
    End Function

    Public Function IsTextType(t As TypeSpec) As Boolean
        If t Is Nothing Then Return False
        Select Case t.Name
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext" : Return True
        End Select
        Return False
    End Function

    Public Function IsUnicodeType(t As TypeSpec) As Boolean
        Return t IsNot Nothing AndAlso (t.Name = "nchar" OrElse t.Name = "nvarchar" OrElse t.Name = "ntext")
    End Function

    ' ------------------------------------------------------------------ datetime
    Private ReadOnly ReIso As New Regex("^(\d{4})-(\d{1,2})-(\d{1,2})(?:[ T]+(.*))?$", RegexOptions.Compiled)
    Private ReadOnly ReSlashY As New Regex("^(\d{4})[/.](\d{1,2})[/.](\d{1,2})(?:\s+(.*))?$", RegexOptions.Compiled)
    Private ReadOnly ReCompact As New Regex("^(\d{4})(\d{2})(\d{2})(?:[ T]+(.*))?$", RegexOptions.Compiled)
    Private ReadOnly ReMdy As New Regex("^(\d{1,2})[/.-](\d{1,2})[/.-](\d{2,4})(?:\s+(.*))?$", RegexOptions.Compiled)
    Private ReadOnly ReTime As New Regex("^(\d{1,2})(?::(\d{1,2})(?::(\d{1,2})(?:[.:](\d{1,7}))?)?)?\s*([AaPp][Mm])?$", RegexOptions.Compiled)
    Private ReadOnly ReAmPm As New Regex("^(\d{1,2})\s*([AaPp][Mm])$", RegexOptions.Compiled)

    Private Function ParseTime(s As String, ByRef ticks As Long) As Boolean
        ticks = 0
        If s Is Nothing Then Return True
        s = s.Trim()
        If s = "" Then Return True
        If s.EndsWith("Z") Then s = s.Substring(0, s.Length - 1)
        Dim m = ReTime.Match(s)
        If Not m.Success Then
            Dim m2 = ReAmPm.Match(s)
            If Not m2.Success Then Return False
            Dim hh = CInt(m2.Groups(1).Value)
            If hh > 12 Then Return False
            If m2.Groups(2).Value.ToUpperInvariant() = "PM" AndAlso hh < 12 Then hh += 12
            If m2.Groups(2).Value.ToUpperInvariant() = "AM" AndAlso hh = 12 Then hh = 0
            ticks = hh * TimeSpan.TicksPerHour
            Return True
        End If
        If Not m.Groups(2).Success AndAlso Not m.Groups(5).Success Then Return False
        Dim h = CInt(m.Groups(1).Value)
        Dim mi = If(m.Groups(2).Success, CInt(m.Groups(2).Value), 0)
        Dim sec = If(m.Groups(3).Success, CInt(m.Groups(3).Value), 0)
        Dim frac As Long = 0
        If m.Groups(4).Success Then
            Dim f = m.Groups(4).Value.PadRight(7, "0"c).Substring(0, 7)
            frac = Long.Parse(f, Inv)
        End If
        If m.Groups(5).Success Then
            If h > 12 Then Return False
            Dim ap = m.Groups(5).Value.ToUpperInvariant()
            If ap = "PM" AndAlso h < 12 Then h += 12
            If ap = "AM" AndAlso h = 12 Then h = 0
        End If
        If h > 23 OrElse mi > 59 OrElse sec > 59 Then Return False
        ticks = h * TimeSpan.TicksPerHour + mi * TimeSpan.TicksPerMinute + sec * TimeSpan.TicksPerSecond + frac
        Return True
    End Function

    Private Function MakeDate(y As Integer, mo As Integer, d As Integer, timePart As String, ByRef result As DateTime) As Boolean
        If y < 100 Then y += If(y < 50, 2000, 1900)
        If y < 1 OrElse y > 9999 OrElse mo < 1 OrElse mo > 12 OrElse d < 1 OrElse d > DateTime.DaysInMonth(y, mo) Then Return False
        Dim ticks As Long
        If Not ParseTime(timePart, ticks) Then Return False
        result = New DateTime(y, mo, d).AddTicks(ticks)
        Return True
    End Function

    ' Parses a date/time string the way SQL Server (us_english, DATEFORMAT mdy by default) does.
    Public Function TryParseDate(s As String, ByRef result As DateTime) As Boolean
        If s Is Nothing Then Return False
        s = s.Trim()
        If s = "" Then
            result = Epoch
            Return True
        End If
        Dim m = ReIso.Match(s)
        If m.Success Then Return MakeDate(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value), CInt(m.Groups(3).Value), m.Groups(4).Value, result)
        m = ReSlashY.Match(s)
        If m.Success Then Return MakeDate(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value), CInt(m.Groups(3).Value), m.Groups(4).Value, result)
        m = ReCompact.Match(s)
        If m.Success Then Return MakeDate(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value), CInt(m.Groups(3).Value), m.Groups(4).Value, result)
        m = ReMdy.Match(s)
        If m.Success Then
            Dim a = CInt(m.Groups(1).Value), b = CInt(m.Groups(2).Value), y = CInt(m.Groups(3).Value)
            If DateFormat.StartsWith("d") Then Return MakeDate(y, b, a, m.Groups(4).Value, result)
            Return MakeDate(y, a, b, m.Groups(4).Value, result)
        End If
        ' time only
        Dim tk As Long
        If s.Contains(":") AndAlso ParseTime(s, tk) Then
            result = Epoch.AddTicks(tk)
            Return True
        End If
        ' month names: 'Dec 14 2026 3:00PM', '14 December 2026'
        Dim styles = DateTimeStyles.AllowWhiteSpaces Or DateTimeStyles.NoCurrentDateDefault
        Dim fmts = {"MMM d yyyy h:mmtt", "MMM d yyyy h:mm:sstt", "MMM d yyyy", "MMM dd yyyy hh:mmtt", "MMMM d yyyy", "MMMM d, yyyy", "d MMM yyyy", "d MMMM yyyy", "MMM d, yyyy"}
        If DateTime.TryParseExact(s, fmts, Inv, styles, result) Then Return True
        Return DateTime.TryParse(s, Inv, styles, result)
    End Function

    ' Rounds to SQL Server datetime precision (1/300 s).
    Public Function RoundDatetime(d As DateTime) As DateTime
        Dim dayStart = d.Date
        Dim ms = (d - dayStart).Ticks / 10000.0
        Dim units = Math.Round(ms * 0.3, MidpointRounding.AwayFromZero)
        Return dayStart.AddTicks(CLng(Math.Round(units / 0.3)) * TimeSpan.TicksPerMillisecond)
    End Function

    Public Function Canon(d As DateTime) As String
        Return RoundDatetime(d).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Public Function ToDateTime(v As Object, ByRef ok As Boolean) As DateTime
        ok = True
        If TypeOf v Is DateTime Then Return DirectCast(v, DateTime)
        If TypeOf v Is String Then
            Dim d As DateTime
            If TryParseDate(DirectCast(v, String), d) Then Return d
            ok = False
            Return Epoch
        End If
        If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Integer Then
            Return Epoch.AddDays(Convert.ToDouble(v, Inv))
        End If
        ok = False
        Return Epoch
    End Function

    ' ------------------------------------------------------------------ numbers
    Public Function NumberText(v As Object) As String
        If TypeOf v Is Double Then
            Dim d = DirectCast(v, Double)
            If Math.Abs(d) >= 1000000.0 OrElse (d <> 0 AndAlso Math.Abs(d) < 0.0001) Then Return d.ToString("0.#####e+000", Inv)
            Return d.ToString("0.################", Inv)
        End If
        Return Convert.ToString(v, Inv)
    End Function

    ' Text to number for implicit conversion; Nothing when not a number.
    Public Function TextToNumber(s As String, wantInt As Boolean) As Object
        Dim t = s.Trim()
        If t = "" Then Return If(wantInt, CObj(0L), CObj(0.0))
        Dim l As Long
        If Long.TryParse(t, NumberStyles.AllowLeadingSign, Inv, l) Then Return l
        If wantInt Then Return Nothing
        Dim d As Double
        If Double.TryParse(t, NumberStyles.Float, Inv, d) Then Return d
        Return Nothing
    End Function

    Private Function ValueText(v As Object) As String
        If TypeOf v Is String Then Return DirectCast(v, String)
        Return NumberText(v)
    End Function

    Public Function ConvFailed(v As Object, target As String) As TsqlError
        Dim srcType = If(TypeOf v Is String, "varchar", "numeric")
        Select Case target
            Case "int", "bigint", "smallint", "tinyint", "bit"
                Return New TsqlError(245, 16, 1, "Conversion failed when converting the " & srcType & " value '" & ValueText(v) & "' to data type " & target & ".")
            Case "datetime", "smalldatetime", "date"
                Return New TsqlError(241, 16, 1, "Conversion failed when converting date and/or time from character string.")
            Case Else
                Return New TsqlError(8114, 16, 5, "Error converting data type " & srcType & " to " & target & ".")
        End Select
    End Function

    Private Function Overflow(target As String) As TsqlError
        If target = "decimal" OrElse target = "numeric" Then Return New TsqlError(8115, 16, 8, "Arithmetic overflow error converting numeric to data type numeric.")
        Return New TsqlError(8115, 16, 2, "Arithmetic overflow error converting expression to data type " & target & ".")
    End Function

    ' Converts a value to a declared type. strict: column write (length errors) vs CAST (truncation).
    ' Returns Nothing for NULL or on error (error recorded through RaiseFunc).
    Public Function ConvertTo(v As Object, typeName As String, len As Integer, prec As Integer, scale As Integer, strict As Boolean) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Select Case typeName
            Case "int", "bigint", "smallint", "tinyint"
                Dim l As Long
                If TypeOf v Is Long Then
                    l = DirectCast(v, Long)
                ElseIf TypeOf v Is Double Then
                    Dim d = DirectCast(v, Double)
                    If d > Long.MaxValue OrElse d < Long.MinValue Then
                        RaiseFunc(Overflow(typeName))
                        Return Nothing
                    End If
                    l = CLng(Math.Truncate(d))
                ElseIf TypeOf v Is String Then
                    Dim o = TextToNumber(DirectCast(v, String), True)
                    If o Is Nothing Then
                        RaiseFunc(ConvFailed(v, typeName))
                        Return Nothing
                    End If
                    l = CLng(o)
                Else
                    RaiseFunc(ConvFailed(v, typeName))
                    Return Nothing
                End If
                Dim lo As Long, hi As Long
                Select Case typeName
                    Case "int" : lo = Integer.MinValue : hi = Integer.MaxValue
                    Case "smallint" : lo = Short.MinValue : hi = Short.MaxValue
                    Case "tinyint" : lo = 0 : hi = 255
                    Case Else : lo = Long.MinValue : hi = Long.MaxValue
                End Select
                If l < lo OrElse l > hi Then
                    RaiseFunc(Overflow(typeName))
                    Return Nothing
                End If
                Return l
            Case "bit"
                If TypeOf v Is Long Then Return If(DirectCast(v, Long) <> 0, 1L, 0L)
                If TypeOf v Is Double Then Return If(DirectCast(v, Double) <> 0, 1L, 0L)
                Dim s = DirectCast(v, String).Trim()
                If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1L
                If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0L
                Dim o = TextToNumber(s, False)
                If o Is Nothing Then
                    RaiseFunc(ConvFailed(v, "bit"))
                    Return Nothing
                End If
                Return If(Convert.ToDouble(o, Inv) <> 0, 1L, 0L)
            Case "decimal", "numeric"
                Dim dv As Decimal
                If TypeOf v Is Long Then
                    dv = DirectCast(v, Long)
                ElseIf TypeOf v Is Double Then
                    Dim d = DirectCast(v, Double)
                    If Double.IsNaN(d) OrElse Math.Abs(d) > 7.9E+28 Then
                        RaiseFunc(Overflow(typeName))
                        Return Nothing
                    End If
                    dv = CDec(d)
                Else
                    Dim s = DirectCast(v, String).Trim()
                    If Not Decimal.TryParse(s, NumberStyles.Float, Inv, dv) Then
                        RaiseFunc(ConvFailed(v, typeName))
                        Return Nothing
                    End If
                End If
                dv = Math.Round(dv, Math.Min(scale, 28), MidpointRounding.AwayFromZero)
                ' Precisions 29 to 38 get no overflow check here, whereas SQL Server enforces
                ' every declared precision up to its maximum of 38.
                If prec > 0 AndAlso prec < 29 Then
                    Dim limit = CDec(Math.Pow(10, prec - scale))
                    If Math.Abs(dv) >= limit Then
                        RaiseFunc(Overflow(typeName))
                        Return Nothing
                    End If
                End If
                If scale = 0 AndAlso dv >= Long.MinValue AndAlso dv <= Long.MaxValue Then Return CLng(dv)
                ' A decimal with a scale above zero comes back as a Double here, so digits beyond
                ' roughly 15 to 17 significant places are lost, whereas SQL Server keeps decimal
                ' and numeric values exact.
                Return CDbl(dv)
            Case "float", "real"
                If TypeOf v Is Long Then Return CDbl(DirectCast(v, Long))
                If TypeOf v Is Double Then Return If(typeName = "real", CDbl(CSng(DirectCast(v, Double))), DirectCast(v, Double))
                Dim s = DirectCast(v, String).Trim()
                Dim d As Double
                If s = "" Then Return 0.0
                If Not Double.TryParse(s, NumberStyles.Float, Inv, d) Then
                    RaiseFunc(ConvFailed(v, "float"))
                    Return Nothing
                End If
                Return d
            Case "datetime", "smalldatetime", "date"
                Dim ok As Boolean
                Dim dt = ToDateTime(v, ok)
                If Not ok Then
                    RaiseFunc(ConvFailed(v, typeName))
                    Return Nothing
                End If
                ' Only datetime is range-checked here, so a smalldatetime outside that type's
                ' range is still produced, whereas SQL Server raises an out-of-range error for it.
                If dt.Year < 1753 AndAlso typeName = "datetime" Then
                    RaiseFunc(New TsqlError(242, 16, 3, "The conversion of a varchar data type to a datetime data type resulted in an out-of-range value."))
                    Return Nothing
                End If
                If typeName = "smalldatetime" Then
                    dt = New DateTime(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, 0).AddMinutes(If(dt.Second >= 30, 1, 0))
                ElseIf typeName = "date" Then
                    dt = dt.Date
                End If
                ' A date target still yields full text in the form 'yyyy-MM-dd 00:00:00.000' here,
                ' whereas SQL Server's date type has no time part and shows as 'yyyy-MM-dd'.
                Return Canon(dt)
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext"
                Dim s = ValueText(v)
                If len > 0 AndAlso s.Length > len Then
                    If s.Substring(len).Trim(" "c) = "" Then
                        s = s.Substring(0, len)
                    ElseIf strict Then
                        RaiseFunc(New TsqlError(8152, 16, 14, "String or binary data would be truncated."))
                        Return Nothing
                    Else
                        s = s.Substring(0, len)
                    End If
                End If
                If (typeName = "char" OrElse typeName = "nchar") AndAlso len > 0 AndAlso s.Length < len Then s = s.PadRight(len)
                Return s
            Case Else
                ' Types with no case here, such as money or smallmoney, pass through unchanged,
                ' whereas SQL Server converts to them, rounding money to four decimal places.
                Return v
        End Select
    End Function

    ' Numeric value for comparison with a number (SQL Server converts the text side).
    Public Function ToNumberForCompare(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return v
        Dim s = DirectCast(v, String)
        Dim o = TextToNumber(s, False)
        If o Is Nothing Then
            RaiseFunc(ConvFailed(v, If(s.Contains("."), "numeric", "int")))
            Return Nothing
        End If
        Return o
    End Function

    ' SQL Server '+': string+string concatenates, otherwise numbers add (the string converted).
    Public Function TsqlAdd(a As Object, b As Object) As Object
        If a Is Nothing OrElse b Is Nothing OrElse TypeOf a Is DBNull OrElse TypeOf b Is DBNull Then Return Nothing
        If TypeOf a Is String AndAlso TypeOf b Is String Then Return DirectCast(a, String) & DirectCast(b, String)
        Dim na As Object = a, nb As Object = b
        If TypeOf a Is String Then
            na = TextToNumber(DirectCast(a, String), TypeOf b Is Long)
            If na Is Nothing Then
                RaiseFunc(ConvFailed(a, If(TypeOf b Is Long, "int", "float")))
                Return Nothing
            End If
        End If
        If TypeOf b Is String Then
            nb = TextToNumber(DirectCast(b, String), TypeOf a Is Long)
            If nb Is Nothing Then
                RaiseFunc(ConvFailed(b, If(TypeOf a Is Long, "int", "float")))
                Return Nothing
            End If
        End If
        If TypeOf na Is Long AndAlso TypeOf nb Is Long Then Return DirectCast(na, Long) + DirectCast(nb, Long)
        Return Convert.ToDouble(na, Inv) + Convert.ToDouble(nb, Inv)
    End Function

    ' CONVERT(varchar, datetime, style)
    Public Function DateToText(dt As DateTime, style As Integer) As String
        Select Case style
            Case 1 : Return dt.ToString("MM/dd/yy", Inv)
            Case 101 : Return dt.ToString("MM/dd/yyyy", Inv)
            Case 3 : Return dt.ToString("dd/MM/yy", Inv)
            Case 103 : Return dt.ToString("dd/MM/yyyy", Inv)
            Case 4 : Return dt.ToString("dd.MM.yy", Inv)
            Case 104 : Return dt.ToString("dd.MM.yyyy", Inv)
            Case 5 : Return dt.ToString("dd-MM-yy", Inv)
            Case 105 : Return dt.ToString("dd-MM-yyyy", Inv)
            Case 10 : Return dt.ToString("MM-dd-yy", Inv)
            Case 110 : Return dt.ToString("MM-dd-yyyy", Inv)
            Case 11 : Return dt.ToString("yy/MM/dd", Inv)
            Case 111 : Return dt.ToString("yyyy/MM/dd", Inv)
            Case 12 : Return dt.ToString("yyMMdd", Inv)
            Case 112 : Return dt.ToString("yyyyMMdd", Inv)
            Case 8, 108 : Return dt.ToString("HH:mm:ss", Inv)
            Case 20, 120 : Return dt.ToString("yyyy-MM-dd HH:mm:ss", Inv)
            Case 21, 121, 23 : Return If(style = 23, dt.ToString("yyyy-MM-dd", Inv), dt.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv))
            Case 126 : Return dt.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv)
            Case 9, 109
                Return dt.ToString("MMM ", Inv) & dt.Day.ToString(Inv).PadLeft(2) & dt.ToString(" yyyy ", Inv) & dt.ToString("%h", Inv).PadLeft(2) & dt.ToString(":mm:ss:ffftt", Inv)
            ' Styles with no case here, such as 2/102 (yy.mm.dd), 6/106, 7/107 and 14/114, fall
            ' back to the style-100 layout 'mon dd yyyy hh:miAM', whereas SQL Server gives each of
            ' them its own layout.
            Case Else
                Return dt.ToString("MMM ", Inv) & dt.Day.ToString(Inv).PadLeft(2) & dt.ToString(" yyyy ", Inv) & dt.ToString("%h", Inv).PadLeft(2) & dt.ToString(":mmtt", Inv)
        End Select
    End Function

    Public Function ArgLong(v As Object) As Long
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return 0
        If TypeOf v Is Long Then Return DirectCast(v, Long)
        If TypeOf v Is Double Then Return CLng(Math.Truncate(DirectCast(v, Double)))
        Dim o = TextToNumber(CStr(v), False)
        If o Is Nothing Then Return 0
        Return CLng(Math.Truncate(Convert.ToDouble(o, Inv)))
    End Function

    Public Function ArgDate(v As Object, ByRef ok As Boolean) As DateTime
        Return ToDateTime(v, ok)
    End Function

    ' ------------------------------------------------------------------ the dispatcher registered into SQLite
    Public Function CallFn(name As String, a As Object()) As Object
        For i = 0 To a.Length - 1
            If TypeOf a(i) Is DBNull Then a(i) = Nothing
        Next
        Select Case name
            Case "conv"     ' value, type, len, prec, scale
                Return ConvertTo(a(0), CStr(a(1)), CInt(ArgLong(a(2))), CInt(ArgLong(a(3))), CInt(ArgLong(a(4))), True)
            Case "cast"     ' value, type, len, prec, scale, style
                Dim typeName = CStr(a(1))
                If a(0) Is Nothing Then Return Nothing
                If IsTextTypeName(typeName) AndAlso a.Length > 5 AndAlso a(5) IsNot Nothing Then
                    ' CONVERT(varchar, datetime-text, style)
                    Dim s = TryCast(a(0), String)
                    Dim dtv As DateTime
                    If s IsNot Nothing AndAlso s.Length = 23 AndAlso s(4) = "-"c AndAlso s(10) = " "c AndAlso TryParseDate(s, dtv) Then
                        Return ConvertTo(DateToText(dtv, CInt(ArgLong(a(5)))), typeName, CInt(ArgLong(a(2))), 0, 0, False)
                    End If
                End If
                If (typeName = "int" OrElse typeName = "bigint" OrElse typeName = "smallint" OrElse typeName = "tinyint") AndAlso TypeOf a(0) Is String Then
                    Dim o = TextToNumber(DirectCast(a(0), String), True)
                    If o Is Nothing Then
                        RaiseFunc(ConvFailed(a(0), typeName))
                        Return Nothing
                    End If
                End If
                Return ConvertTo(a(0), typeName, CInt(ArgLong(a(2))), CInt(ArgLong(a(3))), CInt(ArgLong(a(4))), False)
            Case "add" : Return TsqlAdd(a(0), a(1))
            Case "num" : Return ToNumberForCompare(a(0))
            Case "dt"
                If a(0) Is Nothing Then Return Nothing
                Return ConvertTo(a(0), "datetime", 0, 0, 0, False)
            Case "getdate" : Return Canon(If(BatchNow = DateTime.MinValue, DateTime.Now, BatchNow))
            Case "getutcdate" : Return Canon(DateTime.UtcNow)
            Case "year", "month", "day"
                If a(0) Is Nothing Then Return Nothing
                Dim ok As Boolean
                Dim d = ArgDate(a(0), ok)
                If Not ok Then
                    RaiseFunc(ConvFailed(a(0), "datetime"))
                    Return Nothing
                End If
                Return CLng(If(name = "year", d.Year, If(name = "month", d.Month, d.Day)))
            Case "datepart"
                If a(1) Is Nothing Then Return Nothing
                Dim ok As Boolean
                Dim d = ArgDate(a(1), ok)
                If Not ok Then
                    RaiseFunc(ConvFailed(a(1), "datetime"))
                    Return Nothing
                End If
                Select Case CStr(a(0))
                    Case "year", "yy", "yyyy" : Return CLng(d.Year)
                    Case "month", "mm", "m" : Return CLng(d.Month)
                    Case "day", "dd", "d" : Return CLng(d.Day)
                    Case "hour", "hh" : Return CLng(d.Hour)
                    Case "minute", "mi", "n" : Return CLng(d.Minute)
                    Case "second", "ss", "s" : Return CLng(d.Second)
                    Case "millisecond", "ms" : Return CLng(d.Millisecond)
                    Case "dayofyear", "dy", "y" : Return CLng(d.DayOfYear)
                    Case "weekday", "dw" : Return CLng(d.DayOfWeek) + 1
                    Case "quarter", "qq", "q" : Return CLng((d.Month - 1) \ 3 + 1)
                End Select
                ' An unrecognised datepart, including week (wk, ww), yields NULL here, whereas SQL
                ' Server supports week and rejects unknown datepart names with an error.
                Return Nothing
            Case "dateadd"
                If a(1) Is Nothing OrElse a(2) Is Nothing Then Return Nothing
                Dim ok As Boolean
                Dim d = ArgDate(a(2), ok)
                If Not ok Then
                    RaiseFunc(ConvFailed(a(2), "datetime"))
                    Return Nothing
                End If
                Dim n = ArgLong(a(1))
                ' An unrecognised datepart leaves the date unchanged here, whereas SQL Server
                ' rejects it with an error.
                Select Case CStr(a(0))
                    Case "year", "yy", "yyyy" : d = d.AddYears(CInt(n))
                    Case "month", "mm", "m" : d = d.AddMonths(CInt(n))
                    Case "quarter", "qq", "q" : d = d.AddMonths(CInt(n) * 3)
                    Case "day", "dd", "d", "dayofyear", "dy", "y", "weekday", "dw" : d = d.AddDays(n)
                    Case "week", "wk", "ww" : d = d.AddDays(n * 7)
                    Case "hour", "hh" : d = d.AddHours(n)
                    Case "minute", "mi", "n" : d = d.AddMinutes(n)
                    Case "second", "ss", "s" : d = d.AddSeconds(n)
                    Case "millisecond", "ms" : d = d.AddMilliseconds(n)
                End Select
                Return Canon(d)
            Case "datediff"
                If a(1) Is Nothing OrElse a(2) Is Nothing Then Return Nothing
                Dim ok1, ok2 As Boolean
                Dim d1 = ArgDate(a(1), ok1), d2 = ArgDate(a(2), ok2)
                If Not ok1 OrElse Not ok2 Then
                    RaiseFunc(ConvFailed(If(ok1, a(2), a(1)), "datetime"))
                    Return Nothing
                End If
                Select Case CStr(a(0))
                    Case "year", "yy", "yyyy" : Return CLng(d2.Year - d1.Year)
                    Case "month", "mm", "m" : Return CLng((d2.Year - d1.Year) * 12 + d2.Month - d1.Month)
                    Case "day", "dd", "d" : Return CLng((d2.Date - d1.Date).TotalDays)
                    ' Hour, minute and second results are the floor of the elapsed time here, so
                    ' 10:59 to 11:01 gives 0 hours, whereas SQL Server counts the boundaries
                    ' crossed and gives 1.
                    Case "hour", "hh" : Return CLng(Math.Floor((d2 - d1).TotalHours))
                    Case "minute", "mi", "n" : Return CLng(Math.Floor((d2 - d1).TotalMinutes))
                    Case "second", "ss", "s" : Return CLng(Math.Floor((d2 - d1).TotalSeconds))
                    ' Other dateparts, such as week, quarter and millisecond, return the day count
                    ' here, so a 14-day span gives 14 for week, whereas SQL Server counts week
                    ' boundaries and gives 2.
                    Case Else : Return CLng((d2.Date - d1.Date).TotalDays)
                End Select
            Case "len"
                If a(0) Is Nothing Then Return Nothing
                Return CLng(ValueText(a(0)).TrimEnd(" "c).Length)
            Case "upper"
                If a(0) Is Nothing Then Return Nothing
                Return ValueText(a(0)).ToUpperInvariant()
            Case "lower"
                If a(0) Is Nothing Then Return Nothing
                Return ValueText(a(0)).ToLowerInvariant()
            Case "left"
                If a(0) Is Nothing OrElse a(1) Is Nothing Then Return Nothing
                Dim s = ValueText(a(0))
                ' A negative length is clamped to 0 here, giving an empty string for LEFT and,
                ' below, for RIGHT, whereas SQL Server raises an invalid length parameter error.
                Dim n = CInt(Math.Max(0, ArgLong(a(1))))
                Return If(n >= s.Length, s, s.Substring(0, n))
            Case "right"
                If a(0) Is Nothing OrElse a(1) Is Nothing Then Return Nothing
                Dim s = ValueText(a(0))
                Dim n = CInt(Math.Max(0, ArgLong(a(1))))
                Return If(n >= s.Length, s, s.Substring(s.Length - n))
            Case "charindex"
                If a(0) Is Nothing OrElse a(1) Is Nothing Then Return Nothing
                Dim start = If(a.Length > 2, CInt(Math.Max(1, ArgLong(a(2)))), 1)
                Dim hay = ValueText(a(1))
                If start > hay.Length Then Return 0L
                ' An empty search string returns the start position here (1 by default), since
                ' IndexOf finds it at once, whereas SQL Server's CHARINDEX returns 0 for it.
                Return CLng(hay.IndexOf(ValueText(a(0)), start - 1, StringComparison.OrdinalIgnoreCase) + 1)
            Case "replace"
                If a(0) Is Nothing OrElse a(1) Is Nothing OrElse a(2) Is Nothing Then Return Nothing
                Dim find = ValueText(a(1))
                If find = "" Then Return ValueText(a(0))
                Return Regex.Replace(ValueText(a(0)), Regex.Escape(find), ValueText(a(2)).Replace("$", "$$"), RegexOptions.IgnoreCase)
            Case "replicate"
                If a(0) Is Nothing OrElse a(1) Is Nothing Then Return Nothing
                Dim sb As New StringBuilder
                ' A negative count gives an empty string here, because the loop never runs,
                ' whereas SQL Server's REPLICATE returns NULL for it.
                For i = 1 To ArgLong(a(1))
                    sb.Append(ValueText(a(0)))
                Next
                Return sb.ToString()
            Case "space"
                If a(0) Is Nothing Then Return Nothing
                Return New String(" "c, CInt(Math.Max(0, ArgLong(a(0)))))
            Case "str"
                If a(0) Is Nothing Then Return Nothing
                Dim n = If(a.Length > 1, CInt(ArgLong(a(1))), 10)
                Dim dec = If(a.Length > 2, CInt(ArgLong(a(2))), 0)
                Dim d = Convert.ToDouble(If(TypeOf a(0) Is String, TextToNumber(CStr(a(0)), False), a(0)), Inv)
                Dim s = Math.Round(d, dec, MidpointRounding.AwayFromZero).ToString("F" & dec, Inv)
                If s.Length > n Then Return New String("*"c, n)
                Return s.PadLeft(n)
            Case "floor", "ceiling"
                If a(0) Is Nothing Then Return Nothing
                If TypeOf a(0) Is Long Then Return a(0)
                Dim d = Convert.ToDouble(If(TypeOf a(0) Is String, TextToNumber(CStr(a(0)), False), a(0)), Inv)
                Return If(name = "floor", Math.Floor(d), Math.Ceiling(d))
            Case "isnumeric"
                If a(0) Is Nothing Then Return 0L
                If TypeOf a(0) Is Long OrElse TypeOf a(0) Is Double Then Return 1L
                Dim d As Double
                ' Strings such as '$', '+', '-' or '.' give 0 here, because the invariant culture
                ' does not parse them as numbers, whereas SQL Server's ISNUMERIC returns 1 for
                ' each.
                Return If(Double.TryParse(CStr(a(0)).Trim(), NumberStyles.Float Or NumberStyles.AllowThousands Or NumberStyles.AllowCurrencySymbol, Inv, d) AndAlso CStr(a(0)).Trim() <> "", 1L, 0L)
            Case "isdate"
                If a(0) Is Nothing Then Return 0L
                Dim d As DateTime
                Return If(TypeOf a(0) Is String AndAlso CStr(a(0)).Trim() <> "" AndAlso TryParseDate(CStr(a(0)), d), 1L, 0L)
            Case "newid"
                Return Guid.NewGuid().ToString().ToUpperInvariant()
            Case "dectext"
                If a(0) Is Nothing Then Return Nothing
                If TypeOf a(0) Is String Then Return a(0)
                Dim dv As Decimal
                Try
                    dv = Convert.ToDecimal(a(0), Inv)
                Catch
                    Return NumberText(a(0))
                End Try
                Dim sc = CInt(ArgLong(a(1)))
                Return Math.Round(dv, sc, MidpointRounding.AwayFromZero).ToString("F" & sc, Inv)
            Case "avgint"
                If a(0) Is Nothing Then Return Nothing
                Return CLng(Math.Truncate(Convert.ToDouble(a(0), Inv)))
        End Select
        Return Nothing
    End Function

    Public Function IsTextTypeName(n As String) As Boolean
        Return n = "char" OrElse n = "varchar" OrElse n = "nchar" OrElse n = "nvarchar" OrElse n = "text" OrElse n = "ntext"
    End Function

    ' ------------------------------------------------------------------ collation
    Private ReadOnly Cmp As CompareInfo = CultureInfo.InvariantCulture.CompareInfo

    Public Function CompareCI(a As String, b As String) As Integer
        Dim la = a.Length, lb = b.Length
        While la > 0 AndAlso a(la - 1) = " "c
            la -= 1
        End While
        While lb > 0 AndAlso b(lb - 1) = " "c
            lb -= 1
        End While
        Dim r = Cmp.Compare(a, 0, la, b, 0, lb, CompareOptions.IgnoreCase Or CompareOptions.IgnoreKanaType Or CompareOptions.IgnoreWidth)
        If r = 0 Then
            ' equal only when equal ignoring case (the culture ignores some marks that SQL Server keeps)
            r = String.Compare(a, 0, b, 0, Math.Max(la, lb), StringComparison.OrdinalIgnoreCase)
            If r = 0 AndAlso la <> lb Then r = la.CompareTo(lb)
        End If
        Return r
    End Function
End Module

<SqliteFunction(Name:="tsql_fn", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class TsqlFnFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(args() As Object) As Object
        Try
            Dim rest(args.Length - 2) As Object
            Array.Copy(args, 1, rest, 0, args.Length - 1)
            Dim r = Values.CallFn(CStr(args(0)), rest)
            If r Is Nothing Then Return DBNull.Value
            Return r
        Catch ex As Exception
            Values.RaiseFunc(New TsqlError(50000, 16, 1, ex.Message))
            Return DBNull.Value
        End Try
    End Function
End Class

<SqliteFunction(Name:="TSQLCI", FuncType:=FunctionType.Collation)>
Public Class TsqlCiCollation
    Inherits SqliteFunction

    Public Overrides Function Compare(param1 As String, param2 As String) As Integer
        Try
            Return Values.CompareCI(If(param1, ""), If(param2, ""))
        Catch
            Return String.CompareOrdinal(param1, param2)
        End Try
    End Function
End Class
