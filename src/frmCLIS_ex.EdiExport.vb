' Builds a fixed-width BAPLIE text file from the containers checked in lsCLIS, and handles a few
' other form events. The export reads the output directory from the Profile table and the ship
' agent code from shipagent. For each checked container it reads its row from baplie_bl_edi and
' looks up the container operator's agent. It then writes one concatenated record per container,
' creating the file on the first record and appending after that. Any missing required field or
' error shows a message, deletes the partly written file and stops the export. The other handlers
' sort lsSubDet by the clicked column, run the search on Enter, and load a preset reference when
' the form opens.
Imports System.IO

Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

#Region "Form's Events"
    Private Sub btExpEDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExpEDI.Click

        ' Nothing is checked, so nothing is done: the output file is not touched and no database
        ' call is made.
        If lsCLIS.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If

        Dim Str As String = ""
        Dim ShipCode As String = ""
        Dim Voy As String = ""
        Dim DateArr As String = ""
        Dim CallSign As String = ""
        Dim WH As String = ""
        Dim Code As String = ""
        Dim ProcessInd As String = ""

        Dim sPath As String

        SqlConn = Conn.OpenConnection("")
        Dim Sql As String = "select * from Profile "
        ds = Conn.SelectDataset(Sql, "Profile", SqlConn)
        dt = ds.Tables("Profile")

        ' Every Profile row is scanned, so the last row with a non-empty pathEDIFile wins. If no
        ' row has one, sPathEDI keeps whatever value it already held.
        For Each dr In dt.Rows
            If dr("pathEDIFile").ToString <> "" Then
                sPathEDI = dr("pathEDIFile").ToString
            End If
        Next
        Conn.CloseConnection(SqlConn)

        ' If a plain file sits at the configured path, it is deleted so that a directory of that
        ' name can be created below.
        If File.Exists(sPathEDI) Then Kill(sPathEDI)

        Try

            If Directory.Exists(sPathEDI) = False Then
                MkDir(sPathEDI)
            End If

            ' The file name is joined to the directory with no separator. The Profile value must
            ' therefore end in a path separator for BAPLIE.txt to land inside that directory. Any
            ' old file is removed so that each export starts from an empty file, since later
            ' records are appended.
            sPath = sPathEDI & "BAPLIE.txt"
            If File.Exists(sPath) Then
                Kill(sPath)
            End If

            SqlConn = Conn.OpenConnection(StrConn)
            ' Single quotes in the tax id are doubled so that they stay inside the SQL string
            ' literal. If no ship agent matches, Rows(0) throws and the outer Catch shows the full
            ' exception.
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipagentId.Text), "'", "''") & "'", "ship", SqlConn)
            dt = ds.Tables("ship")
            Conn.CloseConnection(SqlConn)

            ' Header fields repeated on every record are built once here. Each text is cut with
            ' Mid to the width that is also passed to gen.FullSpace: 13 for the agent code, 10 for
            ' the voyage and 7 for the call sign.
            ShipCode = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
            Voy = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
            ' The invariant culture keeps the date as Gregorian digits whatever the machine's
            ' locale is. For example, an arrival on the 5th of March of year 2024 gives
            ' "20240305". The value is used twice in each record.
            DateArr = dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)

            CallSign = gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7)
            WH = gen.FullSpace("", 5)
            Code = gen.FullSpace("", 5)

            ' The match ignores case. Any other text leaves ProcessInd empty, so the record
            ' carries no indicator and the Import-only stowage check below is skipped.
            If UCase(txProcessing.Text) = "EXPORT" Then
                ProcessInd = "22"
            ElseIf UCase(txProcessing.Text) = "IMPORT" Then
                ProcessInd = "23"
            End If

            Dim iSel As Integer = 0

            ' This counts the same items as CheckedItems.Count. The total is compared with itemp
            ' so that the last checked container can be told apart.
            For ic As Integer = 0 To lsCLIS.Items.Count - 1
                If lsCLIS.Items(ic).Checked = True Then
                    iSel = iSel + 1
                End If
            Next

            Dim itemp As Integer = 0

            ' Items are walked by index rather than through CheckedItems, so records are written
            ' in the list's display order.
            For k As Integer = 0 To lsCLIS.Items.Count - 1
                Dim sSql As String = ""
                Dim Last As String = "N"
                Dim CntrNo As String = ""
                Dim BLNo As String = ""
                Dim GWt As String
                Dim GWtInt As String = ""
                Dim GWtDec As String = ""
                Dim WtUnit As String = ""
                Dim CntrOPR As String = ""
                Dim CntrOPRName As String = ""
                Dim POL As String = ""
                Dim POD As String = ""
                Dim TrsfP As String = ""
                Dim DelvP As String = ""
                Dim ReceiptP As String = ""
                Dim FinalP As String = ""
                Dim CntrSzT As String = ""
                Dim CntrStsCod As String = ""
                Dim CntrMat As String = ""
                Dim msgS As String = "'"
                Dim IMO As String = ""
                Dim OHt As String = ""
                Dim OLH As String = ""
                Dim OWd As String = ""
                Dim OWd2 As String = ""
                Dim FProcess As String = ""
                Dim SCall As String = ""
                Dim SVoy As String = ""
                Dim SCode As String = ""
                Dim SName As String = ""
                Dim StwPos As String = ""
                Dim OrgPol As String = ""
                Dim CntType As String = ""
                Dim CntAct As String = ""
                Dim SubAct As String = ""
                Dim Remark As String = ""
                Dim ShedNo As String = ""

                ' Unchecked items are skipped entirely, including their database lookups.
                If lsCLIS.Items(k).Checked = True Then
                    Try
                        ' The container number comes from the second column and is cut to 12
                        ' characters before it is used in the query.
                        CntrNo = Mid(lsCLIS.Items(k).SubItems(1).Text, 1, 12)

                        SqlConn = Conn.OpenConnection("")
                        sSql = "Select * from baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(CntrNo, "'", "''") & "'"
                        ds = Conn.SelectDataset(sSql, "SelBL", SqlConn)
                        dt = ds.Tables("SelBL")
                        Conn.CloseConnection(SqlConn)

                        ' Fields are only set when the reference and container match a row. If
                        ' several rows match, the last one's values overwrite the earlier ones and
                        ' still only one record is written. For Each reads dt.Rows once, so
                        ' reassigning dt inside the loop does not change which rows are visited.
                        For Each dr In dt.Rows
                            CntrNo = gen.FullSpace(CntrNo, 12)
                            '------------------Gross Weight ---------------------------
                            If Trim(dr.Item("gwt").ToString) = "" OrElse dr.Item("gwt").ToString = "0" Then
                                MsgBox("Container No. : " & CntrNo & " Gross Weigth ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            GWt = gen.FormatNumber(dr.Item("gwt").ToString, "2")
                            ' The formatted weight is split at the decimal point. For example,
                            ' "1234.50" gives sPt = {"1234","50"} and Ubt = 1. The integer part is
                            ' then placed in a 12-wide field, and the first three decimal digits
                            ' go through gen.FullZero to width 3. With no point, the decimal field
                            ' is "000".
                            Dim sPt() As String = Split(GWt, ".")

                            Dim Ubt As Integer = UBound(sPt)
                            If Ubt > 0 Then
                                GWtInt = gen.FullSpaceFront(sPt(0), 12)
                                GWtDec = gen.FullZero(Mid(sPt(1), 1, 3), 3)
                            Else
                                GWtInt = gen.FullSpaceFront(sPt(0), 12)
                                GWtDec = "000"
                            End If
                            '------------------Weight Unit---------------------------
                            If Trim(dr.Item("wt_unit").ToString) = "" Then
                                MsgBox("Container No. : " & CntrNo & " Weight Unit is Null กรุณาแก้ไข")
                                If File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            WtUnit = gen.FullSpace(dr.Item("wt_unit").ToString, 3)
                            '-----------------Container Size&&Type----------------------------
                            If Trim(dr.Item("container_sizetype").ToString) = "" Then
                                MsgBox("Container No. : " & CntrNo & " Container Size&&Type ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            CntrSzT = gen.FullSpace(dr.Item("container_sizetype").ToString, 4)
                            '-------------------------BL No-------------------------------
                            BLNo = gen.FullSpace(dr.Item("bl_no").ToString, 35)
                            '-------------------------Stowage Postion-------------------------------
                            StwPos = gen.FullSpace(Trim(dr.Item("stowage_position").ToString), 7)
                            '------------------POL---------------------------
                            If Trim(dr.Item("pol").ToString) = "" Then
                                MsgBox("Container No. : " & CntrNo & " POL ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            POL = gen.FullSpace(dr.Item("pol").ToString, 5)
                            '------------------Origin---------------------------
                            If Trim(dr.Item("original_pol").ToString) = "" Then
                                MsgBox("Container No. : " & CntrNo & " Origin ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            OrgPol = gen.FullSpace(dr.Item("original_pol").ToString, 5)
                            '------------------POD--------------------------
                            If Trim(dr.Item("pod").ToString) = "" Then
                                MsgBox("Container No. : " & CntrNo & " POD ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            POD = gen.FullSpace(dr.Item("pod").ToString, 5)
                            '-------------TRANSIT PORT---------------------------
                            TrsfP = gen.FullSpace(dr.Item("transit_pod").ToString, 5)
                            '------------Final Port----------------------------
                            FinalP = gen.FullSpace(dr.Item("final_port").ToString, 5)
                            '------------Receiping Place----------------------------
                            ReceiptP = gen.FullSpace(dr.Item("receipt_place").ToString, 5)
                            '------------Delivery Place----------------------------
                            DelvP = gen.FullSpace(dr.Item("delivery_place").ToString, 5)
                            '------------Container Opt----------------------------
                            If Trim(dr.Item("container_opt_tax_id").ToString) = "" Then
                                MsgBox("Container No. : " & CntrNo & " Container Operator ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            CntrOPR = gen.FullSpace(dr.Item("container_opt_tax_id").ToString, 13)
                            '------------Container Material----------------------------
                            CntrMat = gen.FullSpace(dr.Item("container_material").ToString, 1)
                            '------------Container Status----------------------------
                            If Trim(dr.Item("status").ToString) = "" Then
                                MsgBox("Container No. : " & CntrNo & " Container Status Code ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            CntrStsCod = gen.FullSpace(dr.Item("status").ToString, 1)
                            ' This field is four characters wide: a 3-wide reefer temperature
                            ' followed by a 1-wide message status. It replaces the single-quote
                            ' default that msgS was given above.
                            msgS = gen.FullSpaceFront(dr.Item("reefer_temperature").ToString, 3) & gen.FullSpace(dr.Item("msg_status").ToString, 1)
                            IMO = gen.FullSpace(Mid(dr.Item("imo_class").ToString, 1, 3), 3)
                            OHt = gen.FullSpace(dr.Item("overheight").ToString, 3)
                            OLH = gen.FullSpace(dr.Item("overlength").ToString, 3)
                            OWd = gen.FullSpace(dr.Item("overwidth_right").ToString, 3)
                            OWd2 = gen.FullSpace(dr.Item("overwidth_left").ToString, 3)
                            FProcess = gen.FullSpace("", 1)
                            SCall = gen.FullSpace(Mid(dr.Item("second_vessel_callsign").ToString, 1, 7), 7)
                            SVoy = gen.FullSpace(Mid(dr.Item("second_voyage_no").ToString, 1, 10), 10)
                            '--------------Container Operator Agent-----------------------------
                            SqlConn = Conn.OpenConnection(StrConn)
                            ' The container operator's agent is looked up by its trimmed tax id.
                            ' If there is no match, Rows(0) throws. The Catch below then shows
                            ' the container number with the error, deletes the partly written file
                            ' and ends the export.
                            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(CntrOPR), "'", "''") & "'", "shipcnee", SqlConn)
                            dt = ds.Tables("shipcnee")
                            Conn.CloseConnection(SqlConn)

                            ' The operator's agent code and name fill the SCode and SName fields.
                            ' The Rows(0) failure noted above is the only path by which a missing
                            ' agent stops the export.
                            SCode = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
                            SName = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_name").ToString, 1, 50), 50)
                            '--------------Container Type Change-----------------------------
                            CntType = gen.FullSpace(dr.Item("container_type").ToString, 2)
                            CntAct = gen.FullSpace(Mid(dr.Item("container_action").ToString, 1, 1), 1)
                            SubAct = gen.FullSpace("", 3)
                            ' Line breaks are removed in all three forms so that the remark cannot
                            ' split the one-line record. Only after that is it cut to 21
                            ' characters.
                            Remark = Replace(Trim(dr.Item("freetext_remark").ToString), vbCrLf, "")
                            Remark = Replace(Remark, vbCr, "")
                            Remark = Replace(Remark, vbLf, "")
                            Remark = gen.FullSpace(Mid(Remark, 1, 21), 21)

                            If Trim(dr.Item("shed_number").ToString) = "" Then
                                MsgBox("Container No. : " & CntrNo & " Shed No. ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If

                            ShedNo = gen.FullSpace(dr.Item("shed_number").ToString, 4)
                        Next

                        ' itemp counts containers that reached this point and is the figure
                        ' reported at the end. Last becomes "Y" only when itemp equals the number
                        ' of checked items.
                        itemp = itemp + 1
                        If iSel = itemp Then
                            Last = "Y"
                        End If

                        ' These checks catch the case where no baplie_bl_edi row matched. The
                        ' fields then stay at their empty defaults, because the checks inside the
                        ' loop never ran.
                        If CntrOPR = "" Then
                            MsgBox("Container No : " & CntrNo & " กรุณาใส่ค่า Container Operator ก่อน Export Data ")
                            If File.Exists(sPath) Then Kill(sPath)
                            Exit Sub
                        End If

                        If POL = "" Then
                            MsgBox("Container No : " & CntrNo & " กรุณาใส่ค่า POL ก่อน Export Data ")
                            If File.Exists(sPath) Then Kill(sPath)
                            Exit Sub
                        End If

                        If OrgPol = "" Then
                            MsgBox("Container No : " & CntrNo & " กรุณาใส่ค่า Place Origin ก่อน Export Data ")
                            If File.Exists(sPath) Then Kill(sPath)
                            Exit Sub
                        End If

                        If POD = "" Then
                            MsgBox("Container No : " & CntrNo & " กรุณาใส่ค่า POD ก่อน Export Data ")
                            If File.Exists(sPath) Then Kill(sPath)
                            Exit Sub
                        End If

                        If ShedNo = "" Then
                            MsgBox("Container No : " & CntrNo & " กรุณาใส่ค่า Shed No. ก่อน Export Data ")
                            If File.Exists(sPath) Then Kill(sPath)
                            Exit Sub
                        End If

                        If CntrSzT = "" Then
                            MsgBox("Container No : " & CntrNo & " กรุณาใส่ค่า Container Size Type  ก่อน Export Data ")
                            If File.Exists(sPath) Then Kill(sPath)
                            Exit Sub
                        End If

                        If CntrStsCod = "" Then
                            MsgBox("Container No : " & CntrNo & " กรุณาใส่ค่า Container Status Code ก่อน Export Data ")
                            If File.Exists(sPath) Then Kill(sPath)
                            Exit Sub
                        End If

                        If GWtInt = "" Then
                            MsgBox("Container No : " & CntrNo & " กรุณาใส่ค่า Gross Weight ก่อน Export Data ")
                            If File.Exists(sPath) Then Kill(sPath)
                            Exit Sub
                        End If

                        If WtUnit = "" Then
                            MsgBox("Container No : " & CntrNo & " กรุณาใส่ค่า Gross Weight Unit ก่อน Export Data ")
                            If File.Exists(sPath) Then Kill(sPath)
                            Exit Sub
                        End If

                        ' A stowage position is required only for Import (indicator "23"). It is
                        ' tested after trimming because the padded field may contain only spaces.
                        If ProcessInd = "23" Then
                            If Trim(StwPos) = "" Then
                                MsgBox("Container No : " & CntrNo & " Processing Indicator เป็น Import กรุณาใส่ค่า Stowage Position ก่อน Export Data ")
                                If File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                        End If


                        ' The record is built in a fixed field order: header, weight, size and
                        ' type, vessel and B/L, ports, agent, status, measurements, second vessel,
                        ' type and action, remark, indicator, shed number, and 23 trailing
                        ' characters. Changing any width or order shifts every later field.
                        Str = ShipCode & Voy & DateArr & DateArr & CntrNo & GWtInt & GWtDec & WtUnit _
                        & CntrSzT & CallSign & Code & WH & BLNo

                        Str = Str & StwPos & POL & OrgPol & POD & TrsfP & FinalP & ReceiptP _
                             & DelvP & SCode & CntrMat & CntrStsCod

                        Str = Str & msgS & IMO & OHt & OLH & OWd & OWd2 & FProcess & SCall _
                        & SVoy & SName


                        Str = Str & CntType & CntAct & SubAct & Remark & ProcessInd & ShedNo _
                        & gen.FullSpace("", 23)


                        ' The first record creates the file through WriteLog and later records go
                        ' through AppendLog. This relies on the file having been deleted before
                        ' the loop.
                        If File.Exists(sPath) Then
                            Wlog.AppendLog(sPath, Str)
                        Else
                            Wlog.WriteLog(sPath, Str)
                        End If

                    Catch ex As Exception
                        MsgBox("Container No. : " & CntrNo & " " & ex.Message)
                        If File.Exists(sPath) Then Kill(sPath)
                        Exit Sub
                    End Try
                End If
            Next

            ' The completion messages appear only when sXML is False. Otherwise the export
            ' finishes without a message.
            If sXML = False Then
                MsgBox("Export File Complete : " & itemp.ToString & "  Container(s)")
                MsgBox("Export File To : " & sPath & " Already")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enter runs the same search as the search button. The key event arguments are passed on as
    ''' its EventArgs.
    ''' </summary>
    Private Sub txSContainer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txSContainer.KeyDown
        If e.KeyCode = Keys.Enter Then
            btSearch_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' lvwColumnSorter keeps its column and order between clicks, which lets a repeated click on
    ''' the same column toggle the direction.
    ''' </summary>
    Private Sub lsSubDet_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsSubDet.ColumnClick
        ' Sort by this column.
        lsSubDet.ListViewItemSorter = lvwColumnSorter

        ' If this is the column we're already sorting by, reverse that sort.
        If e.Column = lvwColumnSorter.SortColumn Then
            If lvwColumnSorter.Order = SortOrder.Ascending Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Sort on this new column, ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If

        lsSubDet.Sort()
    End Sub

    ''' <summary>
    ''' Data is loaded only when a reference number was set before the form opened.
    ''' </summary>
    Private Sub frmCLIS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)
        End If

        ' The shared values are cleared after use, so the next time the form opens it does not
        ' reload the same reference, call sign or voyage.
        sReferenceNo = ""
        sCallsignEx = ""
        sVoyEx = ""
    End Sub
#End Region

End Class
