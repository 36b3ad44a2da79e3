''' <summary>
''' Lets the user pick a date range on a shared pop-up calendar, queries the err_msg table for that
''' range, and fills a list view with one row per error record. The two date buttons set DateIndex,
''' which tells the calendar handler whether the picked day goes into the start box or the end box.
''' The list button composes StrSqlControl before calling Set_data, and Set_data runs whatever query
''' that field holds, so the query must be set first. Clicking a listed row copies its description,
''' the seventh column, into a detail box.
''' </summary>
Public Class Track_ErrSchema
    Dim DateIndex As Integer
    ''' <summary>
    ''' One helper built per form from StrConn; Set_data opens a connection through it and closes it
    ''' again on every load.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim dt2 As DataTable
    Dim dr2 As DataRow

    Dim AnyData() As String
    ''' <summary>
    ''' Written by btn_list_Click and read by Set_data; it stays empty until the list button is
    ''' pressed.
    ''' </summary>
    Dim StrSqlControl As String = ""
    Dim wItem As ListViewItem

    Private Sub Set_data()
        Try

            SqlConn = Conn.OpenConnection("")

            Dim Tran_No As String = ""
            Dim Ref_no As String = ""
            Dim errdate As String = ""
            Dim ItemErr As String = ""
            Dim ErrType As String = ""
            Dim ErrDesc As String = ""

            ' The rows are read from the returned table after the connection is closed on the next
            ' lines.
            sSQLrec = Conn.SelectDataset(StrSqlControl, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")
            Conn.CloseConnection(SqlConn)
            lst_error.Items.Clear()

            For Each dr In dt.Rows
                Tran_No = dr.Item("transaction_no").ToString
                Ref_no = dr.Item("reference_no").ToString
                ' CDate parses the stored value with the current culture. An empty or unparsable
                ' errordate throws, and the catch below then leaves the list holding only the rows
                ' added so far.
                errdate = Format(CDate(dr.Item("errordate").ToString), "dd/MM/yyyy")
                ErrType = dr.Item("error_type").ToString
                ItemErr = dr.Item("error_item").ToString
                ErrDesc = dr.Item("error_description").ToString

                ' The leading blank column shifts the description to index 6, which is the index
                ' lst_error_Click reads.
                AnyData = New String() {"", Tran_No, Ref_no, ErrType, ItemErr, errdate, ErrDesc}

                wItem = New ListViewItem(AnyData)
                lst_error.Items.Add(wItem)
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        Try
            ' A value of 1 fills the start box and 2 fills the end box. Any other value, such as 0
            ' before either button is pressed, changes nothing, but the Finally still hides the
            ' calendar.
            Select Case DateIndex
                Case 1
                    txt_sdate.Text = Format(MonthCalendar1.SelectionStart, "dd/MM/yyyy")
                Case 2
                    txt_edate.Text = Format(MonthCalendar1.SelectionStart, "dd/MM/yyyy")
            End Select

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MonthCalendar1.Visible = False
        End Try
    End Sub

    Private Sub btn_sdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sdate.Click

        DateIndex = 1
        ' The current day is preselected on every opening, replacing the previous pick.
        MonthCalendar1.SelectionStart = Today
        MonthCalendar1.SelectionEnd = Today
        MonthCalendar1.Visible = True
    End Sub

    Private Sub btn_edate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edate.Click

        DateIndex = 2
        MonthCalendar1.SelectionStart = Today
        MonthCalendar1.SelectionEnd = Today
        MonthCalendar1.Visible = True

    End Sub

    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click

        Dim warr As String = ""

        ' If only one date is given, a message asks for the other and warr stays empty. The query
        ' then still runs unfiltered, as it does when both boxes are empty.
        If txt_sdate.Text <> "" Then
            If txt_edate.Text = "" Then
                MsgBox("กรุณา ป้อนข้อมูล End date")
            Else
                If warr = "" Then
                    ' The start date counts from midnight and the end date through 23:59:59, so
                    ' both days are included. The text is read day first, as d/M/yyyy, which also
                    ' takes the dd/MM/yyyy the calendar writes.
                    warr = " where errordate >= '" + DateTime.ParseExact(txt_sdate.Text, "d/M/yyyy", Globalization.CultureInfo.CurrentCulture).ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) + " 00:00:00' and errordate <= '" + DateTime.ParseExact(txt_edate.Text, "d/M/yyyy", Globalization.CultureInfo.CurrentCulture).ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) + " 23:59:59'"
                Else
                    warr += " and errordate >= '" + CDate(txt_sdate.Text).ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) + " 00:00:00' and errordate <= '" + CDate(txt_edate.Text).ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) + " 23:59:59'"
                End If
            End If
        Else
            If txt_edate.Text = "" Then
            Else
                MsgBox("กรุณา ป้อนข้อมูล Start date")
            End If
        End If

        StrSqlControl = "Select * from err_msg " + warr
        ' Rows are sorted by reference number ascending, then newest error first within each
        ' reference.
        StrSqlControl = StrSqlControl + " Order By Reference_No,errordate desc"
        Set_data()

    End Sub

    Private Sub lst_error_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_error.Click
        ' Click can fire with nothing selected, so the count is checked before reading the first
        ' selected item.
        If lst_error.SelectedItems.Count > 0 Then txt_desc.Text = lst_error.SelectedItems(0).SubItems(6).Text
    End Sub

End Class
