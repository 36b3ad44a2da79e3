Imports System.Data.SqlClient
Imports System.IO

Public Class Master_CarType


    ''' <summary>
    ''' Conn opens and closes SqlConn around each database step in this form.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' sSQLrec holds the CarType table read from the database and, after an import, a second table
    ''' named "Customer" built from the text file; Save reads its pending changes.
    ''' </summary>
    Private sSQLrec As New DataSet
    Private cSQLrec As New DataSet
    ''' <summary>
    ''' sSQLda is built in Set_DataGrid and reused by Save, where a SqlCommandBuilder derives the
    ''' insert, update and delete commands from its select on CarType.
    ''' </summary>
    Private sSQLda As New SqlDataAdapter
    Private changes As DataSet
    Private dt As New DataTable
    Private dr As DataRow

    ''' <summary>
    ''' flagImport chooses the Save path: True after a file import, so the whole table is replaced,
    ''' and back to False whenever Set_DataGrid reloads from the database.
    ''' </summary>
    Private flagImport As Boolean = False
    Dim intcount As Integer = 0

    ''' <summary>
    ''' Fills CarType into sSQLrec and binds it to the grid. Save empties sSQLrec before calling
    ''' this again, so the refill starts from empty tables and no row appears twice.
    ''' </summary>
    Private Sub Set_DataGrid()

        Try
            SqlConn = Conn.OpenConnection("")

            strsql = " Select * from CarType "

            sSQLda = Conn.SelectDataAdapter(strsql, "CarType", SqlConn)
            sSQLda.Fill(sSQLrec, "CarType")

            With DG_Country
                .DataSource = sSQLrec.Tables("CarType")
            End With

            Conn.CloseConnection(SqlConn)

            ' Later assignments overwrite earlier ones, so column 0 ends at 100 and column 1 at
            ' 50.
            With DG_Country
                'Resize first column.
                .Columns(0).Width = 100

                'Resize second column.
                .Columns(1).Width = 100

                .Columns(0).Width = 250
                .Columns(1).Width = 100
                .Columns(0).Width = 100
                .Columns(1).Width = 50
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
        flagImport = False
    End Sub


    ''' <summary>
    ''' The chosen .txt path goes into txt_filename, which Import reads; cancelling the dialog
    ''' leaves the box unchanged.
    ''' </summary>
    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True

        If OPFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If

    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub


    'btn_import
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click


        ' Reads a fixed-width text file into a new "Customer" table and shows it in place of
        ' CarType; nothing reaches the database until Save. An empty file box means the reference
        ' file is downloaded first.
        Dim INFilename As String
        INFilename = txt_filename.Text

        Dim sLine, mcode, scode, mdesc, mdtst, mdtfin, mnt As String
        Dim Fileno As Int16
        Dim D_Count As Integer = 0

        Dim col1 As DataColumn
        Dim dcol2 As DataColumn
        Dim dcol3 As DataColumn
        Dim dcol4 As DataColumn
        Dim dcol5 As DataColumn
        Dim dcol6 As DataColumn

        Dim indx As Integer
        ' Marks the bound CarType rows deleted, walking backwards so each removal does not shift
        ' rows still to visit; starting at Count - 2 skips the grid's last row.
        For indx = DG_Country.Rows.Count - 2 To 1 Step -1
            CType(DG_Country.Rows(indx).DataBoundItem, DataRowView).Delete()
        Next

        PopupWait.Show()
        ' With no file named, the reference file is downloaded into a download folder beside the
        ' executable, and its path is written back into the box.
        If Trim(txt_filename.Text) = "" Then


            Dim url As String = "http://refdata.example/cusref/REFCAR.TXT"
            Dim path As String = My.Application.Info.DirectoryPath & "\download\REFCAR.txt"


            'ดาว์นโหลดไฟล์
            Download_File(url, path)

            txt_filename.Text = path
            INFilename = txt_filename.Text

        End If

        ' If the file is missing, for example because the download failed, only the wait popup is
        ' closed.
        If System.IO.File.Exists((INFilename)) Then

            Fileno = FreeFile()

            ' The table is rebuilt on every import with six string columns; Save later finds it by
            ' the name "Customer".
            dt = New DataTable("Customer")

            FileOpen(Fileno, INFilename, OpenMode.Input, OpenAccess.Read)

            col1 = New DataColumn("MANCDE")
            col1.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col1)

            dcol5 = New DataColumn("SUBCDE")
            dcol5.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dcol5)

            dcol6 = New DataColumn("TYPDSC")
            dcol6.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dcol6)

            dcol2 = New DataColumn("DTESTR")
            dcol2.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dcol2)

            dcol3 = New DataColumn("DTEFIN")
            dcol3.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dcol3)


            dcol4 = New DataColumn("MNT")
            dcol4.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dcol4)


            ' Each line is a fixed-width record: positions 1–2 go to MANCDE, 3–4 to SUBCDE, 5–260
            ' to TYPDSC, 261–268 to DTESTR, 269–276 to DTEFIN and 277 to MNT. Mid returns an empty
            ' string past the end, so a 100-character line fills TYPDSC from positions 5–100 and
            ' leaves the last three fields empty.
            Do While Not EOF(Fileno)

                dr = dt.NewRow()

                sLine = LineInput(Fileno)

                mcode = Trim(Mid(sLine, 1, 2))
                scode = Trim(Mid(sLine, 3, 2))
                mdesc = Trim(Mid(sLine, 5, 256))
                mdtst = Trim(Mid(sLine, 261, 8))

                mdtfin = Trim(Mid(sLine, 269, 8))
                mnt = Trim(Mid(sLine, 277, 1))

                dr("MANCDE") = mcode

                dr("SUBCDE") = scode
                dr("TYPDSC") = mdesc
                dr("DTESTR") = mdtst
                dr("DTEFIN") = mdtfin
                dr("MNT") = mnt

                dt.Rows.Add(dr)
            Loop

            PopupWait.Close()
            ' FileClose takes a parameter array of file numbers; this one-element array closes
            ' only the file opened here.
            Dim Channel(0) As Integer
            Channel(0) = Fileno
            FileClose(Channel)

            ' A previous import's table is dropped first, because adding a second table with the
            ' same name throws.
            If sSQLrec.Tables.Contains("Customer") Then
                sSQLrec.Tables.Remove("Customer")
            End If
            sSQLrec.Tables.Add(dt)

            With DG_Country
                .DataSource = sSQLrec.Tables("Customer")
            End With
            flagImport = True

        Else
            PopupWait.Close()
        End If
    End Sub

    'btn_close
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the selected row in the bound table only; an empty selection or the grid's new row
    ''' is ignored. The deletion is written on Save.
    ''' </summary>
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If DG_Country.CurrentRow Is Nothing OrElse DG_Country.CurrentRow.IsNewRow Then Exit Sub
        CType(DG_Country.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim Delcmd As String = "delete from CarType"
        ' The builder attaches to sSQLda and generates the insert, update and delete commands from
        ' its CarType select when Update runs.
        Dim Scmd As New SqlCommandBuilder(sSQLda)

        ' GetChanges returns Nothing when no row in any table was added, changed or deleted; Save
        ' then only reloads.
        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
            ' Import path: one transaction deletes every CarType row and inserts the imported
            ' rows; any SqlException rolls both back.
            If flagImport Then
                Dim tr As SqlTransaction = Nothing
                Try
                    SqlConn = Conn.OpenConnection("")
                    tr = SqlConn.BeginTransaction()
                    Dim cmdDelete As New SqlCommand(Delcmd, SqlConn, tr)
                    cmdDelete.ExecuteNonQuery()
                    ' Updating the copy leaves every row Added after a refused save, so the next Save
                    ' deletes the table again and sends the whole list; the delete is undone with it.
                    sSQLda.SelectCommand.Connection = SqlConn
                    ' The generated commands take their connection and transaction from the select
                    ' command, so setting them here puts the inserts in the delete's transaction.
                    sSQLda.SelectCommand.Transaction = tr
                    sSQLda.Update(changes.Tables("Customer"))
                    tr.Commit()
                    Conn.CloseConnection(SqlConn)
                    MsgBox("Update Success")
                Catch ex As SqlException
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim msg As String = ""
                    ' The message text picks what the user sees; the checks run in order, so a
                    ' message containing both "DUPLICATE" and "TRUNCATED" shows the duplicate
                    ' text.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        msg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(msg, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                End Try
            Else
                Try
                    ' Edit path: writes the grid's added, edited and deleted CarType rows back row
                    ' by row, without a shared transaction.
                    sSQLda.Update(sSQLrec.Tables("CarType"))
                    MsgBox("Update Success")
                Catch ex As SqlException
                    Dim msg As String = ""
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        msg = "Data Duplicate is Not Save"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    Else
                        msg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(msg, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch ex As DBConcurrencyException
                    MessageBox.Show(ex.Message, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If

        ' Clear empties every table, imported rows included, before the reload, which also resets
        ' flagImport.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click

        Dim Indx As Integer
        Indx = DG_Country.Rows.Count - 1
        ' Moves the current cell to the grid's last row, ready for a new record to be typed.
        DG_Country.CurrentCell = DG_Country.Rows(Indx).Cells(0)

    End Sub

    ''' <summary>
    ''' Creates the download folder if needed, then copies the response body to filename in reads of
    ''' up to 4096 bytes until Read returns 0; FileMode.Create overwrites any older copy. Any error
    ''' is shown in a message and the caller goes on, finding the file only if it was written.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)

        Dim webUri As New System.Uri(str_url)
        Dim downloadDir As String = My.Application.Info.DirectoryPath & "\download\"
        Try

            If System.IO.Directory.Exists(downloadDir) = False Then
                MkDir(downloadDir)
            End If

            Dim webreq As System.Net.HttpWebRequest = System.Net.WebRequest.Create(webUri)
            Dim webresponse As System.Net.HttpWebResponse = webreq.GetResponse()
            Dim webstream As System.IO.Stream = webresponse.GetResponseStream()
            Dim by As Byte() = New Byte(4096) {}
            Dim chk As Integer
            Dim writeStream As System.IO.FileStream = New System.IO.FileStream(filename, FileMode.Create)

            Do
                chk = webstream.Read(by, 0, 4096)
                If chk > 0 Then
                    writeStream.Write(by, 0, chk)
                End If
            Loop While chk > 0

            writeStream.Close()
            webstream.Close()
            webresponse.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning!!")

        Finally

        End Try

    End Sub

 
End Class
