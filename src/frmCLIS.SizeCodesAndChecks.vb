' Builds and checks the four-character container size-type code on the container entry form, and
' validates other fields as focus leaves them. Leaving the height box builds the code from length,
' height, width and ISO type. Leaving the code box works the other way and fills only the empty
' length, height, width and ISO type fields from the code's characters. conLenToCode and
' conHighToCode hold both directions of the tables: scase "1" turns values into codes, and any
' other scase turns codes back into values. Refused input in the port, weight-unit, gross-weight,
' stowage and code boxes is reselected through SelectAgain. The ISO type and container status
' lookups open and close the shared sqlConn through Conn on every call.
Imports core_dms.dmsClass
Imports CLIS.clsMovement
Imports CLIS.clsClses
Partial Public Class frmCLIS

    Inherits System.Windows.Forms.Form

    'connection class object.

    Private Sub cbHigh_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbHigh.LostFocus
        Dim ConSizeType As String, getLen As String
        Dim getH As String
        ' Length and height must both be set. With an ISO type the code is length code, height
        ' code and ISO type; without one the second branch is used. If length or height is blank,
        ' cbContSizeType is left as it was.
        If cbISOType.Text <> "" And cbHigh.Text <> "" And cbLen.Text <> "" Then
            getLen = "" : getH = "" : ConSizeType = ""
            ' This is the same table as conLenToCode with scase "1", kept as a separate copy, so
            ' an edit to one does not reach the other. A length not in the list leaves getLen
            ' empty.
            Select Case cbLen.Text
                Case "10'"
                    getLen = "1"
                Case "20'"
                    getLen = "2"
                Case "30'"
                    getLen = "3"
                Case "40'"
                    getLen = "4"
                Case "24'"
                    getLen = "B"
                Case "24'6''"
                    getLen = "C"
                Case "41'"
                    getLen = "G"
                Case "43'"
                    getLen = "H"
                Case "45'"
                    getLen = "L"
                Case "48'"
                    getLen = "M"
                Case "49'"
                    getLen = "N"
            End Select
            ' For 8', 4'3'' and <=4' there is no code unless the width is "8". getH then stays
            ' empty and the result is one character short.
            Select Case cbHigh.Text
                Case "8'"
                    If txW.Text = "8" Then
                        getH = "0"
                    End If
                ' Only the exact text "8" in txW selects the digit codes; any other width,
                ' including a blank box, selects the letter codes C to F.
                Case "8'6''"
                    If txW.Text = "8" Then
                        getH = "2"
                    Else
                        getH = "C"
                    End If
                Case "9'"
                    If txW.Text = "8" Then
                        getH = "4"
                    Else
                        getH = "D"
                    End If
                Case "9'6''"
                    If txW.Text = "8" Then
                        getH = "5"
                    Else
                        getH = "E"
                    End If
                Case ">9'6''"
                    If txW.Text = "8" Then
                        getH = "6"
                    Else
                        getH = "F"
                    End If
                Case "4'3''"
                    If txW.Text = "8" Then
                        getH = "8"
                    End If
                Case "<=4'"
                    If txW.Text = "8" Then
                        getH = "9"
                    End If
            End Select
            ' Example: cbLen "40'", cbHigh "9'6''", txW "8" and cbISOType "G1" give "4" & "5" &
            ' "G1" = "45G1". With txW blank the height code becomes "E", giving "4EG1".
            cbContSizeType.Text = getLen & getH & cbISOType.Text
        ElseIf cbISOType.Text = "" And cbHigh.Text <> "" And cbLen.Text <> "" Then
            getLen = "" : getH = "" : ConSizeType = ""
            ' Without an ISO type the same length codes are used. A length outside the list gives an
            ' empty first character, e.g. "45" in cbLen yields "E00" for 9'6'' with a wide width.
            getLen = conLenToCode(cbLen.Text, 1)
            Select Case cbHigh.Text
                Case "8'"
                    If txW.Text = "8" Then
                        getH = "0"
                    End If
                Case "8'6''"
                    If txW.Text = "8" Then
                        getH = "2"
                    Else
                        getH = "C"
                    End If
                Case "9'"
                    If txW.Text = "8" Then
                        getH = "4"
                    Else
                        getH = "D"
                    End If
                Case "9'6''"
                    If txW.Text = "8" Then
                        getH = "5"
                    Else
                        getH = "E"
                    End If
                Case ">9'6''"
                    If txW.Text = "8" Then
                        getH = "6"
                    Else
                        getH = "F"
                    End If
                Case "4'3''"
                    If txW.Text = "8" Then
                        getH = "8"
                    End If
                Case "<=4'"
                    If txW.Text = "8" Then
                        getH = "9"
                    End If
            End Select
            ' The last two characters are fixed to "00" here, so 20' and 8'6'' at width 8 give
            ' "2200".
            cbContSizeType.Text = getLen & getH & "00"
        End If

    End Sub
    ''' <summary>
    ''' With scase "1" this turns length text such as "24'6''" into its one-character code ("C");
    ''' otherwise it turns the code back into the text. Callers pass the integers 1 and 2, which
    ''' convert to these strings. An unmatched input returns Nothing, which joins into strings as
    ''' empty.
    ''' </summary>
    Private Function conLenToCode(ByVal len As String, ByVal scase As String) As String
        Dim getLen As String
        If scase = "1" Then
            getLen = len
            Select Case getLen
                Case "10'"
                    conLenToCode = "1"
                Case "20'"
                    conLenToCode = "2"
                Case "30'"
                    conLenToCode = "3"
                Case "40'"
                    conLenToCode = "4"
                Case "24'"
                    conLenToCode = "B"
                Case "24'6''"
                    conLenToCode = "C"
                Case "41'"
                    conLenToCode = "G"
                Case "43'"
                    conLenToCode = "H"
                Case "45'"
                    conLenToCode = "L"
                Case "48'"
                    conLenToCode = "M"
                Case "49'"
                    conLenToCode = "N"
            End Select
        Else
            getLen = len
            Select Case getLen
                Case "1"
                    conLenToCode = "10'"
                Case "2"
                    conLenToCode = "20'"
                Case "3"
                    conLenToCode = "30'"
                Case "4"
                    conLenToCode = "40'"
                Case "B"
                    conLenToCode = "24'"
                Case "C"
                    conLenToCode = "24'6''"
                Case "G"
                    conLenToCode = "41'"
                Case "H"
                    conLenToCode = "43'"
                Case "L"
                    conLenToCode = "45'"
                Case "M"
                    conLenToCode = "48'"
                Case "N"
                    conLenToCode = "49'"
            End Select
        End If
    End Function
    ''' <summary>
    ''' With scase "1" this turns a height plus width into the height code, as in cbHigh_LostFocus.
    ''' Otherwise it turns a code back into height text. Unmatched input, or a height that needs W =
    ''' "8" when W is anything else, returns Nothing.
    ''' </summary>
    Private Function conHighToCode(ByVal H As String, ByVal W As String, ByVal scase As String) As String
        Dim getHigh As String
        If scase = "1" Then
            getHigh = H
            Select Case getHigh
                Case "8'"
                    If W = "8" Then
                        conHighToCode = "0"
                    End If
                Case "8'6''"
                    If W = "8" Then
                        conHighToCode = "2"
                    Else
                        conHighToCode = "C"
                    End If
                Case "9'"
                    If W = "8" Then
                        conHighToCode = "4"
                    Else
                        conHighToCode = "D"
                    End If
                Case "9'6''"
                    If W = "8" Then
                        conHighToCode = "5"
                    Else
                        conHighToCode = "E"
                    End If
                Case ">9'6''"
                    If W = "8" Then
                        conHighToCode = "6"
                    Else
                        conHighToCode = "F"
                    End If
                Case "4'3''"
                    If W = "8" Then
                        conHighToCode = "8"
                    End If
                Case "<=4'"
                    If W = "8" Then
                        conHighToCode = "9"
                    End If
            End Select
        Else
            getHigh = H
            ' Letter and digit pairs such as "2" and "C" give the same height, so width is not
            ' recovered here; cbContSizeType_LostFocus sets txW from the code before calling. Only
            ' "0", "8" and "9" depend on W.
            Select Case getHigh
                Case "0"
                    If W = "8" Then
                        conHighToCode = "8'"
                    End If
                Case "2", "C"
                    conHighToCode = "8'6''"
                Case "4", "D"
                    conHighToCode = "9'"
                Case "5", "E"
                    conHighToCode = "9'6''"
                Case "6", "F"
                    conHighToCode = ">9'6''"
                Case "8"
                    If W = "8" Then
                        conHighToCode = "4'3''"
                    End If
                Case "9"
                    If W = "8" Then
                        conHighToCode = "<=4'"
                    End If
            End Select
        End If
    End Function

    ''' <summary>
    ''' A blank box is accepted unchanged.
    ''' </summary>
    Private Sub txGross_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txGross.Leave

        If txGross.Text <> "" Then
            Try
                ' CDec parses with the current culture, and the format keeps six decimals, so
                ' "12.5" becomes "12.500000". Text that fails to parse shows a numbers-only
                ' warning and puts focus back in the box.
                txGross.Text = CDec(txGross.Text).ToString("####0.000000")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txGross) : Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' ValidatePort returns True for an accepted port. Otherwise the warning says the port was not
    ''' found in the database, and SelectAgain returns the user to the box. The text is passed as
    ''' typed, blank included.
    ''' </summary>
    Private Sub txPOD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD.Leave
        Dim schk As Boolean

        schk = ValidatePort(txPOD.Text)
        If schk = True Then Exit Sub

        MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
        SelectAgain(txPOD)
    End Sub

    ''' <summary>
    ''' txDel, txFinal, txTransit and txOrigin below repeat this same ValidatePort pattern, each
    ''' reselecting its own box when the check fails.
    ''' </summary>
    Private Sub txPOL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOL.Leave
        Dim schk As Boolean

        schk = ValidatePort(txPOL.Text)
        If schk = True Then Exit Sub

        MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
        SelectAgain(txPOL)
    End Sub

    Private Sub txDel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txDel.Leave
        Dim schk As Boolean

        schk = ValidatePort(txDel.Text)
        If schk = True Then Exit Sub

        MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
        SelectAgain(txDel)

    End Sub

    Private Sub txFinal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txFinal.Leave
        Dim schk As Boolean

        schk = ValidatePort(txFinal.Text)
        If schk = True Then Exit Sub

        MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
        SelectAgain(txFinal)

    End Sub

    Private Sub txTransit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txTransit.Leave
        Dim schk As Boolean

        schk = ValidatePort(txTransit.Text)
        If schk = True Then Exit Sub

        MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
        SelectAgain(txTransit)

    End Sub

    Private Sub txOrigin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txOrigin.Leave
        Dim schk As Boolean

        schk = ValidatePort(txOrigin.Text)
        If schk = True Then Exit Sub

        MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
        SelectAgain(txOrigin)

    End Sub

    ''' <summary>
    ''' Uses the same pattern with ValidateWT for the gross weight unit combo.
    ''' </summary>
    Private Sub cbGUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.Leave
        Dim schk As Boolean

        schk = ValidateWT(cbGUnit.Text)
        If schk = True Then Exit Sub

        MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
        SelectAgain(cbGUnit)

    End Sub


    ''' <summary>
    ''' Fills txISOType with the description of the selected ISO type code.
    ''' </summary>
    Private Sub cbISOType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.SelectedValueChanged
        Dim sqlstr As String = ""

        Dim SQLDset As New DataSet
        Dim SQLDTable As New DataTable

        ' A cleared combo also clears the description.
        If cbISOType.Text = "" Then
            txISOType.Text = ""
            Exit Sub
        End If
        ' This guard skips events raised while the combo has no usable value. In VB, comparing a
        ' string to Nothing is also True for "", so an empty value exits too.
        If cbISOType.SelectedValue Is Nothing OrElse IsDBNull(cbISOType.SelectedValue) OrElse cbISOType.SelectedValue.ToString = Nothing Then
            Exit Sub
        End If

        ' Single quotes in the code are doubled so the value stays inside the SQL string literal.
        sqlstr = " Select ISOType_Code,ISOType_Desc " _
             & " from ISOType Where ISOType_Code = '" & Replace(cbISOType.SelectedValue.ToString, "'", "''") & "'"

        sqlConn = Conn.OpenConnection("") 'Connect DB.
        SQLDset = Conn.SelectDataset(sqlstr, "Type", sqlConn)
        SQLDTable = SQLDset.Tables("Type")

        ' Each row overwrites the box, so the last row wins. With no rows, the previous
        ' description stays.
        For Each sqlrow In SQLDTable.Rows
            txISOType.Text = sqlrow("ISOType_Desc").ToString
        Next

        Conn.CloseConnection(sqlConn)

    End Sub

    ''' <summary>
    ''' Fires only when the user picks an item and runs the same lookup. Unlike
    ''' SelectedValueChanged, it does not clear txISOType for a blank selection.
    ''' </summary>
    Private Sub cbISOType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.SelectionChangeCommitted
        Dim sqlstr As String = ""

        Dim SQLDset As New DataSet
        Dim SQLDTable As New DataTable

        If IsDBNull(cbISOType.SelectedValue) Or cbISOType.SelectedValue = Nothing Then
            Exit Sub
        End If

        sqlstr = " Select ISOType_Code,ISOType_Desc " _
             & " from ISOType Where ISOType_Code = '" & Replace(cbISOType.SelectedValue.ToString, "'", "''") & "'"

        sqlConn = Conn.OpenConnection("") 'Connect DB.
        SQLDset = Conn.SelectDataset(sqlstr, "Type", sqlConn)
        SQLDTable = SQLDset.Tables("Type")

        For Each sqlrow In SQLDTable.Rows
            txISOType.Text = sqlrow("ISOType_Desc").ToString
        Next

        Conn.CloseConnection(sqlConn)

    End Sub

    ''' <summary>
    ''' Resets the form for a new entry by calling EmptyField and emptySDetail, then removing every
    ''' item from lsSubDet.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAdd.Click
        EmptyField()
        emptySDetail()
        lsSubDet.Items.Clear()
        Exit Sub
    End Sub

    Private Sub txStowage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txStowage.Leave
        ' Stowage position is required only when the processing code is "23". Trim makes a box
        ' holding only spaces count as empty.
        If txProcessing.Text = "23" Then
            If Len(Trim(txStowage.Text)) <= 0 Then
                MsgBox("ข้อมูลขาเข้า ต้องป้อน Stowage Position ด้วย")
                SelectAgain(txStowage)
                Exit Sub
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Reverse of cbHigh_LostFocus: the code's characters fill length, height, width and ISO type,
    ''' but only for fields that are still blank.
    ''' </summary>
    Private Sub cbContSizeType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContSizeType.LostFocus
        Dim sqlstr, getH As String

        ' An empty code passes; codes of one to three characters are refused. Longer codes are not
        ' cut, and only characters 1 to 4 are read below.
        If Len(cbContSizeType.Text) > 0 Then
            If Len(cbContSizeType.Text) < 4 Then
                MsgBox("COntainer Size Type ต้องมีขนาดเท่ากับ 4 ตัวอักษร")
                SelectAgain(cbContSizeType) : Exit Sub
            End If
        End If
        If cbISOType.Text = "" Then
            ' Characters 3 and 4 are the ISO type, so "45G1" gives "G1".
            cbISOType.Text = Mid(cbContSizeType.Text, 3, 2)
        End If
        sqlstr = " Select ISOType_Code,ISOType_Desc from ISOType where ISOType_Code = '" & Replace(cbISOType.Text, "'", "''") & "'"
        ' The query is limited to the one ISO type in cbISOType and is passed to Set_Dropdown with
        ' the combo and field names.
        Set_Dropdown(sqlstr, "ISOType", cbISOType, "ISOType_Code", "ISOType_Code")

        If cbLen.Text = "" Then
            ' The first character is turned back into length text, e.g. "4" into "40'". An unknown
            ' character returns Nothing.
            cbLen.Text = conLenToCode(Mid(cbContSizeType.Text, 1, 1), 2)
        End If
        If cbHigh.Text = "" Then
            getH = Mid(cbContSizeType.Text, 2, 1)
            ' Letters C to F are the codes used when the width is not "8", so the width box is
            ' cleared. Any other character sets width "8" so the digit codes resolve.
            Select Case getH
                Case "C", "D", "E", "F"
                    txW.Text = ""
                Case Else
                    txW.Text = "8"
            End Select
            ' Example: "45G1" gives width "8" and then height "9'6''"; "2EG1" gives a blank width
            ' and "9'6''".
            cbHigh.Text = conHighToCode(Mid(cbContSizeType.Text, 2, 1), txW.Text, 2)
        End If

    End Sub

    ''' <summary>
    ''' Copies the sequence number and status text of the chosen container status into txStatus_seq
    ''' and txCon_status.
    ''' </summary>
    Private Sub cbContStatus_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.SelectedValueChanged
        Dim sqlstr As String = ""

        Dim SQLDset As New DataSet
        Dim SQLDTable As New DataTable

        ' A cleared combo clears only txStatus_seq; txCon_status keeps its last value.
        If cbContStatus.Text = "" Then
            txStatus_seq.Text = ""
            Exit Sub
        End If
        If cbContStatus.SelectedValue Is Nothing OrElse IsDBNull(cbContStatus.SelectedValue) OrElse cbContStatus.SelectedValue.ToString = Nothing Then
            Exit Sub
        End If

        ' The lookup matches seq_no, so the combo's value member holds the sequence number. Quotes
        ' are doubled as in the ISO type query.
        sqlstr = " Select STATUS,seq_no" _
             & " from container_status Where seq_no = '" & Replace(cbContStatus.SelectedValue.ToString, "'", "''") & "'"

        sqlConn = Conn.OpenConnection("") 'Connect DB.
        SQLDset = Conn.SelectDataset(sqlstr, "container_status", sqlConn)
        SQLDTable = SQLDset.Tables("container_status")

        ' Each row overwrites both boxes, so the last row wins. With no rows, both boxes keep
        ' their values.
        For Each sqlrow In SQLDTable.Rows
            txStatus_seq.Text = sqlrow("seq_no").ToString
            txCon_status.Text = sqlrow("STATUS").ToString
        Next

        Conn.CloseConnection(sqlConn)

    End Sub

    ''' <summary>
    ''' Fires only on a user pick and repeats the SelectedValueChanged lookup, without clearing the
    ''' boxes for a blank value.
    ''' </summary>
    Private Sub cbContStatus_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.SelectionChangeCommitted
        Dim sqlstr As String = ""

        Dim SQLDset As New DataSet
        Dim SQLDTable As New DataTable

        ' Both conditions are evaluated because Or does not short-circuit. An empty value string
        ' also counts as Nothing here.
        If IsDBNull(cbContStatus.SelectedValue) Or cbContStatus.SelectedValue.ToString = Nothing Then
            Exit Sub
        End If

        sqlstr = " Select STATUS,seq_no" _
             & " from container_status Where seq_no = '" & Replace(cbContStatus.SelectedValue.ToString, "'", "''") & "'"

        sqlConn = Conn.OpenConnection("") 'Connect DB.
        SQLDset = Conn.SelectDataset(sqlstr, "container_status", sqlConn)
        SQLDTable = SQLDset.Tables("container_status")

        For Each sqlrow In SQLDTable.Rows
            txStatus_seq.Text = sqlrow("seq_no").ToString
            txCon_status.Text = sqlrow("STATUS").ToString
        Next

        Conn.CloseConnection(sqlConn)
    End Sub

End Class
