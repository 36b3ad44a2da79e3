' Fills the pre-arrival header and detail lists from database tables, loads folder paths and an
' audit-database connection string from a path table, and deletes message files from disk. On
' load, NormalPath copies its settings into shared fields, including out_path, which the closing
' handler later uses to delete leftover XML files. Clicking send checks the chosen agencies, then
' calls SendStatus, countlineAuditlog and ShellandWait with pathprogram. It then deletes the text
' files for each ticked message type, calls receive, and opens an audit-log window. Several
' methods share the same connection, table and row fields, so each query overwrites what the
' previous one left there.
Imports System.IO
Imports System.IO.StringReader
Imports System.IO.StringWriter
Imports System.Xml
Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one lst_header row for each control record that has at least one pre-arrival detail
    ''' row. The count comes from Conn.SelectData, so a reference with zero details is skipped. The
    ''' control query text comes from StrSqlControl, which is set outside this method.
    ''' </summary>
    Private Sub Setdata_TOGrid()
        Try
            ' Shows the header list and hides the cancel list, so only the header rows are visible
            ' after this fill.
            lst_header.Visible = True
            lst_cancel.Visible = False
            SqlConn = Conn.OpenConnection
            Dim vRows As Integer
            Dim sstr, S_Master, S_House, S_ArDate, S_Vessel, S_Rcv, TS_Rcv As String
            Dim StrDetail As String
            Dim StrTransportMode As String
            Dim TransportMode As String
            S_Master = ""
            S_House = ""
            S_ArDate = ""
            S_Rcv = ""
            TS_Rcv = ""
            S_Vessel = ""
            sstr = ""
            StrTransportMode = ""
            TransportMode = ""
            sSQLrec = Conn.SelectDataset(StrSqlControl, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")
            lst_header.Items.Clear()
            For Each dr In dt.Rows
                S_Master = dr.Item("ReferenceNo").ToString
                ' Single quotes are doubled so a reference containing an apostrophe stays inside
                ' the SQL literal; for example, O'NEIL becomes O''NEIL.
                StrDetail = "select * from tblPreArrivalDetail Where ReferenceNo = '" & S_Master.Replace("'", "''") & "'"
                vRows = Conn.SelectData(StrDetail, "tblcntdetail", SqlConn)
                ' CDate parses with the current culture, and the result is shown day first. A
                ' blank or unreadable ArrivalDate throws and jumps to the Catch, but rows already
                ' added stay in the list.
                S_ArDate = Format(CDate(dr.Item("ArrivalDate").ToString), "dd/MM/yyyy")
                S_Vessel = dr.Item("VesselName").ToString
                S_Rcv = dr.Item("Rcv_no").ToString
                TransportMode = dr.Item("TransportMode").ToString
                StrTransportMode = "select * from tblTransportMode where TransportModeNo = '" & TransportMode.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(StrTransportMode, "tblTransportMode", SqlConn)
                dt2 = sSQLrec.Tables("tblTransportMode")
                For Each dr2 In dt2.Rows
                    TransportMode = dr2.Item("TransportModeName").ToString
                Next
                If vRows > 0 Then
                    ' The column order is: blank first column, reference number, receive number,
                    ' vessel, arrival date, and the detail count, which becomes text in the String
                    ' array.
                    AnyData = New String() {"", S_Master, S_Rcv, S_Vessel, S_ArDate, vRows}
                    wItem = New ListViewItem(AnyData)
                    lst_header.Items.Add(wItem)
                End If
            Next
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' The connection is closed on the error path as well, and then the message is shown.
            Call Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On close, every .xml file in out_path is deleted. Any exception, such as a blank or missing
    ''' out_path after NormalPath failed, is swallowed so the form still closes.
    ''' </summary>
    Private Sub SendReceive_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Dim dirinfo As New DirectoryInfo(out_path)
            Dim file As FileInfo() = dirinfo.GetFiles("*.xml")
            For Each mfile In file
                Kill(mfile.FullName)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SendReceive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' NormalPath must run before send or close, because both use the path fields it sets.
        FocusOnDropDown(Me)
        Call NormalPath()
    End Sub

    ''' <summary>
    ''' Reads settings from xml_doc_path. When there are several rows, each pass overwrites the same
    ''' fields, so the last row's values are the ones kept.
    ''' </summary>
    Private Sub NormalPath()

        Dim dsPath As New DataSet
        Dim dtPath As New DataTable
        Try
            SqlConn = Conn.OpenConnection

            Dim strsql As String
            strsql = "select * from xml_doc_path "
            dsPath = Conn.SelectDataset(strsql, "xml_doc_path", SqlConn)
            dtPath = dsPath.Tables("xml_doc_path")
            Dim drpath As DataRow
            For Each drpath In dtPath.Rows
                pathsend = drpath.Item("sent_path").ToString
                pathrecv = drpath.Item("receive_path").ToString
                pathaudilog = drpath.Item("auditlog_path").ToString
                pathprogram = drpath.Item("send_received_xml").ToString
                pathschema = drpath.Item("path_receive_text_file").ToString
                sAudiFlag = drpath.Item("AudiFg").ToString
                sAudiServer = drpath.Item("AudiServer").ToString
                sAudiDB = drpath.Item("AudiDB").ToString
                sAudiPort = drpath.Item("AudiPort").ToString
                sAudiUser = drpath.Item("AudiUser").ToString
                sAudiPass = drpath.Item("AudiPass").ToString
            Next
            ' Windows authentication is used only when both the user and the password are blank.
            ' If either has text, a SQL login string is built with both values plus the pool and
            ' enlist options.
            If Trim(sAudiUser) = "" And Trim(sAudiPass) = "" Then
                strConAudi = "Server=" & sAudiServer & ";Database=" & sAudiDB & ";Trusted_Connection=True;"
            Else
                strConAudi = "Server=" & sAudiServer & ";Database=" & sAudiDB & ";User ID=" & sAudiUser & ";Password=" & sAudiPass & ";Max Pool Size=1024;Enlist=true"
            End If
            ' The warning comes after the connection string is built. With no rows, the fields
            ' keep whatever values they held before this call.
            If dtPath.Rows.Count = 0 Then MsgBox("xml_doc_path has no rows")
            ' pathsend holds a wildcard pattern, and removing "*.xml" leaves only the folder; for
            ' example, D:\out\*.xml becomes D:\out\.
            out_path = pathsend.Replace("*.xml", "")
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works like NormalPath but reads xml_doc_path_app, sets only the five path fields and
    ''' out_path, and leaves the audit settings alone. Errors are swallowed without any message.
    ''' </summary>
    Private Sub ApplicantPath()
        Dim dsPath As New DataSet
        Dim dtPath As New DataTable
        Try
            SqlConn = Conn.OpenConnection

            Dim strsql As String
            strsql = "select * from xml_doc_path_app "
            ' The table is loaded under the name xml_doc_path, so the lookup on the next line
            ' matches.
            dsPath = Conn.SelectDataset(strsql, "xml_doc_path", SqlConn)
            dtPath = dsPath.Tables("xml_doc_path")
            Dim drpath As DataRow
            For Each drpath In dtPath.Rows
                pathsend = drpath.Item("sent_path").ToString
                pathrecv = drpath.Item("receive_path").ToString
                pathaudilog = drpath.Item("auditlog_path").ToString
                pathprogram = drpath.Item("send_received_xml").ToString
                pathschema = drpath.Item("path_receive_text_file").ToString
            Next
            out_path = pathsend.Replace("*.xml", "")
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one lst_detail row for each detail of srefno. The list is not cleared here, so rows
    ''' build up across calls until btn_send_Click clears it.
    ''' </summary>
    Private Function Setdata_detail(ByVal srefno As String)
        Dim Vlinedetail As Integer
        Dim S_Refno As String
        Dim S_Master As String
        Dim S_House As String
        Dim S_ArDate As String
        Dim S_Vessel As String
        Dim S_Rcv As String
        Dim S_Shipper As String
        Dim S_Consignee As String
        Dim S_Notify As String
        Dim S_Remark As String
        Dim S_Container As String
        Dim S_Seal As String
        Dim S_Coload As String
        Dim S_IMlist As String
        Dim S_Qty As String
        Dim S_Unit As String
        Dim S_NW As String
        Dim S_GW As String
        Dim S_NMT As String
        Dim S_IMO As String
        Dim S_UN As String
        Dim S_CMR As String
        Dim S_ROB As String
        Dim S_PSA As String
        Dim StrDetail_strsql As String

        Try
            SqlConn = Conn.OpenConnection
            S_Refno = ""
            S_Master = ""
            S_House = ""
            S_ArDate = ""
            S_Rcv = ""
            S_Vessel = ""
            S_Shipper = ""
            S_Consignee = ""
            S_Notify = ""
            S_Remark = ""
            S_Container = ""
            S_Seal = ""
            S_Coload = ""
            S_IMlist = ""
            S_Qty = ""
            S_Unit = ""
            S_NW = ""
            S_GW = ""
            S_NMT = ""
            S_IMO = ""
            S_UN = ""
            S_CMR = ""
            S_ROB = ""
            S_PSA = ""
            ' Keeps rows whose ResStatus is Y, N or null. Under SQL null rules, a row with a null
            ' Category also fails the <> '4' test and is left out.
            StrDetail_strsql = "select * from tblPreArrivalDetail Where ReferenceNo = '" & srefno.Replace("'", "''") & "' and (ResStatus = 'Y' or ResStatus = 'N' or ResStatus is null) and Category <> '4'"
            sSQLrec = Conn.SelectDataset(StrDetail_strsql, "tblAllDetail", SqlConn)
            dt = sSQLrec.Tables("tblAllDetail")

            For Each dr In dt.Rows
                S_Refno = dr.Item("ReferenceNo").ToString
                S_Master = dr.Item("MasterAirwaybill").ToString
                S_House = dr.Item("HouseAirwaybill").ToString
                S_Shipper = dr.Item("ShipperName").ToString
                S_Consignee = dr.Item("ConsigneeName").ToString
                ' Items are counted per reference number and house waybill, so two houses under
                ' one reference each get their own count.
                Dim StrDetail As String = "select * from tblPreArrivalItem Where ReferenceNo = '" & S_Refno.Replace("'", "''") & "' and HAWB = '" & S_House.Replace("'", "''") & "'"
                Vlinedetail = Conn.SelectData(StrDetail, "tblcntdetail", SqlConn)
                AnyData = New String() {"", S_Refno, S_Master, S_House, S_Shipper, S_Consignee, Vlinedetail}
                wItem = New ListViewItem(AnyData)
                lst_detail.Items.Add(wItem)
            Next
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
    End Function 'Setdata_detail

    Private Sub btn_send_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_send.Click

        ' At least one of the four agency boxes must be ticked. Because this is an ElseIf, the
        ' private-port check runs only after that passes, and it requires a port only when
        ' chkPPort is ticked.
        If Not cbCustoms.Checked And Not cbLCB.Checked And Not cbMD.Checked And Not cbPAT.Checked Then
            MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
            Exit Sub
        ElseIf chkPPort.Checked = True Then
            If cbPPORT.Text = "" Then
                MsgBox("Please Choose Private Port Before Send !!!!")
                Exit Sub
            End If
        End If
        ' The steps run in a fixed order. The text-file deletes come after the call that runs
        ' pathprogram, and receive comes after the deletes.
        audi_flag = False
        Call SendStatus()
        Call countlineAuditlog()
        Call ShellandWait(pathprogram)
        Call DeleteText()
        Call DeleteText_app()
        Me.receive()
        ' The audit-log window opens as an MDI child of MainMenu. Both lists are then cleared, so
        ' the next send starts from empty lists.
        Dim fForm As New dw_auditlog
        fForm.MdiParent = MainMenu
        fForm.Show()

        lst_header.Items.Clear()
        lst_detail.Items.Clear()

    End Sub

    ''' <summary>
    ''' Only a failed Kill is caught here. A missing folder reaches btn_send_Click.
    ''' </summary>
    Private Sub DeleteText()
        Dim sDw As New DataSet
        ' The folder comes from the Profile column cancel_xml_file with CANCEL95.TXT removed, and
        ' the last row wins. If Profile has no rows, in_path keeps its previous value.
        SqlConn = Conn.OpenConnection
        Dim StrDw As String
        StrDw = "select * from Profile "
        sDw = Conn.SelectDataset(StrDw, "Profile", SqlConn)
        dt = sDw.Tables("Profile")
        For Each dr In dt.Rows
            in_path = dr.Item("cancel_xml_file").ToString
        Next
        Call Conn.CloseConnection(SqlConn)
        in_path = in_path.Replace("CANCEL95.TXT", "")
        Dim dirinfo As New DirectoryInfo(in_path)
        ' The file list is read once and shared by every message-type block below. The pattern is
        ' written as the profile names the files (CUSREP95.TXT, ...), for file systems that tell case apart.
        Dim file As FileInfo() = dirinfo.GetFiles("*.TXT")

        ' For each ticked box, every file whose full path contains that box's marker, ignoring
        ' case, is deleted; for example, CUSREP95.TXT when chkVSED is ticked.
        If chkVSED.Checked = True Then
            For Each mfile In file
                Dim i As Integer = 0
                i = InStr(mfile.FullName, "CUSREP", CompareMethod.Text)
                If i > 0 Then
                    Try
                        Kill(mfile.FullName)
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        ' Both SAOPER and COMAN files belong to this box. The Else only stops a second delete of a
        ' file that already matched SAOPER.
        If chkSAOMAN.Checked = True Then
            For Each mfile In file
                Dim i As Integer = 0
                i = InStr(mfile.FullName, "SAOPER", CompareMethod.Text)
                If i > 0 Then
                    Try
                        Kill(mfile.FullName)
                    Catch ex As Exception
                    End Try
                Else
                    i = InStr(mfile.FullName, "COMAN", CompareMethod.Text)
                    If i > 0 Then
                        Try
                            Kill(mfile.FullName)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
        End If

        If chkMMAN.Checked = True Then
            For Each mfile In file
                Dim i As Integer = 0
                i = InStr(mfile.FullName, "MMAN", CompareMethod.Text)
                If i > 0 Then
                    Try
                        Kill(mfile.FullName)
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        ' Both CLIS and BAPLIE files belong to this box, checked the same way as the SAOPER and
        ' COMAN pair.
        If chkCLIS.Checked = True Then
            For Each mfile In file
                Dim i As Integer = 0
                i = InStr(mfile.FullName, "CLIS", CompareMethod.Text)
                If i > 0 Then
                    Try
                        Kill(mfile.FullName)
                    Catch ex As Exception
                    End Try
                Else
                    i = InStr(mfile.FullName, "BAPLIE", CompareMethod.Text)
                    If i > 0 Then
                        Try
                            Kill(mfile.FullName)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
        End If

        If chkCMAN.Checked = True Then
            For Each mfile In file
                Dim i As Integer = 0
                ' CANCEL also matches any name containing CANCELTS, so those files go too if they
                ' sit in this folder.
                i = InStr(mfile.FullName, "CANCEL", CompareMethod.Text)
                If i > 0 Then
                    Try
                        Kill(mfile.FullName)
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Uses the same scheme for the folder taken from profile_applicant tship_xml_file with
    ''' TSHIP95.TXT removed. Files are deleted with File.Delete, and database or missing-folder
    ''' errors are not caught here.
    ''' </summary>
    Private Sub DeleteText_app()
        Dim sDw As New DataSet
        SqlConn = Conn.OpenConnection
        Dim StrDw As String
        StrDw = "select * from profile_applicant "
        sDw = Conn.SelectDataset(StrDw, "profile_applicant", SqlConn)
        dt = sDw.Tables("profile_applicant")
        For Each dr In dt.Rows
            in_path = dr.Item("tship_xml_file").ToString
        Next
        Call Conn.CloseConnection(SqlConn)
        in_path = in_path.Replace("TSHIP95.TXT", "")
        Dim dirinfo As New DirectoryInfo(in_path)
        ' The list is read once and shared by the three message-type blocks below.
        Dim txtFiles As FileInfo() = dirinfo.GetFiles("*.TXT")

        If chkTSHIP.Checked = True Then
            For Each mfile In txtFiles
                Dim i As Integer = 0
                i = InStr(mfile.FullName, "TSHIP", CompareMethod.Text)
                If i > 0 Then
                    Try
                        File.Delete(mfile.FullName)
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        If chkTGDS.Checked = True Then
            For Each mfile In txtFiles
                Dim i As Integer = 0
                i = InStr(mfile.FullName, "TGDS", CompareMethod.Text)
                If i > 0 Then
                    Try
                        File.Delete(mfile.FullName)
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        If chkCMANTS.Checked = True Then
            For Each mfile In txtFiles
                Dim i As Integer = 0
                ' This marker is the longer CANCELTS, so plain CANCEL files in this folder are
                ' kept.
                i = InStr(mfile.FullName, "CANCELTS", CompareMethod.Text)
                If i > 0 Then
                    Try
                        File.Delete(mfile.FullName)
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
    End Sub

End Class
