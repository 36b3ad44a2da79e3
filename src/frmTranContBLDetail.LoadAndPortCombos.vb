' Handles the load and field events of a bill-of-lading detail form. On load it runs
' FocusOnDropDown, clears the detail fields and fills the grid for sReferenceNo and sItemNo. The
' two port combos share one cycle: DropDown binds port_lodgement rows with "code | name" as text
' and the code as value. Leave and LostFocus look the typed code up again through Set_Dropdown2,
' and Leave also runs a shed check. Weight-unit combos are checked with ValidateWT, and an F3 key
' and a button exchange values with modal forms through sPortcase, sPort and sGoods.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Windows.Forms

Partial Public Class frmTranContBLDetail
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' emptyDetail runs before Set_DataGrid, so whatever the grid load writes is not wiped by the
    ''' clearing step afterwards.
    ''' </summary>
    Private Sub frmTranContBLDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        emptyDetail()
        Set_DataGrid(sReferenceNo, sItemNo)
    End Sub

    Private Sub txPOL_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOL_ex.DropDown
        Dim strsql As String = ""
        ' With no text the full list is bound. Otherwise SetCursorDDL gets a Where clause on the
        ' typed code, and its returned string is searched for among the rebound items.
        If txPOL_ex.Text = "" Then
            strsql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Set_Dropdown(strsql, "port_lodgement", txPOL_ex, "Show", "lodgement_code")
        Else
            strsql = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            Dim strShipID As String = ""
            ' Replace doubles each single quote, so a typed O'K becomes 'O''K' inside the SQL
            ' literal instead of ending it early.
            strShipID = SetCursorDDL(strsql, "shed", " Where lodgement_code = '" & Replace(txPOL_ex.Text, "'", "''") & "'")
            Set_Dropdown(strsql, "port_lodgement", txPOL_ex, "Show", "lodgement_code")
            ' The search starts after item 1 when there are more than two items, and from the
            ' first item otherwise. Only i > 0 is applied, so a match at index 0 or no match (-1)
            ' leaves the selection as Set_Dropdown set it.
            Dim i As Integer = txPOL_ex.FindStringExact(strShipID, If(txPOL_ex.Items.Count > 2, 1, -1))
            If i > 0 Then
                txPOL_ex.SelectedIndex = i
            End If
        End If
    End Sub

    Private Sub txPOL_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOL_ex.KeyDown
        DDLshowlist(txPOL_ex, e)
    End Sub

    ''' <summary>
    ''' In Windows Forms, Leave fires before LostFocus, so this handler runs first. If it clears the
    ''' text, the LostFocus handler below sees an empty box and does nothing.
    ''' </summary>
    Private Sub txPOL_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOL_ex.Leave
        Dim strsql As String = ""
        If Not txPOL_ex.Text = "" Then
            ' Split keeps the space before the separator: "BKK | Bangkok" gives data(0) = "BKK ",
            ' while a bare typed code such as "BKK" comes through whole.
            Dim data() As String = Split(txPOL_ex.Text, "|")
            strsql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(data(0), "'", "''") & "'"
            Set_Dropdown2(strsql, "port_lodgement", txPOL_ex, "lodgement_code")
            ' A failed ValidateShed check shows a warning, empties this combo and passes it to
            ' SelectAgain.
            If Not ValidateShed(cbShed_ex.Text) Then
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                txPOL_ex.Text = ""
                SelectAgain(txPOL_ex)
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Runs the same lookup as the Leave handler, but without the shed check.
    ''' </summary>
    Private Sub txPOL_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOL_ex.LostFocus

        Dim strsql As String = ""
        If Not txPOL_ex.Text = "" Then
            Dim data() As String = Split(txPOL_ex.Text, "|")
            strsql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(data(0), "'", "''") & "'"
            Set_Dropdown2(strsql, "port_lodgement", txPOL_ex, "lodgement_code")
        End If

    End Sub

    Private Sub txPOD_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD.DropDown
        Dim strsql As String = ""
        If txPOD.Text = "" Then
            strsql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Set_Dropdown(strsql, "port_lodgement", txPOD, "Show", "lodgement_code")
        Else
            strsql = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            Dim strShipID As String = ""
            ' This branch reads the bound value rather than the typed text. Like cbShed_im, it
            ' falls back to the text when no item is selected.
            strShipID = SetCursorDDL(strsql, "shed", " Where lodgement_code = '" & Replace(Convert.ToString(If(txPOD.SelectedValue, txPOD.Text)), "'", "''") & "'")
            Set_Dropdown(strsql, "port_lodgement", txPOD, "Show", "lodgement_code")
            ' Same rule as for txPOL_ex: a match at index 0 is not selected.
            Dim i As Integer = txPOD.FindStringExact(strShipID, If(txPOD.Items.Count > 2, 1, -1))
            If i > 0 Then
                txPOD.SelectedIndex = i
            End If
        End If
    End Sub

    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown
        DDLshowlist(txPOD, e)
    End Sub

    Private Sub txPOD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD.Leave
        Dim strsql As String = ""
        If Not txPOD.Text = "" Then
            Dim data() As String = Split(txPOD.Text, "|")
            strsql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(data(0), "'", "''") & "'"
            Set_Dropdown2(strsql, "port_lodgement", txPOD, "lodgement_code")
            ' The shed check reads txPOD's own text after Set_Dropdown2 has run, so it sees
            ' whatever text that call leaves in the combo.
            If Not ValidateShed(txPOD.Text) Then
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                txPOD.Text = ""
                SelectAgain(txPOD)
            End If
        Else
        End If

    End Sub

    Private Sub txPOD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD.LostFocus
        Dim strsql As String = ""
        If Not txPOD.Text = "" Then
            Dim data() As String = Split(txPOD.Text, "|")
            strsql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(data(0), "'", "''") & "'"
            Set_Dropdown2(strsql, "port_lodgement", txPOD, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' ValidateWT is reached only when the trimmed text is blank, and it receives the untrimmed
    ''' text. A failure clears the combo and hands it to SelectAgain, and the three unit handlers
    ''' below follow the same steps.
    ''' </summary>
    Private Sub cbGUnit_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit_ex.Leave
        If Trim(cbGUnit_ex.Text) = "" Then
            If ValidateWT(cbGUnit_ex.Text) = False Then
                MessageBox.Show("ไม่พบ Gross Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbGUnit_ex.Text = ""
                SelectAgain(cbGUnit_ex)
            End If
        Else
        End If
    End Sub

    Private Sub cbGUnit_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit_im.Leave
        If Trim(cbGUnit_im.Text) = "" Then
            If ValidateWT(cbGUnit_im.Text) = False Then
                MessageBox.Show("ไม่พบ Gross Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbGUnit_im.Text = ""
                SelectAgain(cbGUnit_im)
            End If
        Else
        End If
    End Sub

    Private Sub cbNUnit_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNUnit_ex.Leave
        If Trim(cbNUnit_ex.Text) = "" Then
            If ValidateWT(cbNUnit_ex.Text) = False Then
                MessageBox.Show("ไม่พบ Net Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbNUnit_ex.Text = ""
                SelectAgain(cbNUnit_ex)
            End If
        Else
        End If
    End Sub

    Private Sub cbNUnit_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNUnit_im.Leave
        If Trim(cbNUnit_im.Text) = "" Then
            If ValidateWT(cbNUnit_im.Text) = False Then
                MessageBox.Show("ไม่พบ Net Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbNUnit_im.Text = ""
                SelectAgain(cbNUnit_im)
            End If
        Else
        End If
    End Sub

    Private Sub txPOD_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD_im.KeyDown
        ' F3 passes the trimmed text to fromPort through sPortcase and shows that form modally.
        ' When the dialog closes, whatever sPort holds is copied back.
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOD_im.Text)
            fromPort.ShowDialog()
            txPOD_im.Text = sPort
        End If
        ' sPort is emptied after every key press, F3 or not, so a value left from one lookup is
        ' not copied in by the next.
        sPort = ""
    End Sub


    ''' <summary>
    ''' The text reaches frmRichTextBox through sGoods. On return, Mid keeps characters 1 to 512, so
    ''' a 600-character result is cut to 512 while a shorter one is kept whole.
    ''' </summary>
    Private Sub btGoods_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGoods.Click
        sGoods = txGoods_im.Text
        frmRichTextBox.ShowDialog()
        txGoods_im.Text = Mid(sGoods, 1, 512)
    End Sub

End Class
