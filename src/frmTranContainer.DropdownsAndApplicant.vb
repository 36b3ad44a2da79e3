' Handles the applicant tax-number combo box on the container transaction form and launches the
' detail dialog. The three Set_Dropdown helpers and SetCursorDDL open the shared SqlConn, query
' through Conn and close it again. txApplicantTaxno's DropDown handler loads the list and
' reselects the current entry. Its selection handlers look up the chosen tax number and fill the
' name and branch boxes. All helpers reuse the shared SqlConn and sSQLrec variables, so each call
' overwrites what the previous one left there.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmTranContainer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True for an empty code without querying. Otherwise returns True only when
    ''' Conn.SelectData reports a count above zero for the code, with single quotes doubled. Any
    ''' exception yields False, and the connection is closed on every path.
    ''' </summary>
    Private Function ValidateCountry(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If Port = "" Then
                ValidateCountry = True
            Else
                Dim SqlStr As String = "Select * From country Where country_code = '" & Port.Replace("'", "''") & "'"
                Dim intCnt As Integer = Conn.SelectData(SqlStr, "cnt", SqlConn)
                If intCnt > 0 Then
                    ValidateCountry = True
                Else
                    ValidateCountry = False
                End If
            End If


            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateCountry = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Declared as a Function with no return type, so it returns Nothing. Key codes below
    ''' Keys.Space (32), such as Tab (9), Enter (13) or Escape (27), call DropList with False. Any
    ''' other key calls it with True, but only while the list is closed.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs) '''' DDL for AutoComplete List
        With cbo
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            Else
                If Not .DroppedDown Then DropList(cbo, True)
            End If
        End With
    End Function

    ''' <summary>
    ''' Appends strWhere to str_sql and returns the "Show" column of the first row, or an empty
    ''' string when nothing matches. The Finally block closes the connection even if the query
    ''' throws.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)

        Dim str As String = ""
        Dim strSQL As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        Try
        ' Fills the shared sSQLrec and dt variables, so later readers of those variables see this
        ' result.
        sSQLrec = Conn.SelectDataset(strSQL, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            str = dt.Rows(0).Item("Show").ToString
        Else
        End If
        Finally
        Conn.CloseConnection(SqlConn)
        End Try

        Return str

    End Function

    ''' <summary>
    ''' Binds the combo to the whole result table with the given display and value columns. On
    ''' failure it closes the connection and shows the exception text.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)

        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            ' The connection is closed before binding, because the DataTable stays usable without
            ' it.
            Conn.CloseConnection(SqlConn)

            ' Bind the combo box to the data set.
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With

        Catch ex As Exception

            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Every row overwrites the combo's Text, so after the loop it holds the last row's
    ''' display_name value, or is unchanged when there are no rows. Errors are ignored after the
    ''' connection is closed.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dat As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            dat = sSQLrec.Tables(table_name)

            For Each rowData As DataRow In dat.Rows
                cb_name.Text = rowData(display_name).ToString()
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
    ''' Like Set_Dropdown2, but each row also writes value_name into txt_name, so both controls end
    ''' with the last row's values.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try

            Dim dat As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            dat = sSQLrec.Tables(table_name)

            For Each rowData As DataRow In dat.Rows
                cb_name.Text = rowData(display_name).ToString()
                txt_name.Text = rowData(value_name).ToString()
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception

            Conn.CloseConnection(SqlConn)

        End Try
    End Function


    ''' <summary>
    ''' An empty box just loads the list. Otherwise the name for the typed tax number is looked up
    ''' first, the list is reloaded, and that name is reselected.
    ''' </summary>
    Private Sub txApplicantTaxno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txApplicantTaxno.DropDown
        Dim str_sql As String = ""

        If txApplicantTaxno.Text = "" Then
            str_sql = " Select ApplicantNameEN as Show,ApplicantTaxno " & _
                      " from tblBroker_Applicant where ApplicantTaxno is not null and ApplicantTaxno <> '' "
            Set_Dropdown(str_sql, "customer", txApplicantTaxno, "Show", "ApplicantTaxno")

        Else
            Try
                str_sql = " Select ApplicantNameEN as Show,ApplicantTaxno " & _
                          " from tblBroker_Applicant where ApplicantTaxno is not null and ApplicantTaxno <> '' "

                Dim str As String = ""
                ' The separate table name "customer_" keeps this lookup apart from the "customer"
                ' table that Set_Dropdown binds next.
                str = SetCursorDDL(str_sql, "customer_", " and ApplicantTaxno = '" & txApplicantTaxno.Text.Replace("'", "''") & "'")
                Set_Dropdown(str_sql, "customer", txApplicantTaxno, "Show", "ApplicantTaxno")
                ' With more than two items, the search begins after index 1; otherwise -1 searches
                ' from the first item. Example: with 5 items and a match at index 3, Index = 3 and
                ' it is selected. A match at index 0 fails the Index > 0 test and leaves the
                ' selection unchanged.
                Dim Index As Integer = txApplicantTaxno.FindStringExact(str, If(txApplicantTaxno.Items.Count > 2, 1, -1))
                If Index > 0 Then
                    txApplicantTaxno.SelectedIndex = Index
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

    End Sub

    Private Sub txApplicantTaxno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txApplicantTaxno.KeyDown
        DDLshowlist(txApplicantTaxno, e)
    End Sub

    ''' <summary>
    ''' Clearing the box also clears the applicant name and branch. A non-empty box with a usable
    ''' SelectedValue reloads that tax number into the Text through Set_Dropdown2, and any exception
    ''' is ignored.
    ''' </summary>
    Private Sub txApplicantTaxno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txApplicantTaxno.LostFocus
        Dim str_sql As String = ""

        If Not txApplicantTaxno.Text = "" Then
            Try
                If IsDBNull(txApplicantTaxno.SelectedValue) Or txApplicantTaxno.SelectedValue.ToString = Nothing Then
                Else
                    str_sql = " Select ApplicantTaxno" & _
                          " from tblBroker_Applicant where ApplicantTaxno = '" & txApplicantTaxno.SelectedValue.ToString.Replace("'", "''") & "'"

                    Set_Dropdown2(str_sql, "customer", txApplicantTaxno, "ApplicantTaxno")
                End If
            Catch ex As Exception
            End Try
        Else
            txApplicantName.Text = ""
            txApplicantBranch.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' This also checks SelectedValue Is Nothing, and OrElse stops at the first true test, so a
    ''' cleared binding skips the lookup. Each matching row overwrites the name and branch boxes, so
    ''' the last row wins.
    ''' </summary>
    Private Sub txApplicantTaxno_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txApplicantTaxno.SelectedValueChanged
        Dim str As String = ""

        Dim strSq As New DataSet
        Dim dttran As New DataTable
        If Not txApplicantTaxno.Text = "" Then
            If txApplicantTaxno.SelectedValue Is Nothing OrElse IsDBNull(txApplicantTaxno.SelectedValue) OrElse txApplicantTaxno.SelectedValue.ToString = Nothing Then
            Else
                str = "Select ApplicantNameEN ,ApplicantBranch " & _
                         " from tblBroker_Applicant Where ApplicantTaxno = '" & txApplicantTaxno.SelectedValue.ToString.Replace("'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                Try
                strSq = Conn.SelectDataset(str, "Type", SqlConn)
                dttran = strSq.Tables("Type")
                For Each rowData In dttran.Rows
                    txApplicantName.Text = rowData("ApplicantNameEN").ToString
                    txApplicantBranch.Text = rowData("ApplicantBranch").ToString
                Next
                Finally
                Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when the user picks an item, and uses the same lookup as SelectedValueChanged. It
    ''' uses Or, which evaluates both tests, so SelectedValue.ToString is still called when the
    ''' first test is true.
    ''' </summary>
    Private Sub txApplicantTaxno_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txApplicantTaxno.SelectionChangeCommitted
        Dim str As String = ""

        Dim strSq As New DataSet
        Dim dttran As New DataTable
        If Not txApplicantTaxno.Text = "" Then
            If IsDBNull(txApplicantTaxno.SelectedValue) Or txApplicantTaxno.SelectedValue.ToString = Nothing Then
            Else
                str = "Select ApplicantNameEN ,ApplicantBranch " & _
                         " from tblBroker_Applicant Where ApplicantTaxno = '" & txApplicantTaxno.SelectedValue.ToString.Replace("'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                Try
                strSq = Conn.SelectDataset(str, "Type", SqlConn)
                dttran = strSq.Tables("Type")
                For Each rowData In dttran.Rows
                    txApplicantName.Text = rowData("ApplicantNameEN").ToString
                    txApplicantBranch.Text = rowData("ApplicantBranch").ToString
                Next
                Finally
                Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires both a saved reference number and a selected transaction declaration number.
    ''' Otherwise it shows a message and stops.
    ''' </summary>
    Private Sub btFDA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFDA.Click
        If txRefno.Text = "" Then
            MsgBox("ยังไม่ได้ทำการบันทึก Reference Header กรุณาบันทึกก่อน")
        Else
            If txTranDecNo.Text = "" Then
                MsgBox("ยังไม่ได้ทำการบันทึก หรือ เลือก Trans Dec No. ในส่วน Detail ")
            Else
                ' Both values are copied into the shared sReferenceNo and sItemNo variables before
                ' the dialog opens.
                sReferenceNo = txRefno.Text
                sItemNo = txTranDecNo.Text
                frmTranContBLDetail.ShowDialog()
                ' ShowDialog blocks until the dialog closes, so lsDetail_Click runs afterwards
                ' with the same sender and arguments.
                Call lsDetail_Click(sender, e)
            End If
        End If
    End Sub
End Class
