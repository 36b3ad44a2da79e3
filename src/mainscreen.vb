' Form code that binds a combo box to a query result and fills the header list view with one row
' per record from a caller-supplied control query. Setdata_byRef reads the control rows first. For
' each row it looks up the vessel by callsign and the ship agent name by tax id. It then uses
' sCase to pick the voyage source and a detail-table query whose SelectData result fills the last
' column. Both methods use the shared Conn helper and SqlConn connection, and the form-level
' dataset and row fields, so each call overwrites what the last one left there.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    Friend WithEvents lst_header As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader204 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txTSHIPNO As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label

    Dim Conn As Cls_connection
    Dim sSQLrec As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim dr2 As DataRow
    Dim AnyData(), StrSqlControl As String
    Dim wItem As ListViewItem

    ''' <summary>
    ''' Binds the table named table_name from the str_sql result as the box's data source, showing
    ''' display_name and exposing value_name as SelectedValue. Errors are not reported, so the box
    ''' keeps whatever binding was set before the failure.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, _
                                 ByVal cb_name As ComboBox, ByVal display_name As String, _
                                   ByVal value_name As String)

        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)

        End Try

    End Function
    'set data to screen

    Private Sub Setdata_byRef(ByVal StrSqlControl As String, ByVal sCase As String)
        Dim dt2 As DataTable
        Dim ds_p As DataSet
        Dim dt_p As DataTable
        Dim t_reference_no, t_callsign, t_tax_id, t_shipagent_name, t_voy, t_sqlnamt As String
        Dim i, t_vessel, t_toport As String
        Dim dr_vessel As Object
        Dim sqlnamt As Integer
        Dim sql3 As String

        Try
            SqlConn = Conn.OpenConnection("")


            t_reference_no = ""
            t_tax_id = ""
            t_shipagent_name = ""
            t_callsign = ""
            t_voy = ""
            t_sqlnamt = ""
            t_vessel = ""
            i = ""
            t_toport = ""

            ' The control rows are loaded into dt before the connection closes, so the loop below
            ' reads them from memory.
            sSQLrec = Conn.SelectDataset(StrSqlControl, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")
            Conn.CloseConnection(SqlConn)
            ' Cleared first so each call replaces the list instead of appending to it.
            lst_header.Items.Clear()
            For Each dr In dt.Rows
                ds_p = New DataSet
                dt2 = New DataTable
                t_reference_no = dr("reference_no").ToString
                t_callsign = dr("callsign").ToString

                ' MMAN control rows hold the tax id in company_tax_no; every other case reads
                ' shipagent_tax_id.
                If sCase = "MMAN" Then
                    t_tax_id = dr("company_tax_no").ToString
                Else
                    t_tax_id = dr("shipagent_tax_id").ToString
                End If

                'code for get vessel
                ds_p = New DataSet
                dt_p = New DataTable

                StrSqlControl = ""
                ' Single quotes are doubled so the value stays inside the literal; O'NEIL becomes
                ' 'O''NEIL'.
                StrSqlControl = " Select * from callsign where callsign = '" & Replace(Trim(t_callsign), "'", "''") & "'"

                SqlConn = Conn.OpenConnection("")
                ds_p = Conn.SelectDataset(StrSqlControl, "vessel", SqlConn)
                dt_p = ds_p.Tables("vessel")

                t_vessel = ""
                ' If several callsign rows match, the last one's vessel wins; with none, the
                ' vessel column is empty.
                For Each dr_vessel In dt_p.Rows
                    t_vessel = dr_vessel("vessel").ToString
                Next
                Conn.CloseConnection(SqlConn)
                sql3 = "Select shipagent_name From shipagent where tax_id = '" & Replace(t_tax_id, "'", "''") & "'"
                ds_p = Conn.SelectDataset(sql3, "comname", SqlConn)
                dt2 = ds_p.Tables("comname")
                t_shipagent_name = ""
                ' Same last-match rule for the agent name.
                For Each dr2 In dt2.Rows
                    t_shipagent_name = dr2("shipagent_name").ToString
                Next

                '' code for get voyage
                If sCase = "CUSREP" Then
                    sql3 = "Select * from cusrep_det_edi where reference_no = '" & Replace(t_reference_no, "'", "''") & "'"
                    ds_p = Conn.SelectDataset(sql3, "voy", SqlConn)
                    dt_p = ds_p.Tables("voy")
                    ' CUSREP takes the voyage from the first detail row only; the other three
                    ' cases read it from the control row itself.
                    If dt_p.Rows.Count > 0 Then
                        t_voy = dt_p.Rows.Item(0)("voyage").ToString
                    Else
                        t_voy = ""
                    End If

                ElseIf sCase = "SAOPER" Then
                    sql3 = "Select * from mman_bl_edi where reference_no = '" & Replace(t_reference_no, "'", "''") & "'"
                    t_voy = dr("voyage").ToString

                ElseIf sCase = "MMAN" Then
                    sql3 = "Select * from hman_bl_edi where reference_no = '" & Replace(t_reference_no, "'", "''") & "'"
                    t_voy = dr("voyage").ToString
                ElseIf sCase = "CLIS" Then
                    sql3 = "Select * from baplie_bl_edi where reference_no = '" & Replace(t_reference_no, "'", "''") & "'"
                    t_voy = dr("voyage").ToString
                End If

                'code for get amount

                sqlnamt = Conn.SelectData(sql3, "comname", SqlConn)
                t_sqlnamt = ""


                ' The first column is blank and i is never assigned, so the second is blank too.
                ' If sCase matches none of the four cases, sql3 still holds the ship agent query
                ' and t_voy keeps the previous row's value.
                AnyData = {"", i, t_reference_no, t_callsign, t_vessel, t_voy, t_shipagent_name, t_tax_id, sqlnamt.ToString}
                wItem = New ListViewItem(AnyData)

                lst_header.Items.Add(wItem)

            Next
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' Also closed on failure; the error is shown, and the list may hold only the rows
            ' added before it.
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
