' A Windows form for maintaining car licence plate records in the CARLICENSE table through the
' grid DG_Unit. On load, GridStyle first builds typed columns, including province and country code
' combos filled from lookup tables, and Set_DataGrid then fills the "tblUnit" table through the
' shared adapter sSQLda and binds it. Editing a row's code cells looks up the matching names and
' writes them into the neighbouring cells. Save and delete push the pending DataSet changes
' through a SqlCommandBuilder on that same adapter, then clear and rebuild the grid, so
' Set_DataGrid must have run before any save.
Imports System.Data.SqlClient
Imports System.Net

Public Class Master_Car

    Dim Conn As New Cls_connection(StrConn)
    Dim SqlConncust As SqlConnection
    ''' <summary>
    ''' sSQLrec holds the bound "tblUnit" table, but each lookup in Set_DataGridCombo replaces it,
    ''' so the grid table ends up in the same DataSet object as the last lookup table built.
    ''' </summary>
    Dim sSQLrec, cSQLrec As New DataSet
    ''' <summary>
    ''' The adapter from the latest Set_DataGrid; the save handler generates its INSERT, UPDATE and
    ''' DELETE commands from this adapter's SELECT.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    ''' <summary>
    ''' ds, dt and dr are scratch objects, rebuilt on each lookup in the cell change handler.
    ''' </summary>
    Dim ds As New DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagedit As Boolean = False
    Dim bindingSource1 As New BindingSource()

    ''' <summary>
    ''' Builds a combo column that shows "show" and stores value_name in the grid field. If the
    ''' lookup query fails, the error is shown and the column is still returned with its header,
    ''' width and binding, just without a data source.
    ''' </summary>
    Private Function Set_DataGridCombo(ByVal str_sql As String, ByVal table_name As String, ByVal display_name As String, ByVal value_name As String, ByVal grid_name As String, ByVal wid As Integer, ByVal htext As String) As DataGridViewComboBoxColumn

        Dim Com As New Cls_EntryComboColumn
        Try


            SqlConn = Conn.OpenConnection(StrConn)

            ' This assigns the shared sSQLrec field, so the combo's data source is a table inside
            ' the DataSet the grid is later filled into.
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With Com
                .DataPropertyName = grid_name
                .HeaderText = htext
                .Width = wid
                .DataSource = sSQLrec.Tables(table_name)
                .ValueMember = value_name
                .DisplayMember = display_name
                ' The dropdown is 50 wider than the column so "code | description" text fits, for
                ' example 80 becomes 130.
                .DropDownWidth = wid + 50
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Com.DataPropertyName = grid_name
            Com.HeaderText = htext
            Com.Width = wid
            MessageBox.Show(ex.Message, "Warning!!")
            Conn.CloseConnection(SqlConn)
        End Try

        Return Com
    End Function
    Private Function Set_DataGridText(ByVal grid_name As String, ByVal wid As Integer, ByVal enab As Boolean, ByVal htext As String) As DataGridViewTextBoxColumn

        Dim txt As New DataGridViewTextBoxColumn

        With txt
            .DataPropertyName = grid_name
            .HeaderText = htext
            .Width = wid
            ' The argument sets ReadOnly directly, and every caller passes False, so all text
            ' columns stay editable.
            .ReadOnly = enab
        End With

        Return txt
    End Function

    Private Sub GridStyle(ByVal dgview As DataGridView)
        Dim sStr As String
        ' Unbinding and clearing first lets this run again after each save without stacking
        ' duplicate columns.
        dgview.DataSource = Nothing
        dgview.Columns.Clear()
        With dgview
            .Columns.Add(Set_DataGridText("CARLICENSENO", 100, False, "ทะเบียนรถ"))
            sStr = ""
            ' The "show" text joins the code and the description for the dropdown, while the cell
            ' stores only PROVINCE, the code.
            sStr = "Select PROVINCE +'        | ' +DESCR as show,DESCR, PROVINCE From RFPROVINCE"
            .Columns.Add(Set_DataGridCombo(sStr, "PROVINCECODE", "show", "PROVINCE", "PROVINCECODE", 80, "รหัสจังหวัด"))
            .Columns.Add(Set_DataGridText("PROVINCEDESC", 100, False, "ชื่อจังหวัด"))

            sStr = "Select country_code+'         | '+country_name as show, country_code From country"
            .Columns.Add(Set_DataGridCombo(sStr, "COUNTRYCODE", "show", "country_code", "COUNTRYCODE", 80, "รหัสประเทศ"))
            .Columns.Add(Set_DataGridText("COUNTRYDESC", 100, False, "ชื่อประเทศ"))
        End With
    End Sub
    Private Sub Set_DataGrid()
        Try

            SqlConn = Conn.OpenConnection("")

            strsql = " Select * from CARLICENSE "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblUnit", SqlConn)
            ' Fill appends to any rows already in the table, which is why the save path clears
            ' sSQLrec before calling this again.
            sSQLda.Fill(sSQLrec, "tblUnit")
            With DG_Unit
                .DataSource = sSQLrec.Tables("tblUnit")
            End With


            Conn.CloseConnection(SqlConn)

            'ส่วนกำหนดชื่อไม่ให้ชื่อเป็นอังกฤษ
            With DG_Unit
                ' Indexes 0 to 4 are the columns GridStyle added, so these settings replace its
                ' widths; for example, the province code column goes from 80 to 60.
                .Columns(0).Width = 100
                .Columns(0).HeaderText = "ทะเบียนรถ"

                .Columns(1).Width = 60
                .Columns(1).HeaderText = "รหัสจังหวัด"

                .Columns(2).Width = 100
                .Columns(2).HeaderText = "ชื่อจังหวัด"

                .Columns(3).Width = 60
                .Columns(3).HeaderText = "รหัสประเทศ"

                .Columns(4).Width = 100
                .Columns(4).HeaderText = "ชื่อประเทศ"

            End With

        Catch ex As Exception

            Conn.CloseConnection(SqlConn)
        End Try

    End Sub


    Private Sub Master_country_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The columns must exist before binding so that the bound fields land in the typed text
        ' and combo columns.
        GridStyle(DG_Unit)
        Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' The blank placeholder row has no DataRowView behind it, so there is nothing to delete.
        If DG_Unit.CurrentRow Is Nothing OrElse DG_Unit.CurrentRow.IsNewRow Then Exit Sub
        If MessageBox.Show("ต้องการลบทะเบียน : " + DG_Unit.Rows(DG_Unit.CurrentRow.Index).Cells(0).Value + " ใช่หรือไม่", "Warning!!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            ' Delete marks a stored row as Deleted, or drops a row that was only added, and the
            ' save call sends this to the database at once.
            CType(DG_Unit.CurrentRow.DataBoundItem, DataRowView).Delete()
            btn_Csave_Click(sender, e)
        End If
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder registers with sSQLda and derives the write commands from "Select * from
        ' CARLICENSE" when Update runs.
        Dim sSQLcmd As New SqlCommandBuilder(sSQLda)

        ' GetChanges returns Nothing when no row was added, edited or deleted, so the database
        ' write is skipped.
        changes = sSQLrec.GetChanges()

        If Not (changes Is Nothing) Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblUnit"))
                MessageBox.Show("Update Success", "Goods Transition")

            Catch sSQLexp As SqlException
                Dim strError As String = ""
                ' The message is matched by text: a unique key violation containing "duplicate"
                ' gets the English notice, and a NOT NULL failure gets the Thai incomplete-data
                ' notice.
                If InStr(UCase(sSQLexp.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    strError = "Data Duplicate is Not Save"
                ElseIf InStr(UCase(sSQLexp.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    strError = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                Else
                    strError = "Other Error is Not Save"
                End If
                MessageBox.Show(strError, "Goods Transition")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch sDBexp As DBConcurrencyException
                MessageBox.Show(sDBexp.Message, "Goods Transition")
                ' Update raises this when a command affects no rows; the code then falls through
                ' to reload, which replaces the local edits with stored data.
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        ' This runs after success, a conflicting update or no changes; a refused save returns
        ' above and keeps the edits.
        sSQLrec.Clear()
        GridStyle(DG_Unit)
        Set_DataGrid()
    End Sub
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim url As New Uri(str_url)
        ' The folder is created under the application's directory, while the file itself is
        ' written to the filename path as given.
        Dim destinationFolder As String = My.Application.Info.DirectoryPath + "\download\"
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As IO.Stream = Nothing
        Dim writer As IO.FileStream = Nothing
        Try
            Dim BytesRead As Integer
            Dim buffer As Byte()

            If Not IO.Directory.Exists(destinationFolder) Then
                MkDir(destinationFolder)
            End If

            ' สร้าง Request ไปยัง URL เป้าหมาย
            request = DirectCast(WebRequest.Create(url), HttpWebRequest)
            ' ส่ง Request และรอรับ Response
            response = DirectCast(request.GetResponse(), HttpWebResponse)
            ' อ่าน Response ลง Stream
            reader = response.GetResponseStream()

            ' Each Read asks for at most 4096 bytes, and the loop ends once Read returns 0 at the
            ' end of the stream.
            buffer = New Byte(4096) {}

            ' สร้าง writer สำหรับการเขียนลงไฟล์
            writer = New IO.FileStream(filename, IO.FileMode.Create)

            ' คัดลอกข้อมูลทีละ 4096 bytes ลงเขียนไฟล์
            Do
                ' อ่านข้อมูลลง Buffer
                BytesRead = reader.Read(buffer, 0, 4096)
                ' ถ้าไม่มีข้อมูลแล้วให้หยุด
                If BytesRead <= 0 Then
                    Exit Do
                Else
                    ' เขียนข้อมูลจาก Buffer ลงไฟล์
                    writer.Write(buffer, 0, BytesRead)
                End If
            Loop Until BytesRead <= 0
            writer.Close()


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning!!")
        Finally
            If reader IsNot Nothing Then reader.Close()
            If response IsNot Nothing Then response.Close()

        End Try
    End Sub
    Private Sub btn_New_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_New.Click
        ' For a grid that allows adding rows, the last visible row is the blank new row, so the
        ' cursor lands on its province code cell.
        Dim row_will_be_selected As Integer = DG_Unit.Rows.GetLastRow(DataGridViewElementStates.Visible)
        DG_Unit.Rows(row_will_be_selected).Selected = True
        DG_Unit.CurrentCell = DG_Unit.Rows(row_will_be_selected).Cells(1)
    End Sub

    ''' <summary>
    ''' Writing to cells 2 and 4 below raises this event again for the same row, which repeats both
    ''' lookups once more. A name already shown is not written again: Mono raises the event for an
    ''' equal value too (.NET does not), and the handler would re-enter without end.
    ''' </summary>
    Private Sub DG_Unit_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Unit.CellValueChanged
        Dim str_sql As String

        ' Any cell change in the row reruns both lookups, so typing a plate number also requeries
        ' province and country. A DBNull code is not Nothing, so it is still queried, but "= NULL"
        ' matches no row and the name stays unchanged.
        If Not IsNothing(DG_Unit.Rows(e.RowIndex).Cells(1).Value) Then
            SqlConn = Conn.OpenConnection(StrConn)
            str_sql = " Select * from RFPROVINCE where PROVINCE = @PROVINCE"
            Dim cmdProvince As New SqlCommand(str_sql, SqlConn)
            cmdProvince.Parameters.AddWithValue("@PROVINCE", DG_Unit.Rows(e.RowIndex).Cells(1).Value)
            ds = New DataSet
            Dim daProvince As New SqlDataAdapter(cmdProvince)
            daProvince.Fill(ds, "RFPROVINCE")
            dt = ds.Tables("RFPROVINCE")

            ' If several rows match, the last one's DESCR wins; if none match, the name cell is
            ' left as it was.
            For Each dr In dt.Rows
                If Not Object.Equals(DG_Unit.Rows(e.RowIndex).Cells(2).Value, dr("DESCR").ToString) Then DG_Unit.Rows(e.RowIndex).Cells(2).Value = dr("DESCR").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If

        If Not IsNothing(DG_Unit.Rows(e.RowIndex).Cells(3).Value) Then
            SqlConn = Conn.OpenConnection(StrConn)
            str_sql = " Select * from country where country_code = @country_code"
            Dim cmdCountry As New SqlCommand(str_sql, SqlConn)
            cmdCountry.Parameters.AddWithValue("@country_code", DG_Unit.Rows(e.RowIndex).Cells(3).Value)
            ds = New DataSet
            Dim daCountry As New SqlDataAdapter(cmdCountry)
            daCountry.Fill(ds, "country_code")
            dt = ds.Tables("country_code")

            For Each dr In dt.Rows
                ' Same pattern as the province lookup: cell 3 holds the country code and cell 4
                ' receives country_name.
                If Not Object.Equals(DG_Unit.Rows(e.RowIndex).Cells(4).Value, dr("country_name").ToString) Then DG_Unit.Rows(e.RowIndex).Cells(4).Value = dr("country_name").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
