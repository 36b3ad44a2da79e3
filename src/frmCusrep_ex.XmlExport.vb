' Builds a fixed-width two-record flat file of vessel report data from the form fields, and can
' convert that file to XML. btnExport_Click reads the output path from the profile table, deletes
' any earlier file, validates or defaults the fields, then writes the two padded records.
' btXML_Click sets the shared sXML flag so the export skips its completion messages, runs the
' export, passes the flat file to the converter, then deletes it. The berth and mode-of-transport
' handlers look up typed entries in lookup tables, and the mode-of-transport handler rejects
' unknown ones.
Imports eman.Generate
Imports eman.WriteTextFile
Imports System.IO
Imports System.Globalization

Partial Public Class frmCusrep_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes record 1 (reference, transport codes, ship identity, master, tonnages, user) and then
    ''' record 2 (port, voyage, arrival and berthing times, ports, counts, gross weight, message
    ''' function). Both records go to the cusrep_xml_file path from the profile table.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim sSql As String = ""
        Dim f_path As String = ""
        Dim sLine2 As String = ""
        Dim sLine1 As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim Array1 As Array
        Dim Array2 As Array
        Dim sNetWhole As String
        Dim sNetFraction As String
        Dim sWeightWhole As String
        Dim sWeightFraction As String
        Try

            '---------------------------- Check Blank Profile------------------
            sSql = " Select * from profile "
            ' Every profile row overwrites f_path, so the last row's path wins. With no rows,
            ' f_path stays empty.
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(sSql, "Type", SqlConn)
            dt = ds.Tables("Type")
            For Each row As DataRow In dt.Rows
                f_path = row.Item("cusrep_xml_file").ToString
            Next
            Call Conn.CloseConnection(SqlConn)
            ' Deletion happens before validation, so a previous file is gone even when validation
            ' then stops the export. It also makes the later File.Exists checks choose WriteLog
            ' for record 1 and AppendLog for record 2.
            If File.Exists(f_path) Then
                Kill(f_path)
            End If
            '------------ Validate Data --------------------
            If cbCallsign.Text = "" Then
                MsgBox("กรุณาใส่ค่า Callsign ก่อน Export Data")
                cbCallsign.Select()
                Exit Sub
            End If
            If cbModTran.Text = "" Then
                MsgBox("กรุณาใส่ค่า Mode of Transport ก่อน Export Data")
                cbModTran.Select()
                Exit Sub
            End If
            If cbProcess.Text = "" Then
                MsgBox("กรุณาใส่ค่า Processing Indicator ก่อน Export Data")
                cbProcess.Select()
                Exit Sub
            End If
            If cbTypeTran.Text = "" Then
                MsgBox("กรุณาใส่ค่า Type of Transport ก่อน Export Data")
                cbTypeTran.Select()
                Exit Sub
            End If
            If txMaster.Text = "" Then
                MsgBox("กรุณาใส่ค่า Master Name ก่อน Export Data")
                txMaster.Select()
                Exit Sub
            End If
            If txVessel.Text = "" Then
                MsgBox("กรุณาใส่ค่า Vessel Name ก่อน Export Data")
                txVessel.Select()
                Exit Sub
            End If
            ' This blocks only when the text is empty and the selected value is Nothing or DBNull.
            ' An empty text with a non-null value passes.
            If cbMessage.Text = "" Then
                If cbMessage.SelectedValue Is Nothing OrElse IsDBNull(cbMessage.SelectedValue) Then
                    MsgBox("กรุณาใส่ค่า Message Function ก่อน Export Data")
                    cbMessage.Select()
                    Exit Sub
                End If
            End If
            If txBerthNo.Text = "" Then
                MsgBox("กรุณาใส่ค่า Berth No. ก่อน Export Data")
                txBerthNo.Select()
                Exit Sub
            End If
            If txNextport.Text = "" Then
                MsgBox("กรุณาใส่ค่า Next Port ก่อน Export Data")
                txNextport.Select()
                Exit Sub
            End If
            If txLastport.Text = "" Then
                MsgBox("กรุณาใส่ค่า Last Port ก่อน Export Data")
                txLastport.Select()
                Exit Sub
            End If
            ' These optional fields get defaults instead of blocking the export: IMO becomes N/A,
            ' tonnages and counts become 0, and a blank or whitespace branch becomes 000000. The
            ' defaults are written back into the visible text boxes.
            If txShipIMO.Text = "" Then
                txShipIMO.Text = "N/A"
            End If
            If txNet.Text = "" Then
                txNet.Text = "0"
            End If
            If txGross.Text = "" Then
                txGross.Text = "0"
            End If

            If txDead.Text = "" Then
                txDead.Text = "0"
            End If

            If txMBLNo.Text = "" Then
                txMBLNo.Text = "0"
            End If
            If txHBLNo.Text = "" Then
                txHBLNo.Text = "0"
            End If
            If txContNo.Text = "" Then
                txContNo.Text = "0"
            End If
            If txGWeight.Text = "" Then
                MsgBox("กรุณาใส่ค่า Gross Weight ก่อน Export Data")
                txGWeight.Select()
                Exit Sub
            End If
            If cbUnit.Text = "" Then
                MsgBox("กรุณาใส่ค่าหน่วย Gross Weight ก่อน Export Data ")
                cbUnit.Select()
                Exit Sub
            End If
            If Trim$(txShipBranch.Text) = "" Then
                txShipBranch.Text = "000000"
            End If
            '------------------------ข้อมูลที่ 1---------------------------------------------------------------------

            txNet.Text = gen.FormatNumber(txNet.Text, "2")
            ' The net tonnage is split at the decimal point. For 12.5, the whole part is 12 and
            ' Mid keeps at most three fraction digits, here 5, which gen.FullZero then widens to
            ' 3. Text with no point gets the fraction 000.
            Array1 = Split(txNet.Text, ".")
            If UBound(Array1) > 0 Then
                sNetWhole = Array1.GetValue(0)
                sNetFraction = gen.FullZero(Mid(Array1.GetValue(1), 1, 3), 3)
            ElseIf UBound(Array1) = 0 Then
                sNetWhole = Array1.GetValue(0)
                sNetFraction = "000"
            End If

            ' sWeightWhole and sWeightFraction hold the gross tonnage here for record 1. They are
            ' reused for the Gross Weight in record 2, so record 1 must be built before the
            ' reassignment below.
            txGross.Text = gen.FormatNumber(txGross.Text, "2")
            Array2 = Split(txGross.Text, ".")

            If UBound(Array2) > 0 Then
                sWeightWhole = Array2.GetValue(0)
                sWeightFraction = gen.FullZero(Mid(Array2.GetValue(1), 1, 3), 3)
            ElseIf UBound(Array2) = 0 Then
                sWeightWhole = Array2.GetValue(0)
                sWeightFraction = "000"
            End If
            txDead.Text = gen.FormatNumber(txDead.Text, "2")

            ' The codes come from each combo's SelectedValue, not its text. Record 1 field widths
            ' are 13, 1, 2, 2, then 17, 6, 35, 35, then 70, 2, two blank fields of 17 and 8, the
            ' tonnage parts 11, 3, 11, 3, and finally 18, 10, 35. Together they give 299
            ' characters.
            sLine1 = gen.FullSpace(txRefno.Text, 13) + gen.FullSpace(cbModTran.SelectedValue.ToString, 1) + gen.FullSpace(cbProcess.SelectedValue.ToString, 2) + gen.FullSpace(cbTypeTran.SelectedValue.ToString, 2)
            '-------------------------------------------------------------- Ex. Data-------------------------------

            sLine1 = sLine1 + gen.FullSpace(txShipId.Text, 17) + gen.FullSpace(txShipBranch.Text, 6) + gen.FullSpace(cbCallsign.Text, 35) + gen.FullSpace(txVessel.Text, 35)

            ' FullSpaceFront is used for the numeric whole parts and the deadweight, while text
            ' fields use FullSpace.
            sLine1 = sLine1 + gen.FullSpace(txMaster.Text, 70) + gen.FullSpace(txNational.Text, 2) + gen.FullSpace("", 17) + _
            gen.FullSpace("", 8) + gen.FullSpaceFront(sNetWhole, 11) + gen.FullSpace(sNetFraction, 3) + gen.FullSpaceFront(sWeightWhole, 11) + gen.FullSpace(sWeightFraction, 3)


            sLine1 = sLine1 + gen.FullSpaceFront(txDead.Text, 18) + gen.FullSpace(txShipIMO.Text, 10) + _
                    gen.FullSpace(txUserid.Text, 35)
            ' After the deletion above, this normally creates the file. AppendLog is used only if
            ' a file still exists at that path.
            If File.Exists(f_path) Then
                Wlog.AppendLog(f_path, sLine1)
            Else
                Wlog.WriteLog(f_path, sLine1)
            End If
            '-------------------------------------------------------------------------------------------------------------------------------

            '-------------------------------Ex. Data---------------------------------------------------------------
            txGWeight.Text = gen.FormatNumber(txGWeight.Text, "2")
            ' Record 2 takes Gross Weight from txGWeight. Its whole part is padded to 8
            ' characters, while the tonnages in record 1 use 11.
            Array2 = Split(txGWeight.Text, ".")
            If UBound(Array2) > 0 Then
                sWeightWhole = Array2.GetValue(0)
                sWeightFraction = gen.FullZero(Mid(Array2.GetValue(1), 1, 3), 3)
            ElseIf UBound(Array2) = 0 Then
                sWeightWhole = Array2.GetValue(0)
                sWeightFraction = "000"
            End If

            ' Dates use yyyyMMdd with the invariant culture, so the digits do not depend on the
            ' user's locale. Times are written separately as HH:mm:ss, each in an 8-character
            ' field.
            sLine2 = gen.FullSpace(txPOD.Text, 5) + gen.FullSpace(txVoy.Text, 17) + gen.FullSpace(dtpArrival.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture), 8) + _
            gen.FullSpace(dtpArrival.Value.ToString("HH:mm:ss"), 8)


            sLine2 = sLine2 + gen.FullSpace(dtpBerth.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture), 8) + gen.FullSpace(dtpBerth.Value.ToString("HH:mm:ss"), 8) + _
                                  gen.FullSpace(txBerthNo.Text, 5) + gen.FullSpace(txLastport.Text, 5)

            ' The B/L and container counts go through gen.FormatNumber again inside 5, 5 and 6
            ' character fields. The unit is taken from the combo text.
            sLine2 = sLine2 + gen.FullSpace(txNextport.Text, 5) + gen.FullSpace(gen.FormatNumber(txMBLNo.Text, "2"), 5) + gen.FullSpace(gen.FormatNumber(txHBLNo.Text, "2"), 5) + _
                gen.FullSpace(gen.FormatNumber(txContNo.Text, "2"), 6) + gen.FullSpaceFront(sWeightWhole, 8) + gen.FullSpace(sWeightFraction, 3) + gen.FullSpace(cbUnit.Text, 3)

            ' The record ends with the one-character message function code from SelectedValue and
            ' a fixed Y.
            sLine2 = sLine2 + gen.FullSpace(cbMessage.SelectedValue.ToString, 1) + gen.FullSpace("Y", 1)
            If File.Exists(f_path) Then
                Wlog.AppendLog(f_path, sLine2)
            Else
                Wlog.WriteLog(f_path, sLine2)
            End If
            ' sXML is true only while btXML_Click runs the export, so these two messages appear
            ' only for a direct export.
            If sXML = False Then
                MsgBox("Export File Complete : 1 Port")
                MsgBox("Export File To : " & f_path & " Already")
            End If
            '--------------------------------------------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            ' Any failure, including a missing SelectedValue or a file error, is shown as the full
            ' exception text. Records written before the failure stay in the file.
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub txBerthNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txBerthNo.DropDown
        Dim query As String
        query = ""
        ' The list shows "BerthNo | BerthName" and binds BerthNo as the value. The Leave handler
        ' can then split the display text at the bar.
        query = " Select BerthNo+' | '+BerthName as Show,BerthNo  from BerthNumber "
        Call Set_Dropdown(query, "BerthNumber", txBerthNo, "Show", "BerthNo")
    End Sub

    Private Sub txBerthNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txBerthNo.KeyDown
        Call DDLshowlist(txBerthNo, e)
    End Sub

    Private Sub txBerthNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txBerthNo.Leave
        Dim query As String
        Dim a() As String
        query = ""
        ' Only the part before the first bar is looked up. This lets a bare code and a picked
        ' display string both resolve to the same berth, and single quotes are doubled so they
        ' stay inside the SQL literal.
        a = Split(txBerthNo.Text, "|")
        query = " Select BerthNo+' | '+BerthName as Show,BerthNo  from BerthNumber where BerthNo = '" & a(0).Replace("'", "''") & "'"
        Call Set_Dropdown2(query, "BerthNumber", txBerthNo, "BerthNo")
        ' ValidateBerth checks the text left after Set_Dropdown2 rebinds the combo. On failure the
        ' user is warned and sent back to the field.
        If Not ValidateBerth(txBerthNo.Text) Then
            MessageBox.Show("ไม่พบ Berth No นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txBerthNo)
            Exit Sub
        End If
    End Sub

    Private Sub txBerthNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txBerthNo.LostFocus
        Dim query As String
        Dim a() As String
        query = ""
        a = Split(txBerthNo.Text, "|")
        ' Repeats the Leave lookup so the combo is rebound on focus loss too, but without
        ' validation or a warning.
        query = " Select BerthNo+' | '+BerthName as Show,BerthNo  from BerthNumber where BerthNo = '" & a(0).Replace("'", "''") & "'"
        Call Set_Dropdown2(query, "BerthNumber", txBerthNo, "BerthNo")
    End Sub

    Private Sub txGWeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txGWeight.LostFocus
        Dim gw As Decimal
        ' Only text that parses as a Decimal is reformatted to three decimals with grouping, using
        ' the current culture's separators. For example, 1234.5 becomes 1,234.500 in a culture
        ' with comma grouping. Unparsable text is left as typed for the export's own check.
        If txGWeight.Text <> "" AndAlso Decimal.TryParse(txGWeight.Text, gw) Then
            txGWeight.Text = gw.ToString("##,##0.000")
        End If
    End Sub

    Private Sub frmCusrep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fields are emptied before SetDataToUI is called, and sReferenceNo is then cleared. A
        ' later load of the form therefore starts empty unless sReferenceNo is set again.
        FocusOnDropDown(Me)
        Call EmptyField()
        If sReferenceNo <> "" Then
            Call SetDataToUI(sReferenceNo)
        End If
        sReferenceNo = ""
    End Sub

    ' Generate File XML 
    Private Sub btXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btXML.Click
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim User_id As String = ""
        Dim Password As String = ""
        Dim Ship_id As String = ""
        Dim Ship_Branch As String = ""
        Dim pathOut As String = ""
        Dim sql As String
        Dim XMLClass As eman.XML_Converter

        ' The flag must be set before the export runs so that it suppresses the export's
        ' completion messages. The conversion below reads the file the export just wrote.
        sXML = True
        btnExport_Click(sender, e)
        Try
            SqlConn = Conn.OpenConnection("")
            sql = "select * from Profile "
            ds = Conn.SelectDataset(sql, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            ' The last profile row decides both paths. in_path is the flat file written by the
            ' export, and pathOut falls back to sPathXML when pathXMLFile is empty.
            For Each dr In dt.Rows
                in_path = dr("cusrep_xml_file").ToString

                If (dr("pathXMLFile").ToString <> "") Then
                    pathOut = dr("pathXMLFile").ToString
                Else
                    pathOut = sPathXML
                End If
            Next
            Conn.CloseConnection(SqlConn)
            XMLClass = New eman.XML_Converter
            XMLClass.GenFlateToXML("CUSREP", in_path, pathOut, User_id, Password, Ship_id, Ship_Branch, "", "")

            ' The flat file is removed once converted, so only the XML output remains.
            Kill(in_path)
            MsgBox("Export XML File To : " & pathOut & " Already")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' Reset after the Try block, so the flag is cleared on both success and error. A later
        ' direct export therefore shows its messages again.
        sXML = False
    End Sub
    Private Sub cbModTran_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbModTran.KeyDown
        Try
            ' Errors while opening the list are ignored so a key press never interrupts typing.
            Call DDLshowlist(cbModTran, e)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub cbModTran_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran.Leave
        Dim query As String
        Dim a() As String
        Dim numele As Integer
        query = ""
        ' Blank text skips the lookup entirely. Otherwise the part before the first bar is matched
        ' against either the code or the description, so typing the code or picking a shown
        ' description both work.
        a = Split(cbModTran.Text, "|")
        numele = UBound(a)
        If Trim(cbModTran.Text) <> "" Then
            If UBound(a) >= 0 Then
                Try
                    query = " Select trans_desc as Show,trans_code  from mode_of_transport where trans_code = '" & a(0).Replace("'", "''") & "' or trans_desc = '" & a(0).Replace("'", "''") & "'"
                    Call Set_Dropdown(query, "mode_of_transport", cbModTran, "Show", "trans_code")

                    ' Validation uses the SelectedValue set by the rebinding above. An unknown
                    ' entry clears both text and value, warns the user and refocuses the combo.
                    If Not ValidateModeoftran(cbModTran.SelectedValue.ToString) Then
                        cbModTran.Text = ""
                        cbModTran.SelectedValue = ""
                        MessageBox.Show("ไม่พบ Mode of Transport นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                        cbModTran.Text = ""
                        cbModTran.SelectedValue = ""

                        SelectAgain(cbModTran)
                        Exit Sub
                    End If

                Catch ex As Exception
                    ' Any error during the lookup or validation is treated like an invalid entry.
                    ' The combo is cleared and refocused after a message.
                    cbModTran.Text = ""
                    cbModTran.SelectedValue = ""
                    MsgBox("บันทึกข้อมูล Mode of Transport ไม่ถูกต้องกรุณาแก้ไข")
                    cbModTran.Text = ""
                    cbModTran.SelectedValue = ""
                    SelectAgain(cbModTran)
                End Try
            End If
        End If

    End Sub

    Private Sub cbModTran_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran.LostFocus
    End Sub
End Class
