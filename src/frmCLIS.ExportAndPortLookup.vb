' Builds a fixed-width text export from the containers checked in lsCLIS, and lets the user fill
' port codes from a lookup dialog. btExport_Click reads the output path from the profile table and
' deletes any old file. It then writes one header line from the form fields. For each checked
' container it writes one detail line from baplie_bl_edi, followed by one line per rack from
' baplie_rack_det. A missing required value shows a message, deletes the partial file and stops
' the export. The port lookups pass text to the fromPort dialog through the shared sPortcase and
' sPort variables.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

#Region "Connection Database"
#End Region

    ''' <summary>
    ''' Export runs in a fixed order: output path, delete old file, header checks, header line, then
    ''' each checked container in list order. Each piece of a line gets a fixed width argument
    ''' through the gen helpers and is joined with no separator, so the widths set every field's
    ''' position. Any exit after the header is written deletes the file, so a failed export leaves
    ''' no file.
    ''' </summary>
    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        ' With nothing checked the export stops here, before the profile is read or any file is
        ' touched.
        If lsCLIS.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
        Else
            Dim SqlStr As String = ""
            Dim FileName As String = ""
            Dim szMsgLine As String = ""
            Dim sline As String = ""
            Dim dline As String = ""
            Dim dsProfile As New System.Data.DataSet
            Dim dtProfile As New System.Data.DataTable
            Try
                SqlStr = " Select * from profile "
                SqlConn = Conn.OpenConnection("")
                dsProfile = Conn.SelectDataset(SqlStr, "Type", SqlConn)
                dtProfile = dsProfile.Tables("Type")
                ' If profile has several rows, the path comes from the last row. If it has none,
                ' FileName stays empty.
                For Each drProfile In dtProfile.Rows
                    FileName = drProfile("baplie_xml_file").ToString
                Next
                Conn.CloseConnection(SqlConn)
                ' The old export is deleted before the form fields are checked, so a failed check
                ' below still leaves no file.
                If File.Exists(FileName) = True Then
                    Kill(FileName)
                End If

                If Trim(txRCNNo.Text) = "" Then
                    MsgBox(" Receive Control No. ไม่บันทึกค่า กรุณาแก้ไข")
                    Exit Sub
                End If

                If Trim(txUserId.Text) = "" Then
                    MsgBox(" XML User ID ไม่บันทึกค่า กรุณาแก้ไข")
                    Exit Sub
                End If

                ' The header's width arguments are 13+17+2+17+6 here and 35+17+35 on the next
                ' line, 142 in all. Reference and branch use FullZero, and the rest use FullSpace.
                szMsgLine = gen.FullSpace(txRefNo.Text, 13) & gen.FullSpace(txRCNNo.Text, 17) & gen.FullSpace(txProcessing.Text, 2) & _
                        gen.FullSpace(txShipagentId.Text, 17) & gen.FullZero(txShipBranch.Text, 6)
                szMsgLine = szMsgLine & gen.FullSpace(txCallsign.Text, 35) & gen.FullSpace(txVoy.Text, 17) & gen.FullSpace(txUserId.Text, 35)
                ' Every write in this method uses this pattern. WriteLog is used when the file
                ' does not exist yet, and AppendLog once it does.
                If File.Exists(FileName) = True Then
                    Wlog.AppendLog(FileName, szMsgLine)
                Else
                    Wlog.WriteLog(FileName, szMsgLine)
                End If

                ' c is the number of checked items. It lets the loop below know which exported
                ' container is the last one.
                Dim c As Integer = 0
                For v As Integer = 0 To lsCLIS.Items.Count - 1
                    If lsCLIS.Items(v).Checked = True Then
                        c += 1
                    End If
                Next

                ' i counts containers that got a detail line, and it feeds both the last-record
                ' flag and the final count message. The per-container variables are declared
                ' inside the loop, so each container starts from empty values.
                Dim i As Integer = 0
                For x As Integer = 0 To lsCLIS.Items.Count - 1
                    Dim SqlStrBL As String = ""
                    Dim Comfirm As String = "N"
                    Dim ContainerNo As String = ""
                    Dim OperatorId As String = ""
                    Dim OperatorBranch As String = ""
                    Dim LoadingPortLoc As String = ""
                    Dim PODportLoc As String = ""
                    Dim PlaceOriginLoc As String = ""
                    Dim ShedNo As String = ""
                    Dim DeliveryPortLoc As String = ""
                    Dim TransitPOD As String = ""
                    Dim FinalPortLoc As String = ""
                    Dim StowagePosition As String = ""
                    Dim SecondCallSign As String = ""
                    Dim SecondVoyageNo As String = ""
                    Dim ContainerSizeType As String = ""
                    Dim ContainerAction As String = ""
                    Dim ContainerStatus As String = ""
                    Dim ContainerType As String = ""
                    Dim ContainerMeterial As String = ""
                    Dim ReeferTemperature As String = "'"
                    Dim Overheight As String = ""
                    Dim OverlengthFore As String = ""
                    Dim OverlengthAfter As String = ""
                    Dim OverwidthRight As String = ""
                    Dim OverwidthLeft As String = ""
                    Dim SealNo As String = ""
                    Dim UNNo As String = ""
                    Dim IMOClass As String = ""
                    Dim CommodityName As String = ""
                    Dim GrossWeight As String = ""
                    Dim GrossWeightDec As String = ""
                    Dim WeightUnit As String = ""
                    Dim ContainerRemark As String = ""
                    ' Unchecked items are skipped, but their index still advances, so detail lines
                    ' follow list order.
                    If lsCLIS.Items(x).Checked = True Then
                        Try
                            ContainerNo = lsCLIS.Items(x).SubItems(1).Text
                            SqlConn = Conn.OpenConnection("")
                            ' Single quotes in the reference and container number are doubled so
                            ' the values stay inside the SQL string literals.
                            SqlStrBL = "Select * from baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(ContainerNo, "'", "''") & "'"
                            ds = Conn.SelectDataset(SqlStrBL, "SelBL", SqlConn)
                            dt = ds.Tables("SelBL")
                            Conn.CloseConnection(SqlConn)
                            ' If no baplie_bl_edi row matches, this loop does nothing. The fields
                            ' stay empty, and the empty-value checks after the loop stop the
                            ' export. If several rows match, the last row's values are used.
                            For Each dr In dt.Rows
                                ' ContainerNo is widened here, which is why the rack query further
                                ' down trims it again.
                                ContainerNo = gen.FullSpace(ContainerNo, 17)
                                If Trim(dr("container_opt_tax_id").ToString) = "" Then
                                    MsgBox("Container No. : " & ContainerNo & " Container Operator ไม่บันทึกค่า กรุณาแก้ไข")
                                    Kill(FileName)
                                    Exit Sub
                                End If
                                OperatorId = gen.FullSpace(dr("container_opt_tax_id").ToString, 17)
                                OperatorBranch = gen.FullZero(dr("conrtainer_opt_branch").ToString, 6)
                                If Trim(dr("pod").ToString) = "" Then
                                    MsgBox("Container No. : " & ContainerNo & " POD ไม่บันทึกค่า กรุณาแก้ไข")
                                    Kill(FileName)
                                    Exit Sub
                                End If
                                PODportLoc = gen.FullSpace(dr("pod").ToString, 5)
                                If Trim(dr("pol").ToString) = "" Then
                                    MsgBox("Container No. : " & ContainerNo & " POL ไม่บันทึกค่า กรุณาแก้ไข")
                                    Kill(FileName)
                                    Exit Sub
                                End If
                                LoadingPortLoc = gen.FullSpace(dr("pol").ToString, 5)
                                If Trim(dr("original_pol").ToString) = "" Then
                                    MsgBox("Container No. : " & ContainerNo & " Origin ไม่บันทึกค่า กรุณาแก้ไข")
                                    Kill(FileName)
                                    Exit Sub
                                End If
                                PlaceOriginLoc = gen.FullSpace(dr("original_pol").ToString, 5)
                                DeliveryPortLoc = gen.FullSpace(dr("delivery_place").ToString, 5)
                                If Trim(dr("shed_number").ToString) = "" Then
                                    MsgBox("Container No. : " & ContainerNo & " Shed No. ไม่บันทึกค่า กรุณาแก้ไข")
                                    Kill(FileName)
                                    Exit Sub
                                End If
                                ShedNo = gen.FullSpace(dr("shed_number").ToString, 4)
                                TransitPOD = gen.FullSpace(dr("transit_pod").ToString, 5)
                                FinalPortLoc = gen.FullSpace(dr("final_port").ToString, 5)
                                ' When txProcessing is 23, a blank stowage position stays empty so
                                ' the check after the loop rejects the container. Otherwise it
                                ' goes through FullZero to width 7. For any other code, even a
                                ' blank value goes through FullSpace to width 7 and is accepted.
                                If txProcessing.Text = "23" Then
                                    If Trim(dr("stowage_position").ToString) = "" Then
                                        StowagePosition = ""
                                    Else
                                        StowagePosition = gen.FullZero(Trim(dr("stowage_position").ToString), 7)
                                    End If
                                Else
                                    StowagePosition = gen.FullSpace(Trim(dr("stowage_position").ToString), 7)
                                End If
                                SecondCallSign = gen.FullSpace(dr("second_vessel_callsign").ToString, 35)
                                SecondVoyageNo = gen.FullSpace(dr("second_voyage_no").ToString, 17)
                                If Trim(dr("container_sizetype").ToString) = "" Then
                                    MsgBox("Container No. : " & ContainerNo & " Container Size&&Type ไม่บันทึกค่า กรุณาแก้ไข")
                                    Kill(FileName)
                                    Exit Sub
                                End If
                                ContainerSizeType = gen.FullSpace(dr("container_sizetype").ToString, 4)
                                ContainerAction = gen.FullSpace(dr("container_action").ToString, 2)
                                If Trim(dr("status").ToString) = "" Then
                                    MsgBox("Container No. : " & ContainerNo & " Container Status Code ไม่บันทึกค่า กรุณาแก้ไข")
                                    Kill(FileName)
                                    Exit Sub
                                End If
                                ContainerStatus = gen.FullSpace(dr("status").ToString, 3)
                                ContainerType = gen.FullSpace(dr("container_type").ToString, 2)
                                ContainerMeterial = gen.FullSpace(dr("container_material").ToString, 1)
                                ' The reefer temperature uses FullSpaceFront rather than
                                ' FullSpace, as both gross-weight integer parts do.
                                ReeferTemperature = gen.FullSpaceFront(dr("reefer_temperature").ToString, 5)
                                Overheight = gen.FullSpace(dr("overheight").ToString, 3)
                                OverlengthFore = gen.FullSpace(dr("overlength_fore").ToString, 3)
                                OverlengthAfter = gen.FullSpace(dr("overlength_after").ToString, 3)
                                OverwidthRight = gen.FullSpace(dr("overwidth_right").ToString, 3)
                                OverwidthLeft = gen.FullSpace(dr("overwidth_left").ToString, 3)
                                SealNo = gen.FullSpace(dr("seal_no").ToString, 35)
                                UNNo = gen.FullSpace(dr("un_number").ToString, 4)
                                IMOClass = gen.FullSpace(dr("imo_class").ToString, 4)
                                CommodityName = gen.FullSpace(dr("commodity_name").ToString, 35)

                                ' The weight is rejected only if it is blank or exactly the text
                                ' 0. A value such as 0.00 passes this string comparison.
                                If Trim(dr("gwt").ToString) = "" OrElse dr("gwt").ToString = "0" Then
                                    MsgBox("Container No. : " & ContainerNo & " Gross Weigth ไม่บันทึกค่า กรุณาแก้ไข")
                                    Kill(FileName)
                                    Exit Sub
                                End If

                                ' The weight is formatted with 2 decimals and split at the point.
                                ' For example, if the formatted text is 1234.50, then 1234 goes to
                                ' a width of 10 through FullSpaceFront and 50 goes to a width of 6
                                ' through FullZeroback. If the text has no point, UBound is 0 and
                                ' the decimal part becomes 000000.
                                Dim mText As String = gen.FormatNumber(dr("gwt").ToString, "2")
                                Dim Values() As String = Split(mText, ".")
                                Dim cValue As Integer
                                cValue = UBound(Values)
                                If cValue > 0 Then
                                    GrossWeight = gen.FullSpaceFront(Values(0), 10)
                                    GrossWeightDec = gen.FullZeroback(Values(1), 6)
                                Else
                                    GrossWeight = gen.FullSpaceFront(Values(0), 10)
                                    GrossWeightDec = "000000"
                                End If

                                If Trim(dr("wt_unit").ToString) = "" Then
                                    MsgBox("Container No. : " & ContainerNo & " Weight Unit is Null กรุณาแก้ไข")
                                    Kill(FileName)
                                    Exit Sub
                                End If
                                WeightUnit = gen.FullSpace(dr("wt_unit").ToString, 3)
                                ' CR/LF, CR and LF are removed so the remark adds no line breaks
                                ' inside the 512-wide field of the detail record.
                                ContainerRemark = Replace(Trim(dr("freetext_remark").ToString), vbCrLf, "")
                                ContainerRemark = Replace(ContainerRemark, vbCr, "")
                                ContainerRemark = Replace(ContainerRemark, vbLf, "")
                                ContainerRemark = gen.FullSpace(ContainerRemark, 512)
                            Next

                            ' Only the last checked container gets Comfirm Y. With 3 checked
                            ' items, the detail lines end in N, N and Y.
                            i += 1
                            If c = i Then
                                Comfirm = "Y"
                            End If
                            ' These checks repeat the in-loop checks for the case where no
                            ' baplie_bl_edi row matched. In that case the values were never set
                            ' and are still empty.
                            If OperatorId = "" Then
                                MsgBox("Container No : " & ContainerNo & " กรุณาใส่ค่า Container Operator ก่อน Export Data ")
                                Kill(FileName)
                                Exit Sub
                            End If

                            If LoadingPortLoc = "" Then
                                MsgBox("Container No : " & ContainerNo & " กรุณาใส่ค่า POL ก่อน Export Data ")
                                Kill(FileName)
                                Exit Sub
                            End If

                            If PlaceOriginLoc = "" Then
                                MsgBox("Container No : " & ContainerNo & " กรุณาใส่ค่า Place Origin ก่อน Export Data ")
                                Kill(FileName)
                                Exit Sub
                            End If

                            If PODportLoc = "" Then
                                MsgBox("Container No : " & ContainerNo & " กรุณาใส่ค่า POD ก่อน Export Data ")
                                Kill(FileName)
                                Exit Sub
                            End If

                            If ShedNo = "" Then
                                MsgBox("Container No : " & ContainerNo & " กรุณาใส่ค่า Shed No. ก่อน Export Data ")
                                Kill(FileName)
                                Exit Sub
                            End If

                            If ContainerSizeType = "" Then
                                MsgBox("Container No : " & ContainerNo & " กรุณาใส่ค่า Container Size Type  ก่อน Export Data ")
                                Kill(FileName)
                                Exit Sub
                            End If

                            If ContainerStatus = "" Then
                                MsgBox("Container No : " & ContainerNo & " กรุณาใส่ค่า Container Status Code ก่อน Export Data ")
                                Kill(FileName)
                                Exit Sub
                            End If

                            If GrossWeight = "" Then
                                MsgBox("Container No : " & ContainerNo & " กรุณาใส่ค่า Gross Weight ก่อน Export Data ")
                                Kill(FileName)
                                Exit Sub
                            End If

                            If WeightUnit = "" Then
                                MsgBox("Container No : " & ContainerNo & " กรุณาใส่ค่า Gross Weight Unit ก่อน Export Data ")
                                Kill(FileName)
                                Exit Sub
                            End If

                            ' This is where the rule from the stowage step takes effect: under
                            ' code 23, a container without a stowage position cannot be exported.
                            If txProcessing.Text = "23" Then
                                If StowagePosition = "" Then
                                    MsgBox("Container No : " & ContainerNo & " Processing Indicator เป็น Import กรุณาใส่ค่า Stowage Position ก่อน Export Data ")
                                    Kill(FileName)
                                    Exit Sub
                                End If
                            End If

                            ' The detail line is built from the padded fields in this order. The
                            ' width arguments add up to 133 on this line, 32 on the next and 610
                            ' on the third, ending with the one-character Comfirm flag.
                            sline = ContainerNo & OperatorId & OperatorBranch & LoadingPortLoc & PlaceOriginLoc & PODportLoc & DeliveryPortLoc & ShedNo & TransitPOD & FinalPortLoc & StowagePosition & SecondCallSign & SecondVoyageNo
                            sline = sline & ContainerSizeType & ContainerAction & ContainerStatus & ContainerType & ContainerMeterial & ReeferTemperature & Overheight & OverlengthFore & OverlengthAfter & OverwidthRight & OverwidthLeft
                            sline = sline & SealNo & UNNo & IMOClass & CommodityName & GrossWeight & GrossWeightDec & WeightUnit & ContainerRemark & Comfirm

                            ' The detail line is written before this container's rack lines, so
                            ' each container's racks directly follow it in the file.
                            If File.Exists(FileName) = True Then
                                Wlog.AppendLog(FileName, sline)
                            Else
                                Wlog.WriteLog(FileName, sline)
                            End If

                            Dim dsRack As New System.Data.DataSet
                            Dim dtRack As New System.Data.DataTable
                            ' This query trims ContainerNo, which was widened earlier, and it
                            ' reuses SqlConn after the connection was closed above.
                            SqlStrBL = "Select * from baplie_rack_det where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(Trim(ContainerNo), "'", "''") & "'"
                            dsRack = Conn.SelectDataset(SqlStrBL, "Selcont", SqlConn)
                            dtRack = dsRack.Tables("Selcont")
                            Dim RackNo As String = ""
                            Dim RackDesc As String = ""
                            Dim GrsWeight As String = ""
                            Dim LastRackFlag As String = ""
                            Dim countRack As Integer = 0
                            Dim countRackTotal As Integer = 0

                            ' The total row count marks the last rack: with 3 rack rows the flags
                            ' are N, N, Y. A container with no rack rows gets no rack lines.
                            countRackTotal = dtRack.Rows.Count
                            For Each dr1 In dtRack.Rows
                                RackNo = dr1("rack_no").ToString
                                RackDesc = dr1("rack_description").ToString
                                countRack += 1
                                If countRackTotal = countRack Then
                                    LastRackFlag = "Y"
                                Else
                                    LastRackFlag = "N"
                                End If
                                ' This uses the same split as the detail weight, but with narrower
                                ' fields. The integer part goes to a width of 8 through
                                ' FullSpaceFront, and the decimals go to a width of 3 through
                                ' FullZero, or 000 when there is no point.
                                Dim Values() As String = Split(gen.FormatNumber(dr1("container_wt").ToString, "2"), ".")
                                Dim cValue As Integer
                                cValue = UBound(Values)
                                If cValue > 0 Then
                                    GrossWeight = gen.FullSpaceFront(Values(0), 8)
                                    GrossWeightDec = gen.FullZero(Values(1), 3)
                                Else
                                    GrossWeight = gen.FullSpaceFront(Values(0), 8)
                                    GrossWeightDec = "000"
                                End If
                                ' Each rack line has width arguments of 6+256+8+3+1, 274 in all,
                                ' with the last-rack flag at the end.
                                dline = gen.FullSpace(RackNo, 6) & gen.FullSpace(RackDesc, 256) & GrossWeight & GrossWeightDec & gen.FullSpace(LastRackFlag, 1)
                                If File.Exists(FileName) = True Then
                                    Wlog.AppendLog(FileName, dline)
                                Else
                                    Wlog.WriteLog(FileName, dline)
                                End If
                            Next

                        Catch ex As Exception
                            ' A failure on one container shows only its number, deletes the partly
                            ' written file and ends the export, as a failed required field does.
                            MsgBox(ContainerNo)
                            If File.Exists(FileName) = True Then Kill(FileName)
                            Exit Sub
                        End Try
                    End If
                Next
                ' The count and path messages appear only when the shared sXML flag is False. The
                ' file is written either way.
                If sXML = False Then
                    MsgBox("Export File Complete : " & i.ToString & "  Container(s)")
                    MsgBox("Export File To : " & FileName & " Already")
                End If

            Catch ex As Exception
                ' Errors outside the per-container block, such as reading the profile or writing
                ' the header, show the full exception text. This catch does not delete the file.
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' F3 passes the current text to the fromPort dialog through sPortcase, shows the dialog
    ''' modally, and then copies sPort back into the box. If the dialog leaves sPort empty, the box
    ''' is cleared.
    ''' </summary>
    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOD.Text)
            fromPort.ShowDialog()
            txPOD.Text = sPort
        End If
        ' sPort is cleared after every key press, F3 or not, so a later lookup starts empty.
        sPort = ""
    End Sub

    ''' <summary>
    ''' Same lookup pattern as txPOD, for the POL box.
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
    ''' Same lookup pattern, for the delivery box.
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
    ''' Same lookup pattern, for the final port box.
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
    ''' Same lookup pattern, for the origin box.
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
    ''' Same lookup pattern, for the transit box.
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
    ''' Each lookup button calls its box's KeyDown handler with a made-up F3 key, so a button click
    ''' and pressing F3 follow one code path.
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
    ''' Checking every item here also affects the export's last-record count, since c is taken from
    ''' the checked items.
    ''' </summary>
    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        For i As Integer = 0 To lsCLIS.Items.Count - 1
            lsCLIS.Items(i).Checked = True
        Next
    End Sub

    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        For i As Integer = 0 To lsCLIS.Items.Count - 1
            lsCLIS.Items(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' The remark is passed to and from frmRichTextBox through the shared sGoods. The result is cut
    ''' to 512 characters, the same width given to the remark field of the detail record.
    ''' </summary>
    Private Sub btRemark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemark.Click
        sGoods = txRemark.Text
        frmRichTextBox.ShowDialog()
        txRemark.Text = Mid(sGoods, 1, 512)
    End Sub

End Class
