' Saves one detail line of a shipment reference into the tship_bl_edi table, either inserting a
' new item or updating an existing one, and also checks or unchecks every entry in the detail
' list. The save handler first requires a saved header reference, then validates fields according
' to the indicator value. It builds the SQL text with single quotes doubled, runs it through the
' shared Conn helper on SqlConn, closes the connection and reloads the grid for that reference.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmTSHIP
    Inherits System.Windows.Forms.Form

#Region "Save"
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim strg_sql As String = ""
        Dim strg_sql2 As String
        Dim _ok As Boolean = False
        Dim int_item As Integer = 0
        Dim dts As DataSet
        Dim dta As DataTable
        ' An empty reference number means the header has not been saved yet, so nothing is
        ' written.
        If Trim(txRefno.Text) = "" Then
            MsgBox("ยังไม่บันทึกส่วนของ Header กรุณาบันทึกก่อน")
        Else

            Try
                ' For indicator 28, a blank tariff, tariff sequence or statistical code is filled
                ' with "0", "00000" or "0" so the row can still be stored. Only the two goods
                ' descriptions are required. Any indicator other than 28 or 24 skips validation
                ' entirely.
                If cbIndicator.Text = "28" Then
                    If Trim(txTariff.Text) = "" Then txTariff.Text = "0"
                    If Trim(txTariffSeq.Text) = "" Then txTariffSeq.Text = "00000"
                    If Trim(txStatCode.Text) = "" Then txStatCode.Text = "0"
                    If txtGoodsDescTH.Text = "" Then
                        MsgBox("กรุณาใส่ค่า Goods Desc.(T) ก่อน Save ")
                        txtGoodsDescTH.Select()
                        Exit Sub
                    End If
                    If txGoodsDescEN.Text = "" Then
                        MsgBox("กรุณาใส่ค่า Goods Desc.(E) ก่อน Save ")
                        txGoodsDescEN.Select()
                        Exit Sub

                    End If

                ElseIf cbIndicator.Text = "24" Then
                    ' For indicator 24, tariff, sequence, statistical code, both descriptions and
                    ' remark are all required. The first blank field gets focus, and the save
                    ' stops before any connection is opened.
                    If Trim(txTariff.Text) = "" Then
                        MsgBox("กรุณาใส่ค่า รหัสพิกัดศุลกากร ก่อน Save ")
                        txTariff.Select()
                        Exit Sub
                    End If
                    If Trim(txTariffSeq.Text) = "" Then
                        MsgBox("กรุณาใส่ค่า ลำดับอัตราอากร ก่อน Save ")
                        txTariffSeq.Select()
                        Exit Sub
                    End If
                    If Trim(txStatCode.Text) = "" Then
                        MsgBox("กรุณาใส่ค่า รหัสสถิติ ก่อน Save ")
                        txStatCode.Select()
                        Exit Sub

                    End If
                    If txtGoodsDescTH.Text = "" Then
                        MsgBox("กรุณาใส่ค่า Goods Desc.(T) ก่อน Save ")
                        txtGoodsDescTH.Select()
                        Exit Sub
                    End If
                    If txGoodsDescEN.Text = "" Then
                        MsgBox("กรุณาใส่ค่า Goods Desc.(E) ก่อน Save ")
                        txGoodsDescEN.Select()
                        Exit Sub

                    End If
                    If txRemark.Text = "" Then
                        MsgBox("กรุณาใส่ค่า Remark ก่อน Save ")
                        txRemark.Select()
                        Exit Sub

                    End If

                End If


                SqlConn = Conn.OpenConnection("")
                'ตรวจสอบเป็น new item หรือ update
                If txItem.Text = "" Then
                    strg_sql = ""
                    ' The new item number is the highest existing ItemNo for this reference, cast
                    ' to int, plus one. For example, items 1, 2 and 5 give 6. With no items, MAX
                    ' returns one row holding NULL, so CInt of the empty text throws and the catch
                    ' sets 1.
                    strg_sql2 = "Select max(CAST(ItemNo as int)) as maxs From tship_bl_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' "
                    dts = New DataSet
                    dta = New DataTable
                    dts = Conn.SelectDataset(strg_sql2, "max", SqlConn)
                    dta = dts.Tables("max")

                    If dta.Rows.Count > 0 Then
                        For Each row As Object In dta.Rows
                            Try
                                int_item = CInt(row("maxs").ToString()) + 1
                            Catch ex As Exception
                                int_item = 1
                            End Try

                        Next
                    Else
                        int_item = 1
                    End If
                    ' A blank FOB value is stored as zero rather than failing the decimal
                    ' conversion.
                    If txFOBForeign_Inv.Text = "" Then txFOBForeign_Inv.Text = "0"
                    strg_sql = "Insert INTO tship_bl_edi(ReferenceNo,ItemNo,TariffCode,TariffSequence,StatisticalCode,GoodsDescEN,GoodsDescTH "

                    strg_sql += ",InvoiceCurrencyCode,InvoiceValueForeign,LastEntry,label_status,last_user,last_update,active_status,Remark,ProductCode)values"

                    ' ItemNo is written as quoted text, so later updates match it by its string
                    ' form.
                    strg_sql += "('" & Replace(txRefno.Text, "'", "''") & "','" & int_item.ToString & "','" & Replace(txTariff.Text, "'", "''") & "','" & Replace(txTariffSeq.Text, "'", "''") & "','" & Replace(txStatCode.Text, "'", "''") & "','" _
                     & Replace(txGoodsDescEN.Text, "'", "''") & "','" & Replace(txtGoodsDescTH.Text, "'", "''") & "'"

                    ' Commas are stripped so "1,234.50" becomes 1234.50. CDec parses it with the
                    ' current culture, and the invariant format writes a dot decimal as an
                    ' unquoted numeric literal. Text that is not numeric throws and ends in the
                    ' failure message. New rows get LastEntry and label_status 'N', active_status
                    ' '1' and the server time.
                    strg_sql += ",'" & Replace(cbCurr_Inv.Text, "'", "''") & "'," & CDec(Replace(txFOBForeign_Inv.Text, ",", "")).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'N','N','" & Replace(sLoginUser, "'", "''") & "',getdate(),'1'," _
                         & "'" & Replace(txRemark.Text, "'", "''") & "','" & Replace(txProduct.Text, "'", "''") & "')"


                    ' The success message appears only when the helper returns True. A False
                    ' result shows nothing, but the grid is still reloaded.
                    _ok = Conn.Update_Insert_Delete_Data(strg_sql, SqlConn)
                    If _ok = True Then
                        MsgBox("Update Detail Completed")
                    End If



                Else
                    ' Update เลือกตาม Reference และ ItemNo

                    If txFOBForeign_Inv.Text = "" Then txFOBForeign_Inv.Text = "0"
                    strg_sql2 = ""
                    ' An update rewrites only the descriptive and value fields. LastEntry,
                    ' label_status, last_user, last_update and active_status keep their inserted
                    ' values.
                    strg_sql2 = "Update tship_bl_edi Set TariffCode = '" & Replace(txTariff.Text, "'", "''") & "',TariffSequence = '" & Replace(txTariffSeq.Text, "'", "''") & "',StatisticalCode = '" _
                     & Replace(txStatCode.Text, "'", "''") & "',GoodsDescEN = '" & Replace(txGoodsDescEN.Text, "'", "''") & "',GoodsDescTH = '" & Replace(txtGoodsDescTH.Text, "'", "''") & "'," _
                     & "InvoiceValueForeign = " & CDec(Replace(txFOBForeign_Inv.Text, ",", "")).ToString(System.Globalization.CultureInfo.InvariantCulture) _
                    & " ,InvoiceCurrencyCode = '" & Replace(cbCurr_Inv.Text, "'", "''") & "',Remark = '" & Replace(txRemark.Text, "'", "''") & "',ProductCode = '" & Replace(txProduct.Text, "'", "''") & "' "

                    ' The row is chosen by reference number together with the item number text
                    ' shown in the form.
                    strg_sql2 = strg_sql2 & " Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'"


                    _ok = Conn.Update_Insert_Delete_Data(strg_sql2, SqlConn)
                    If _ok = True Then
                        MsgBox("Update Detail Completed")
                    End If

                End If
                Conn.CloseConnection(SqlConn)
                ' The grid is reloaded after the connection is closed, so the list reflects the
                ' insert or update just made.
                Set_DataGrid(txRefno.Text)

            Catch ex As Exception
                ' Any exception after validation, including a failed decimal conversion or
                ' database error, lands here and still closes the connection.
                MsgBox("Update Detail Failed")
                Conn.CloseConnection(SqlConn)
            End Try
        End If 'check headr

    End Sub
#End Region


    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        Dim i As Integer
        ' Checks every entry in the detail list; with an empty list the loop does not run.
        For i = 0 To lsDetail.Items.Count - 1
            lsDetail.Items(i).Checked = True
        Next
    End Sub

    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        Dim i As Integer
        ' Clears the check mark on every entry, the reverse of the select-all handler.
        For i = 0 To lsDetail.Items.Count - 1
            lsDetail.Items(i).Checked = False
        Next
    End Sub

End Class
