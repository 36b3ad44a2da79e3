' Lets the user pick a reference number, shows its port of loading or discharge, and reports the
' chosen action through shared module variables. The combo box is filled by running the query text
' the caller left in sStrPass, on load and again each time the list opens. sDocPass picks the EDI
' table for the port lookup, and sProcessing picks whether the pol or the port_of_discharge column
' is shown. Each button sets at most one of sReplace, sUpdate or sNewRef, clears sStrPass and
' sDocPass, and closes the form, so callers set those values before showing it and read the flags
' afterwards.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Public Class PupDupli
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim generat As New cls_generate
    ''' <summary>
    ''' Replaced by every dropdown fill and every port lookup, so it only holds the latest result.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem

    Dim sCaseSelect As String = ""
    Dim sStr As String = ""

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' Cancel leaves all three action flags False, so the caller sees that no action was
        ' chosen.
        sReplace = False
        sUpdate = False
        sNewRef = False
        sStrPass = ""
        sDocPass = ""
        Me.Close()
    End Sub

    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        ' Update and Replace need a reference because they copy cbRef.Text into sReqReferenceNo;
        ' New and Cancel do not.
        If cbRef.Text = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำรายการ")
            Exit Sub
        End If

        sReplace = False
        sUpdate = True
        sNewRef = False
        sStrPass = ""
        sDocPass = ""
        sReqReferenceNo = cbRef.Text

        Me.Close()
    End Sub

    Private Sub btReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReplace.Click
        If cbRef.Text = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำรายการ")
            Exit Sub
        End If

        sReplace = True
        sUpdate = False
        sNewRef = False
        sStrPass = ""
        sDocPass = ""
        sReqReferenceNo = cbRef.Text

        Me.Close()
    End Sub

    Private Sub PupDupli_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        ' The list is bound before the port query so that cbRef.Text already holds a bound
        ' reference when the query reads it.
        Set_Dropdown(sStrPass, "reference_no", cbRef, "reference_no", "reference_no")

        ' Codes other than "22" and "23" leave both the label and txPOD unchanged.
        If sProcessing = "22" Then
            lbProcess.Text = "Port of Loading : "
        ElseIf sProcessing = "23" Then
            lbProcess.Text = "Port of Discharge : "
        End If

        Dim sSQL As String = ""

        ' For VSED and SAOPER, pol is only an alias of port_of_discharge. For example, with
        ' sDocPass "SAOPER" and sProcessing "22", the "Port of Loading" box shows the discharge
        ' port.
        If sDocPass = "VSED" Then
            sSQL = "Select top 1 port_of_discharge,port_of_discharge as pol From cusrep_edi where reference_no = @reference_no"
        ElseIf sDocPass = "SAOPER" Then
            sSQL = "Select top 1 port_of_discharge,port_of_discharge as pol  From mman_edi where reference_no = '" & Replace(cbRef.Text, "'", "''") & "'"
        ElseIf sDocPass = "MMAN" Then
            sSQL = "Select top 1 port_of_discharge,pol From hman_bl_edi where reference_no = '" & Replace(cbRef.Text, "'", "''") & "'"
        ElseIf sDocPass = "CLIS" Then
            sSQL = "Select top 1 pod as port_of_discharge,pol From baplie_bl_edi where reference_no = '" & Replace(cbRef.Text, "'", "''") & "' "
        End If

        SqlConn = Conn.OpenConnection("")
        Try
            ' The VSED query takes the reference as a parameter; the other queries ignore it.
            Dim daPOD As New SqlDataAdapter(sSQL, SqlConn)
            daPOD.SelectCommand.Parameters.AddWithValue("@reference_no", cbRef.Text)
            sSQLrec = New DataSet
            daPOD.Fill(sSQLrec, "POD")
            dt = sSQLrec.Tables("POD")
            ' When no row matches the reference, txPOD keeps whatever text it had.
            If dt.Rows.Count > 0 Then
                If sProcessing = "22" AndAlso dt.Columns.Contains("pol") Then
                    txPOD.Text = dt.Rows(0)("pol").ToString
                ElseIf sProcessing = "23" AndAlso dt.Columns.Contains("port_of_discharge") Then
                    txPOD.Text = dt.Rows(0)("port_of_discharge").ToString
                End If

            End If
        Finally
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub btNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNew.Click
        sReplace = False
        sUpdate = False
        sNewRef = True
        sStrPass = ""
        sDocPass = ""
        Me.Close()
    End Sub

#Region "Load Dropdown Function"
    ''' <summary>
    ''' Runs str_sql and binds the table named table_name to the combo box, using one column for
    ''' both display and value. A failure shows the message and leaves the box's old binding in
    ''' place.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try

            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Conn.CloseConnection(SqlConn)

            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
            End With

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
    End Function
#End Region

    Private Sub cbRef_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRef.DropDown
        ' The query runs again on every opening, so the list reflects the current database rows.
        Set_Dropdown(sStrPass, "reference_no", cbRef, "reference_no", "reference_no")
    End Sub

    Private Sub cbRef_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbRef.KeyDown
        Call DDLshowlist(cbRef, e)
    End Sub

    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            ' Control keys close the list and typed characters open it. For example, Enter (13) is
            ' below Space (32), so DropList gets False, while A (65) opens the list if it is
            ' closed.
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            Else
                If .DroppedDown = False Then
                    DropList(cbo, True) 'Then show the list on keydown
                End If
            End If

        End With

    End Function

    Private Sub cbRef_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRef.SelectedValueChanged
        Try
            ' During binding the box can show the DataRowView type name instead of a reference,
            ' and that text is not looked up.
            If cbRef.Text <> "System.Data.DataRowView" Then
                Dim sSQL As String = ""

                If sDocPass = "VSED" Then
                    sSQL = "Select top 1 port_of_discharge,port_of_discharge as pol From cusrep_edi where reference_no = @reference_no"
                ElseIf sDocPass = "SAOPER" Then
                    sSQL = "Select top 1 port_of_discharge,port_of_discharge as pol  From mman_edi where reference_no = '" & Replace(cbRef.Text, "'", "''") & "'"
                ElseIf sDocPass = "MMAN" Then
                    sSQL = "Select top 1 port_of_discharge,pol From hman_bl_edi where reference_no = '" & Replace(cbRef.Text, "'", "''") & "'"
                ElseIf sDocPass = "CLIS" Then
                    sSQL = "Select top 1 pod as port_of_discharge,pol From baplie_bl_edi where reference_no = '" & Replace(cbRef.Text, "'", "''") & "' "
                End If
                SqlConn = Conn.OpenConnection("")
                ' The VSED query takes the reference as a parameter; the other queries ignore it.
                Dim daPOD As New SqlDataAdapter(sSQL, SqlConn)
                daPOD.SelectCommand.Parameters.AddWithValue("@reference_no", cbRef.Text)
                sSQLrec = New DataSet
                daPOD.Fill(sSQLrec, "POD")

                dt = sSQLrec.Tables("POD")

                ' Rows(0) throws when no row matches. The Catch then closes the connection and
                ' leaves txPOD and the label as they were.
                If sProcessing = "22" Then
                    lbProcess.Text = "Port of Loading : "
                    txPOD.Text = dt.Rows(0)("pol").ToString
                ElseIf sProcessing = "23" Then
                    lbProcess.Text = "Port of Discharge : "
                    txPOD.Text = dt.Rows(0)("port_of_discharge").ToString
                End If

                Conn.CloseConnection(SqlConn)
            End If
        Catch ex As Exception
            ' Errors are swallowed here, so a failed lookup shows no message.
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
End Class
