' Builds and shows a Crystal Reports transshipment or transit declaration for the reference number
' in sReferenceNo, and lets the user page, zoom, print, refresh and export it to Excel. The
' Preview button calls SetReport, which reads header rows from tship_edi and item rows from
' tship_imp_edi. For each item it adds port, shed, country, tariff unit, export-leg and permit
' lookups, collects everything into two lists of row objects, and binds them to named tables of a
' .rpt file. The navigation, zoom, print and export handlers all act on whatever document
' crvDisplay currently holds, so they only have content after a successful preview. Each query
' opens the shared SqlConn and closes it again, with SQL text built by concatenating values passed
' through SqlText.
Imports System.Windows.Forms.MessageBox
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Data.OleDb
Imports TarCode.Barcode.Control
Imports TarCode.Barcode.Base


Public Class Frm_TSHIPReport

    Public FormSel1 As String
    Public FormSel2 As String
    Public FormSel3 As String
    Dim Conn As New Cls_connection(StrConn)
    Dim Wlog As New Cls_WriteFile
    Dim gen As New cls_generate
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = "" 'Update Data In ListView Control
    ''' <summary>
    ''' Default path only. SetReport reassigns it once per header row, so the TranshipmentType of
    ''' the last header row decides which .rpt file is loaded.
    ''' </summary>
    Dim CurrentTSHIPReports1 As String = My.Application.Info.DirectoryPath & "\TransshipmentReport.rpt"
    Dim CurrentTSHIPReports2 As String = My.Application.Info.DirectoryPath & "\TransitReport.rpt"

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. AB'C becomes
    ''' AB''C. It does nothing else to the value, so callers still wrap it in quotes themselves.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Keys with codes below Space (Back, Tab, Enter, Escape, Shift, Ctrl and similar) pass False
    ''' to DropList and stop there. Any other key passes True and sets a 250-pixel list height, but
    ''' only when the list is not already dropped.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)

        With cbo
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
                Exit Function
            End If

            If Not .DroppedDown Then
                .DropDownHeight = 250
                DropList(cbo, True)
            End If
        End With
    End Function

    ''' <summary>
    ''' Binds the combo to the whole result table. DataSource is set before DisplayMember and
    ''' ValueMember so the members resolve against that table. On any exception the connection is
    ''' closed and the error is swallowed, leaving the combo as it was.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)


        End Try
    End Function

    ''' <summary>
    ''' Every row overwrites cb_name.Text, so the last row's display_name value wins. An empty
    ''' result leaves the text unchanged. Errors are swallowed after closing the connection.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim AnyDr As DataRow
            Dim Anydt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Anydt = sSQLrec.Tables(table_name)

            For Each AnyDr In Anydt.Rows

                cb_name.Text = AnyDr(display_name).ToString

            Next

            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)

        End Try
    End Function

    ''' <summary>
    ''' Same last-row-wins fill as Set_Dropdown2, but also copies value_name into the given text
    ''' box. It does not set ValueMember.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim AnyDr As DataRow
            Dim Anydt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Anydt = sSQLrec.Tables(table_name)

            For Each AnyDr In Anydt.Rows
                cb_name.Text = AnyDr(display_name).ToString
                txt_name.Text = AnyDr(value_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception

            Conn.CloseConnection(SqlConn)

        End Try
    End Function

    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The viewer's own toolbar is hidden so that the form's buttons and zoom combo are the
        ' only controls driving it.
        With crvDisplay
            .ShowGroupTreeButton = False
            .ShowCloseButton = False
            .ShowExportButton = False
            .ShowGotoPageButton = False
            .ShowPageNavigateButtons = False
            .ShowPrintButton = False
            .ShowRefreshButton = False
            .ShowTextSearchButton = False
            .ShowZoomButton = False
        End With

        With cboZoom
            .Items.Add("50%")
            .Items.Add("75%")
            .Items.Add("100%")
            .Items.Add("200%")
            .Items.Add("300%")
            ' Setting index 2 raises cboZoom_SelectedIndexChanged, which applies 100% zoom. The
            ' order of the Add calls above must match the Select Case in that handler.
            .SelectedIndex = 2
        End With

        ' Page box and label start at page 1. The label is always rebuilt as the same prefix text
        ' followed by the viewer's current page number.
        Me.txtPage.Text = "1"
        Me.lblPage.Text = "หน้าที่ : 1"

    End Sub

    Private Sub cmdMoveFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveFirst.Click

        With crvDisplay
            .ShowFirstPage()
            ' The label is read back from the viewer after the move instead of being computed, so
            ' it shows the page the viewer actually landed on.
            Me.lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With

    End Sub

    Private Sub cmdMovePrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMovePrevious.Click

        With crvDisplay
            .ShowPreviousPage()
            Me.lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With

    End Sub

    Private Sub cmdMoveNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveNext.Click

        With crvDisplay
            .ShowNextPage()
            Me.lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With

    End Sub

    Private Sub cmdMoveLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveLast.Click

        With crvDisplay
            .ShowLastPage()
            Me.lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With

    End Sub

    Private Sub cmdGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoTo.Click

        Try
            If Me.txtPage.Text <> "" Then
                ' CInt throws on non-numeric text such as "abc", which lands in the catch below.
                ' It rounds fractional input, so "2.6" goes to page 3.
                crvDisplay.ShowNthPage(CInt(Me.txtPage.Text))
                Me.lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString
                Exit Sub
            Else
                ' Empty box: shows an information message and returns focus to the box without
                ' moving the viewer.
                MessageBox.Show("กรุณาป้อนหมายเลขหน้าก่อน !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtPage.Focus()
            End If
        Catch ex As Exception

            ' Reached for text CInt cannot convert. The text is selected so the user can retype it
            ' directly.
            MessageBox.Show("กรุณาป้อนหมายเลข เป็นตัวเลข !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.txtPage.Focus()
            Me.txtPage.SelectAll()
        End Try

    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        crvDisplay.PrintReport()

    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click

        ' Re-runs the viewer's refresh on the current document and then resyncs the page label,
        ' since a refresh can change the page shown.
        crvDisplay.RefreshReport()
        Me.lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString

    End Sub

    Private Sub cboZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboZoom.SelectedIndexChanged

        With crvDisplay
            ' Index maps to the items added in Load: 0 is 50, 1 is 75, 2 is 100, 3 is 200 and 4 is
            ' 300 percent.
            Select Case cboZoom.SelectedIndex
                Case 0
                    .Zoom(50)
                Case 1
                    .Zoom(75)
                Case 2
                    .Zoom(100)
                Case 3
                    .Zoom(200)
                Case 4
                    .Zoom(300)
            End Select
        End With

    End Sub

    Private Sub SetReport()
        ' remark_list gets one tship_ediRow per header row and feeds the report's tship_ediRow
        ' table. remark_H_list gets one tship_bl_edi per import item and feeds the bl_edi table.
        Dim remark_list As New List(Of tship_ediRow)
        Dim remark_H_list As New List(Of tship_bl_edi)
        Try
            Dim seq As String
            Dim reportFilePath As String = ""
            Dim myReport As CrystalDecisions.CrystalReports.Engine.ReportDocument
            SqlConn = Conn.OpenConnection("")
            Dim SQL As String = "Select * From tship_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "'"
            sSQLrec = Conn.SelectDataset(SQL, "tship_edi", SqlConn)
            dt = sSQLrec.Tables("tship_edi")
            ' The connection is closed right after the fill; the loop below works on the detached
            ' DataTable held in the class field dt.
            Conn.CloseConnection(SqlConn)
            For Each dr In dt.Rows
                Dim hman As New tship_ediRow
                Dim sql_remark As String = ""
                hman.reference_no = sReferenceNo
                hman.tship_dec_no = dr("tship_dec_no").ToString
                hman.TranshipmentType = dr("TranshipmentType").ToString
                hman.ProcessingIndicator = dr("ProcessingIndicator").ToString
                hman.ApplicantTaxno = dr("ApplicantTaxno").ToString
                ' Property names do not match their sources. ApplicantNameEN takes the Thai name,
                ' ApplicantAddress takes address plus district, ApplicantDistrict takes
                ' subprovince plus province, and ApplicantSubprovince takes the postcode. Branch,
                ' province, postcode and country come from the form's text boxes. The report
                ' layout depends on this mapping rather than on the names.
                hman.ApplicantNameEN = dr("ApplicantNameTH").ToString
                hman.ApplicantAddress = dr("ApplicantAddress").ToString + " " + dr("ApplicantDistrict").ToString
                hman.ApplicantDistrict = dr("ApplicantSubprovince").ToString + " " + dr("ApplicantProvince").ToString
                hman.ApplicantSubprovince = dr("ApplicantPostcode").ToString
                hman.ApplicantBranch = txSP.Text
                hman.ApplicantProvince = txSP1.Text
                hman.ApplicantPostcode = txSP2.Text
                hman.ApplicantCountry = txAEO.Text
                hman.Jobno = dr("Jobno").ToString
                remark_list.Add(hman)

                ' A trimmed value of "1" selects TransshipmentReport.rpt. Anything else, including
                ' an empty value, selects TransitReport.rpt.
                If Trim(hman.TranshipmentType) = "1" Then
                    CurrentTSHIPReports1 = My.Application.Info.DirectoryPath & "\TransshipmentReport.rpt"
                Else
                    CurrentTSHIPReports1 = My.Application.Info.DirectoryPath & "\TransitReport.rpt"
                End If

                ' A Code39 image is only generated for a non-empty declaration number. Otherwise
                ' barcode is left unset, so the report gets no image for that row.
                If hman.tship_dec_no = "" Then
                Else
                    Dim bc As New Linear
                    bc.BarcodeType = LinearBarcode.Code39
                    bc.Valid_Data = hman.tship_dec_no
                    Dim b() As Byte = bc.drawToBytes()
                    hman.barcode = b

                End If

                SqlConn = Conn.OpenConnection("")
                Dim ds As New DataSet
                Dim dt As New DataTable
                ' This query is not filtered by item. Every tship_bl_edi row of the reference is
                ' summed into each header row's amount. The local ds and dt shadow the class
                ' fields for the rest of this loop body.
                Dim Sqlremark As String = " Select * from tship_bl_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "'"
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(Sqlremark, "Remark", SqlConn)
                dt = ds.Tables("Remark")
                Dim wdValue As Decimal = 0
                Dim currency As String = ""
                For Each AnyRow In dt.Rows
                    Try
                        ' Each value is rounded to two decimals by formatting, then parsed back
                        ' and added. For example, "1234.567" becomes "1,234.57" and adds 1234.57.
                        ' Empty or non-numeric values throw inside CDec and are skipped, leaving
                        ' the sum unchanged.
                        wdValue += CDbl(CDec(AnyRow("InvoiceValueForeign").ToString).ToString("##,###.#0"))
                    Catch ex As Exception
                        wdValue = wdValue

                    End Try
                    ' Currency is overwritten on every row, so the last row's code is the one
                    ' printed, even if rows differ.
                    currency = AnyRow("InvoiceCurrencyCode").ToString
                Next
                ' A zero total, including the case where there are no rows or every row failed to
                ' parse, prints nothing. Otherwise, 1234.5 with code USD gives "1,234.50  USD".
                ' Because the integer part of the format has no 0 digit, 0.5 gives ".50  USD".
                If wdValue = 0 Then

                    hman.Amt = ""
                Else
                    hman.Amt = wdValue.ToString("##,###.#0") + "  " + currency
                End If
                Conn.CloseConnection(SqlConn)
            Next

            Dim Seq_no As Integer = 0
            Dim mblnew As String = ""
            ' ItemNo is cast to int so that item 10 sorts after item 9. A non-numeric ItemNo makes
            ' the query fail, and the catch then ends the report.
            Dim SQLkey As String = "Select * From tship_imp_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "' order by CAST(ItemNo AS int)"
            sSQLrec = Conn.SelectDataset(SQLkey, "hman_bl_edi", SqlConn)
            dt = sSQLrec.Tables("hman_bl_edi")

            ' With no item rows the sub returns before binding anything. The collected header rows
            ' are dropped and the viewer keeps its previous report.
            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    Dim hold_bl As New tship_bl_edi
                    Dim sql_remark_ex As String = ""

                    hold_bl.reference_no = sReferenceNo
                    hold_bl.item_no = dr("ItemNo").ToString
                    ' Seq is kept as raw text and later spliced unquoted into the tship_exp_edi
                    ' query as a number.
                    seq = dr("Seq").ToString

                    ' Without a master number the label carries only bl_no. With one, for example
                    ' mbl M1 and bl B2, the label ends in M1/B2.
                    If dr("mbl_no").ToString = "" Then
                        hold_bl.bl_no_im = "ใบตราส่งของถ่ายลำ (ต้นทาง) เลขที่ " & dr("bl_no").ToString
                    Else
                        hold_bl.bl_no_im = "ใบตราส่งของถ่ายลำ (ต้นทาง) เลขที่ " & dr("mbl_no").ToString & "/" & dr("bl_no").ToString
                    End If
                    hold_bl.ModeofTransport_im = dr("ModeofTransport").ToString
                    hold_bl.VesselName_im = dr("VesselName").ToString
                    hold_bl.pack_im = dr("Package").ToString
                    hold_bl.packU_im = dr("PackageUnit").ToString
                    hold_bl.GrossWeight_im = dr("GrossWeight").ToString
                    hold_bl.GrossWeightU_im = dr("GrossWeightUnit").ToString
                    hold_bl.ShippingMarks = dr("ShippingMarks").ToString
                    ' CDate on the text throws for an empty or unparseable date. That exception
                    ' aborts the whole report through the outer catch, not just this row.
                    hold_bl.ArrivalDate_im = CDate(dr("ArrivalDate").ToString).ToString("dd-MM-yyyy")

                    Dim ds As New DataSet
                    Dim dt As New DataTable
                    Dim Sqlremark As String = " Select * from tship_bl_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '" & SqlText(hold_bl.item_no) & "'"
                    SqlConn = Conn.OpenConnection("")
                    ds = Conn.SelectDataset(Sqlremark, "Remark", SqlConn)
                    dt = ds.Tables("Remark")
                    ' If several remark rows match, the last one wins. If none match, Remark stays
                    ' unset.
                    For Each AnyRow In dt.Rows
                        hold_bl.Remark = AnyRow("Remark").ToString
                    Next
                    Conn.CloseConnection(SqlConn)

                    ' Each of the port, shed and country lookups keeps the last matching row and
                    ' leaves its property unset when the code has no match.
                    Sqlremark = " Select * from port where port_code = '" & SqlText(dr("POD").ToString) & "'"
                    SqlConn = Conn.OpenConnection("")
                    ds = Conn.SelectDataset(Sqlremark, "ports", SqlConn)
                    dt = ds.Tables("ports")
                    For Each AnyRow In dt.Rows
                        hold_bl.POD_im = AnyRow("port_code").ToString & " - " & AnyRow("port_name").ToString
                    Next
                    Conn.CloseConnection(SqlConn)
                    Sqlremark = " Select * from port_lodgement where lodgement_code = '" & SqlText(dr("ShedNo").ToString) & "'"
                    SqlConn = Conn.OpenConnection("")
                    ds = Conn.SelectDataset(Sqlremark, "shed", SqlConn)
                    dt = ds.Tables("shed")
                    For Each AnyRow In dt.Rows
                        hold_bl.shedno_im = AnyRow("lodgement_code").ToString & " " & AnyRow("lodgement_name").ToString
                    Next
                    Conn.CloseConnection(SqlConn)
                    Sqlremark = " Select * from country where country_code = '" & SqlText(dr("OriginCountry").ToString) & "'"
                    SqlConn = Conn.OpenConnection("")
                    ds = Conn.SelectDataset(Sqlremark, "country", SqlConn)
                    dt = ds.Tables("country")
                    For Each AnyRow In dt.Rows
                        hold_bl.OriginCountry = AnyRow("country_code").ToString & " ( " & AnyRow("country_name").ToString & " )"
                    Next
                    Conn.CloseConnection(SqlConn)

                    Sqlremark = " Select * from tship_bl_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '" & SqlText(hold_bl.item_no) & "'"
                    SqlConn = Conn.OpenConnection("")
                    ds = Conn.SelectDataset(Sqlremark, "tship_bl_edi", SqlConn)
                    dt = ds.Tables("tship_bl_edi")
                    For Each AnyRow In dt.Rows
                        ' For each matching row, G_UNIT is looked up in REFTRS on the still-open
                        ' SqlConn and appended after a slash. A code with no unit row ends in a
                        ' bare slash, such as "01/". With several bl_edi rows, the last row's
                        ' values remain.
                        hold_bl.GoodsDescEN = AnyRow("GoodsDescEN").ToString & " , " & AnyRow("GoodsDescTH").ToString
                        hold_bl.Tariff = AnyRow("TariffCode").ToString
                        hold_bl.Statistic = AnyRow("StatisticalCode").ToString

                        Dim ds_stat As New DataSet
                        Dim dt_stat As New DataTable
                        Dim str_stat = "Select * from REFTRS where TAR_CL = '" & SqlText(hold_bl.Tariff) & "' and TAR_ST = '" & SqlText(hold_bl.Statistic) & "'"
                        ds_stat = Conn.SelectDataset(str_stat, "statU", SqlConn)
                        dt_stat = ds_stat.Tables("statU")
                        Dim stat As String = ""
                        For Each AnyRow_stat In dt_stat.Rows
                            stat = AnyRow_stat("G_UNIT").ToString
                        Next

                        hold_bl.Statistic = hold_bl.Statistic + "/" + stat

                    Next


                    Conn.CloseConnection(SqlConn)

                    SqlConn = Conn.OpenConnection("")
                    ' Seq is not quoted. An empty Seq leaves nothing after the equals sign, the
                    ' query fails, and the catch ends the report with a message.
                    sql_remark_ex = "Select * From tship_exp_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '" & SqlText(hold_bl.item_no) & "' and Seq = " & seq & ""
                    ds = Conn.SelectDataset(sql_remark_ex, "hman_cont_det", SqlConn)
                    dt = ds.Tables("hman_cont_det")
                    Conn.CloseConnection(SqlConn)
                    ' For Each captured dt.Rows when the loop began, so reassigning dt to the
                    ' port, shed and country tables inside does not disturb this loop. Each export
                    ' row overwrites the _ex fields and item_no, so the last row wins.
                    For Each AnyRow In dt.Rows
                        hold_bl.reference_no = sReferenceNo
                        hold_bl.item_no = AnyRow("ItemNo").ToString
                        If AnyRow("mbl_no").ToString = "" Then
                            hold_bl.bl_no_ex = "ใบตราส่งของถ่ายลำ (ปลายทาง) เลขที่ " & AnyRow("bl_no").ToString
                        Else
                            hold_bl.bl_no_ex = "ใบตราส่งของถ่ายลำ (ปลายทาง) เลขที่ " & AnyRow("mbl_no").ToString & "/" & AnyRow("bl_no").ToString
                        End If
                        hold_bl.VesselName_ex = AnyRow("VesselName").ToString
                        hold_bl.pack_ex = AnyRow("Package").ToString
                        hold_bl.packU_ex = AnyRow("PackageUnit").ToString
                        hold_bl.GrossWeight_ex = AnyRow("GrossWeight").ToString
                        hold_bl.GrossWeightU_ex = AnyRow("GrossWeightUnit").ToString
                        ' Same CDate rule as ArrivalDate: a bad or empty DepartureDate aborts the
                        ' report.
                        hold_bl.DepartureDate_ex = CDate(AnyRow("DepartureDate").ToString).ToString("dd-MM-yyyy")

                        Sqlremark = " Select * from port where port_code = '" & SqlText(AnyRow("POL").ToString) & "'"
                        SqlConn = Conn.OpenConnection("")
                        ds = Conn.SelectDataset(Sqlremark, "ports", SqlConn)
                        dt = ds.Tables("ports")
                        For Each portRow In dt.Rows
                            hold_bl.POL_ex = portRow("port_code").ToString & " - " & portRow("port_name").ToString
                        Next
                        Conn.CloseConnection(SqlConn)
                        Sqlremark = " Select * from port_lodgement where lodgement_code = '" & SqlText(AnyRow("ShedNo").ToString) & "'"
                        SqlConn = Conn.OpenConnection("")
                        ds = Conn.SelectDataset(Sqlremark, "shed", SqlConn)
                        dt = ds.Tables("shed")
                        For Each shedRow In dt.Rows
                            hold_bl.shedno_ex = shedRow("lodgement_code").ToString & " " & shedRow("lodgement_name").ToString
                        Next
                        Conn.CloseConnection(SqlConn)
                        Sqlremark = " Select * from country where country_code = '" & SqlText(AnyRow("DestinationCountry").ToString) & "'"
                        SqlConn = Conn.OpenConnection("")
                        ds = Conn.SelectDataset(Sqlremark, "country", SqlConn)
                        dt = ds.Tables("country")
                        For Each countryRow In dt.Rows
                            hold_bl.DestinationCountry = countryRow("country_code").ToString & " ( " & countryRow("country_name").ToString & " )"
                        Next
                        Conn.CloseConnection(SqlConn)


                    Next

                    'Permit
                    SqlConn = Conn.OpenConnection("")
                    Dim sql_str As String = ""
                    Dim permit As String = ""
                    sql_str = "Select * From tship_permit_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "' and ItemNo = '" & SqlText(hold_bl.item_no) & "'"
                    ds = Conn.SelectDataset(sql_str, "hman_cont_permit", SqlConn)
                    dt = ds.Tables("hman_cont_permit")
                    For Each AnyRow In dt.Rows
                        ' Permit numbers are joined with ", ", so P1 and P2 give "P1, P2". A blank
                        ' first number is simply replaced by the next one. The joined list is
                        ' stored in ModeofTransport_ex, which is where the report reads it.
                        If Trim(permit) = "" Then
                            permit = AnyRow("PermitNo").ToString
                        Else
                            permit = permit + ", " + AnyRow("PermitNo").ToString
                        End If
                    Next
                    hold_bl.ModeofTransport_ex = permit
                    Conn.CloseConnection(SqlConn)

                    remark_H_list.Add(hold_bl)

                Next
            Else
                Exit Sub
            End If

            Conn.CloseConnection(SqlConn)

            myReport = New CrystalDecisions.CrystalReports.Engine.ReportDocument

            ' The file loaded is the one last chosen in the header loop. The table names passed to
            ' Database.Tables must match those defined in that .rpt, or binding throws.
            myReport.Load(CurrentTSHIPReports1)
            myReport.SetDataSource(remark_list)
            myReport.Database.Tables("ZenneLin_tship_ediRow").SetDataSource(remark_list)
            myReport.Database.Tables("ZenneLin_tship_bl_edi").SetDataSource(remark_H_list)
            ' The previous document is captured before the viewer is pointed at the new one, and
            ' it is only closed and disposed after the swap, so the viewer never holds a disposed
            ' document.
            Dim oldReport As ReportDocument = TryCast(crvDisplay.ReportSource, ReportDocument)
            crvDisplay.ReportSource = myReport
            If oldReport IsNot Nothing Then
                oldReport.Close()
                oldReport.Dispose()
            End If
            crvDisplay.Show()

        Catch ex As Exception
            ' Any failure while building, such as a bad date, bad SQL or a missing .rpt, closes
            ' the connection and shows the message. The viewer keeps whatever it showed before.
            Conn.CloseConnection(SqlConn)
            MsgBox("Report Error : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' strWhere is appended raw, without SqlText, so the caller must supply valid SQL. The function
    ''' returns the "Show" column of the first row, or an empty string when there are no rows. There
    ''' is no Try, so query errors go to the caller.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim strKey As String = ""

        Dim strSelect As String = str_sql & strWhere

        SqlConn = Conn.OpenConnection("")

        sSQLrec = Conn.SelectDataset(strSelect, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)

        If dt.Rows.Count > 0 Then
            strKey = dt.Rows(0).Item("Show").ToString

        Else

        End If

        Conn.CloseConnection(SqlConn)

        Return strKey

    End Function

    Private Sub btExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcel.Click
        Try
            Dim crReportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim strFilePath As String = ""

            ' The file name follows sTrantype, not the TranshipmentType that chose the loaded
            ' report. For reference R1 and type "1" the name is R1_Transshipment_Manifest.xls.
            If sTrantype = "1" Then
                strFilePath = sReferenceNo + "_Transshipment_Manifest.xls"
            Else
                strFilePath = sReferenceNo + "_Transit_Manifest.xls"
            End If

            Dim DiskOpts As New CrystalDecisions.Shared.DiskFileDestinationOptions
            Dim XLSOpts As New CrystalDecisions.Shared.ExcelFormatOptions

            ' Joined by plain concatenation, so sPathXLS must already end with a path separator.
            DiskOpts.DiskFileName = sPathXLS & strFilePath
            ' Exports the document the viewer is showing. Before any preview the cast yields
            ' Nothing, ExportOptions throws, and the catch shows the error text.
            crReportDocument = CType(crvDisplay.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            ' These options are set on the shared document itself and remain on it after the
            ' export.
            With crReportDocument.ExportOptions
                .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                .ExportFormatType = CrystalDecisions.Shared.ExportFormatType.Excel
                .DestinationOptions = DiskOpts
                .FormatOptions = XLSOpts
            End With
            crReportDocument.Export()

            MsgBox("Export Excel Completed In Path : " & sPathXLS & strFilePath)

        Catch ex As Exception

            MsgBox("Export Excel Error : " & ex.ToString)
        End Try


    End Sub

    Private Sub btPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPreview.Click
        ' Every click re-queries the database and rebuilds both lists from scratch for the current
        ' sReferenceNo.
        SetReport()
    End Sub
End Class
