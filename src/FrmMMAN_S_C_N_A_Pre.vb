''' <summary>
''' Lets the user fill four party slots (shipper, consignee, notify party and applicant) from a
''' searchable customer list, and passes them back through shared four-slot arrays. The search
''' handler builds a query in the StrSql field, and Set_DataGrid runs it to fill lsCustomer with one
''' row per customer. Four buttons each copy the selected row into one party's fields. On load the
''' arrays seed the fields. OK writes back each party whose name is non-blank and sets sCusCode,
''' while Cancel only clears sCusCode.
''' </summary>
Public Class FrmMMAN_S_C_N_A_Pre
    ''' <summary>
    ''' Set_DataGrid opens a connection through this object for each query and closes it again on
    ''' both the success and failure paths.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn) 'ADO class
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Holds the query between btn_list_Click and Set_DataGrid, so it must be assigned before
    ''' Set_DataGrid is called.
    ''' </summary>
    Dim StrSql As String
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim flag As String
    Dim flagupdate As Boolean = False
    Dim str_country As String
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        Dim whe As String
        ' Example: name " Lee " and type "Consignee" give " Select * from customer  Where
        ' cust_name like '%Lee%'  and cust_type = 'C' ".
        StrSql = " Select * from customer "
        Dim strname As String
        strname = txt_carName.Text
        Dim strCode As String = ""
        ' Any other text in cb_carType, including empty, leaves strCode blank, so no type filter
        ' is added.
        If cb_carType.Text = "Shipper" Then
            strCode = "S"
        ElseIf cb_carType.Text = "Consignee" Then
            strCode = "C"
        ElseIf cb_carType.Text = "Notify Party" Then
            strCode = "N"
        ElseIf cb_carType.Text = "Applicant" Then
            strCode = "A"
        End If
        ' whe starts empty so the first filter added gets "Where" and any later one gets "and".
        whe = ""
        If Trim(strname) <> "" Then
            If Trim(whe) = "" Then
                ' Single quotes are doubled so that a name such as O'Neil stays inside the SQL
                ' literal.
                whe = " Where cust_name like '%" & Replace(Trim(strname), "'", "''") & "%' "
            Else
                whe += " and cust_name like '%" & Replace(Trim(strname), "'", "''") & "%' "
            End If
        End If

        If Trim(strCode) <> "" Then
            If Trim(whe) = "" Then
                whe = " Where cust_type = '" & Trim(strCode) & "' "
            Else
                whe += " and cust_type = '" & Trim(strCode) & "' "
            End If
        End If
        StrSql &= whe
        Set_DataGrid()
    End Sub

    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            ' The list is cleared only after the query returns. If the query throws, the catch
            ' clears the list, shows the error and closes the connection.
            lsCustomer.Items.Clear()
            For Each dr In dt.Rows
                ' Column 0 is left blank. Columns 1–10 are name, type, country, code, full detail,
                ' address, district, sub_province, province and post code. The four party buttons
                ' read these exact indexes.
                AnyData = New String() {"", dr("cust_name").ToString, dr("cust_type").ToString _
                , dr("cust_country").ToString, dr("cust_code").ToString, dr("customer_all_detail").ToString, dr("cust_address").ToString, dr("district").ToString, dr("sub_province").ToString, dr("province").ToString, dr("post_code").ToString}
                wItem = New ListViewItem(AnyData)
                lsCustomer.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            lsCustomer.Items.Clear()
            MsgBox(ex.Message)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' With both filter boxes emptied, the search lists every customer. ClearScreen and SetData
    ''' then fill the party fields from the shared arrays.
    ''' </summary>
    Private Sub FrmMMAN_S_C_N_A_Pre_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FocusOnDropDown(Me)
        txt_carName.Text = ""
        cb_carType.Text = ""
        btn_list_Click(sender, e)
        ClearScreen()
        SetData()
    End Sub

    Private Sub ClearScreen()
        txShipper.Text = ""
        txShipperCode.Text = ""
        cbShpCn.Text = ""
        txShipper_all.Text = ""

        cbCneeCn.Text = ""
        txConsignee.Text = ""
        txCnee_all.Text = ""
        txConsigneeCode.Text = ""

        cbNotiCn.Text = ""
        txNotify.Text = ""
        txNotify_all.Text = ""
        txNotifyCode.Text = ""

        cbAppCn.Text = ""
        txApplicant.Text = ""
        txApplicant_all.Text = ""
        txApplicantCode.Text = ""
    End Sub

    ''' <summary>
    ''' Each array uses slot 0 for country, 1 for name, 2 for full text and 3 for code. Only the
    ''' shipper's full text is trimmed.
    ''' </summary>
    Private Sub SetData()
        txShipper.Text = shp_array(1)
        txShipperCode.Text = shp_array(3)
        cbShpCn.Text = shp_array(0)
        txShipper_all.Text = Trim(shp_array(2))

        cbCneeCn.Text = con_array(0)
        txConsignee.Text = con_array(1)
        txCnee_all.Text = con_array(2)
        txConsigneeCode.Text = con_array(3)

        cbNotiCn.Text = not_array(0)
        txNotify.Text = not_array(1)
        txNotify_all.Text = not_array(2)
        txNotifyCode.Text = not_array(3)

        cbAppCn.Text = app_array(0)
        txApplicant.Text = app_array(1)
        txApplicant_all.Text = app_array(2)
        txApplicantCode.Text = app_array(3)

    End Sub

    ''' <summary>
    ''' A party is written back only when its name box is non-blank. Blanking a name therefore
    ''' leaves that party's earlier array values unchanged.
    ''' </summary>
    Private Sub ReturnData()
        If Trim(txShipper.Text) <> "" Then
            shp_array(0) = cbShpCn.Text
            shp_array(1) = txShipper.Text
            shp_array(2) = txShipper_all.Text
            shp_array(3) = txShipperCode.Text
        Else
        End If


        If Trim(txConsignee.Text) <> "" Then
            con_array(0) = cbCneeCn.Text
            con_array(1) = txConsignee.Text
            con_array(2) = txCnee_all.Text
            con_array(3) = txConsigneeCode.Text
        Else
        End If

        If Trim(txNotify.Text) <> "" Then
            not_array(0) = cbNotiCn.Text
            not_array(1) = txNotify.Text
            not_array(2) = txNotify_all.Text
            not_array(3) = txNotifyCode.Text
        Else
        End If

        If Trim(txApplicant.Text) <> "" Then
            app_array(0) = cbAppCn.Text
            app_array(1) = txApplicant.Text
            app_array(2) = txApplicant_all.Text
            app_array(3) = txApplicantCode.Text
        Else
        End If

    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' Cancel skips ReturnData, so the arrays keep the values they had when the form opened.
        sCusCode = ""
        Me.Close()
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' sCusCode is set to "t" before the arrays are overwritten, and only on this path.
        sCusCode = "t"
        ReturnData()
        Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With nothing selected the shipper fields stay as they are.
        If lsCustomer.SelectedItems.Count = 0 Then Exit Sub
        txShipper.Text = lsCustomer.SelectedItems(0).SubItems(1).Text
        txShipperCode.Text = lsCustomer.SelectedItems(0).SubItems(4).Text
        cbShpCn.Text = lsCustomer.SelectedItems(0).SubItems(3).Text
        ' When the customer has no stored full detail, the text is built from name, address,
        ' district, sub_province, province, post code and country, joined by single spaces.
        ' Example: "ABC", "1 Road", "D", "S", "P", "10110", "TH" gives "ABC 1 Road D S P 10110
        ' TH". Empty parts still leave their spaces.
        If lsCustomer.SelectedItems(0).SubItems(5).Text = "" Then
            txShipper_all.Text = lsCustomer.SelectedItems(0).SubItems(1).Text & " " & lsCustomer.SelectedItems(0).SubItems(6).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(7).Text & " " & lsCustomer.SelectedItems(0).SubItems(8).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(9).Text & " " & lsCustomer.SelectedItems(0).SubItems(10).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(3).Text
        Else
            ' A non-empty full detail is copied as is, and the address columns are ignored.
            txShipper_all.Text = lsCustomer.SelectedItems(0).SubItems(5).Text
        End If

    End Sub

    ''' <summary>
    ''' Fills the consignee fields from the first selected row, using the same column indexes and
    ''' full-text fallback as the shipper button.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If lsCustomer.SelectedItems.Count = 0 Then Exit Sub
        cbCneeCn.Text = lsCustomer.SelectedItems(0).SubItems(3).Text
        txConsignee.Text = lsCustomer.SelectedItems(0).SubItems(1).Text
        txConsigneeCode.Text = lsCustomer.SelectedItems(0).SubItems(4).Text
        If lsCustomer.SelectedItems(0).SubItems(5).Text = "" Then
            txCnee_all.Text = lsCustomer.SelectedItems(0).SubItems(1).Text & " " & lsCustomer.SelectedItems(0).SubItems(6).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(7).Text & " " & lsCustomer.SelectedItems(0).SubItems(8).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(9).Text & " " & lsCustomer.SelectedItems(0).SubItems(10).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(3).Text
        Else
            txCnee_all.Text = lsCustomer.SelectedItems(0).SubItems(5).Text
        End If
    End Sub

    ''' <summary>
    ''' Fills the notify party fields from the first selected row, with the same fallback rules as
    ''' the shipper button.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If lsCustomer.SelectedItems.Count = 0 Then Exit Sub
        cbNotiCn.Text = lsCustomer.SelectedItems(0).SubItems(3).Text
        txNotify.Text = lsCustomer.SelectedItems(0).SubItems(1).Text
        txNotifyCode.Text = lsCustomer.SelectedItems(0).SubItems(4).Text
        If lsCustomer.SelectedItems(0).SubItems(5).Text = "" Then
            txNotify_all.Text = lsCustomer.SelectedItems(0).SubItems(1).Text & " " & lsCustomer.SelectedItems(0).SubItems(6).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(7).Text & " " & lsCustomer.SelectedItems(0).SubItems(8).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(9).Text & " " & lsCustomer.SelectedItems(0).SubItems(10).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(3).Text
        Else
            txNotify_all.Text = lsCustomer.SelectedItems(0).SubItems(5).Text
        End If
    End Sub

    ''' <summary>
    ''' Fills the applicant fields from the first selected row, with the same fallback rules as the
    ''' shipper button.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If lsCustomer.SelectedItems.Count = 0 Then Exit Sub
        cbAppCn.Text = lsCustomer.SelectedItems(0).SubItems(3).Text
        txApplicant.Text = lsCustomer.SelectedItems(0).SubItems(1).Text
        txApplicantCode.Text = lsCustomer.SelectedItems(0).SubItems(4).Text
        If lsCustomer.SelectedItems(0).SubItems(5).Text = "" Then
            txApplicant_all.Text = lsCustomer.SelectedItems(0).SubItems(1).Text & " " & lsCustomer.SelectedItems(0).SubItems(6).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(7).Text & " " & lsCustomer.SelectedItems(0).SubItems(8).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(9).Text & " " & lsCustomer.SelectedItems(0).SubItems(10).Text & " " & _
           lsCustomer.SelectedItems(0).SubItems(3).Text
        Else
            txApplicant_all.Text = lsCustomer.SelectedItems(0).SubItems(5).Text
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Shown modally. lsCustomer is not re-queried afterwards, so any new customers appear only
        ' after the next search.
        Master_Customer.ShowDialog()
    End Sub

End Class
