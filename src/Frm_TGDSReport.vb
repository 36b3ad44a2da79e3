' Builds and shows a transit container report for the reference number held in sReferenceNo and
' lets the user page through, zoom, print, refresh and export it. SetReport drives everything: it
' reads the tgds_edi rows and enriches each one with lookups against applicant, port, car type and
' province tables. It then reads the matching tgds_imp_edi rows and binds both lists to a Crystal
' Reports document shown in crvDisplay. The navigation, zoom and export handlers all act on
' whatever report SetReport last placed in the viewer. Every query opens and closes the shared
' SqlConn around itself, so no connection stays open between steps.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.IO

Public Class Frm_TGDSReport
    ''' <summary>
    ''' One connection helper built from StrConn serves every query in the form; each method opens a
    ''' fresh connection through it and closes it again.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim Wlog As New Cls_WriteFile
    Dim gen As New cls_generate
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Public FormSel1, FormSel2, FormSel3 As String
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    ''' <summary>
    ''' The report template is loaded from the application's own folder, so TransContainerReport.rpt
    ''' has to be deployed next to the executable or SetReport fails.
    ''' </summary>
    Dim CurrentTSHIPReports1 As String = My.Application.Info.DirectoryPath + "\TransContainerReport.rpt"
    Dim CurrentTSHIPReports2 As String = My.Application.Info.DirectoryPath + "\TransitReport.rpt"

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil; every query in this form that embeds a field or reference number passes it
    ''' through here first.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Key codes below 32 are control keys such as Backspace (8), Tab (9), Enter (13) and Escape
    ''' (27); they pass False to DropList, while any printable key opens the list at 250 pixels high
    ''' if it is not already dropped down.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode < 32 Then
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
    ''' Binds the combo box to the whole result table, so the user sees display_name and the code
    ''' reads value_name; any error is swallowed after closing the connection, leaving the combo box
    ''' unchanged.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox _
        , ByVal display_name As String _
            , ByVal value_name As String)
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
    ''' Writes each row's display_name value into the combo box text in turn, so after the loop the
    ''' text holds the last row's value, and with zero rows it keeps its previous text.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox _
        , ByVal display_name As String)
        Try
            Dim dtt As DataTable = New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtt = sSQLrec.Tables(table_name)

            For Each dr As DataRow In dtt.Rows
                cb_name.Text = dr(display_name).ToString()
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
    ''' Same last-row-wins pattern as Set_Dropdown2, but also copies value_name into the text box;
    ''' for three rows, both controls end up showing the third row.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox _
                                , ByVal display_name As String, ByVal txt_name As TextBox _
                                , ByVal value_name As String)
        Try
            Dim dtt As DataTable = New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtt = sSQLrec.Tables(table_name)

            For Each dr As DataRow In dtt.Rows
                cb_name.Text = dr(display_name).ToString()
                txt_name.Text = dr(value_name).ToString()
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' The viewer's built-in toolbar is switched off because the form supplies its own page, zoom,
    ''' print and refresh controls, which call the viewer directly.
    ''' </summary>
    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'funciton for hide the default windows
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

        ' funciton for support zoom
        With cboZoom
            .Items.Add("50%")
            .Items.Add("75%")
            .Items.Add("100%")
            .Items.Add("200%")
            .Items.Add("300%")
            ' Index 2 is the 100% entry; setting it raises cboZoom_SelectedIndexChanged, which
            ' applies Zoom(100) before the report is built.
            .SelectedIndex = 2
        End With

        txtPage.Text = "1"
        ' The page label and the page box both start at page 1 to match the viewer's position
        ' after loading.
        lblPage.Text = "หน้าที่ : 1"

        ' The report is built only after the controls are set up, so the first display already
        ' uses the chosen zoom.
        SetReport()

    End Sub

    Private Sub cmdMoveFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveFirst.Click
        With crvDisplay
            .ShowFirstPage()
            ' After each move the label is re-read from the viewer rather than counted here, so it
            ' stays correct at the first and last page, where the move does nothing.
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber().ToString()
        End With
    End Sub

    Private Sub cmdMovePrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMovePrevious.Click
        With crvDisplay
            .ShowPreviousPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber().ToString()
        End With
    End Sub

    Private Sub cmdMoveNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveNext.Click
        With crvDisplay
            .ShowNextPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber().ToString()
        End With
    End Sub

    Private Sub cmdMoveLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveLast.Click
        With crvDisplay
            .ShowLastPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber().ToString()
        End With
    End Sub

    ''' <summary>
    ''' An empty box gives a prompt; any non-numeric text makes the implicit conversion to the page
    ''' number throw, and the catch then selects the text so the user can retype it.
    ''' </summary>
    Private Sub cmdGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoTo.Click
        Try
            If txtPage.Text <> "" Then
                crvDisplay.ShowNthPage(txtPage.Text)
                lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber().ToString()
            Else
                MessageBox.Show("กรุณาป้อนหมายเลขหน้าก่อน !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPage.Focus()
            End If

        Catch ex As Exception
            MessageBox.Show("กรุณาป้อนหมายเลข เป็นตัวเลข !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPage.Focus()
            txtPage.SelectAll()
        End Try
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        crvDisplay.PrintReport()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        ' RefreshReport may change the page count, so the label is read back from the viewer
        ' afterwards.
        crvDisplay.RefreshReport()
        lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber().ToString()
    End Sub

    ''' <summary>
    ''' The case numbers match the order in which Form_Load added the zoom items; adding or
    ''' reordering items there means changing these cases to match.
    ''' </summary>
    Private Sub cboZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboZoom.SelectedIndexChanged
        With crvDisplay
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

    ''' <summary>
    ''' Any exception anywhere in this method is caught at the end, which only closes the
    ''' connection; the viewer then keeps showing the previous report, or nothing on first load.
    ''' </summary>
    Private Sub SetReport()

        Dim tgds_eili As New List(Of tgds_ediRow)
        Dim tgds_im_eili As New List(Of tgds_bl_ediRow)
        Try
            Dim DayLast As String = ""
            SqlConn = Conn.OpenConnection("")
            ' One tgds_edi row per container is expected for the reference number, and each
            ' becomes one tgds_ediRow in the detail list.
            Dim sql1 As String = "Select * From tgds_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "'"
            sSQLrec = Conn.SelectDataset(sql1, "tgds_edi", SqlConn)
            dt = sSQLrec.Tables("tgds_edi")
            Conn.CloseConnection(SqlConn)
            Dim dsn As DataSet
            Dim dtn As DataTable
            ' The loop reuses the class field dr, and dt is reassigned below to profile_applicant;
            ' the loop still walks the tgds_edi rows because For Each takes the row collection
            ' when the loop starts.
            For Each dr In dt.Rows
                Dim tgds_ediR As New tgds_ediRow
                Dim lbtgds_ediR As String = ""
                tgds_ediR.reference_no = sReferenceNo
                tgds_ediR.tgds_dec_no = dr("TGDS_NO").ToString()
                tgds_ediR.TranshipmentType = dr("TranshipmentType").ToString()
                tgds_ediR.ProcessingIndicator = dr("ProcessingIndicator").ToString()
                tgds_ediR.ApplicantTaxno = dr("ApplicantTaxno").ToString()
                tgds_ediR.ApplicantNameTH = dr("ApplicantNameTH").ToString()

                ' A Code39 barcode image is made only when the declaration number is present;
                ' otherwise the barcode field stays empty for that container.
                If tgds_ediR.tgds_dec_no = "" Then
                Else
                    Dim BarcodeLinear As New TarCode.Barcode.Control.Linear
                    BarcodeLinear.BarcodeType = TarCode.Barcode.Control.LinearBarcode.Code39
                    BarcodeLinear.Valid_Data = tgds_ediR.tgds_dec_no
                    Dim imgBytes As Byte() = BarcodeLinear.drawToBytes()
                    tgds_ediR.barcode = imgBytes
                End If
                SqlConn = Conn.OpenConnection("")
                Dim sql2 As String = " Select * from profile_applicant"
                sSQLrec = Conn.SelectDataset(sql2, "profile_applicant", SqlConn)
                dt = sSQLrec.Tables("profile_applicant")
                Dim brokerFlagTar As String = ""
                ' Every profile_applicant row is visited and each one overwrites ApplicantAddress,
                ' so the last row decides the result; a brokerFlag of "1" takes the address from
                ' tblBroker_Applicant for this container's tax number and branch, and any other
                ' flag uses the profile row's own address.
                For Each dr2 In dt.Rows
                    brokerFlagTar = dr2("brokerFlag").ToString()
                    Dim w_key As String
                    w_key = ""
                    Dim ds As New DataSet
                    Dim dts As New DataTable
                    If brokerFlagTar = "1" Then
                        w_key = "Select * from tblBroker_Applicant where ApplicantTaxno = '" & SqlText(tgds_ediR.ApplicantTaxno) & "' and ApplicantBranch = '" & SqlText(dr("ApplicantBranch").ToString()) & "'"
                        ds = Conn.SelectDataset(w_key, "tblBroker_Applicant", SqlConn)
                        dts = ds.Tables("tblBroker_Applicant")
                        For Each dtRow In dts.Rows
                            ' The address parts are joined with single spaces, so an empty
                            ' district still leaves two spaces between its neighbours.
                            tgds_ediR.ApplicantAddress = dtRow("ApplicantAddress").ToString() & " " & dtRow("ApplicantDistrict").ToString() & " " & dtRow("ApplicantSubprovince").ToString() & " " & dtRow("ApplicantProvince").ToString() & " " & dtRow("ApplicantPostcode").ToString()
                        Next
                    Else
                        tgds_ediR.ApplicantAddress = dr2("ApplicantAddress").ToString() & " " & dr2("ApplicantDistrict").ToString() & " " & dr2("ApplicantSubprovince").ToString() & " " & dr2("ApplicantProvince").ToString() & " " & dr2("ApplicantPostcode").ToString()
                    End If
                Next
                Conn.CloseConnection(SqlConn)

                Dim sql As String
                dsn = New DataSet
                dtn = New DataTable
                ' Only the first import row for the reference is used, so every container shares
                ' one vessel name and arrival date.
                sql = " Select top 1 * from tgds_imp_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "'"
                SqlConn = Conn.OpenConnection("")
                dsn = Conn.SelectDataset(sql, "Top1", SqlConn)
                dtn = dsn.Tables("Top1")
                For Each dre In dtn.Rows
                    tgds_ediR.VesselName = dre("VesselName").ToString()
                    ' CDate throws on an empty or unparseable ArrivalDate, which abandons the
                    ' whole report build through the outer catch; a valid date is written as
                    ' two-digit day, two-digit month and four-digit year joined by hyphens.
                    tgds_ediR.ApplicantPostcode = CDate(dre("ArrivalDate").ToString()).ToString("dd-MM-yyyy")
                Next
                Conn.CloseConnection(SqlConn)

                tgds_ediR.ContainerNo = dr("ContNo").ToString()
                tgds_ediR.Contsizetype = dr("ContSizeType").ToString()

                ' Each port or shed code is shown as "code - name"; when the code is missing from
                ' port_lodgement the loop has no rows and the field keeps its default value.
                sql = " Select * from port_lodgement where lodgement_code = '" & SqlText(dr("ShedNoImp").ToString()) & "'"
                SqlConn = Conn.OpenConnection("")
                dsn = Conn.SelectDataset(sql, "ShedNoImp", SqlConn)
                dtn = dsn.Tables("ShedNoImp")
                For Each dre In dtn.Rows
                    tgds_ediR.ShedNoImp = dre("lodgement_code").ToString() & " - " & dre("lodgement_name").ToString()
                Next
                Conn.CloseConnection(SqlConn)

                sql = " Select * from port_lodgement where lodgement_code = '" & SqlText(dr("DichargePort").ToString()) & "'"
                SqlConn = Conn.OpenConnection("")
                dsn = Conn.SelectDataset(sql, "DichargePort", SqlConn)
                dtn = dsn.Tables("DichargePort")
                For Each dre In dtn.Rows
                    tgds_ediR.DichargePort = dre("lodgement_code").ToString() & " - " & dre("lodgement_name").ToString()
                Next
                Conn.CloseConnection(SqlConn)

                sql = " Select * from port_lodgement where lodgement_code = '" & SqlText(dr("ShedNoExp").ToString()) & "'"
                SqlConn = Conn.OpenConnection("")
                dsn = Conn.SelectDataset(sql, "ShedNoExp", SqlConn)
                dtn = dsn.Tables("ShedNoExp")
                For Each dre In dtn.Rows
                    tgds_ediR.ShedNoExp = dre("lodgement_code").ToString() & " - " & dre("lodgement_name").ToString()
                Next
                Conn.CloseConnection(SqlConn)

                sql = " Select * from port_lodgement where lodgement_code = '" & SqlText(dr("LoadPort").ToString()) & "'"
                SqlConn = Conn.OpenConnection("")
                dsn = Conn.SelectDataset(sql, "LoadPort", SqlConn)
                dtn = dsn.Tables("LoadPort")
                For Each dre In dtn.Rows
                    tgds_ediR.LoadPort = dre("lodgement_code").ToString() & " - " & dre("lodgement_name").ToString()
                Next
                Conn.CloseConnection(SqlConn)

                tgds_ediR.SealNo = dr("SealNo").ToString()

                ' The car type is matched against the two code columns joined together, so the
                ' stored Cartype value must be the main code followed directly by the sub code.
                sql = " Select * from CarType where MANCDE+SUBCDE = '" & SqlText(dr("Cartype").ToString()) & "'"
                SqlConn = Conn.OpenConnection("")
                dsn = Conn.SelectDataset(sql, "CarType", SqlConn)
                dtn = dsn.Tables("CarType")
                For Each dre In dtn.Rows
                    tgds_ediR.Cartype = dre("TYPDSC").ToString()
                Next
                Conn.CloseConnection(SqlConn)

                sql = " Select * from RFPROVINCE where PROVINCE = '" & SqlText(dr("CarProvince").ToString()) & "'"
                SqlConn = Conn.OpenConnection("")
                dsn = Conn.SelectDataset(sql, "RFPROVINCE", SqlConn)
                dtn = dsn.Tables("RFPROVINCE")
                Dim DescriptionRFPROVINCE As String = ""
                For Each dre In dtn.Rows
                    DescriptionRFPROVINCE = dre("DESCR").ToString()
                Next
                Conn.CloseConnection(SqlConn)
                ' If no province is found, the description is empty and the licence ends with a
                ' single trailing space.
                tgds_ediR.Carlicense = dr("Carlicense").ToString() & " " & DescriptionRFPROVINCE

                tgds_ediR.TrailerLicense = dr("TrailerLicense").ToString()
                tgds_ediR.GPSID = dr("GPSID").ToString()
                tgds_ediR.Jobno = dr("Jobno").ToString()
                tgds_eili.Add(tgds_ediR)
            Next


            SqlConn = Conn.OpenConnection("")
            Dim i As Integer = 0
            Dim allValue As String = ""
            ' Ordering by tship_dec_no fixes the order of the bill of lading lines in the report.
            Dim sql3 As String = "Select * From tgds_imp_edi where ReferenceNo = '" & SqlText(sReferenceNo) & "' order by tship_dec_no "
            sSQLrec = Conn.SelectDataset(sql3, "tgds_imp_edi", SqlConn)
            dt = sSQLrec.Tables("tgds_imp_edi")
            ' Without import rows the method closes the connection and returns before touching the
            ' viewer, even when containers were found above, so no new report is shown.
            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    'Get value import transfer and export to transfer
                    Dim tgds_im_ediR As New tgds_bl_ediRow
                    Dim lbtgds_im_ediR As String = ""
                    tgds_im_ediR.reference_no = sReferenceNo
                    tgds_im_ediR.Transit_Dec_no = dr("tship_dec_no").ToString()
                    tgds_im_ediR.bl_no_im = dr("bl_no").ToString()
                    tgds_im_ediR.pack_im = dr("Package").ToString()
                    tgds_im_ediR.packU_im = dr("PackageUnit").ToString()
                    tgds_im_ediR.GrossWeight_im = dr("GrossWeight").ToString()
                    tgds_im_ediR.GrossWeightU_im = dr("GrossWeightUnit").ToString()
                    tgds_im_eili.Add(tgds_im_ediR)
                Next
            Else
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If

            Conn.CloseConnection(SqlConn)

            Dim rpt1 As ReportDocument = New ReportDocument()
            rpt1.Load(CurrentTSHIPReports1)
            ' The report's two named tables receive the container list and the bill of lading
            ' list; a table name that does not match the template makes this throw, which the
            ' outer catch swallows.
            rpt1.SetDataSource(tgds_eili)
            rpt1.Database.Tables("ZenneLin_tgds_ediRow").SetDataSource(tgds_eili)
            rpt1.Database.Tables("ZenneLin_tgds_bl_ediRow").SetDataSource(tgds_im_eili)
            ' The previous document is captured before the swap and then closed and disposed, so
            ' repeated previews do not keep old reports open; the identity check avoids disposing
            ' the report just assigned.
            Dim oldRpt As ReportDocument = TryCast(Me.crvDisplay.ReportSource, ReportDocument)
            Me.crvDisplay.ReportSource = rpt1
            If oldRpt IsNot Nothing AndAlso oldRpt IsNot rpt1 Then
                oldRpt.Close()
                oldRpt.Dispose()
            End If
            Me.crvDisplay.Show()

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Appends strWhere to the query and returns the Show column of the first row, or an empty
    ''' string when there are no rows; this method has no catch, so a failed query raises to its
    ''' caller.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim rtr As String = ""
        Dim sql As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sql, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            rtr = dt.Rows(0).Item("Show").ToString
        Else
        End If
        Conn.CloseConnection(SqlConn)
        Return rtr
    End Function

    Private Sub btExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcel.Click
        Try
            Dim CrReport As ReportDocument = New ReportDocument()
            Dim exportFileName As String = ""
            ' The file is named after the reference number, e.g. a reference of ABC123 gives
            ' ABC123_TranContainer_Manifest.xls.
            exportFileName = sReferenceNo & "_TranContainer_Manifest.xls"
            Dim objectDiskFileDestinationOptions As DiskFileDestinationOptions = New DiskFileDestinationOptions()
            Dim objectExportOptions As ExportOptions
            Dim objectExcelFormatOptions As ExcelFormatOptions = New ExcelFormatOptions()
            ' The folder and file name are joined with no separator in between, so sPathXLS must
            ' already end with a path separator.
            objectDiskFileDestinationOptions.DiskFileName = sPathXLS & exportFileName
            ' Exports whatever report the viewer currently holds; if no report has been loaded,
            ' this fails and the catch shows the error text.
            CrReport = crvDisplay.ReportSource
            objectExportOptions = CrReport.ExportOptions
            With objectExportOptions
                .ExportDestinationType = ExportDestinationType.DiskFile
                .ExportFormatType = ExportFormatType.Excel
                .DestinationOptions = objectDiskFileDestinationOptions
                .FormatOptions = objectExcelFormatOptions
            End With
            CrReport.Export()
            MsgBox("Export Excel Completed In Path : " & sPathXLS & exportFileName)
        Catch ex As Exception
            MsgBox("Export Excel Error : " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Preview runs the full query and build again, so it picks up any database changes made since
    ''' the last build and replaces the viewer's report.
    ''' </summary>
    Private Sub btPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPreview.Click
        SetReport()
    End Sub
End Class
