Imports System.Data
Imports System.Data.SqlClient

Public Class FrmTSHIP_S_C_Pre
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim StrSql As String
    Dim AnyData() As String
    Dim wItem As ListViewItem

    Dim flag As String
    Dim flagupdate As Boolean = False
    Dim str_country As String

    ''' <summary>
    ''' Builds the customer query from the name and type filters, then fills the list. A blank
    ''' filter adds no condition, so with both blank every customer row is listed. Example: name
    ''' O'Neil with type Consignee appends " Where cust_name like '%O''Neil%'  and cust_type = 'C'
    ''' ", because Replace doubles the quote.
    ''' </summary>
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        StrSql = " Select * from customer "

        Dim cusName As String = txt_carName.Text
        Dim cusType As String = ""
        ' Any type text other than these four labels leaves cusType empty, so no type condition is
        ' added.
        If cb_carType.Text = "Shipper" Then
            cusType = "S"
        ElseIf cb_carType.Text = "Consignee" Then
            cusType = "C"
        ElseIf cb_carType.Text = "Notify Party" Then
            cusType = "N"
        ElseIf cb_carType.Text = "Applicant" Then
            cusType = "A"
        End If
        Dim str As String = ""

        If Not Trim(cusName) = "" Then
            If Trim(str) = "" Then
                str = " Where cust_name like '%" & Replace(Trim(cusName), "'", "''") & "%' "
            Else
                str = str & " and cust_name like '%" & Replace(Trim(cusName), "'", "''") & "%' "
            End If
        End If

        If Not Trim(cusType) = "" Then
            If Trim(str) = "" Then
                str = " Where cust_type = '" & Trim(cusType) & "' "
            Else
                str = str & " and cust_type = '" & Trim(cusType) & "' "
            End If

        End If
        StrSql = StrSql & str
        Call Set_DataGrid()

    End Sub

    ''' <summary>
    ''' Runs whatever is in StrSql, so btn_list_Click must assign it before this is called.
    ''' </summary>
    Private Sub Set_DataGrid()

        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)

            dt = sSQLrec.Tables("tblCustomer")

            lsCustomer.Items.Clear()

            ' The subitem order matters because Button2_Click reads positions 1 to 10 by index: 1
            ' name, 3 country, 4 code, 5 full detail, and 6 to 10 the address parts. Position 0
            ' stays blank.
            For Each dr In dt.Rows

                AnyData = New String() {"", dr.Item("cust_name").ToString, dr.Item("cust_type").ToString, dr.Item("cust_country").ToString, dr.Item("cust_code").ToString, dr.Item("customer_all_detail").ToString, dr.Item("cust_address").ToString, dr.Item("district").ToString, dr.Item("sub_province").ToString, dr.Item("province").ToString, dr.Item("post_code").ToString}


                wItem = New ListViewItem(AnyData)

                lsCustomer.Items.Add(wItem)

            Next

            Conn.CloseConnection((SqlConn))

        Catch ex As Exception
            ' The connection is closed on both paths, so a failed query does not leave it open.
            Conn.CloseConnection((SqlConn))
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' On load the list is filled with every customer, then the consignee fields are cleared and
    ''' refilled from con_array.
    ''' </summary>
    Private Sub FrmMMAN_S_C_N_A_Pre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        FocusOnDropDown(Me)
        txt_carName.Text = ""
        cb_carType.Text = ""
        Call btn_list_Click(sender, e)
        Call ClearScreen()
        Call SetData()
    End Sub

    Private Sub ClearScreen()
        cbCneeCn.Text = ""
        txConsignee.Text = ""
        txCnee_all.Text = ""
        txConsigneeCode.Text = ""
    End Sub

    ''' <summary>
    ''' Reads indexes 0 to 2 of con_array as country, name and code. The combined text puts the name
    ''' before the country.
    ''' </summary>
    Private Sub SetData()
        cbCneeCn.Text = con_array(0)
        txConsignee.Text = con_array(1)
        txCnee_all.Text = con_array(1) & " " & con_array(0)
        txConsigneeCode.Text = con_array(2)
    End Sub

    ''' <summary>
    ''' Writes back only when a name is present. With a blank name, con_array keeps the values it
    ''' had when the form opened.
    ''' </summary>
    Private Sub ReturnData()
        If Not Trim(txConsignee.Text) = "" Then
            con_array(0) = cbCneeCn.Text
            con_array(1) = txConsignee.Text
            con_array(2) = txConsigneeCode.Text
        Else

        End If
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        sCusCode = ""
        Close()
    End Sub

    ''' <summary>
    ''' sCusCode is "t" after OK and empty after Cancel, so the two outcomes leave different values.
    ''' </summary>
    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        sCusCode = "t"
        ReturnData()
        Close()
    End Sub

  
    ''' <summary>
    ''' Copies the first selected row into the consignee fields. With nothing selected, the fields
    ''' are unchanged.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If lsCustomer.SelectedItems.Count = 0 Then Exit Sub
        cbCneeCn.Text = lsCustomer.SelectedItems(0).SubItems(3).Text
        txConsignee.Text = lsCustomer.SelectedItems(0).SubItems(1).Text
        txConsigneeCode.Text = lsCustomer.SelectedItems(0).SubItems(4).Text
        ' When the stored full detail is empty, it is built from name, address, district,
        ' sub-province, province, post code and country, separated by spaces.
        If lsCustomer.SelectedItems(0).SubItems(5).Text = "" Then
            txCnee_all.Text = lsCustomer.SelectedItems(0).SubItems(1).Text & " " & lsCustomer.SelectedItems(0).SubItems(6).Text & " " & lsCustomer.SelectedItems(0).SubItems(7).Text & " " & lsCustomer.SelectedItems(0).SubItems(8).Text & " " & lsCustomer.SelectedItems(0).SubItems(9).Text & " " & lsCustomer.SelectedItems(0).SubItems(10).Text & " " & lsCustomer.SelectedItems(0).SubItems(3).Text

        Else
            txCnee_all.Text = lsCustomer.SelectedItems(0).SubItems(5).Text

        End If
    End Sub

    ''' <summary>
    ''' Opens the customer master form modally, so this form waits until it is closed.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Master_Customer.ShowDialog()
    End Sub


End Class
