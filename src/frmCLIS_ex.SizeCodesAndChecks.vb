' Converts between a container's length, height and width fields and its four-character size-type
' code in both directions, and checks other fields as the user leaves them. Leaving the height box
' builds the code from length, height, width and ISO type. Leaving the size-type box splits a
' typed code back into whichever of those fields are still empty. The ISO type and container
' status combo boxes each look up their row through the shared Conn helper and SqlConn field, then
' fill the matching text boxes. Port and weight-unit boxes defer to ValidatePort and ValidateWT,
' and on a failed check SelectAgain puts the user back in the box.
Imports System.Data.SqlClient
Imports TAR.BarCode
Imports Microsoft.Office.Interop
Imports ZenneLin.clsReportName_n9

Imports ZenneLin.model


Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Composes the size-type code as length code, then height code, then ISO type. For example,
    ''' 40' with 9'6'' and width "8" and ISO type "G1" gives "4" &amp; "5" &amp; "G1" = "45G1". The
    ''' code is rebuilt only when height and length are both filled.
    ''' </summary>
    Private Sub cbHigh_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbHigh.LostFocus
        Dim scontcode, ssizecode, sH, sW As String
        Dim slen, chkHigh As String
        If cbISOType.Text <> "" And cbHigh.Text <> "" And cbLen.Text <> "" Then
            scontcode = ""
            sH = ""
            ssizecode = ""
            slen = cbLen.Text
            ' Any length not listed leaves scontcode as "", so the code comes out shorter than
            ' four characters.
            Select Case slen
                Case "10'" : scontcode = "1"
                Case "20'" : scontcode = "2"
                Case "30'" : scontcode = "3"
                Case "40'" : scontcode = "4"
                Case "24'" : scontcode = "B"
                Case "24'6''" : scontcode = "C"
                Case "41'" : scontcode = "G"
                Case "43'" : scontcode = "H"
                Case "45'" : scontcode = "L"
                Case "48'" : scontcode = "M"
                Case "49'" : scontcode = "N"
            End Select

            chkHigh = cbHigh.Text
            Select Case chkHigh
                ' Width "8" selects the digit height code, and any other width selects the letter.
                ' For 8', 4'3'' and <=4', a width other than "8" leaves sH empty.
                Case "8'" : If txW.Text = "8" Then sH = "0"
                Case "8'6''" : If txW.Text = "8" Then sH = "2" Else sH = "C"
                Case "9'" : If txW.Text = "8" Then sH = "4" Else sH = "D"
                Case "9'6''" : If txW.Text = "8" Then sH = "5" Else sH = "E"
                Case ">9'6''" : If txW.Text = "8" Then sH = "6" Else sH = "F"
                Case "4'3''" : If txW.Text = "8" Then sH = "8"
                Case "<=4'" : If txW.Text = "8" Then sH = "9"
            End Select
            cbContSizeType.Text = scontcode & sH & cbISOType.Text
        ElseIf cbISOType.Text = "" And cbHigh.Text <> "" And cbLen.Text <> "" Then
            scontcode = ""
            sH = ""
            ssizecode = ""
            slen = cbLen.Text
            Select Case slen
                Case "20'" : scontcode = "2"
                Case "40'" : scontcode = "4"
            End Select

            chkHigh = cbHigh.Text
            Select Case chkHigh
                Case "8'" : If txW.Text = "8" Then sH = "0"
                Case "8'6''" : If txW.Text = "8" Then sH = "2" Else sH = "C"
                Case "9'" : If txW.Text = "8" Then sH = "4" Else sH = "D"
                Case "9'6''" : If txW.Text = "8" Then sH = "5" Else sH = "E"
                Case ">9'6''" : If txW.Text = "8" Then sH = "6" Else sH = "F"
                Case "4'3''" : If txW.Text = "8" Then sH = "8"
                Case "<=4'" : If txW.Text = "8" Then sH = "9"
            End Select
            cbContSizeType.Text = scontcode & sH & "00"
        End If

    End Sub

    ''' <summary>
    ''' Maps in both directions. When scase is "1", it turns a length such as "24'6''" into its code
    ''' "C". Any other scase turns a code back into a length. An input with no match returns the
    ''' unassigned string.
    ''' </summary>
    Private Function conLenToCode(ByVal len As String, ByVal scase As String) As String
        Dim scode As String
        If scase = "1" Then
            Select Case len
                Case "10'" : scode = "1"
                Case "20'" : scode = "2"
                Case "30'" : scode = "3"
                Case "40'" : scode = "4"
                Case "24'" : scode = "B"
                Case "24'6''" : scode = "C"
                Case "41'" : scode = "G"
                Case "43'" : scode = "H"
                Case "45'" : scode = "L"
                Case "48'" : scode = "M"
                Case "49'" : scode = "N"
            End Select
        Else
            Select Case len
                Case "1" : scode = "10'"
                Case "2" : scode = "20'"
                Case "3" : scode = "30'"
                Case "4" : scode = "40'"
                Case "B" : scode = "24'"
                Case "C" : scode = "24'6''"
                Case "G" : scode = "41'"
                Case "H" : scode = "43'"
                Case "L" : scode = "45'"
                Case "M" : scode = "48'"
                Case "N" : scode = "49'"
            End Select
        End If
        Return scode
    End Function
    ''' <summary>
    ''' When scase is "1", it follows the same height and width rules as cbHigh_LostFocus. In the
    ''' reverse direction, the letter codes and the digits 2, 4, 5 and 6 map to a height whatever
    ''' the width. The codes "0", "8" and "9" decode only when W is "8", and otherwise the result is
    ''' left unassigned.
    ''' </summary>
    Private Function conHighToCode(ByVal H As String, ByVal W As String, ByVal scase As String) As String
        Dim sH As String
        If scase = "1" Then
            Select Case H
                Case "8'" : If W = "8" Then sH = "0"
                Case "8'6''" : If W = "8" Then sH = "2" Else sH = "C"
                Case "9'" : If W = "8" Then sH = "4" Else sH = "D"
                Case "9'6''" : If W = "8" Then sH = "5" Else sH = "E"
                Case ">9'6''" : If W = "8" Then sH = "6" Else sH = "F"
                Case "4'3''" : If W = "8" Then sH = "8"
                Case "<=4'" : If W = "8" Then sH = "9"
            End Select
        Else
            Select Case H
                Case "0" : If W = "8" Then sH = "8'"
                Case "2", "C" : sH = "8'6''"
                Case "4", "D" : sH = "9'"
                Case "5", "E" : sH = "9'6''"
                Case "6", "F" : sH = ">9'6''"
                Case "8" : If W = "8" Then sH = "4'3''"
                Case "9" : If W = "8" Then sH = "<=4'"
            End Select
        End If
        Return sH
    End Function

    Private Sub txGross_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txGross.Leave
        ' An empty box is allowed. Otherwise the number is rewritten with six decimals, so "12.5"
        ' becomes "12.500000". Text that CDec cannot convert raises the message and returns focus
        ' to the box.
        If txGross.Text = "" Then Exit Sub
        Dim er As Exception
        Try
            txGross.Text = CDec(txGross.Text).ToString("####0.000000")
        Catch er
            MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
            SelectAgain(txGross)
            Exit Sub
        End Try

    End Sub

    Private Sub txPOD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD.Leave
        ' The then-branch is empty because a valid port needs no action. Only a False result warns
        ' and returns focus. The five handlers that follow repeat this same pattern for their own
        ' boxes.
        If ValidatePort(txPOD.Text) = True Then

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txPOD)
        End If
    End Sub

    Private Sub txPOL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOL.Leave
        If ValidatePort(txPOL.Text) = True Then

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txPOL)
        End If
    End Sub

    Private Sub txDel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txDel.Leave
        If ValidatePort(txDel.Text) = True Then

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txDel)
        End If
    End Sub

    Private Sub txFinal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txFinal.Leave
        If ValidatePort(txFinal.Text) = True Then

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txFinal)
        End If
    End Sub

    Private Sub txTransit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txTransit.Leave
        If ValidatePort(txTransit.Text) = True Then

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txTransit)
        End If
    End Sub

    Private Sub txOrigin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txOrigin.Leave
        If ValidatePort(txOrigin.Text) = True Then

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txOrigin)
        End If
    End Sub

    Private Sub cbGUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.Leave
        ' The weight unit follows the same leave-check pattern, but goes through ValidateWT
        ' instead.
        If ValidateWT(cbGUnit.Text) Then

        Else
            MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(cbGUnit)
        End If
    End Sub

    ''' <summary>
    ''' Fills txISOType with the description of the selected ISO code. If several rows come back,
    ''' the last row's text remains. If no rows come back, txISOType keeps its old text. Emptying
    ''' the combo text clears the description.
    ''' </summary>
    Private Sub cbISOType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.SelectedValueChanged

        Dim xCmd As SqlCommand
        Dim xSql As String = ""
        Dim xDs As New DataSet
        Dim xDt As New DataTable
        Dim drows As Object

        If cbISOType.Text <> "" Then
            ' A DBNull, Nothing or empty SelectedValue skips the lookup, which happens while the
            ' list is still being bound or has no match.
            If IsDBNull(cbISOType.SelectedValue) = True OrElse cbISOType.SelectedValue Is Nothing OrElse cbISOType.SelectedValue.ToString() = Nothing Then

            Else
                xSql = " Select ISOType_Code,ISOType_Desc  from ISOType " & _
                       "Where ISOType_Code = '" & Replace(cbISOType.SelectedValue.ToString(), "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                xDs = Conn.SelectDataset(xSql, "Type", SqlConn)
                xDt = xDs.Tables("Type")

                For Each drows In xDt.Rows
                    txISOType.Text = drows("ISOType_Desc").ToString()

                Next
                Conn.CloseConnection(SqlConn)
            End If

        Else
            txISOType.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' Runs the same lookup when the user commits a pick from the list. Unlike
    ''' SelectedValueChanged, it never clears txISOType.
    ''' </summary>
    Private Sub cbISOType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.SelectionChangeCommitted

        Dim xCmd As SqlCommand
        Dim xSql As String = ""
        Dim xDs As New DataSet
        Dim xDt As New DataTable
        Dim drows As Object


        If IsDBNull(cbISOType.SelectedValue) = True Or cbISOType.SelectedValue = Nothing Then
            Exit Sub
        End If

        xSql = " Select ISOType_Code,ISOType_Desc  from ISOType " & _
               "Where ISOType_Code = '" & Replace(cbISOType.SelectedValue.ToString(), "'", "''") & "'"
        SqlConn = Conn.OpenConnection("")
        xDs = Conn.SelectDataset(xSql, "Type", SqlConn)
        xDt = xDs.Tables("Type")

        For Each drows In xDt.Rows
            txISOType.Text = drows("ISOType_Desc").ToString()

        Next
        Conn.CloseConnection(SqlConn)

    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' Resets the form for a new entry. This clears the main fields, the sub-detail fields and
        ' the sub-detail list.
        EmptyField()
        emptySDetail()
        lsSubDet.Items.Clear()
    End Sub

    Private Sub txStowage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txStowage.Leave
        ' Only an import (IMPORT, processing code 23) requires a stowage position; others pass without a check.
        If UCase(txProcessing.Text) = "IMPORT" Then '---------------------ขาเข้า-----------------------
            ' Trimming makes a box that holds only spaces count as empty. Returning after
            ' SelectAgain keeps the user in the stowage box.
            If Len(Trim(txStowage.Text)) <= 0 Then
                MsgBox("ข้อมูลขาเข้า ต้องป้อน Stowage Position ด้วย")
                SelectAgain(txStowage)
                Return
            End If
        Else '--------ขาออก---------
        End If
    End Sub

    ''' <summary>
    ''' Splits a typed size-type code back into its parts, filling only the fields that are still
    ''' empty so that user choices are kept. For example, "45G1" gives ISO type "G1", length "40'",
    ''' width "8" and height "9'6''". An empty code skips the length check.
    ''' </summary>
    Private Sub cbContSizeType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContSizeType.LostFocus
        Dim sqlstr As String

        If Len(cbContSizeType.Text) > 0 Then
            ' Only codes shorter than four characters are rejected. A longer code passes, and only
            ' its first four characters are read below.
            If Len(cbContSizeType.Text) < 4 Then
                MsgBox("COntainer Size Type ต้องมีขนาดเท่ากับ 4 ตัวอักษร")
                SelectAgain(cbContSizeType)
                Return
            End If
        End If

        If cbISOType.Text = "" Then
            ' Characters 3 and 4 hold the ISO type, as laid out by cbHigh_LostFocus.
            cbISOType.Text = Mid(cbContSizeType.Text, 3, 2)
        End If
        sqlstr = " Select ISOType_Code,ISOType_Desc from ISOType where ISOType_Code = '" & Replace(cbISOType.Text, "'", "''") & "'"
        Set_Dropdown(sqlstr, "ISOType", cbISOType, "ISOType_Code", "ISOType_Code")

        If cbLen.Text = "" Then
            ' Passing 2 chooses the code-to-length direction, because only "1" means
            ' length-to-code.
            cbLen.Text = conLenToCode(Mid(cbContSizeType.Text, 1, 1), 2)
        End If

        If cbHigh.Text = "" Then
            Dim sH As String
            sH = Mid(cbContSizeType.Text, 2, 1)
            ' The letters C to F are used only for non-8 widths, so they clear txW. Every other
            ' height code implies width "8". Width must be set before conHighToCode, because the
            ' decoding of "0", "8" and "9" depends on it.
            Select Case sH
                Case "C", "D", "E", "F"
                    txW.Text = ""
                Case Else
                    txW.Text = "8"
            End Select
            cbHigh.Text = conHighToCode(Mid(cbContSizeType.Text, 2, 1), txW.Text, 2)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the chosen status by seq_no and copies both the sequence number and the status text
    ''' into their boxes. Emptying the combo clears only txStatus_seq, so txCon_status keeps its
    ''' last value.
    ''' </summary>
    Private Sub cbContStatus_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.SelectedValueChanged

        Dim xCmd As SqlCommand
        Dim xSql As String = ""
        Dim xDs As New DataSet
        Dim xDt As New DataTable
        Dim drows As Object


        If cbContStatus.Text <> "" Then
            If IsDBNull(cbContStatus.SelectedValue) = True OrElse cbContStatus.SelectedValue Is Nothing OrElse cbContStatus.SelectedValue.ToString() = Nothing Then

            Else
                xSql = " Select STATUS,seq_no from container_status " & _
                       "Where seq_no = '" & Replace(cbContStatus.SelectedValue.ToString(), "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                xDs = Conn.SelectDataset(xSql, "container_status", SqlConn)
                xDt = xDs.Tables("container_status")

                For Each drows In xDt.Rows
                    txStatus_seq.Text = drows("seq_no").ToString()
                    txCon_status.Text = drows("STATUS").ToString()
                Next
                Conn.CloseConnection(SqlConn)
            End If

        Else
            txStatus_seq.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Repeats the status lookup when the user commits a choice from the list. A DBNull or empty
    ''' SelectedValue exits without changing either box.
    ''' </summary>
    Private Sub cbContStatus_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.SelectionChangeCommitted

        Dim xCmd As SqlCommand
        Dim xSql As String = ""
        Dim xDs As New DataSet
        Dim xDt As New DataTable
        Dim drows As Object

        If IsDBNull(cbContStatus.SelectedValue) = True Or cbContStatus.SelectedValue.ToString() = Nothing Then
            Exit Sub
        End If

        xSql = " Select STATUS,seq_no from container_status " & _
               "Where seq_no = '" & Replace(cbContStatus.SelectedValue.ToString(), "'", "''") & "'"
        SqlConn = Conn.OpenConnection("")
        xDs = Conn.SelectDataset(xSql, "container_status", SqlConn)
        xDt = xDs.Tables("container_status")

        For Each drows In xDt.Rows
            txStatus_seq.Text = drows("seq_no").ToString()
            txCon_status.Text = drows("STATUS").ToString()
        Next
        Conn.CloseConnection(SqlConn)

    End Sub
End Class
