' A Windows Forms window for maintaining the BerthNumber SQL table. On load the grid is bound to
' the whole table through a shared adapter and dataset, and users can edit, add or delete rows
' that Save writes back through a command builder. Import reads a fixed-width text file into a
' separate "Customer" table in the same dataset, binds the grid to it and sets flagImport, so the
' next Save replaces the whole table inside one transaction. Every Save that does not stop on a
' SQL error clears the dataset and reloads it, which also resets flagImport. A search panel steps
' through the grid rows by code or by name and resumes from a shared counter.
Imports System.Data.sqlClient
Imports System.IO
Public Class Master_BerthNumber
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' sSQLrec holds the loaded "BerthNumber" table and, after an import, the "Customer" table as
    ''' well. sSQLda is filled from BerthNumber and reused for saving, so its select command shapes
    ''' the commands the builder generates.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    ''' <summary>
    ''' The snapshot taken from GetChanges at each Save.
    ''' </summary>
    Dim changes As DataSet
    ''' <summary>
    ''' Calls release until the COM reference count reaches zero. Any exception is swallowed, and
    ''' the variable is still set to Nothing.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            Do While System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference) > 0
            Loop
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Kills every process named Excel and returns how many were killed. A failure on one process
    ''' is shown and the loop goes on to the next.
    ''' </summary>
    Private Function closeExcel() As Int16
        Dim nc As Int16 = 0
        Dim p As Process
        For Each p In Process.GetProcessesByName("Excel")
            Try
                p.Kill()
                nc = nc + 1
            Catch ex As Exception
                MsgBox("exception : " & ex.ToString)
            End Try
        Next
        closeExcel = nc
    End Function
    ''' <summary>
    ''' Fill appends into sSQLrec, so callers clear it first, as Save does. If a step throws, for
    ''' example when the table has fewer than seven columns for the width settings, the connection
    ''' is still closed.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from BerthNumber "
            sSQLda = Conn.SelectDataAdapter(strsql, "BerthNumber", SqlConn)
            sSQLda.Fill(sSQLrec, "BerthNumber")
            With DG_Berth
                .DataSource = sSQLrec.Tables("BerthNumber")
            End With
            Conn.CloseConnection(SqlConn)
            With DG_Berth
                ' Column 0 is hidden, and btAdd_Click relies on this by selecting cell 1.
                .Columns(0).Visible = False
                .Columns(1).Width = 80
                .Columns(2).Width = 200
                .Columns(3).Width = 150
                .Columns(4).Width = 80
                .Columns(5).Width = 200
                .Columns(6).Width = 200
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
        ' After a reload, Save writes edits back to the BerthNumber rows instead of an import.
        flagImport = False
    End Sub
    ''' <summary>
    ''' Only fills the path box. The file is read when Import is clicked.
    ''' </summary>
    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        If OPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If
    End Sub
    Private Sub Master_country_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim Max As Integer = 0
        Dim Berid, Bername, Berdesc, berpn, bercd, berowner As String
        Dim path As String = txt_filename.Text
        Dim myData As String
        Dim linesArr() As String
        Dim index As Integer
        Dim item As String
        Dim recArray() As String

        ' Count minus 2 skips the new-row placeholder, and the loop stops at 1, so row 0 is kept.
        ' For example, 5 data rows give Count 6 and Max 4, and rows 4 to 1 are deleted. Going
        ' downward keeps the indices valid as deleted rows leave the view. These deletions hit
        ' whichever table is bound, even when the file is missing.
        Max = DG_Berth.Rows.Count - 2
        For i = Max To 1 Step -1
            CType(DG_Berth.Rows(i).DataBoundItem, DataRowView).Delete()
        Next
        If File.Exists(path) Then
            ' The columns are named after BerthNumber's columns, because the builder's insert
            ' parameters take values by column name. The order they are added in sets the order of
            ' the grid columns.
            dt = New DataTable("Customer")
            Dim col1 As New DataColumn("BerthNo")
            col1.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col1)

            Dim col2 As New DataColumn("BerthName")
            col2.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col2)

            Dim col4 As New DataColumn("BerthPortNm")
            col4.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col4)

            Dim col3 As New DataColumn("BerthPortCode")
            col3.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col3)

            Dim col6 As New DataColumn("Province")
            col6.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col6)

            Dim col5 As New DataColumn("Owner")
            col5.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col5)

            ' Code page 874 is Thai. CRLF and LF become CR and the text is split on CR, so CRLF,
            ' CR-only and LF-only files all work.
            myData = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
            linesArr = myData.Split(vbCr)

            index = 0
            For Each item In linesArr
                If index > 0 Then
                    ' so we're past the header

                    recArray = Split(item, ",")
                    ' Fixed-width fields, with Mid positions starting at 1: 1–5 number, 6–261
                    ' name, 262–381 port name, 382–386 port code, 387–456 province, 457–576 owner.
                    ' The number and code are not trimmed. A short line gives empty trailing
                    ' fields, because Mid returns what exists.
                    Berid = Mid(item, 1, 5)
                    Bername = Trim(Mid(item, 6, 256))
                    berpn = Trim(Mid(item, 262, 120))
                    bercd = Mid(item, 382, 5)
                    Berdesc = Trim(Mid(item, 387, 70))
                    berowner = Trim(Mid(item, 457, 120))

                    ' Lines with a blank number are dropped, including the empty piece left after
                    ' a trailing newline.
                    If Trim(Berid) <> "" Then

                        dr = dt.NewRow()
                        dr("BerthNo") = Berid
                        dr("BerthName") = Bername
                        dr("BerthPortNm") = berpn
                        dr("BerthPortCode") = bercd
                        dr("Province") = Berdesc
                        dr("Owner") = berowner
                        dt.Rows.Add(dr)
                    End If

                End If
                index += 1
            Next
            ' A table from an earlier import is removed first, because adding a second table with
            ' the same name throws.
            If sSQLrec.Tables.Contains("Customer") Then sSQLrec.Tables.Remove("Customer")
            sSQLrec.Tables.Add(dt)

            With DG_Berth
                .DataSource = sSQLrec.Tables("Customer")
            End With

            Me.flagImport = True
        End If

    End Sub
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If DG_Berth.CurrentRow Is Nothing OrElse DG_Berth.CurrentRow.IsNewRow Then Exit Sub
        CType(DG_Berth.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim sql As String = "delete from BerthNumber"
        ' The builder generates the insert, update and delete commands from the adapter's select
        ' command.
        Dim sSQLb As New SqlCommandBuilder(sSQLda)


        ' GetChanges covers both tables. It returns Nothing when nothing changed, and then nothing
        ' is written, but the grid is still reloaded.
        changes = sSQLrec.GetChanges()

        If Not (changes Is Nothing) Then
            If Me.flagImport = True Then
                Dim tr As SqlTransaction = Nothing
                Try
                    SqlConn = Conn.OpenConnection("")
                    tr = SqlConn.BeginTransaction()
                    Dim cmdDelete As New SqlCommand(sql, SqlConn, tr)
                    cmdDelete.ExecuteNonQuery()
                    ' Updating the copy leaves every row Added after a refused save, so the next Save
                    ' deletes the table again and sends the whole list; the delete is undone with it.
                    sSQLda.SelectCommand.Connection = SqlConn
                    ' The builder's generated commands take their connection and transaction from
                    ' the select command, so the inserts join the same transaction as the delete.
                    sSQLda.SelectCommand.Transaction = tr
                    sSQLda.Update(changes.Tables("Customer"))
                    tr.Commit()

                    Conn.CloseConnection(SqlConn)
                    MsgBox("Update Success")

                Catch ex As SqlException
                    ' Rolling back restores the deleted rows. The method exits without reloading,
                    ' so the imported rows stay in the grid for another attempt.
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim SQLx As String
                    SQLx = ""
                    ' The server's error text is matched without regard to case to choose a Thai
                    ' message, and any unmatched error gets a generic one.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        SQLx = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        SQLx = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        SQLx = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        SQLx = "Other Error is Not Save"
                    End If
                    MessageBox.Show(SQLx, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                End Try
            Else

                Try
                    ' Only the BerthNumber table is sent here. Update opens and closes the
                    ' adapter's connection itself when it is closed.
                    sSQLda.Update(sSQLrec.Tables("BerthNumber"))
                    MsgBox("Update Success")
                Catch ex As SqlException
                    Dim SQLx As String
                    SQLx = ""
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        SQLx = "Data Duplicate is Not Save"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        SQLx = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    Else
                        SQLx = "Other Error is Not Save"
                    End If
                    MessageBox.Show(SQLx, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch ex As DBConcurrencyException
                    MessageBox.Show(ex.Message, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                End Try
            End If

        End If

        ' Clear empties every table in the dataset, including Customer, but keeps the tables.
        ' Set_DataGrid then refills BerthNumber and rebinds the grid.
        sSQLrec.Clear()
        Call Set_DataGrid()
        txt_filename.Text = ""
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim iRow As Integer
        ' The last row is the new-row placeholder, and moving there starts a new entry. Its cell 1
        ' is taken, because column 0 is hidden and a hidden cell cannot be current.
        iRow = DG_Berth.Rows.Count - 1
        ' Setting CurrentCell scrolls to the placeholder row and puts it in focus for typing.
        DG_Berth.CurrentCell = DG_Berth.Rows(iRow).Cells(1)
    End Sub

    'search
    Dim intcount As Integer = 0
    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' intcount persists across clicks, so each click resumes after the last match, and For Each
    ''' only limits the number of attempts to the row count. For example, if row 1 matches, the
    ''' first click checks rows 0 and 1, selects row 1 and leaves intcount at 2. Once intcount
    ''' passes the last row, Rows(intcount) throws and the catch resets it to 0, so a later click
    ''' starts again from the top.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Code" Then
            For Each row As DataGridViewRow In DG_Berth.Rows
                Try
                    ' UCase turns the cell value into text for a substring test that ignores case.
                    ' An empty search text matches the first non-null cell.
                    If Not IsDBNull(Me.DG_Berth.Rows(intcount).Cells("BerthNo").Value) Then
                        If InStr(UCase(Me.DG_Berth.Rows(intcount).Cells("BerthNo").Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Berth.CurrentCell = DG_Berth.Item("BerthNo", intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "Name" Then
            ' Same stepping as the Code branch, but on the BerthName column. It shares intcount,
            ' so switching the search type mid-way continues from the same row.
            For Each row As DataGridViewRow In DG_Berth.Rows
                Try
                    If Not IsDBNull(Me.DG_Berth.Rows(intcount).Cells("BerthName").Value) Then
                        If InStr(UCase(Me.DG_Berth.Rows(intcount).Cells("BerthName").Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Berth.CurrentCell = DG_Berth.Item("BerthName", intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch
                    intcount = 0
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clears the search text and hides the panel. intcount is kept, so the next search continues
    ''' where the last one stopped.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
