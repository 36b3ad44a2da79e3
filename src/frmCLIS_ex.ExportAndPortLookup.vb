' Builds a fixed-width text export from the containers checked in lsCLIS and gives the form its
' port lookups and list helpers. btExport_Click reads the output path from the profile table and
' deletes any old file. It then writes one header record and, for each checked container, one
' container record followed by its rack records. Each row is read from baplie_bl_edi or
' baplie_rack_det by reference number and container number, and a missing required value deletes
' the partial file and stops. The port fields share sPortcase and sPort with the fromPort dialog,
' and the remark box shares sGoods with frmRichTextBox.
Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        ' Stops before touching the database or the file when no row is checked. Without at least
        ' one checked item there would be nothing to send after the header.
        If lsCLIS.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If
        Dim sSql As String = "", sFile As String = "", sRecord As String = "", sCont As String = "", sRackRecord As String = ""
        Dim dsProfile As New DataSet, dtProfile As New DataTable
        Try
            sSql = " Select * from profile "
            SqlConn = Conn.OpenConnection("")
            dsProfile = Conn.SelectDataset(sSql, "Type", SqlConn)
            dtProfile = dsProfile.Tables("Type")
            ' Every profile row overwrites sFile, so the path from the last row is used. If the
            ' table has no rows, sFile stays empty.
            For Each drProfile In dtProfile.Rows
                sFile = drProfile("baplie_xml_file").ToString()
            Next
            Conn.CloseConnection(SqlConn)
            ' Removes the previous output first, so each run starts with an empty file and no
            ' records are left over from an earlier export.
            If System.IO.File.Exists(sFile) = True Then Kill(sFile)

            Dim sProcess As String = ""
            ' The processing text is compared in upper case, so "export" or "Import" also match.
            ' EXPORT becomes "22", IMPORT becomes "23", and any other text is written as typed.
            ' The code "23" later makes the stowage position required.
            If UCase(txProcessing.Text) = "EXPORT" Then
                sProcess = "22"
            ElseIf UCase(txProcessing.Text) = "IMPORT" Then
                sProcess = "23"
            Else
                sProcess = txProcessing.Text
            End If
            'Header Record
            If Trim(txRCNNo.Text) = "" Then
                MsgBox(" Receive Control No. ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If
            If Trim(txUserId.Text) = "" Then
                MsgBox(" XML User ID ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If
            ' The header fields are requested at widths 13, 17, 2, 17, 6, 35, 17 and 35, in that
            ' order. The branch is filled with FullZero and the other fields with FullSpace.
            sRecord = gen.FullSpace(txRefNo.Text, 13) & gen.FullSpace(txRCNNo.Text, 17) & gen.FullSpace(sProcess, 2) _
                    & gen.FullSpace(txShipagentId.Text, 17) & gen.FullZero(txShipBranch.Text, 6)
            ' Because the old file was deleted above, this header normally goes through WriteLog.
            ' Every later record goes through AppendLog once the file exists.
            sRecord = sRecord & gen.FullSpace(txCallsign.Text, 35) & gen.FullSpace(txVoy.Text, 17) & gen.FullSpace(txUserId.Text, 35)

            'Write sRecord to Baplie File
            If System.IO.File.Exists(sFile) = True Then
                Wlog.AppendLog(sFile, sRecord)
            Else
                Wlog.WriteLog(sFile, sRecord)
            End If

            'select all qty and remark flag
            Dim nFlag As Integer = 0
            ' Counts the checked items ahead of the main loop. The loop can then tell when it
            ' reaches the last checked container and mark its confirm flag "Y".
            For i As Integer = 0 To lsCLIS.Items.Count - 1
                If lsCLIS.Items(i).Checked = True Then
                    nFlag = nFlag + 1
                End If
            Next

            'List View Container
            Dim nQty As Integer = 0
            ' Walks every list item but exports only the checked ones. Each container's working
            ' fields are declared inside the loop, so they start empty for each item.
            For I As Integer = 0 To lsCLIS.Items.Count - 1
                Dim sConfirm As String = "N", sCont_No As String = ""
                Dim sCont_ope As String = "", sCont_ope_br As String = ""
                Dim sPod As String = "", sPol As String = "", sOrg As String = "", sDel As String = "", sShed As String = ""
                Dim sTransit As String = "", sFinal_det As String = "", sPos As String = ""
                Dim sSecondCallSign As String = "", sSecondVoyageNo As String = "", sCont_size As String = "", sCont_act As String = ""
                Dim sCont_status As String = "", sCont_type As String = "", sCONT_mat As String = ""
                Dim sRept As String = "'", sOvh As String = "", sOvl_Fo As String = "", sOvl_Af As String = ""
                Dim sOvw_r As String = "", sOvw_l As String = "", sSeal As String = ""
                Dim sUn As String = "", sImo As String = "", sCome As String = "", sGwNo As String = "", sGwDec As String = ""
                Dim sWtUnit As String = "", sRemarkLine As String = ""
                Dim sdecimal As String
                If lsCLIS.Items(I).Checked = True Then
                    Try
                        ' The container number is taken from the item's second column
                        ' (SubItems(1)). It is used both in the queries and as the first field of
                        ' the record.
                        sCont_No = lsCLIS.Items(I).SubItems(1).Text
                        SqlConn = Conn.OpenConnection("")
                        'Get Detail from Baplie and Insert To Lub File
                        sSql = "Select * from baplie_bl_edi where reference_no = '" & txRefNo.Text.Replace("'", "''") & "' and container_no = '" & sCont_No.Replace("'", "''") & "'"
                        ' Single quotes in the reference and container numbers are doubled before
                        ' they are put into the SQL text.
                        ds = Conn.SelectDataset(sSql, "SelBL", SqlConn)
                        dt = ds.Tables("SelBL")
                        ' The connection is closed right after the fill. The rows are then read
                        ' from the DataTable.
                        Conn.CloseConnection(SqlConn)
                        ' Each matching row overwrites the same fields, so when several rows
                        ' match, the record is built from the last one. When none match, the
                        ' fields stay empty and the checks after this loop stop the export.
                        For Each dr In dt.Rows
                            ' The container number is padded to 17 characters here. The error
                            ' messages below therefore show the padded value.
                            sCont_No = gen.FullSpace(sCont_No, 17)
                            ' Each required field follows the same pattern. A blank value shows a
                            ' message naming the container, deletes the partial file so no
                            ' half-built export remains, and leaves the handler.
                            If Trim(dr("container_opt_tax_id").ToString()) = "" Then
                                MsgBox("Container No. : " & sCont_No & " Container Operator ไม่บันทึกค่า กรุณาแก้ไข")
                                Kill(sFile)
                                Exit Sub
                            Else
                                sCont_ope = gen.FullSpace(dr("container_opt_tax_id").ToString(), 17)
                            End If
                            ' The operator branch is filled with FullZero to 6 characters and is
                            ' not checked for blank, unlike the operator tax id above it.
                            sCont_ope_br = gen.FullZero(dr("conrtainer_opt_branch").ToString(), 6)
                            If Trim(dr("pod").ToString()) = "" Then
                                MsgBox("Container No. : " & sCont_No & " POD ไม่บันทึกค่า กรุณาแก้ไข")
                                Kill(sFile)
                                Exit Sub
                            Else
                                sPod = gen.FullSpace(dr("pod").ToString(), 5)
                            End If
                            If Trim(dr("pol").ToString()) = "" Then
                                MsgBox("Container No. : " & sCont_No & " POL ไม่บันทึกค่า กรุณาแก้ไข")
                                Kill(sFile)
                                Exit Sub
                            Else
                                sPol = gen.FullSpace(dr("pol").ToString(), 5)
                            End If
                            If Trim(dr("original_pol").ToString()) = "" Then
                                MsgBox("Container No. : " & sCont_No & " Origin ไม่บันทึกค่า กรุณาแก้ไข")
                                Kill(sFile)
                                Exit Sub
                            Else
                                sOrg = gen.FullSpace(dr("original_pol").ToString(), 5)
                            End If
                            sDel = gen.FullSpace(dr("delivery_place").ToString(), 5)
                            If Trim(dr("shed_number").ToString()) = "" Then
                                MsgBox("Container No. : " & sCont_No & " Shed No. ไม่บันทึกค่า กรุณาแก้ไข")
                                Kill(sFile)
                                Exit Sub
                            Else
                                sShed = gen.FullSpace(dr("shed_number").ToString(), 4)
                            End If
                            sTransit = gen.FullSpace(dr("transit_pod").ToString(), 5)
                            sFinal_det = gen.FullSpace(dr("final_port").ToString(), 5)

                            ' Both processing branches set the position the same way. A blank
                            ' value becomes seven spaces, and otherwise the trimmed value is
                            ' zero-filled to 7 characters.
                            If UCase(txProcessing.Text) = "IMPORT" Then
                                If Trim(dr("stowage_position").ToString()) = "" Then
                                    sPos = "       "
                                Else
                                    sPos = gen.FullZero(Trim(dr("stowage_position").ToString()), 7)
                                End If
                            Else
                                If Trim(dr("stowage_position").ToString()) = "" Then
                                    sPos = "       "
                                Else
                                    sPos = gen.FullZero(Trim(dr("stowage_position").ToString()), 7)
                                End If
                            End If
                            ' These 35- and 17-character fields carry the second vessel call sign
                            ' and voyage.
                            sSecondCallSign = gen.FullSpace(dr("second_vessel_callsign").ToString(), 35)
                            sSecondVoyageNo = gen.FullSpace(dr("second_voyage_no").ToString(), 17)
                            If Trim(dr("container_sizetype").ToString()) = "" Then
                                MsgBox("Container No. : " & sCont_No & " Container Size&&Type ไม่บันทึกค่า กรุณาแก้ไข")
                                Kill(sFile)
                                Exit Sub
                            Else
                                sCont_size = gen.FullSpace(dr("container_sizetype").ToString(), 4)
                            End If

                            sCont_act = gen.FullSpace(dr("container_action").ToString(), 2)
                            If Trim(dr("status").ToString()) = "" Then
                                MsgBox("Container No. : " & sCont_No & " Container Status Code ไม่บันทึกค่า กรุณาแก้ไข")
                                Kill(sFile)
                                Exit Sub
                            Else
                                sCont_status = gen.FullSpace(dr("status").ToString(), 3)
                            End If
                            sCont_type = gen.FullSpace(dr("container_type").ToString(), 2)
                            sCONT_mat = gen.FullSpace(dr("container_material").ToString(), 1)
                            ' Reefer temperature is the only text field in this group filled with
                            ' FullSpaceFront; its neighbours use FullSpace. It is requested at 5
                            ' characters.
                            sRept = gen.FullSpaceFront(dr("reefer_temperature").ToString(), 5)
                            sOvh = gen.FullSpace(dr("overheight").ToString(), 3)
                            sOvl_Fo = gen.FullSpace(dr("overlength_fore").ToString(), 3)
                            sOvl_Af = gen.FullSpace(dr("overlength_after").ToString(), 3)
                            sOvw_r = gen.FullSpace(dr("overwidth_right").ToString(), 3)
                            sOvw_l = gen.FullSpace(dr("overwidth_left").ToString(), 3)
                            sSeal = gen.FullSpace(dr("seal_no").ToString(), 35)
                            sUn = gen.FullSpace(dr("un_number").ToString(), 4)
                            sImo = gen.FullSpace(dr("imo_class").ToString(), 4)
                            sCome = gen.FullSpace(dr("commodity_name").ToString(), 35)
                            ' Gross weight must be non-blank and not exactly the text "0". A value
                            ' such as "0.00" passes this text check.
                            If Trim(dr("gwt").ToString()) <> "" And dr("gwt").ToString() <> "0" Then
                                'Trim & Set default Decimal =2
                                sdecimal = gen.FormatNumber(dr("gwt").ToString(), "2")
                                ' The formatted weight is split on the decimal point. For example,
                                ' if it comes back as "1234.50", Split gives {"1234","50"} and
                                ' UBound is 1. "1234" then fills the 10-character whole part and
                                ' "50" goes through FullZeroback into 6 characters.
                                Dim Number() As String = Split(sdecimal, ".")
                                Dim cnt As Integer = UBound(Number)
                                If cnt > 0 Then
                                    sGwNo = gen.FullSpaceFront(Number(0), 10)
                                    sGwDec = gen.FullZeroback(Number(1), 6)
                                Else
                                    sGwNo = gen.FullSpaceFront(Number(0), 10)
                                    sGwDec = "000000"
                                End If
                                ' The weight unit is checked only on this branch, after a usable
                                ' weight has been found.
                                If Trim(dr("wt_unit").ToString()) = "" Then
                                    MsgBox("Container No. : " & sCont_No & " Weight Unit is Null กรุณาแก้ไข")
                                    Kill(sFile)
                                    Exit Sub
                                Else
                                    sWtUnit = gen.FullSpace(dr("wt_unit").ToString(), 3)
                                End If
                            Else
                                MsgBox("Container No. : " & sCont_No & " Gross Weigth ไม่บันทึกค่า กรุณาแก้ไข")
                                Kill(sFile)
                                Exit Sub
                            End If
                            ' Carriage returns and line feeds are stripped from the remark before
                            ' it is padded to 512 characters. This keeps the container record on a
                            ' single line of the file.
                            sRemarkLine = Replace(Trim(dr("freetext_remark").ToString()), vbCrLf, "")
                            sRemarkLine = Replace(sRemarkLine, vbCr, "")
                            sRemarkLine = Replace(sRemarkLine, vbLf, "")
                            sRemarkLine = gen.FullSpace(sRemarkLine, 512)
                        Next
                        ' nQty counts the containers processed so far. When it equals nFlag, the
                        ' number of checked items, this is the last checked container and its
                        ' confirm flag becomes "Y". For example, with 3 checked items the third
                        ' record carries "Y" and the first two carry "N".
                        nQty = nQty + 1
                        If nFlag = nQty Then
                            sConfirm = "Y"
                        End If

                        ' These checks repeat the per-row ones. They catch the case where the
                        ' query returned no rows, because then every field stayed at its empty
                        ' start value.
                        If sCont_ope = "" Then
                            MsgBox("Container No : " & sCont_No & " กรุณาใส่ค่า Container Operator ก่อน Export Data ")
                            Kill(sFile)
                            Exit Sub
                        End If
                        If sPol = "" Then
                            MsgBox("Container No : " & sCont_No & " กรุณาใส่ค่า POL ก่อน Export Data ")
                            Kill(sFile)
                            Exit Sub
                        End If
                        If sOrg = "" Then
                            MsgBox("Container No : " & sCont_No & " กรุณาใส่ค่า Place Origin ก่อน Export Data ")
                            Kill(sFile)
                            Exit Sub
                        End If
                        If sPod = "" Then
                            MsgBox("Container No : " & sCont_No & " กรุณาใส่ค่า POD ก่อน Export Data ")
                            Kill(sFile)
                            Exit Sub
                        End If
                        If sShed = "" Then
                            MsgBox("Container No : " & sCont_No & " กรุณาใส่ค่า Shed No. ก่อน Export Data ")
                            Kill(sFile)
                            Exit Sub
                        End If
                        If sCont_size = "" Then
                            MsgBox("Container No : " & sCont_No & " กรุณาใส่ค่า Container Size Type  ก่อน Export Data ")
                            Kill(sFile)
                            Exit Sub
                        End If
                        If sCont_status = "" Then
                            MsgBox("Container No : " & sCont_No & " กรุณาใส่ค่า Container Status Code ก่อน Export Data ")
                            Kill(sFile)
                            Exit Sub
                        End If
                        If sGwNo = "" Then
                            MsgBox("Container No : " & sCont_No & " กรุณาใส่ค่า Gross Weight ก่อน Export Data ")
                            Kill(sFile)
                            Exit Sub
                        End If
                        If sWtUnit = "" Then
                            MsgBox("Container No : " & sCont_No & " กรุณาใส่ค่า Gross Weight Unit ก่อน Export Data ")
                            Kill(sFile)
                            Exit Sub
                        End If
                        ' For an import ("23"), a stowage position of only spaces stops the
                        ' export. For other codes, seven spaces are written instead.
                        If sProcess = "23" Then
                            If Trim(sPos) = "" Then
                                MsgBox("Container No : " & sCont_No & " Processing Indicator เป็น Import กรุณาใส่ค่า Stowage Position ก่อน Export Data ")
                                Kill(sFile)
                                Exit Sub
                            End If

                        End If

                        ' Builds the container record in fixed field order. The order runs from
                        ' container number and operator, through ports, position, second vessel,
                        ' size/status/type, reefer and over-dimension values, seal, hazard and
                        ' commodity, to weight, unit, remark and the confirm flag.
                        sCont = sCont_No & sCont_ope & sCont_ope_br & sPol & sOrg & sPod & sDel & sShed & sTransit & sFinal_det & sPos & sSecondCallSign & sSecondVoyageNo
                        sCont = sCont & sCont_size & sCont_act & sCont_status & sCont_type & sCONT_mat & sRept
                        sCont = sCont & sOvh & sOvl_Fo & sOvl_Af & sOvw_r & sOvw_l & sSeal
                        sCont = sCont & sUn & sImo & sCome & sGwNo & sGwDec & sWtUnit & sRemarkLine & sConfirm

                        ' The record is appended when the file exists and written fresh otherwise.
                        ' The rack records below use the same pattern.
                        If System.IO.File.Exists(sFile) = True Then
                            Wlog.AppendLog(sFile, sCont)
                        Else
                            Wlog.WriteLog(sFile, sCont)
                        End If

                        '--------- Row Container at here -------------'
                        Dim dsRack As New DataSet, dtRack As New DataTable
                        ' Trim removes the padding added to the container number earlier, so the
                        ' rack lookup matches the stored value.
                        sSql = "Select * from baplie_rack_det where reference_no = '" & txRefNo.Text.Replace("'", "''") & "' and container_no = '" & Trim(sCont_No).Replace("'", "''") & "'"
                        dsRack = Conn.SelectDataset(sSql, "Selcont", SqlConn)
                        dtRack = dsRack.Tables("Selcont")
                        Dim sRackNo As String = "", sRackdet As String = "", sCont_check As String = ""
                        Dim nQty_rack As Integer = 0, nRow_Count As Integer = 0
                        ' The total rack row count is taken first. The loop then marks only the
                        ' final rack record with "Y" and every earlier one with "N"; with 2 rows,
                        ' the flags are "N" then "Y".
                        nRow_Count = dtRack.Rows.Count
                        For Each drRack In dtRack.Rows
                            sRackNo = drRack("rack_no").ToString()
                            sRackdet = drRack("rack_description").ToString()
                            nQty_rack = nQty_rack + 1
                            If nRow_Count = nQty_rack Then
                                sCont_check = "Y"
                            Else
                                sCont_check = "N"
                            End If
                            ' Rack weight uses the same split as the gross weight, but with
                            ' narrower fields. The whole part is 8 characters and the fraction is
                            ' filled with FullZero to 3 characters, or "000" when there is no
                            ' decimal point.
                            Dim Number() As String = Split(gen.FormatNumber(drRack("container_wt").ToString(), "2"), ".")
                            Dim cnt As Integer = UBound(Number)
                            If cnt > 0 Then
                                sGwNo = gen.FullSpaceFront(Number(0), 8)
                                sGwDec = gen.FullZero(Number(1), 3)
                            Else
                                sGwNo = gen.FullSpaceFront(Number(0), 8)
                                sGwDec = "000"
                            End If
                            ' Each rack record is requested at widths 6, 256, 8, 3 and 1. It
                            ' follows its container record in the file.
                            sRackRecord = gen.FullSpace(sRackNo, 6) & gen.FullSpace(sRackdet, 256) & sGwNo & sGwDec & gen.FullSpace(sCont_check, 1)
                            If System.IO.File.Exists(sFile) = True Then
                                Wlog.AppendLog(sFile, sRackRecord)
                            Else
                                Wlog.WriteLog(sFile, sRackRecord)
                            End If
                        Next
                    Catch ex As Exception
                        ' An error inside one container shows only that container's number,
                        ' deletes the partial file and stops, as a missing required value does.
                        MsgBox(sCont_No)
                        If System.IO.File.Exists(sFile) = True Then Kill(sFile)
                        Exit Sub
                    End Try
                End If
            Next

            ' The completion count and path are shown only when the shared sXML flag is False.
            If sXML = False Then
                MsgBox("Export File Complete : " & nQty.ToString & "  Container(s)")
                MsgBox("Export File To : " & sFile & " Already")
            End If
        Catch ex As Exception
            ' Any error outside a single container's processing, such as reading the profile or
            ' writing the header, shows the full exception text. This path does not delete the
            ' file.
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' F3 passes the trimmed current text to the port dialog through sPortcase, shows the dialog
    ''' modally, and copies the shared sPort back into the box. sPort is cleared after every key, so
    ''' a later lookup never reuses an earlier pick.
    ''' </summary>
    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOD.Text)
            fromPort.ShowDialog()
            txPOD.Text = sPort
        End If
        sPort = ""
    End Sub
    ''' <summary>
    ''' Same lookup flow as the POD box, applied to the POL field.
    ''' </summary>
    Private Sub txPOL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOL.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOL.Text)
            fromPort.ShowDialog()
            txPOL.Text = sPort
        End If
        sPort = ""
    End Sub
    ''' <summary>
    ''' Same lookup flow as the POD box, applied to the delivery place field.
    ''' </summary>
    Private Sub txDel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDel.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txDel.Text)
            fromPort.ShowDialog()
            txDel.Text = sPort
        End If
        sPort = ""
    End Sub
    ''' <summary>
    ''' Same lookup flow as the POD box, applied to the final port field.
    ''' </summary>
    Private Sub txFinal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txFinal.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txFinal.Text)
            fromPort.ShowDialog()
            txFinal.Text = sPort
        End If
        sPort = ""
    End Sub
    ''' <summary>
    ''' Same lookup flow as the POD box, applied to the origin field.
    ''' </summary>
    Private Sub txOrigin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txOrigin.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txOrigin.Text)
            fromPort.ShowDialog()
            txOrigin.Text = sPort
        End If
        sPort = ""
    End Sub
    ''' <summary>
    ''' Same lookup flow as the POD box, applied to the transit port field.
    ''' </summary>
    Private Sub txTransit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txTransit.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txTransit.Text)
            fromPort.ShowDialog()
            txTransit.Text = sPort
        End If
        sPort = ""
    End Sub

    ''' <summary>
    ''' Each lookup button calls its text box's key handler with a constructed F3 key event. This
    ''' reuses the same dialog flow instead of repeating it.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        txPOD_KeyDown(txPOD, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        txPOL_KeyDown(txPOL, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        txDel_KeyDown(txDel, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txOrigin_KeyDown(txOrigin, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        txTransit_KeyDown(txTransit, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        txFinal_KeyDown(txFinal, New KeyEventArgs(Keys.F3))
    End Sub

    ''' <summary>
    ''' Checks every list item, so a following export includes all containers.
    ''' </summary>
    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        For i As Integer = 0 To lsCLIS.Items.Count - 1
            lsCLIS.Items(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every item. Exporting right after this shows the "nothing selected" message.
    ''' </summary>
    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        For i As Integer = 0 To lsCLIS.Items.Count - 1
            lsCLIS.Items(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' The remark is passed to the editor form through the shared sGoods. The edited text is then
    ''' cut to its first 512 characters with Mid, the same width as the remark field in the
    ''' container record.
    ''' </summary>
    Private Sub btRemark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemark.Click
        sGoods = txRemark.Text
        frmRichTextBox.ShowDialog()
        txRemark.Text = Mid(sGoods, 1, 512)
    End Sub
End Class
