Imports System.Data.SqlClient

Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the imported document as lines of the change manifest (rmman_edi_det) under sReferenceNo, the
    ''' reference Change Manifest hands over, one line per container operator (SAOPER), bill (MMAN) or container
    ''' (CLIS), as the Select Document pickers add them; a line already there is skipped. With no reference a
    ''' new one is made, its header (rmman_edi) taken from the header grid. The reference is shown in lbRefno and
    ''' kept in sReferenceNo, which Change Manifest reloads from. The grids are read through the tables they are
    ''' bound to, by column position (col1 = 0).
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim tHead As DataTable = TryCast(dghead.DataSource, DataTable)
        Dim tDet As DataTable = TryCast(dgdetail.DataSource, DataTable)
        Dim strDoc As String = Trim(cbDoctype.Text)
        Dim strRefno As String = Trim(sReferenceNo)
        Dim Success As Boolean = False

        If tHead Is Nothing OrElse tHead.Rows.Count = 0 OrElse tDet Is Nothing Then
            MsgBox("No Data Import For Save")
            Exit Sub
        End If
        Dim h As DataRow = tHead.Rows(0)

        Try
            If strRefno = "" Then
                ' Header grid: 0 voyage, 1 callsign, 2 received control no., 3 processing indicator, 4/5 the
                ' first party (SAOPER company, MMAN and CLIS ship agent), SAOPER 6/7 ship agent; the date is
                ' column 8 (CLIS 6), the XML user id 10 (MMAN 9, CLIS 7), the port 9 (MMAN 10, CLIS none).
                Dim iAgent As Integer = IIf(strDoc = "SAOPER", 6, 4)
                Dim sDate As String = GridText(h, IIf(strDoc = "CLIS", 6, 8))
                Dim sUser As String = GridText(h, IIf(strDoc = "SAOPER", 10, IIf(strDoc = "MMAN", 9, 7)))
                Dim sPort As String = IIf(strDoc = "SAOPER", GridText(h, 9), IIf(strDoc = "MMAN", GridText(h, 10), ""))
                strRefno = gen.GenerateRefno("RMMAN", "")
                SqlConn = Conn.OpenConnection("")
                Dim cmd As New SqlCommand("Select vessel From callsign Where callsign = @p0", SqlConn)
                cmd.Parameters.AddWithValue("@p0", GridText(h, 1))
                Dim oVessel As Object = cmd.ExecuteScalar()
                ' The mode of transport is "1" (sea), as the pickers write it.
                Success = SaveData("Insert INTO rmman_edi(reference_no, doctype, received_ctrn_no, company_tax_no, company_branch, shipagent_tax_no, shipagent_branch, callsign, vessel, voyage, arrival_date, " _
                    & "pod_pol, processing_indicator, mod_of_transport, xml_user_id, status, last_user, last_update, refer_referenceno)values",
                    strRefno, strDoc, GridText(h, 2), GridText(h, 4), GridText(h, 5), GridText(h, iAgent), GridText(h, iAgent + 1), GridText(h, 1), IIf(oVessel Is Nothing, "", oVessel), GridText(h, 0),
                    If(sDate = "", CObj(DBNull.Value), CDate(sDate)), sPort, GridText(h, 3), "1", sUser, "N", Trim(sLoginUser), Now, "")
                Conn.CloseConnection(SqlConn)
                If Success = False Then
                    MsgBox("Save Data Unsuccess")
                    Exit Sub
                End If
                gen.Updaterefno("RMMAN")
            End If

            SqlConn = Conn.OpenConnection("")
            For Each d As DataRow In tDet.Rows
                ' Detail grid: SAOPER 0/1 operator tax no. and branch, 2 number of house BLs; MMAN 0 bill, the
                ' operator from header 6/7; CLIS 0 container, 1/2 operator.
                Dim sKeyCol As String = "operator_tax_no", sOpr As String = "", sBranch As String = "", iHbl As Object = DBNull.Value, sCont As String = "", sBl As String = ""
                If strDoc = "SAOPER" Then
                    sOpr = GridText(d, 0) : sBranch = GridText(d, 1) : iHbl = CInt(Val(GridText(d, 2)))
                ElseIf strDoc = "MMAN" Then
                    sKeyCol = "bl_no" : sOpr = GridText(h, 6) : sBranch = GridText(h, 7) : sBl = GridText(d, 0)
                ElseIf strDoc = "CLIS" Then
                    sKeyCol = "container_no" : sOpr = GridText(d, 1) : sBranch = GridText(d, 2) : sCont = GridText(d, 0)
                End If
                If sBranch = "" Then sBranch = "000000"
                Dim cmd As New SqlCommand("Select count(*) From rmman_edi_det Where reference_no = @p0 and " & sKeyCol & " = @p1", SqlConn)
                cmd.Parameters.AddWithValue("@p0", strRefno)
                cmd.Parameters.AddWithValue("@p1", IIf(strDoc = "MMAN", sBl, IIf(strDoc = "CLIS", sCont, sOpr)))
                If CInt(cmd.ExecuteScalar()) = 0 Then
                    cmd = New SqlCommand("Select max(seq_no) From rmman_edi_det Where reference_no = @p0", SqlConn)
                    cmd.Parameters.AddWithValue("@p0", strRefno)
                    Dim oSeq As Object = cmd.ExecuteScalar()
                    SaveData("Insert INTO rmman_edi_det(reference_no,seq_no,doctype,operator_tax_no,operator_branch,NOHBL,container_no,bl_no,last_entry,last_user,last_update,label_status)values",
                        strRefno, IIf(IsDBNull(oSeq) OrElse oSeq Is Nothing, 0, oSeq) + 1, strDoc, sOpr, sBranch, iHbl, sCont, sBl, "N", Trim(sLoginUser), Now, "N")
                End If
            Next
            Conn.CloseConnection(SqlConn)

            sReferenceNo = strRefno
            lbRefno.Text = strRefno
            MsgBox("Data Save To Reference No. : " & strRefno)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Runs one statement on SqlConn with the values as its parameters @p0, @p1, ... in order. An INSERT
    ''' given up to its "values" gets the list of those parameters.
    ''' </summary>
    Private Function SaveData(ByVal strSQL As String, ByVal ParamArray aValue() As Object) As Boolean
        Dim sList As String = ""
        For i As Integer = 0 To aValue.Length - 1
            If i > 0 Then sList = sList & ","
            sList = sList & "@p" & i.ToString
        Next
        If strSQL.EndsWith("values") Then strSQL = strSQL & "(" & sList & ")"
        Dim cmd As New SqlCommand(strSQL, SqlConn)
        For i As Integer = 0 To aValue.Length - 1
            cmd.Parameters.AddWithValue("@p" & i.ToString, aValue(i))
        Next
        Return cmd.ExecuteNonQuery() > 0
    End Function

    Private Function GridText(ByVal r As DataRow, ByVal i As Integer) As String
        Return Trim(r(i).ToString)
    End Function

End Class
