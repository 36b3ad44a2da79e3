' Exports the containers ticked in lsCLIS to a fixed-width BAPLIE.txt file, one line per
' container, and handles a few list, search and load events of the same form. The export reads the
' output folder from Profile, looks up the ship agent named in txShipagentId, and builds header
' fields from the voyage, arrival date, call sign and processing boxes. It then queries
' baplie_bl_edi for each ticked container and checks the required columns. The first missing value
' or any error shows a message, deletes the partly written file and ends the export. The
' connection, dataset, table and row variables (SqlConn, ds, dt, dr) are shared fields that each
' query overwrites, so each table is read before the next query runs.
Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Private Sub btExpEDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExpEDI.Click
        ' Nothing is exported unless at least one row is ticked; the message is shown and the
        ' handler returns before any file or database work.
        If lsCLIS.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If

        Dim StrON As String = ""
        Dim sshipagentCode As String = ""
        Dim sVoyage As String = ""
        Dim sAeta_date As String = ""
        Dim sVSSCallSign As String = ""
        Dim sNationality As String = ""
        Dim sPlace As String = ""
        Dim sProcessing As String = ""

        SqlConn = Conn.OpenConnection("")

        ' Every Profile row is scanned and each non-empty pathEDIFile overwrites sPathEDI, so with
        ' several rows the last non-empty one wins; with none, sPathEDI keeps whatever value it
        ' already held.
        Dim sSql As String = "select * from Profile "
        ds = Conn.SelectDataset(sSql, "Profile", SqlConn)
        dt = ds.Tables("Profile")

        For Each dr In dt.Rows
            If Not dr("pathEDIFile").ToString = "" Then
                sPathEDI = dr("pathEDIFile").ToString
            End If
        Next

        Conn.CloseConnection(SqlConn)

        ' If the configured path names an existing file rather than a folder, that file is removed
        ' before the path is used as a directory below.
        If IO.File.Exists(sPathEDI) = True Then Kill(sPathEDI)

        Try

            If Not IO.Directory.Exists(sPathEDI) Then MkDir(sPathEDI)

            Dim filename As String
            ' The file name is formed by plain concatenation, so sPathEDI must already end with a
            ' path separator for BAPLIE.txt to land inside the folder.
            filename = sPathEDI & "BAPLIE.txt"

            ' Any earlier export is removed first, because every record below is appended when the
            ' file exists; leaving an old file would mix the two runs.
            If IO.File.Exists(filename) Then Kill(filename)

            SqlConn = Conn.OpenConnection(StrConn)

            ' Single quotes in the tax id are doubled before they are placed in the SQL literal.
            ' If no shipagent row matches, Rows(0) throws and the outer Catch shows the exception.
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipagentId.Text), "'", "''") & "'", "ship", SqlConn)
            dt = ds.Tables("ship")

            Conn.CloseConnection(SqlConn)

            ' Header fields are cut with Mid before gen.FullSpace receives the field width, e.g. a
            ' 15-character agent code keeps its first 13 characters.
            sshipagentCode = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)

            sVoyage = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)

            ' The invariant culture keeps the yyyyMMdd digits in the Gregorian calendar whatever
            ' the machine's regional settings are; the same date fills both date fields of the
            ' record.
            sAeta_date = dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)

            sVSSCallSign = gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7)
            sNationality = gen.FullSpace("", 5)
            sPlace = gen.FullSpace("", 5)
            sProcessing = gen.FullSpace(Trim(txProcessing.Text), 2)

            Dim cnt As Integer = 0
            ' The count of ticked rows is taken before the export loop so the loop can tell when
            ' it reaches the last ticked container.
            For i2 As Integer = 0 To lsCLIS.Items.Count - 1
                If lsCLIS.Items.Item(i2).Checked Then
                    cnt = cnt + 1
                End If
            Next
            Dim intrecords As Integer = 0

            ' All per-container fields are declared inside the loop, so each container starts from
            ' empty values and nothing carries over from the previous one.
            For i2 As Integer = 0 To lsCLIS.Items.Count - 1
                Dim sSqlBL As String = ""
                Dim sMessage_id As String = "N"
                Dim sBl_No As String = ""
                Dim supContainer_No As String = ""
                Dim sTax_id As String = ""
                Dim sPort As String = ""
                Dim sPortLoading As String = ""
                Dim sDepartureToU As String = ""
                Dim sPlaceDelivery As String = ""
                Dim sShed_No As String = ""
                Dim sPortToU As String = ""
                Dim sDestination As String = ""
                Dim sPlaceReceipt As String = ""
                Dim sStorage_Space As String = ""
                Dim sSecondCallsign As String = ""
                Dim sSecondVoyage As String = ""
                Dim sType As String = ""
                Dim sAction As String = ""
                Dim sStatus As String = ""
                Dim sContType As String = ""
                Dim sSOC As String = ""
                Dim sTemperature As String = "'"
                Dim sOHeight As String = ""
                Dim sOLength As String = ""
                Dim sOWidth As String = ""
                Dim sBreadth As String = ""
                Dim sImo As String = ""
                Dim szeroGwt As String = ""
                Dim sGwtDec As String = ""
                Dim sWeightu2 As String = ""
                Dim str As String = ""
                Dim sShipagentName As String = ""
                Dim sShipagent_code As String = ""
                Dim sReserve As String = ""
                Dim sLeft_right As String = ""

                If lsCLIS.Items.Item(i2).Checked Then
                    Dim splusGwt As String

                    Try
                        ' Only the first 12 characters of the second column are used as the
                        ' container number, both for the query and in the record.
                        supContainer_No = Mid(lsCLIS.Items.Item(i2).SubItems(1).Text, 1, 12)

                        SqlConn = Conn.OpenConnection("")

                        ' The lookup uses the reference number on the form together with the
                        ' container number, with quotes doubled in both values.
                        sSqlBL = "Select * from baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(supContainer_No, "'", "''") & "'"

                        ds = Conn.SelectDataset(sSqlBL, "SelBL", SqlConn)
                        dt = ds.Tables("SelBL")
                        Conn.CloseConnection(SqlConn)

                        ' If several rows match, each row overwrites the fields and the last row's
                        ' values reach the record. If none match, the fields stay empty and the
                        ' sTax_id check after the loop stops the export.
                        For Each dr In dt.Rows
                            supContainer_No = gen.FullSpace(supContainer_No, 12)

                            ' A blank or literal "0" weight is refused. Any other value is
                            ' formatted with two decimals and split on the decimal point.
                            If Trim(dr("gwt").ToString) = "" OrElse dr("gwt").ToString = "0" Then
                                MsgBox("Container No. : " & supContainer_No & " Gross Weigth ไม่บันทึกค่า กรุณาแก้ไข")
                                If IO.File.Exists(filename) Then Kill(filename)
                                Exit Sub
                            Else
                                splusGwt = gen.FormatNumber(dr("gwt").ToString, "2")
                                Dim sString() As String = Split(splusGwt, ".")
                                Dim i3 As Integer = UBound(sString)

                                ' With a point present, the integer part goes into a 12-wide field
                                ' and at most three decimal characters go through gen.FullZero to
                                ' width 3. Example: a formatted "1234.50" splits into "1234" and
                                ' "50". Without a point the decimals become "000".
                                If i3 > 0 Then
                                    szeroGwt = gen.FullSpaceFront(sString(0), 12)
                                    sGwtDec = gen.FullZero(Mid(sString(1), 1, 3), 3)
                                Else
                                    szeroGwt = gen.FullSpaceFront(sString(0), 12)
                                    sGwtDec = "000"
                                End If
                            End If

                            ' Each required column is checked the same way: a blank value shows a
                            ' message naming the container, deletes the file and returns;
                            ' otherwise the value is sized to its field width.
                            If Trim(dr("wt_unit").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Weight Unit is Null กรุณาแก้ไข")
                                If IO.File.Exists(filename) Then Kill(filename)
                                Exit Sub
                            Else
                                sWeightu2 = gen.FullSpace(dr("wt_unit").ToString, 3)
                            End If

                            If Trim(dr("container_sizetype").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Container Size&&Type ไม่บันทึกค่า กรุณาแก้ไข")
                                If IO.File.Exists(filename) Then Kill(filename)
                                Exit Sub
                            Else
                                sType = gen.FullSpace(dr("container_sizetype").ToString, 4)
                            End If

                            sBl_No = gen.FullSpace(dr("bl_no").ToString, 35)

                            ' Stowage position is optional here and only enforced later, when the
                            ' processing indicator is 23.
                            sStorage_Space = gen.FullSpace(Trim(dr("stowage_position").ToString), 7)

                            If Trim(dr("pol").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " POL ไม่บันทึกค่า กรุณาแก้ไข")
                                If IO.File.Exists(filename) Then Kill(filename)
                                Exit Sub
                            Else
                                sPortLoading = gen.FullSpace(dr("pol").ToString, 5)
                            End If

                            If Trim(dr("original_pol").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Origin ไม่บันทึกค่า กรุณาแก้ไข")
                                If IO.File.Exists(filename) Then Kill(filename)
                                Exit Sub
                            Else
                                sDepartureToU = gen.FullSpace(dr("original_pol").ToString, 5)
                            End If

                            If Trim(dr("pod").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " POD ไม่บันทึกค่า กรุณาแก้ไข")
                                If IO.File.Exists(filename) Then Kill(filename)
                                Exit Sub
                            Else
                                sPort = gen.FullSpace(dr("pod").ToString, 5)
                            End If

                            sPortToU = gen.FullSpace(dr("transit_pod").ToString, 5)
                            sDestination = gen.FullSpace(dr("final_port").ToString, 5)
                            sPlaceReceipt = gen.FullSpace(dr("receipt_place").ToString, 5)
                            sPlaceDelivery = gen.FullSpace(dr("delivery_place").ToString, 5)

                            If Trim(dr("container_opt_tax_id").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Container Operator ไม่บันทึกค่า กรุณาแก้ไข")
                                If IO.File.Exists(filename) Then Kill(filename)
                                Exit Sub
                            Else
                                sTax_id = gen.FullSpace(dr("container_opt_tax_id").ToString, 13)
                            End If

                            sSOC = gen.FullSpace(dr("container_material").ToString, 1)

                            If Trim(dr("status").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Container Status Code ไม่บันทึกค่า กรุณาแก้ไข")
                                If IO.File.Exists(filename) Then Kill(filename)
                                Exit Sub
                            Else
                                sStatus = gen.FullSpace(dr("status").ToString, 1)
                            End If

                            ' This field combines the reefer temperature, given to
                            ' gen.FullSpaceFront with width 3, and the message status, given to
                            ' gen.FullSpace with width 1, for four characters in all.
                            sTemperature = gen.FullSpaceFront(dr("reefer_temperature").ToString, 3) & gen.FullSpace(dr("msg_status").ToString, 1)
                            sImo = gen.FullSpace(Mid(dr("imo_class").ToString, 1, 3), 3)
                            sOHeight = gen.FullSpace(dr("overheight").ToString, 3)
                            sOLength = gen.FullSpace(dr("overlength").ToString, 3)
                            sOWidth = gen.FullSpace(dr("overwidth_right").ToString, 3)
                            sBreadth = gen.FullSpace(dr("overwidth_left").ToString, 3)
                            sLeft_right = gen.FullSpace("", 1)

                            ' The second vessel call sign and voyage are cut to 7 and 10
                            ' characters, the same widths as the header call sign and voyage.
                            sSecondCallsign = gen.FullSpace(Mid(dr("second_vessel_callsign").ToString, 1, 7), 7)
                            sSecondVoyage = gen.FullSpace(Mid(dr("second_voyage_no").ToString, 1, 10), 10)

                            SqlConn = Conn.OpenConnection(StrConn)

                            ' A second shipagent lookup uses the container operator's tax id
                            ' (trimmed of the sizing added above) to get that operator's code and
                            ' name. A missing row throws and is handled by the per-container
                            ' Catch.
                            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(sTax_id), "'", "''") & "'", "shipcnee", SqlConn)
                            dt = ds.Tables("shipcnee")

                            Conn.CloseConnection(SqlConn)

                            sShipagent_code = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
                            sShipagentName = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_name").ToString, 1, 50), 50)

                            sContType = gen.FullSpace(dr("container_type").ToString, 2)
                            sAction = gen.FullSpace(Mid(dr("container_action").ToString, 1, 1), 1)
                            sReserve = gen.FullSpace("", 3)

                            ' Line breaks are removed from the remark so it cannot split the
                            ' record across lines; then it is cut to 21 characters.
                            str = Replace(Trim(dr("freetext_remark").ToString), vbCrLf, "")
                            str = Replace(str, Chr(13), "")
                            str = Replace(str, Chr(10), "")
                            str = gen.FullSpace(Mid(str, 1, 21), 21)

                            If Trim(dr("shed_number").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Shed No. ไม่บันทึกค่า กรุณาแก้ไข")
                                If IO.File.Exists(filename) Then Kill(filename)
                                Exit Sub
                            Else
                                sShed_No = gen.FullSpace(dr("shed_number").ToString, 4)
                            End If
                        Next

                        ' The record counter rises once per ticked container that reaches this
                        ' point, whether or not its query returned rows.
                        intrecords = intrecords + 1

                        If cnt = intrecords Then
                            sMessage_id = "Y"
                        End If

                        ' This second set of checks stops the export if a required field is still
                        ' empty, which happens when the container query returned no rows.
                        If sTax_id = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Container Operator ก่อน Export Data ")
                            If IO.File.Exists(filename) Then Kill(filename)
                            Exit Sub
                        ElseIf sPortLoading = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า POL ก่อน Export Data ")
                            If IO.File.Exists(filename) Then Kill(filename)
                            Exit Sub
                        ElseIf sDepartureToU = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Place Origin ก่อน Export Data ")
                            If IO.File.Exists(filename) Then Kill(filename)
                            Exit Sub
                        ElseIf sPort = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า POD ก่อน Export Data ")
                            If IO.File.Exists(filename) Then Kill(filename)
                            Exit Sub
                        ElseIf sShed_No = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Shed No. ก่อน Export Data ")
                            If IO.File.Exists(filename) Then Kill(filename)
                            Exit Sub
                        ElseIf sType = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Container Size Type  ก่อน Export Data ")
                            If IO.File.Exists(filename) Then Kill(filename)
                            Exit Sub
                        ElseIf sStatus = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Container Status Code ก่อน Export Data ")
                            If IO.File.Exists(filename) Then Kill(filename)
                            Exit Sub

                        ElseIf szeroGwt = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Gross Weight ก่อน Export Data ")
                            If IO.File.Exists(filename) Then Kill(filename)
                            Exit Sub
                        ElseIf sWeightu2 = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Gross Weight Unit ก่อน Export Data ")
                            If IO.File.Exists(filename) Then Kill(filename)
                            Exit Sub
                        End If

                        ' For processing indicator 23 a stowage position is required; the value is
                        ' trimmed because the sized field may hold only spaces.
                        If txProcessing.Text = "23" Then
                            If Trim(sStorage_Space) = "" Then
                                MsgBox("Container No : " & supContainer_No & " Processing Indicator เป็น Import กรุณาใส่ค่า Stowage Position ก่อน Export Data ")
                                If IO.File.Exists(filename) Then Kill(filename)
                                Exit Sub
                            End If
                        End If

                        ' Field order and widths define the record layout; inserting, dropping or
                        ' resizing any part shifts every field after it.
                        StrON = sshipagentCode & sVoyage & sAeta_date & sAeta_date & supContainer_No & szeroGwt & sGwtDec & sWeightu2 & sType & sVSSCallSign & sPlace & sNationality & sBl_No
                        StrON = StrON & sStorage_Space & sPortLoading & sDepartureToU & sPort & sPortToU & sDestination & sPlaceReceipt & sPlaceDelivery & sShipagent_code & sSOC & sStatus
                        StrON = StrON & sTemperature & sImo & sOHeight & sOLength & sOWidth & sBreadth & sLeft_right & sSecondCallsign & sSecondVoyage & sShipagentName
                        StrON = StrON & sContType & sAction & sReserve & str & sProcessing & sShed_No

                        ' +++++++++++++++ check existing file ++++++++++++++++++ 
                        If IO.File.Exists(filename) Then
                            ' The first record creates the file and later records are appended to
                            ' it, which is why an old file is deleted before the loop.
                            Call Wlog.AppendLog(filename, StrON)
                        Else
                            Call Wlog.WriteLog(filename, StrON)
                        End If
                    Catch ex1 As Exception
                        ' Any error for one container shows only its container number, removes
                        ' the file and stops the export.
                        MsgBox(supContainer_No)
                        If IO.File.Exists(filename) Then Kill(filename)
                        Exit Sub
                    End Try
                End If
            Next

            ' The completion messages are shown only when the shared sXML flag is False.
            If sXML = False Then
                MsgBox("Export File Complete : " & intrecords.ToString & "  Container(s)")
                MsgBox("Export File To : " & filename & " Already")
            End If
        Catch ex As Exception
            ' Errors outside the per-container block, such as a failed folder creation or agent
            ' lookup, show the full exception text and leave any file as it is.
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub txSContainer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txSContainer.KeyDown
        ' Pressing Enter in the search box runs the search button handler with this event's sender
        ' and arguments.
        If e.KeyCode = Keys.Enter Then btSearch_Click(sender, e)
    End Sub

    Private Sub lsSubDet_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsSubDet.ColumnClick
        ' The sorter is attached on each click. Clicking the current sort column reverses its
        ' order; clicking another column sorts that column ascending.
        Me.lsSubDet.ListViewItemSorter = Me.lvwColumnSorter
        If e.Column = Me.lvwColumnSorter.SortColumn Then
            If Me.lvwColumnSorter.Order = SortOrder.Ascending Then
                Me.lvwColumnSorter.Order = SortOrder.Descending
            Else
                Me.lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            Me.lvwColumnSorter.SortColumn = e.Column
            Me.lvwColumnSorter.Order = SortOrder.Ascending
        End If
        Me.lsSubDet.Sort()
    End Sub

    Private Sub frmCLIS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        ' sReferenceNo is a shared value set before the form opens. When it is present, the form
        ' fields and grid are filled for that reference.
        If sReferenceNo <> "" Then
            Call SetDataToUI(sReferenceNo)
            Call Set_DataGrid(sReferenceNo)
        End If
        ' Clearing the shared reference means the next opening of the form does not reload this
        ' record unless a caller sets it again.
        sReferenceNo = ""
    End Sub
End Class
