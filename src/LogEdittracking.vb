''' <summary>
''' Lists the field-edit history stored in tblLogEditField. The user picks a document type and,
''' optionally, a reference number, then clicks the list button. That builds a query and fills
''' lst_header with one row per logged edit, ordered by ID. The reference-number dropdown is
''' requeried each time it opens, so it offers the distinct RefNo values for the document type
''' chosen at that moment. Both queries go through the shared Conn and sSQLrec fields, and the
''' connection is closed on both the success and the error path.
''' </summary>
Public Class LogEdittracking
    Private DateIndex As Integer

  Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim dt2 As DataTable
    Dim dr2 As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
  
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, _
                                  ByVal cb_name As ComboBox, ByVal display_name As String, _
                                  ByVal value_name As String)
        ' Binds the combo to the table named table_name in the returned dataset. Any exception
        ' only closes the connection, so the combo keeps whatever source it had before.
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

    Private Function SetdataHeader(ByVal StrSqlControl As String)
        Try
            Dim DocType, fieldName, lastuser, Oldata, NewData, LastUpdate, RefNo As String
            Dim StrNo As String
            SqlConn = Conn.OpenConnection("")

            StrNo = ""
            DocType = ""
            fieldName = ""
            Oldata = ""
            NewData = ""
            lastuser = ""
            LastUpdate = ""

            sSQLrec = Conn.SelectDataset(StrSqlControl, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")
            lst_header.Items.Clear()

            ' Each row becomes a ListViewItem whose first column is empty, followed by type,
            ' reference, field, old value, new value, user and time. This order must match the
            ' columns of lst_header.
            For Each dr In dt.Rows
                DocType = dr("DocType").ToString()
                StrNo = dr("RefNo").ToString()
                fieldName = dr("FieldNameEdit").ToString()
                Oldata = dr("OldData").ToString()
                NewData = dr("NewData").ToString()
                ' If LastUpdate cannot be parsed by CDate, an exception is thrown. The catch then
                ' shows its message, and rows added before it stay in the list.
                LastUpdate = CDate(dr("LastUpdate").ToString()).ToString("dd/MM/yyyy HH:mm:ss")
                lastuser = dr("LastUser").ToString()

                AnyData = New String() {"", DocType, StrNo, fieldName, Oldata, NewData, lastuser, LastUpdate}

                wItem = New ListViewItem(AnyData)
                lst_header.Items.Add(wItem)
            Next dr


            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try

    End Function

    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        Dim QueryString As String = ""
        Dim qryWhere As String = ""

        lst_header.Items.Clear()



        ' With no document type, nothing is queried and the list stays empty.
        If cbDoctype.Text = "" Then
            
                MsgBox("Please Choose Document Type Before List Data")
            Exit Sub
        End If

      
        ' An empty reference adds no RefNo condition, so every entry for the document type is
        ' listed.
        If cbRefno.Text = "" Then

        Else
            ' Single quotes are doubled to keep the text inside the SQL literal, so O'Neil becomes
            ' 'O''Neil'.
            qryWhere = " and RefNo = '" & Replace(cbRefno.Text, "'", "''") & "'"
        End If


        QueryString = "select * from tblLogEditField "
        QueryString = QueryString & " where DocType = '" & Replace(cbDoctype.Text, "'", "''") & "' " & qryWhere
        QueryString = QueryString & " Order By ID "
        SetdataHeader(QueryString)

    End Sub

    Private Sub LogEdittracking_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
    End Sub

    Private Sub cbRefno_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRefno.DropDown
        Dim qrySTR As String = ""

        ' The query is rebuilt on every open so the choices follow the current document type.
        qrySTR = "Select Distinct RefNo From tblLogEditField Where DocType = '" & Replace(Trim$(cbDoctype.Text), "'", "''") & "' order by RefNo"
        Set_Dropdown(qrySTR, "RefNo", cbRefno, "RefNo", "RefNo")
    End Sub
End Class
