' Builds a cancellation record for a previously submitted TSHIP or TGDS document, saves it as a
' row in cancel_edi and exports it as one fixed-width text line. Selecting a document sets the
' shared sCaseSelectVSL, shows frmSelectdata modally, then reads the shared sReferenceNo to fill
' the text boxes from tship_edi or tgds_edi plus profile_applicant. Saving inserts a new
' cancel_edi row only when no cancel reference is shown yet. Exporting always runs the save first
' and stops if no reference results. On load, a reference already in sReferenceNo reloads a saved
' cancel_edi row instead. Every handler opens and closes the shared SqlConn through Conn on its
' own, so no connection stays open between clicks.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Public Class frmCancelTranship

    ''' <summary>
    ''' Database helper built from the shared StrConn; every query and insert on this form goes
    ''' through it.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    Private Wlog As New Cls_WriteFile
    Private gen As New cls_generate
    Private sSQLrec As New DataSet
    Private sSQLda As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Private ds As New DataSet
    ''' <summary>
    ''' Reused by several methods; SetDataToUI reassigns it inside its own row loop.
    ''' </summary>
    Private dt As DataTable
    Private dr As DataRow
    Private AnyData() As String
    Private wItem As ListViewItem
    Private indexUpdate As String = ""
    Private lvwColumnSorter As New ListViewColumnSorter()


    ''' <summary>
    ''' Escapes a value for embedding inside a quoted SQL literal by doubling each single quote, so
    ''' O'Neil becomes O''Neil; Nothing becomes an empty string, so the literal is just ''.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Fills the header text boxes from the source document whose reference is refno, choosing the
    ''' tables by cbDoctype; any other doc type loads nothing. If no header row matches, the loop
    ''' body never runs and the boxes keep the values they had before the call.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refno As String)
        Try
            ' Opened once for the header query; the profile and detail lookups inside the loop
            ' close it and reopen it for each query.
            SqlConn = Conn.OpenConnection("")
            Dim sSqlFist As String = ""
            Dim sSqlStatus As String = ""
            If cbDoctype.Text = "TSHIP" Then
                sSqlFist = "Select * from tship_edi Where ReferenceNo = '" & SqlText(refno) & "'"
                ' The port of discharge comes from the first detail row when sorted by ItemNo and
                ' then bl_no.
                sSqlStatus = "Select Top 1 POD from tship_imp_edi Where ReferenceNo = '" & SqlText(refno) & "' order by ItemNo,bl_no"
                sSQLrec = Conn.SelectDataset(sSqlFist, "cancel_edi", SqlConn)
                dt = sSQLrec.Tables("cancel_edi")

                ' Reassigning dt inside this loop does not change the rows being walked, because
                ' For Each captured the header table's Rows collection before the loop began.
                For Each dr In dt.Rows
                    Dim sSqlApp As String = " Select * from profile_applicant"
                    Dim broker As String = ""
                    Dim itm1 As Object
                    sSQLrec = Conn.SelectDataset(sSqlApp, "profile_applicant", SqlConn)
                    dt = sSQLrec.Tables("profile_applicant")
                    ' With several profile rows, the last row's brokerFlag wins.
                    For Each itm1 In dt.Rows
                        broker = itm1("brokerFlag").ToString()
                    Next
                    txRefNoDoc.Text = dr("ReferenceNo").ToString()
                    txRCNNo.Text = dr("tship_dec_no").ToString()
                    txShipagentId.Text = dr("ApplicantTaxno").ToString()
                    txShipBranch.Text = dr("ApplicantBranch").ToString()

                    ' A blank branch is stored as six zeros, the same default used for the company
                    ' branch below.
                    If txShipBranch.Text = "" Then
                        txShipBranch.Text = "000000"
                    End If

                    ' Flag "1" takes the company tax number and branch from the broker columns;
                    ' any other value, including an empty one, reuses the applicant's.
                    If broker = "1" Then
                        txComTaxNo.Text = dr("BrokerTaxno").ToString()
                        txComBranch.Text = dr("BrokerBranch").ToString()
                    Else
                        txComTaxNo.Text = dr("ApplicantTaxno").ToString()
                        txComBranch.Text = dr("ApplicantBranch").ToString()
                    End If
                    If txComBranch.Text = "" Then
                        txComBranch.Text = "000000"
                    End If

                    Dim data As New DataSet
                    Dim tbl As New DataTable
                    Dim sSql As String = " Select * from profile_applicant "
                    SqlConn = Conn.OpenConnection("")
                    data = Conn.SelectDataset(sSql, "profile", SqlConn)
                    tbl = data.Tables("profile")
                    For Each itm1 In tbl.Rows
                        txUserId.Text = itm1("xml_user_id_appli").ToString()
                    Next
                    Conn.CloseConnection(sqlconn)
                    SqlConn = Conn.OpenConnection("")
                    data = Conn.SelectDataset(sSqlStatus, "Detail", SqlConn)
                    tbl = data.Tables("Detail")
                    ' If no detail row exists, txPOD keeps its previous value.
                    For Each itm1 In tbl.Rows
                        Dim POD As String = ""
                        txPOD.Text = itm1("POD").ToString()
                    Next
                    Conn.CloseConnection(sqlconn)
                Next


            ElseIf cbDoctype.Text = "TGDS" Then
                sSqlFist = "Select * from tgds_edi Where ReferenceNo = '" & SqlText(refno) & "'"
                ' For TGDS the port is found indirectly: the first BL row ordered by tship_dec_no
                ' gives a TSHIP declaration number, and the nested query fetches that
                ' declaration's first POD.
                sSqlStatus = "Select Top 1 * from tgds_bl_edi Where ReferenceNo = '" & SqlText(refno) & "' order by tship_dec_no"
                sSQLrec = Conn.SelectDataset(sSqlFist, "cancel_edi", SqlConn)
                dt = sSQLrec.Tables("cancel_edi")

                For Each dr In dt.Rows
                    Dim sSqlApp As String = " Select * from profile_applicant"
                    Dim broker As String = ""
                    Dim itm1 As Object
                    sSQLrec = Conn.SelectDataset(sSqlApp, "profile_applicant", SqlConn)
                    dt = sSQLrec.Tables("profile_applicant")
                    For Each itm1 In dt.Rows
                        broker = itm1("brokerFlag").ToString()
                    Next
                    txRefNoDoc.Text = dr("ReferenceNo").ToString()
                    txRCNNo.Text = dr("TGDS_NO").ToString()
                    txShipagentId.Text = dr("ApplicantTaxno").ToString()
                    txShipBranch.Text = dr("ApplicantBranch").ToString()

                    If txShipBranch.Text = "" Then
                        txShipBranch.Text = "000000"
                    End If

                    If broker = "1" Then
                        txComTaxNo.Text = dr("BrokerTaxno").ToString()
                        txComBranch.Text = dr("BrokerBranch").ToString()
                    Else
                        txComTaxNo.Text = dr("ApplicantTaxno").ToString()
                        txComBranch.Text = dr("ApplicantBranch").ToString()
                    End If
                    If txComBranch.Text = "" Then
                        txComBranch.Text = "000000"
                    End If

                    Dim data As New DataSet
                    Dim tbl As New DataTable
                    Dim sSql As String = " Select * from profile_applicant "
                    SqlConn = Conn.OpenConnection("")
                    data = Conn.SelectDataset(sSql, "profile", SqlConn)
                    tbl = data.Tables("profile")
                    For Each itm1 In tbl.Rows
                        txUserId.Text = itm1("xml_user_id_appli").ToString()
                    Next
                    Conn.CloseConnection(sqlconn)
                    SqlConn = Conn.OpenConnection("")
                    data = Conn.SelectDataset(sSqlStatus, "Detail", SqlConn)
                    tbl = data.Tables("Detail")
                    For Each itm1 In tbl.Rows
                        Dim dec As String = ""
                        dec = itm1("tship_dec_no").ToString()
                        Dim sSql1 As String = "Select top 1 d.POD from tship_edi h,tship_imp_edi d where h.ReferenceNo = d.ReferenceNo and h.tship_dec_no = '" & SqlText(dec) & "' order by ItemNo,bl_no"
                        Dim data1 As New DataSet
                        Dim tbl1 As New DataTable
                        data1 = Conn.SelectDataset(sSql1, "POD", SqlConn)
                        tbl1 = data1.Tables("POD")
                        For Each itm2 As Object In tbl1.Rows
                            txPOD.Text = itm2("POD").ToString()
                        Next
                    Next

                    Conn.CloseConnection(sqlconn)
                Next

            Else

            End If
            ' Runs after either branch; the catch instead clears every field so a failed load
            ' never leaves a partly filled form.
            Conn.CloseConnection(sqlconn)
        Catch ex As Exception
            Conn.CloseConnection(sqlconn)
            EmptryData()
            MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Lets the user pick the source document to cancel; a doc type must be chosen first because
    ''' the picker and SetDataToUI both depend on it.
    ''' </summary>
    Private Sub btSelect_Click(sender As System.Object, e As System.EventArgs) Handles btSelect.Click

        Dim sSqlFist As String = ""
        Dim sqlstatus As String = ""

        '**** check 
        If cbDoctype.Text = "" Then
            MsgBox("เลือก Doc Type ก่อนทำการ Cancel")
            cbDoctype.Select()
            Exit Sub
        End If
        ' The picker mode is the doc type with a trailing C, e.g. "TSHIPC" or "TGDSC".
        sCaseSelectVSL = Trim(cbDoctype.Text & "C")
        EmptryData()
        ' ShowDialog blocks until the picker closes; only then is sReferenceNo read.
        frmSelectdata.ShowDialog()
        sSqlFist = ""
        sqlstatus = ""
        If Not sReferenceNo = "" Then
            SetDataToUI(sReferenceNo)
        End If
        ' Cleared so a later select or form load does not reuse the previous pick.
        sReferenceNo = ""
    End Sub

    ''' <summary>
    ''' Inserts one cancel_edi row for the current form values when no cancel reference exists yet,
    ''' then shows the cancel reference.
    ''' </summary>
    Private Sub btSave_Click(sender As System.Object, e As System.EventArgs) Handles btSave.Click
        Dim sSql As String = ""
        Dim sErrorRefno As String = ""

        Dim sNoaccept As String = ""
        Dim sRefNo As String = ""
        Dim bStatus As Boolean = False
        Try

            ' A blank XML user id is taken from profile_applicant (last row wins); the save stops
            ' if it is still blank.
            If Trim(txUserId.Text) = "" Then
                SqlConn = Conn.OpenConnection("")
                Dim sSql4 As String = " Select * from profile_applicant"
                sSQLrec = Conn.SelectDataset(sSql4, "profile_applicant", SqlConn)
                dt = sSQLrec.Tables("profile_applicant")
                For Each dr In dt.Rows
                    txUserId.Text = dr("xml_user_id_appli").ToString()
                Next
                Conn.CloseConnection(sqlconn)
                If txUserId.Text = "" Then
                    MsgBox("ไม่พบ XML User ID ใน Config Applicant กรุณาบันทึกก่อนทำการ Save Header ")
                    txUserId.Select()
                    Exit Sub
                End If

            End If

            ' An already shown cancel reference means the row exists, so the click performs no
            ' insert and shows no message.
            If txRefNo.Text = "" Then
                Dim icount As Integer = 0
                Dim iTotNew As Integer = 0

                ' The reference is generated before the insert, but the counter is advanced
                ' through UpdaterefnoApp only after the insert succeeds, so a failed insert does
                ' not use up a number.
                sRefNo = gen.GenerateRefnoApp("CANCEL", cbDoctype.Text)
                SqlConn = Conn.OpenConnection("")
                Dim Doctype As String = ""
                ' Stored codes are "TSHP" for TSHIP and "TGDS" for any other doc type; SetData
                ' maps TSHP back to TSHIP when reloading.
                If Trim(cbDoctype.Text) = "TSHIP" Then
                    Doctype = "TSHP"
                Else
                    Doctype = "TGDS"
                End If

                sSql = "Insert INTO cancel_edi( seq_no,  reference_no, callsign, voyage, arrival_date, document_type,"
                sSql = sSql & "received_ctrn_no, port_of_discharge,  company_tax_no, company_branch, " & " shipagent_tax_id, shipagent_branch,"

                sSql = sSql & "container_opt_tax_id,container_opt_branch, " & " mbl_no,container_no,  reference_m, user_id, transmitted_date, status_send,Berth_no)values"
                ' Dates use the invariant culture and a fixed yyyy-MM-dd HH:mm:ss pattern, so the
                ' text does not depend on the machine's regional settings.
                sSql = sSql & "(1,'" & SqlText(sRefNo) & "','" & SqlText(txCallsign.Text) & "','" & SqlText(txVoy.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                sSql = sSql & Doctype & "','" & SqlText(txRCNNo.Text) & "','" & SqlText(txPOD.Text) & "','" & SqlText(txComTaxNo.Text) & "','" & SqlText(txComBranch.Text) & "','"

                ' The container operator, MBL and container number columns are written empty, and
                ' reference_m keeps the source document reference.
                sSql = sSql & SqlText(txShipagentId.Text) & "','" & SqlText(txShipBranch.Text) & "','','','','','" & SqlText(txRefNoDoc.Text) & "','" & SqlText(txUserId.Text) & "','"
                ' New rows start with status_send 'N', which SetData shows as "Cancel No Accept".
                sSql = sSql + Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','N','')"
                bStatus = Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                If bStatus = True Then
                    txRefNo.Text = sRefNo
                    gen.UpdaterefnoApp("CANCEL")
                End If
                If bStatus = True Then

                    MsgBox("Update Success")
                Else
                    MsgBox("Update Unsuccess")
                End If
            Else

            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub

    ''' <summary>
    ''' Saves, then writes the cancel record as one fixed-width line to the file set in
    ''' profile_applicant.cancel_xml_file. Export proceeds only when a cancel reference exists after
    ''' the save, either just created or already on the form.
    ''' </summary>
    Private Sub btExport_Click(sender As System.Object, e As System.EventArgs) Handles btExport.Click
        btSave_Click(sender, e)
        If Trim(txRefNo.Text) = "" Then
            Exit Sub
        End If
        Dim sPath As String = ""
        Dim sPathXmlFile As String = ""
        Dim sPathTxtFile As String = ""

        Dim refno As String = ""
        Dim RCNNo As String = ""
        Dim ComTaxNo As String = ""
        Dim ComBranch As String = ""
        Dim ShipagentId As String = ""
        Dim ShipBranch As String = ""
        Dim POD As String = ""
        Dim Doctype As String = ""
        Dim refnom As String = ""
        Dim strExport As String = ""
        Dim UserId As String = ""

        sPath = " Select * from profile_applicant "

        Dim dpath As New DataSet
        Dim tblpath As New DataTable
        Dim itmp As Object

        sPathXmlFile = "" : sPathTxtFile = ""
        Try
            SqlConn = Conn.OpenConnection("")
            dpath = Conn.SelectDataset(sPath, "Type", SqlConn)
            tblpath = dpath.Tables("Type")
            ' With several profile rows, the last row's path is used.
            For Each itmp In tblpath.Rows
                sPathXmlFile = itmp("cancel_xml_file").ToString
            Next
            Conn.CloseConnection(sqlconn)
            ' Deleting any earlier file makes each export leave just this record; because of this,
            ' the WriteLog branch below is the one normally taken.
            If System.IO.File.Exists(sPathXmlFile) = True Then
                Kill(sPathXmlFile)
            End If

        Catch ex As Exception
            Conn.CloseConnection(sqlconn)
            MsgBox(ex.ToString)
            Exit Sub
        End Try
        refnom = "" : RCNNo = "" : ComTaxNo = "" : ComBranch = "" : ShipagentId = "" : ShipBranch = "" : POD = ""
        refno = "" : Doctype = "" : strExport = "" : UserId = ""



        Try


            ' These checks run after the save, so a record can be stored even when export then
            ' stops on a blank field.
            If Trim(txComTaxNo.Text) = "" Then
                MsgBox(" Company Tax No ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If
            If Trim(txRCNNo.Text) = "" Then
                MsgBox(" TSHIP/TGDS No. ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If
            If Trim(txComTaxNo.Text) = "" Then
                MsgBox(" Company Tax No ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            If Trim(txShipagentId.Text) = "" Then
                MsgBox(" Applicant Id ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If
            If Trim(txUserId.Text) = "" Then
                MsgBox(" XML User ID ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If



            ' Field widths are 13 (reference), 10 (doc type), 17 (company tax), 6 (company
            ' branch), 17 (TSHIP/TGDS number), 5 (POD), 17 (ship agent) and 6 (ship agent branch).
            ' Branches use FullZero; the others use FullSpace.
            refnom = gen.FullSpace(txRefNo.Text, 13)
            RCNNo = gen.FullSpace(txRCNNo.Text, 17)
            ComTaxNo = gen.FullSpace(txComTaxNo.Text, 17)
            ComBranch = gen.FullZero(txComBranch.Text, 6)

            ShipagentId = gen.FullSpace(txShipagentId.Text, 17)
            ShipBranch = gen.FullZero(txShipBranch.Text, 6)
            POD = gen.FullSpace(txPOD.Text, 5)
            If Trim(cbDoctype.Text) = "TSHIP" Then
                Doctype = "TSHP"
            Else
                Doctype = "TGDS"
            End If
            ' The four-letter code is widened to the 10-character doc type field.
            Doctype = gen.FullSpace(Doctype, 10)
            UserId = gen.FullSpace(txUserId.Text, 35)

            strExport = refnom & Doctype & ComTaxNo & ComBranch & RCNNo & POD & ShipagentId & ShipBranch
            ' Four empty fields of widths 17, 6, 17 and 35 sit between the ship agent branch and
            ' the 35-wide user id. If each helper returns exactly its requested width, the line is
            ' 201 characters.
            strExport = strExport & gen.FullSpace("", 17) & gen.FullSpace("", 6) & gen.FullSpace("", 17) & gen.FullSpace("", 35) & UserId

            If System.IO.File.Exists(sPathXmlFile) = True Then
                Wlog.AppendLog(sPathXmlFile, strExport)
            Else
                Wlog.WriteLog(sPathXmlFile, strExport)
            End If
            MsgBox("Export File Complete")
            MsgBox("Export File To : " & sPathXmlFile & " Already")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub btClose_Click(sender As System.Object, e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A reference already in sReferenceNo at load reopens that saved cancel record; otherwise the
    ''' form starts blank.
    ''' </summary>
    Private Sub frmCancel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EmptryData()
        If Not sReferenceNo = "" Then
            SetData(sReferenceNo)
        End If
    End Sub
    ''' <summary>
    ''' Clears the data boxes only; cbDoctype, txStatus and the vessel fields keep their values.
    ''' </summary>
    Private Sub EmptryData()
        txRefNoDoc.Text = ""
        txRefNo.Text = ""
        txRCNNo.Text = ""
        txShipagentId.Text = ""
        txShipBranch.Text = ""
        txShipBranch.Text = ""
        txComTaxNo.Text = ""
        txComBranch.Text = ""
        txUserId.Text = ""
        txPOD.Text = ""
    End Sub

    ''' <summary>
    ''' Reloads a saved cancel_edi row by its cancel reference. There is no Try block here, so a
    ''' query error propagates to the caller.
    ''' </summary>
    Private Sub SetData(ByVal ref As String)
        Dim status As String = ""
        SqlConn = Conn.OpenConnection("")
        Dim sSql As String = "Select * From cancel_edi Where reference_no = '" & SqlText(ref) & "'"
        ds = Conn.SelectDataset(sSql, "Data", SqlConn)
        dt = ds.Tables("Data")
        For Each dr In dt.Rows
            If dr("document_type").ToString() = "TSHP" Then
                cbDoctype.Text = "TSHIP"
            ElseIf dr("document_type").ToString() = "TGDS" Then
                cbDoctype.Text = "TGDS"
            End If
            txRefNoDoc.Text = dr("reference_m").ToString()
            txRefNo.Text = dr("reference_no").ToString()
            txRCNNo.Text = dr("received_ctrn_no").ToString()
            txShipagentId.Text = dr("shipagent_tax_id").ToString()
            txShipBranch.Text = dr("shipagent_branch").ToString()
            txComTaxNo.Text = dr("company_tax_no").ToString()
            txComBranch.Text = dr("company_branch").ToString()
            txUserId.Text = dr("user_id").ToString()
            txPOD.Text = dr("port_of_discharge").ToString()
            status = dr("status_send").ToString()

            ' Only "A" shows as accepted; "S", "N" and "E" all show "Cancel No Accept", and any
            ' other value leaves txStatus unchanged.
            If status = "A" Then
                txStatus.Text = "Cancel Accept"
            ElseIf status = "S" Then
                txStatus.Text = "Cancel No Accept"
            ElseIf status = "N" Then
                txStatus.Text = "Cancel No Accept"
            ElseIf status = "E" Then
                txStatus.Text = "Cancel No Accept"
            End If

        Next
        Conn.CloseConnection(sqlconn)
    End Sub

#Region " ListViewItemComparer "
    ''' <summary>
    ''' Orders ListView items by the text of one subitem column, defaulting to column 0, using
    ''' String.Compare's culture-aware, case-sensitive comparison.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        Private col As Integer

        Public Sub New()
            col = 0
        End Sub
        Public Sub New(ByVal column As Integer)
            col = column
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim returnVal As Integer = -1
            ' The -1 initial value is always replaced by this result.
            returnVal = [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function
    End Class

#End Region
#Region "ListViewColumnSorter"
    ''' <summary>
    ''' Sorts ListView items on the column in SortColumn and in the direction given by Order; with
    ''' Order left at None every pair compares equal, so no reordering happens.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer
        Private ColumnToSort As Integer
        Private OrderOfSort As System.Windows.Forms.SortOrder
        Private ObjectCompare As CaseInsensitiveComparer
        Public Sub New()
            ' Initialize the column to '0'.
            ColumnToSort = 0
            OrderOfSort = System.Windows.Forms.SortOrder.None
            ObjectCompare = New CaseInsensitiveComparer()
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim compareResult As Integer
            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem
            Dim DecX As Decimal = 0
            Dim DecY As Decimal = 0
            ' Cast the objects to be compared to ListViewItem objects.
            listviewX = CType(x, ListViewItem)
            listviewY = CType(y, ListViewItem)
            ' If reading a subitem throws, for example because the column index is past an item's
            ' subitems, compareResult stays 0 and the pair counts as equal.
            Try
                ' Two numeric values compare as numbers, a numeric value sorts before a
                ' non-numeric one, and two non-numeric values compare as text.
                Dim xIsNum As Boolean = Decimal.TryParse(listviewX.SubItems(ColumnToSort).Text, DecX)
                Dim yIsNum As Boolean = Decimal.TryParse(listviewY.SubItems(ColumnToSort).Text, DecY)
                If xIsNum And yIsNum Then
                    ' Compare the numbers
                    compareResult = Decimal.Compare(DecX, DecY)
                ElseIf xIsNum Then
                    ' Example: "10" against "abc" gives -1, so numbers come first when ascending
                    ' and last when descending.
                    compareResult = -1
                ElseIf yIsNum Then
                    compareResult = 1
                Else
                    ' Compare the two items.
                    compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
                End If
            Catch ex As Exception
            End Try
            ' Return the sort order of the two listview items.

            If (OrderOfSort = System.Windows.Forms.SortOrder.Ascending) Then
                Return compareResult
            ElseIf (OrderOfSort = System.Windows.Forms.SortOrder.Descending) Then
                ' Descending simply negates the ascending result, so numeric text moves after
                ' non-numeric text.
                Return (-compareResult)
            Else
                Return 0
            End If
        End Function
        ''' <summary>
        ''' Zero-based index of the subitem column to compare; it is not range checked here.
        ''' </summary>
        Public Property SortColumn() As Integer
            Get
                Return ColumnToSort
            End Get
            Set(ByVal value As Integer)
                ColumnToSort = value
            End Set
        End Property
        ''' <summary>
        ''' Ascending and Descending set the direction; None makes Compare return 0 for every pair.
        ''' </summary>
        Public Property Order() As System.Windows.Forms.SortOrder
            Get
                Return OrderOfSort
            End Get
            Set(ByVal value As System.Windows.Forms.SortOrder)
                OrderOfSort = value
            End Set
        End Property
    End Class
#End Region

End Class
