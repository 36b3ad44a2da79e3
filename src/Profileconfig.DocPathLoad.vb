' Fills the profile settings form from the database and lists the active document numbering rules
' in a grid. The first connection loads the path table and the profile table into two datasets,
' then copies their fields into the text boxes and the company combo box. A Finally block closes
' that connection. The code then opens a second connection and loads active reference_no rows,
' sorted by seq_no, into a table bound to DG_Detail. Finally it hides and sizes the grid columns.
Imports System.EventArgs
Imports System.Object
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms


Partial Public Class Profileconfig
    Inherits System.Windows.Forms.Form

    Private Sub Set_DataGrid()
        Dim ua As DataRow
        Dim ds As New DataSet
        Dim dt1 As New DataTable

        ' The Try/Finally below closes this connection even if a query or a field read fails.
        SqlConn = Conn.OpenConnection(StrConn)
        Try

        Dim strsql1 As String = " Select * from xml_doc_path"
        Dim strsqlcom As String = " Select * from profile"
        sSQLrec = Conn.SelectDataset(strsql1, "tblconfig", SqlConn)
        cSQLrec = Conn.SelectDataset(strsqlcom, "tblcompany", SqlConn)
        ' Only the path rows are looped over. Profile values are always read from the first
        ' profile row.
        dt = sSQLrec.Tables("tblconfig")


        ' Each pass overwrites the same boxes, so with several path rows the last row's paths
        ' remain. With no path rows, no box is filled. An empty profile table makes Rows(0) throw
        ' inside the loop.
        For Each dr In dt.Rows

            txt_userid.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("xml_user_id").ToString
            Dim codeShip As String = cSQLrec.Tables("tblcompany").Rows(0).Item("shipagent_code").ToString
            ' The ship agent code selects the matching company in the combo box and is also shown
            ' as text.
            cbCompany.SelectedValue = codeShip
            txShipCode.Text = codeShip
            txt_pathsend.Text = dr.Item("sent_path").ToString
            txt_pathrecv.Text = dr.Item("receive_path").ToString
            txt_audilog.Text = dr.Item("auditlog_path").ToString
            txt_pathprogram.Text = dr.Item("send_received_xml").ToString
            txt_pathErrschema.Text = dr.Item("path_receive_text_file").ToString
            txCAROOM.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("CARoom").ToString
            txt_tax.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("company_tax_no").ToString
            txt_address.Text = Trim(cSQLrec.Tables("tblcompany").Rows(0).Item("shipagent_address").ToString)
            txCUSREP.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("cusrep_xml_file").ToString
            txSAOMAN.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("mman_xml_file").ToString
            txMMAN.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("hman_xml_file").ToString
            txCLIS.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("baplie_xml_file").ToString
            txCANMAN.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("cancel_xml_file").ToString
            txEDI.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("pathEDIFile").ToString
            txXML.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("pathXMLFile").ToString
            txRMMAN.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("rmman_xml_file").ToString

        Next
        Finally
            Conn.CloseConnection(SqlConn)
        End Try

        SqlConn = Conn.OpenConnection("")
        Dim sqlText As String = ""
        sqlText = "  SELECT reference_no.seq_no,reference_no.doc_code,reference_no.doc_name,reference_no.prefix,"
        sqlText += "  reference_no.running,reference_no.doc_type ,reference_no.active_status"
        sqlText += " FROM reference_no "
        sqlText += " WHERE  reference_no.active_status = 'Y' "
        sqlText += " order by reference_no.seq_no"

        sSQLda = Conn.SelectDataAdapter(sqlText, "tblRunning", SqlConn)
        ' This table is added to the same dataset that holds tblconfig, so both tables stay
        ' together in sSQLrec.
        sSQLda.Fill(sSQLrec, "tblRunning")
        With DG_Detail
            .DataSource = sSQLrec.Tables("tblRunning")
        End With
        Conn.CloseConnection(SqlConn)

        With DG_Detail

            ' Column indexes follow the SELECT order. seq_no (0), doc_type (5) and active_status
            ' (6) are hidden. doc_code and doc_name are wide, and prefix and running are narrow.
            .Columns(0).Visible = False
            .Columns(1).Width = 200
            .Columns(2).Width = 200
            .Columns(3).Width = 80
            .Columns(4).Width = 80
            .Columns(5).Visible = False
            .Columns(6).Visible = False

        End With

    End Sub

End Class
