Imports System.Data.SqlClient
Imports System.IO
Imports System.Globalization
Imports eman

Partial Public Class frmCusrep
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any failure, including a database or file error, ends in the Catch, which shows the full
    ''' exception text; the validation checks below leave early without writing anything.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim sSql As String = ""
        Dim str_filename_temp As String = ""
        Dim str1 As String = ""
        Dim str As String = ""
        Dim sNetWhole As String
        Dim sNetFraction As String
        Dim sWeightWhole As String
        Dim sWeightFraction As String
        Dim ds As New DataSet
        Dim dt As New DataTable


        Try
            sSql = " Select * from profile "

            'Open Connection
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(sSql, "Type", SqlConn)
            dt = ds.Tables("Type")

            ' Only the last profile row's cusrep_xml_file is kept; with no rows the name keeps its
            ' initial value.
            For Each row As DataRow In dt.Rows
                str_filename_temp = row.Item("cusrep_xml_file").ToString
            Next

            'Close Connection
            Conn.CloseConnection(SqlConn)

            ' Deleting the earlier output means the two lines written below always start a fresh
            ' file and are not appended to an old one.
            If File.Exists(str_filename_temp) = True Then
                Kill(str_filename_temp)
            End If

            '------------------------------------------------------ Validate field --------------------------------------------------------------------------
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
            ' Message Function is rejected only when both its text is empty and its selected value
            ' is DBNull or Nothing.
            If cbMessage.Text = "" Then
                If IsDBNull(cbMessage.SelectedValue) = True OrElse cbMessage.SelectedValue Is Nothing Then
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
            ' Optional fields get placeholder values so that the fixed-width fields below are
            ' never blank: "N/A" for the IMO number and "0" for tonnages and counts.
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
            ' Trim makes an all-space branch count as empty, so it also gets "000000".
            If (Trim(txShipBranch.Text) = "") Then
                txShipBranch.Text = "000000"
            End If

            '------------------------------------------------------ Format Field ----------------------------------------------------------------------------

            txNet.Text = gen.FormatNumber(txNet.Text, "2")

            ' Example: for "12.50" Split gives "12" and "50", and UBound is 1; Mid keeps at most
            ' three fraction digits before FullZero brings them to width 3. With no dot, UBound is
            ' 0 and the fraction is "000".
            Dim Netwei As Array = Split(txNet.Text, ".")

            If UBound(Netwei) > 0 Then
                sNetWhole = Netwei(0)
                sNetFraction = gen.FullZero(Mid(Netwei(1), 1, 3), 3)
            Else
                If UBound(Netwei) = 0 Then
                    sNetWhole = Netwei(0)
                    sNetFraction = "000"
                End If
            End If


            ' Gross tonnage goes into the sWeightWhole/sWeightFraction pair, and net tonnage into
            ' sNetWhole/sNetFraction.
            txGross.Text = gen.FormatNumber(txGross.Text, "2")
            Dim Grossw As Array = Split(txGross.Text, ".")

            If UBound(Grossw) > 0 Then
                sWeightWhole = Grossw(0)
                sWeightFraction = gen.FullZero(Mid(Grossw(1), 1, 3), 3)
            Else
                If UBound(Grossw) = 0 Then
                    sWeightWhole = Grossw(0)
                    sWeightFraction = "000"
                End If
            End If

            txDead.Text = gen.FormatNumber(txDead.Text, "2")

            '------------------------------------------------------ Write Data Line 1 -----------------------------------------------------------------------

            str1 = gen.FullSpace(txRefno.Text, 13) & gen.FullSpace(cbModTran.SelectedValue.ToString, 1) & gen.FullSpace(cbProcess.SelectedValue.ToString, 2) _
            & gen.FullSpace(cbTypeTran.SelectedValue.ToString, 2)

            str1 = str1 & gen.FullSpace(txShipId.Text, 17) & gen.FullSpace(txShipBranch.Text, 6) & gen.FullSpace(cbCallsign.Text, 35) & gen.FullSpace(txVessel.Text, 35)

            str1 = str1 & gen.FullSpace(txMaster.Text, 70) & gen.FullSpace(txNational.Text, 2) & gen.FullSpace("", 17) _
                   & gen.FullSpace("", 8) & gen.FullSpaceFront(sNetWhole, 11) & gen.FullSpace(sNetFraction, 3) & gen.FullSpaceFront(sWeightWhole, 11) & gen.FullSpace(sWeightFraction, 3)

            ' Deadweight and the whole parts of the tonnages use FullSpaceFront, while text fields
            ' use FullSpace.
            str1 = str1 & gen.FullSpaceFront(txDead.Text, 18) & gen.FullSpace(txShipIMO.Text, 10) & gen.FullSpace(txUserid.Text, 35)

            ' The file was deleted above, so this check picks WriteLog or AppendLog depending on
            ' whether the file has been created since then.
            If File.Exists(str_filename_temp) = True Then
                Wlog.AppendLog(str_filename_temp, str1)
            Else
                Wlog.WriteLog(str_filename_temp, str1)
            End If

            '------------------------------------------------------ Write Data Line 2 -----------------------------------------------------------------------
            txGWeight.Text = gen.FormatNumber(txGWeight.Text, "2")
            Grossw = Split(txGWeight.Text, ".")

            If UBound(Grossw) > 0 Then
                sWeightWhole = Grossw(0)
                sWeightFraction = gen.FullZero(Mid(Grossw(1), 1, 3), 3)
            Else
                If UBound(Grossw) = 0 Then
                    sWeightWhole = Grossw(0)
                    sWeightFraction = "000"
                End If
            End If

            str = gen.FullSpace(txPOD.Text, 5)
            str = str & gen.FullSpace(txVoy.Text, 17)
            ' Dates use the invariant culture, but the time strings use the current culture, so
            ' their separator can depend on the machine's settings.
            str = str & gen.FullSpace(dtpArrival.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture), 8) & gen.FullSpace(dtpArrival.Value.ToString("HH:mm:ss"), 8)

            str = str & gen.FullSpace(dtpBerth.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture), 8) & gen.FullSpace(dtpBerth.Value.ToString("HH:mm:ss"), 8) _
                & gen.FullSpace(txBerthNo.Text, 5) & gen.FullSpace(txLastport.Text, 5)

            str = str & gen.FullSpace(txNextport.Text, 5) & gen.FullSpace(gen.FormatNumber(txMBLNo.Text, "2"), 5) & gen.FullSpace(gen.FormatNumber(txHBLNo.Text, "2"), 5) _
                & gen.FullSpace(gen.FormatNumber(txContNo.Text, "2"), 6) & gen.FullSpaceFront(sWeightWhole, 8) & gen.FullSpace(sWeightFraction, 3) _
                & gen.FullSpace(cbUnit.Text, 3)


            str = str & gen.FullSpace(cbMessage.SelectedValue.ToString, 1) & gen.FullSpace("Y", 1)

            If File.Exists(str_filename_temp) = True Then
                Wlog.AppendLog(str_filename_temp, str)
            Else
                Wlog.WriteLog(str_filename_temp, str)
            End If

            ' When btXML_Click calls this method, sXML is True, so these completion messages are
            ' skipped and only the XML message is shown.
            If sXML = False Then
                MsgBox("Export File Complete : 1 Port")
                MsgBox("Export File To : " & str_filename_temp & " Already")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub txBerthNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txBerthNo.DropDown
        Dim strsql As String = ""
        ' Each item shows "BerthNo | BerthName" and keeps BerthNo as its value. Set_Dropdown
        ' receives the display and value column names.
        strsql = " Select BerthNo+' | '+BerthName as Show,BerthNo  from BerthNumber "
        Set_Dropdown(strsql, "BerthNumber", txBerthNo, "Show", "BerthNo")
    End Sub

    Private Sub txBerthNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txBerthNo.KeyDown
        DDLshowlist(txBerthNo, e)
    End Sub

    Private Sub txBerthNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txBerthNo.Leave
        Dim strsql As String = ""
        Dim arrData() As String

        ' Splitting on "|" takes the code part of a shown item. For "B01 | Quay" arrData(0) is
        ' "B01 ", and SQL Server ignores trailing spaces in string equality. Single quotes are
        ' doubled so they stay inside the literal.
        arrData = Split(txBerthNo.Text, "|")
        strsql = " Select BerthNo+' | '+BerthName as Show,BerthNo  from BerthNumber where BerthNo = '" & Replace(arrData(0), "'", "''") & "'"
        Set_Dropdown2(strsql, "BerthNumber", txBerthNo, "BerthNo")

        ' After Set_Dropdown2 reloads the list, the resulting text is checked; an unknown berth
        ' shows a warning and puts the user back in the field.
        If ValidateBerth(txBerthNo.Text) = False Then
            MessageBox.Show("ไม่พบ Berth No นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txBerthNo)
        End If
    End Sub

    ''' <summary>
    ''' Runs the same lookup as the Leave handler, without the validation warning.
    ''' </summary>
    Private Sub txBerthNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txBerthNo.LostFocus
        Dim strsql As String = ""
        Dim arrData() As String

        arrData = Split(txBerthNo.Text, "|")
        strsql = " Select BerthNo+' | '+BerthName as Show,BerthNo  from BerthNumber where BerthNo = '" & Replace(arrData(0), "'", "''") & "'"
        Set_Dropdown2(strsql, "BerthNumber", txBerthNo, "BerthNo")
    End Sub
    Private Sub txGWeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txGWeight.LostFocus
        If txGWeight.Text <> "" AndAlso IsNumeric(txGWeight.Text) Then
            ' Example: "1234.5" becomes "1,234.500". Input that is not numeric is left as it is
            ' and is caught again when exporting.
            txGWeight.Text = CDec(txGWeight.Text).ToString("##,##0.000")
        End If
    End Sub

    Private Sub frmCusrep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)

        ' Fields are cleared first, then filled only when sReferenceNo was set before the form
        ' opened. Clearing it afterwards means that reopening the form starts empty.
        EmptyField()
        If sReferenceNo <> "" Then

            SetDataToUI(sReferenceNo)
        End If
        sReferenceNo = ""
    End Sub

    Private Sub btXML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btXML.Click
        Dim dr As DataRow
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim Xmlcon As XML_Converter
        Dim sql As String
        Dim OutPath As String = ""
        Dim sName As String = ""
        Dim sDateFrom As String = ""
        Dim sDateTo As String = ""
        Dim out_path As String = ""

        ' sXML is shared with btnExport_Click to silence its messages. It is set back to False at
        ' the end, outside the Try, so a failure does not leave it set.
        sXML = True

        ' The flat file must be written before the conversion, which reads it from in_path.
        Call btnExport_Click(sender, e)

        Try
            'Open Connection
            SqlConn = Conn.OpenConnection("")

            sql = "select * from Profile "
            ds = Conn.SelectDataset(sql, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            For Each dr In dt.Rows
                in_path = dr.Item("cusrep_xml_file").ToString
                ' A blank pathXMLFile in the profile falls back to sPathXML. As in the export, the
                ' last row wins.
                If dr.Item("pathXMLFile").ToString <> "" Then
                    OutPath = dr.Item("pathXMLFile").ToString
                Else
                    OutPath = sPathXML
                End If
            Next
            'Close Connection
            Conn.CloseConnection(SqlConn)
            Xmlcon = New XML_Converter
            ' The converter reads the flat record at in_path and writes the XML into OutPath.
            ' Afterwards Kill removes the temporary flat file.
            Xmlcon.GenFlateToXML("CUSREP", in_path, OutPath, sName, sDateFrom, sDateTo, out_path, "", "")
            Kill(in_path)
            MsgBox("Export XML File To : " & OutPath & " Already")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        sXML = False
    End Sub

    Private Sub cbModTran_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbModTran.KeyDown
        DDLshowlist(cbModTran, e)
    End Sub

    Private Sub cbModTran_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran.Leave
        Dim strsql As String = ""
        Dim arrData() As String
        Dim UbArrData As Integer

        arrData = Split(cbModTran.Text, "|")
        UbArrData = UBound(arrData)

        ' A blank combo is not checked. Otherwise the text before any "|" is matched against
        ' either the code or the description, so typing either one is accepted.
        If Trim(cbModTran.Text) <> "" Then
            If UBound(arrData) >= 0 Then
                Try
                    strsql = " Select trans_desc as Show,trans_code  from mode_of_transport where trans_code = '" & Replace(arrData(0), "'", "''") & "' or trans_desc = '" & Replace(arrData(0), "'", "''") & "'"
                    Set_Dropdown(strsql, "mode_of_transport", cbModTran, "Show", "trans_code")
                    ' An unknown mode clears the text and value and puts the user back in the
                    ' field. Any exception, such as ToString on an empty SelectedValue, is handled
                    ' the same way in the Catch.
                    If (ValidateModeoftran(cbModTran.SelectedValue.ToString)) Then
                    Else
                        MessageBox.Show("ไม่พบ Mode of Transport นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                        cbModTran.Text = ""
                        cbModTran.SelectedValue = ""
                        SelectAgain(cbModTran)
                        Exit Sub
                    End If
                Catch ex As Exception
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
