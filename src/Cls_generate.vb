''' <summary>
''' Builds reference numbers and sequence numbers from SQL Server counter tables, and provides
''' string padding and number formatting helpers. GenerateRefno and GenerateRefnoApp read the active
''' counter row for a doc code and return the prefix plus a zero-padded running+1 without writing
''' anything. Updaterefno and UpdaterefnoApp perform the increment and copy the new value into the
''' table of the gateway flagged as default. The getSeqNo methods read MAX(seq_no) from a
''' caller-named table. Every database method except getSeqNoApp opens SqlConn through Conn and
''' closes it itself, and every call overwrites the dataset, table and row fields.
''' </summary>
Public Class cls_generate
    ''' <summary>
    ''' Built once per instance from modGParam.StrConn, so every OpenConnection("") call here uses
    ''' that string.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim sSQLrec As New DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Pre_Running, Pre_carrier and Pre_seqno are instance fields. A method whose loop reads no
    ''' rows therefore returns whatever an earlier call left in them.
    ''' </summary>
    Dim Pre_Running As Integer
    Dim Pre_carrier As String
    Dim Pre_seqno As Integer
    ''' <summary>
    ''' Doubles every apostrophe so a value stays inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
    ''' <summary>
    ''' Left-pads with zeros to 9 characters, so "42" becomes "000000042". Input longer than 9 gives
    ''' Space a negative count, which throws.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String) As String
        Dim no_len As Integer
        Dim myrunning As String = ""
        no_len = Len(str_running)
        myrunning = Space(9 - no_len).Replace(" ", "0") + str_running
        Return myrunning
    End Function
    ''' <summary>
    ''' Zero-pads to a chosen width instead of 9, e.g. FullZero("42", 7) gives "0000042".
    ''' </summary>
    Function FullZero(ByVal str_running As String, ByVal lens As Integer) As String
        Dim no_len As Integer
        Dim myrunning As String = ""
        no_len = Len(str_running)
        myrunning = Space(lens - no_len).Replace(" ", "0") + str_running
        Return myrunning
    End Function
    ''' <summary>
    ''' Pads zeros on the right instead, e.g. FullZeroback("42", 5) gives "42000".
    ''' </summary>
    Function FullZeroback(ByVal str_running As String, ByVal lens As Integer) As String
        Dim no_len As Integer
        Dim myrunning As String = ""
        no_len = Len(str_running)
        myrunning = str_running + Space(lens - no_len).Replace(" ", "0")
        Return myrunning
    End Function
    ''' <summary>
    ''' Right-aligns in a field of spacelen, e.g. FullSpaceFront("42", 5) gives "   42", while
    ''' FullSpace below left-aligns to "42   ". As with the zero pads, a string longer than the
    ''' width throws.
    ''' </summary>
    Function FullSpaceFront(ByVal str_running As String, ByVal spacelen As Integer) As String
        Dim no_len As Integer
        Dim myrunning As String = ""
        no_len = Len(str_running)
        myrunning = Space(spacelen - no_len) + str_running
        Return myrunning
    End Function
    Function FullSpace(ByVal str_running As String, ByVal spacelen As Integer) As String
        Dim no_len As Integer
        Dim myrunning As String = ""
        no_len = Len(str_running)
        myrunning = str_running + Space(spacelen - no_len)
        Return myrunning
    End Function
    ''' <summary>
    ''' Reads the counter but never writes it, so two calls without Updaterefno between them return
    ''' the same number. If several active rows match, the last one read wins. If none match,
    ''' running starts at 0 with an empty prefix, giving "000000001". Any failure closes the
    ''' connection and returns "".
    ''' </summary>
    Public Function GenerateRefno(ByVal doccode As String, Optional ByVal cantype As String = "") As String
        Dim genrefno As String
        Dim strsql, retstr As String
        genrefno = ""
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = "Select * from reference_no where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
            sSQLrec = Conn.SelectDataset(strsql, "reference_no", SqlConn)
            dt = sSQLrec.Tables("reference_no")
            Pre_Running = 0
            Pre_carrier = ""
            For Each dr In dt.Rows
                Pre_Running = dr("running").ToString
                Pre_carrier = dr("prefix").ToString
            Next
            ' Worked example: prefix "AB" and running 41 become 42, so the normal result is
            ' "AB000000042". A CANCEL of type VSED gives "ABVS0000042", i.e. a type code plus 7
            ' digits. A CANCEL with an unlisted type leaves genrefno as "".
            Pre_Running = Pre_Running + 1
            If UCase(doccode) = "CANCEL" Then
                If UCase(cantype) = "VSED" Then
                    genrefno = Pre_carrier & "VS" & FullZero(Pre_Running, 7)
                ElseIf UCase(cantype) = "SAOPER" Then
                    genrefno = Pre_carrier & "SA" & FullZero(Pre_Running, 7)
                ElseIf UCase(cantype) = "MMAN" Then
                    genrefno = Pre_carrier & "MM" & FullZero(Pre_Running, 7)
                ElseIf UCase(cantype) = "CLIS" Then
                    genrefno = Pre_carrier & "CL" & FullZero(Pre_Running, 7)
                End If
            Else
                genrefno = Pre_carrier & FullZeroRunning(Pre_Running)
            End If

            Conn.CloseConnection(SqlConn)
            retstr = genrefno
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            retstr = ""
        End Try
        Return retstr
    End Function

    ''' <summary>
    ''' Follows the same flow as GenerateRefno over reference_no_app, but the prefix comes from the
    ''' mailbox column. CANCEL types use three-letter codes with 6 digits, so prefix "AB" and
    ''' running 41 give "ABTSH000042" for TSHIP.
    ''' </summary>
    Public Function GenerateRefnoApp(ByVal doccode As String, Optional ByVal cantype As String = "") As String
        Dim genrefno As String
        Dim strsql, retstr As String
        genrefno = ""
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = "Select * from reference_no_app where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
            sSQLrec = Conn.SelectDataset(strsql, "reference_no", SqlConn)
            dt = sSQLrec.Tables("reference_no")
            Pre_Running = 0
            Pre_carrier = ""
            For Each dr In dt.Rows
                Pre_Running = dr("running").ToString
                Pre_carrier = dr("mailbox").ToString
            Next
            Pre_Running = Pre_Running + 1
            If UCase(doccode) = "CANCEL" Then
                If UCase(cantype) = "TSHIP" Then
                    genrefno = Pre_carrier & "TSH" & FullZero(Pre_Running, 6)
                ElseIf UCase(cantype) = "TGDS" Then
                    genrefno = Pre_carrier & "TGD" & FullZero(Pre_Running, 6)
                End If
            Else
                genrefno = Pre_carrier & FullZeroRunning(Pre_Running)
            End If

            Conn.CloseConnection(SqlConn)
            retstr = genrefno
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            retstr = ""
        End Try
        Return retstr
    End Function

    ''' <summary>
    ''' Commits the number GenerateRefno previewed by incrementing running. It then mirrors the new
    ''' value into running_CAT, running_NB or running_TS, depending on the gateway flagged as
    ''' default. Both a default gateway row and an active reference_no row are required, since
    ''' Rows(0) throws on an empty table. Exceptions are not caught here.
    ''' </summary>
    Public Sub Updaterefno(ByVal doccode As String)
        Dim gateway_nname As String
        Dim running_no As String
        Dim strsql As String
        SqlConn = Conn.OpenConnection("")
        strsql = "Update reference_no set Running = Running + 1 where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
        Conn.Update_Insert_Delete_Data(strsql, SqlConn)
        strsql = "select * From backup_gateway Where flag_default = '1'"
        ds = Conn.SelectDataset(strsql, "Sel", SqlConn)
        dt = ds.Tables("Sel")
        gateway_nname = Trim(dt.Rows(0).Item("gateway").ToString)

        ' Re-reads the counter after the increment so the mirror table gets the same value, e.g.
        ' 42 after moving from 41.
        strsql = "select * From reference_no Where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
        ds = Conn.SelectDataset(strsql, "running", SqlConn)
        dt = ds.Tables("running")
        running_no = Trim(dt.Rows(0).Item("running").ToString)
        ' Gateway names must match exactly after trimming. Any other name skips the mirror update,
        ' even though the main counter has already moved.
        If gateway_nname = "CAT" Then
            strsql = "Update running_CAT set Running = " & running_no & " where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
            Conn.Update_Insert_Delete_Data(strsql, SqlConn)
        ElseIf gateway_nname = "NETBAY" Then
            strsql = "Update running_NB set Running = " & running_no & " where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
            Conn.Update_Insert_Delete_Data(strsql, SqlConn)
        ElseIf gateway_nname = "TRADESIAM" Then
            strsql = "Update running_TS set Running = " & running_no & " where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
            Conn.Update_Insert_Delete_Data(strsql, SqlConn)
        End If
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' App-table counterpart of Updaterefno, using reference_no_app, backup_gateway_app and the
    ''' _app running tables.
    ''' </summary>
    Public Sub UpdaterefnoApp(ByVal doccode As String)
        Dim gateway_nname As String
        Dim running_no As String
        Dim strsql As String
        SqlConn = Conn.OpenConnection("")
        strsql = "Update reference_no_app set Running = Running + 1 where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
        Conn.Update_Insert_Delete_Data(strsql, SqlConn)
        strsql = "select * From backup_gateway_app Where flag_default = '1'"
        ds = Conn.SelectDataset(strsql, "Sel", SqlConn)
        dt = ds.Tables("Sel")
        gateway_nname = Trim(dt.Rows(0).Item("gateway").ToString)

        strsql = "select * From reference_no_app Where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
        ds = Conn.SelectDataset(strsql, "running", SqlConn)
        dt = ds.Tables("running")
        running_no = Trim(dt.Rows(0).Item("running").ToString)
        If gateway_nname = "CAT" Then
            strsql = "Update running_cat_app set Running = " & running_no & " where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
            Conn.Update_Insert_Delete_Data(strsql, SqlConn)
        ElseIf gateway_nname = "NETBAY" Then
            strsql = "Update running_nb_app set Running = " & running_no & " where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
            Conn.Update_Insert_Delete_Data(strsql, SqlConn)
        ElseIf gateway_nname = "TRADESIAM" Then
            strsql = "Update running_ts_app set Running = " & running_no & " where active_status = 'Y' and doc_code = '" & SqlText(doccode) & "'"
            Conn.Update_Insert_Delete_Data(strsql, SqlConn)
        End If
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Returns the current highest seq_no, not the next one. A table with no rows makes MAX return
    ''' NULL, which ToString turns into "" and so gives 0. tablename is inserted as-is and must be a
    ''' valid table name. The Finally closes the connection even when the query fails.
    ''' </summary>
    Public Function getSeqNo(ByVal tablename As String) As Integer
        Dim strsql As String
        SqlConn = Conn.OpenConnection("")
        Try
        strsql = "Select max(seq_no) as seqno from " & tablename
        sSQLrec = Conn.SelectDataset(strsql, tablename, SqlConn)
        dt = sSQLrec.Tables(tablename)
        For Each dr In dt.Rows
            ' Pre_seqno is Integer, so the max read as a string is converted implicitly, e.g. "17"
            ' becomes 17.
            If IsDBNull(dr("seqno").ToString) Or dr("seqno").ToString = "" Then
                Pre_seqno = 0
            Else
                Pre_seqno = dr("seqno").ToString
            End If
        Next
        Finally
        Conn.CloseConnection(SqlConn)
        End Try
        Return Pre_seqno
    End Function

    ''' <summary>
    ''' Works like getSeqNo but only over rows whose reference_no equals refno. No rows for that
    ''' refno gives 0.
    ''' </summary>
    Public Function getSeqNoDetail(ByVal tablename As String, ByVal refno As String) As Integer
        Dim strsql As String
        SqlConn = Conn.OpenConnection("")
        strsql = "Select max(seq_no) as seqno from " & tablename & " Where reference_no = '" & SqlText(refno) & "'"
        sSQLrec = Conn.SelectDataset(strsql, tablename, SqlConn)
        dt = sSQLrec.Tables(tablename)
        For Each dr In dt.Rows
            If IsDBNull(dr("seqno").ToString) Or dr("seqno").ToString = "" Then
                Pre_seqno = 0
            Else
                Pre_seqno = dr("seqno").ToString
            End If
        Next
        Conn.CloseConnection(SqlConn)
        Return Pre_seqno
    End Function

    ''' <summary>
    ''' Adds a second filter on a caller-named column. feildName goes in unquoted as a column name,
    ''' while feildValue is quoted and escaped.
    ''' </summary>
    Public Function getSeqNoSDetail(ByVal tablename As String, ByVal refno As String, ByVal feildName As String, ByVal feildValue As String) As Integer
        Dim strsql As String
        SqlConn = Conn.OpenConnection("")
        strsql = "Select max(seq_no) as seqno from " & tablename & " Where reference_no = '" & SqlText(refno) & "' and " & feildName & " = '" & SqlText(feildValue) & "'"
        sSQLrec = Conn.SelectDataset(strsql, tablename, SqlConn)
        dt = sSQLrec.Tables(tablename)
        For Each dr In dt.Rows
            If IsDBNull(dr("seqno").ToString) Or dr("seqno").ToString = "" Then
                Pre_seqno = 0
            Else
                Pre_seqno = dr("seqno").ToString
            End If
        Next
        Conn.CloseConnection(SqlConn)
        Return Pre_seqno
    End Function


    ''' <summary>
    ''' CAST makes the max numeric when seq_no is stored as text: given "9" and "10", a plain MAX
    ''' returns "9" while the cast returns 10. Any value that is not an integer makes the query
    ''' fail.
    ''' </summary>
    Public Function getSeqNoString(ByVal tablename As String) As Integer
        Dim strsql As String
        SqlConn = Conn.OpenConnection("")
        strsql = "Select max(CAST(seq_no AS Int)) as seqno from " & tablename
        sSQLrec = Conn.SelectDataset(strsql, tablename, SqlConn)
        dt = sSQLrec.Tables(tablename)
        For Each dr In dt.Rows
            If IsDBNull(dr("seqno").ToString) Or dr("seqno").ToString = "" Then
                Pre_seqno = 0
            Else
                Pre_seqno = dr("seqno").ToString
            End If
        Next
        Conn.CloseConnection(SqlConn)
        Return Pre_seqno
    End Function
    ''' <summary>
    ''' scase picks the format. "1" gives three decimals ("1234.5" to "1,234.500"), "2" strips
    ''' commas ("1,234.500" to "1234.500"), "3" rounds to a whole number ("1234.6" to "1,235"), and
    ''' "4" gives six decimals. "" and "." pass through unchanged. Other scase values return
    ''' Nothing, and non-numeric text makes CDec throw.
    ''' </summary>
    Public Function FormatNumber(ByVal numstring As String, ByVal scase As String) As String
        Dim retstr As String
        Dim num As Decimal
        Dim chknumstring As Boolean
        If scase = "1" Then
            chknumstring = numstring = "" Or numstring = "."
            If chknumstring = True Then
                retstr = numstring
            Else
                num = CDec(numstring)
                retstr = num.ToString("##,##0.000")
            End If
        ElseIf scase = "2" Then
            chknumstring = numstring = "" Or numstring = "."
            If chknumstring = True Then
                retstr = numstring
            Else
                retstr = Replace(numstring, ",", "")
            End If
        ElseIf scase = "3" Then
            chknumstring = numstring = "" Or numstring = "."
            If chknumstring = True Then
                retstr = numstring
            Else
                num = CDec(numstring)
                retstr = num.ToString("##,##0")
            End If
        ElseIf scase = "4" Then
            chknumstring = numstring = "" Or numstring = "."
            If chknumstring = True Then
                retstr = numstring
            Else
                num = CDec(numstring)
                retstr = num.ToString("##,##0.000000")
            End If
        End If
        Return retstr
    End Function
    ''' <summary>
    ''' Runs a caller-supplied query that must return a seqno column, over whatever SqlConn
    ''' currently holds, without opening or closing it. It returns the max plus 1, or 1 when the max
    ''' is NULL or empty. If the query returns no rows, the previous Pre_seqno comes back.
    ''' </summary>
    Public Function getSeqNoApp(ByVal StrSqlrunning As String, ByVal tablename As String) As Integer
        sSQLrec = Conn.SelectDataset(StrSqlrunning, tablename, SqlConn)
        dt = sSQLrec.Tables(tablename)
        For Each dr In dt.Rows
            If IsDBNull(dr("seqno").ToString) Or dr("seqno").ToString = "" Then
                Pre_seqno = 1
            Else
                Pre_seqno = CInt(dr("seqno").ToString) + 1
            End If
        Next
        Return Pre_seqno
    End Function
End Class
