' Reads fixed-width flat files line by line and fills two list views: header records go to
' lst_header and detail records to lst_detail, with the record type chosen by line length for each
' document kind. Header lines set shared locals such as ref_no, submission, comp_code and
' ProcessInd, and the detail lines after them reuse those values, so each header must come before
' its details in the file. Checking chkVSED reads the input path from the Profile table, runs
' CheckDeparture, converts the flat file to XML for the chosen agencies and then fills the grids
' with writeGrid. Unchecking it resets the options, deletes VSED XML output and clears the grids.
Imports System.IO

Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends rows and never clears either list, so calling it twice for the same file shows each
    ''' row twice. If scase matches no branch, every line is read and nothing is added.
    ''' </summary>
    Private Sub writeGrid(ByVal filename As String, ByVal scase As String)
        Dim FF As Short
        Dim sTmp As String
        ' These locals are declared once per call and live for the whole loop, so a detail line
        ' reads the values left by the latest header line. Before any header they are all empty
        ' strings.
        Dim ref_no As String = ""
        Dim mToKen As String = ""
        Dim submission As String = ""
        Dim Company As String = ""
        Dim comp_name As String = ""
        Dim ProcessInd As String = ""
        Dim decla_no As String = ""
        Dim bill_no As String = ""
        Dim comp_code As String = ""
        Dim header As String = ""

        Try
            If File.Exists(filename) Then

                ' FreeFile picks an unused legacy file number. The same number is closed both
                ' after the loop and in the Catch block, so the file is released when reading or a
                ' database call fails partway through.
                FF = FreeFile()
                FileOpen(FF, filename, OpenMode.Input, OpenAccess.Read)

                Do Until EOF(FF)

                    ' LineInput strips the line terminator, so Len(sTmp) is the record width
                    ' alone. Lines whose width matches no branch are skipped without notice.
                    sTmp = LineInput(FF)

                    If scase = "VSED" Then

                        ' A 299-character line is a VSED header. Mid is 1-based, so Mid(sTmp, 15,
                        ' 2) takes characters 15 and 16. "22" becomes "Export", "23" becomes
                        ' "Import", and any other code is shown as it is.
                        If Len(sTmp) = 299 Then
                            ref_no = Trim(Mid(sTmp, 1, 13))
                            mToKen = ""
                            submission = Trim(Mid(sTmp, 15, 2))
                            If submission = "22" Then
                                submission = "Export"
                            ElseIf submission = "23" Then
                                submission = "Import"
                            End If
                            Company = "VSED"
                            comp_name = Trim(Mid(sTmp, 265, 35)) 'Company
                            ' Header rows have seven columns: a blank first column, reference,
                            ' token, kind, submission type, company name, and a trailing blank.
                            AnyData = New String() {"", ref_no, mToKen, Company, submission, comp_name, ""}
                            wItem = New ListViewItem(AnyData)
                            lst_header.Items.Add(wItem)

                        ElseIf Len(sTmp) = 101 Then
                            ProcessInd = Trim(Mid(sTmp, 6, 17)) 'Process
                            comp_code = Trim(Mid(sTmp, 1, 5)) 'Company
                            ' Detail rows have eleven columns: blank, reference, process
                            ' indicator, company code, declaration number, bill number, three
                            ' blanks, source kind, and an extra value.
                            AnyData = New String() {"", ref_no, ProcessInd, comp_code, "", "", "", "", "", "VSED", ""}
                            wItem = New ListViewItem(AnyData)
                            lst_detail.Items.Add(wItem)
                        End If
                    ElseIf scase = "SAOPER" Then

                        ' SAOPER headers carry no submission code. It is looked up in mman_edi by
                        ' reference number, with single quotes doubled inside the SQL literal.
                        If Len(sTmp) = 176 Then
                            ref_no = Trim(Mid(sTmp, 1, 13))
                            mToKen = Trim(Mid(sTmp, 14, 17))
                            Company = "SAOPER"
                            SqlConn = Conn.OpenConnection("")
                            ds = Conn.SelectDataset("Select processing_indicator from mman_edi Where reference_no = '" & Replace(ref_no, "'", "''") & "'", "SAOPER", SqlConn)
                            dt = ds.Tables("SAOPER")

                            ' If the query returns no row, submission keeps the value from the
                            ' previous header, or stays empty for the first header.
                            If dt.Rows.Count > 0 Then
                                submission = dt.Rows.Item(0).Item("processing_indicator").ToString
                            End If
                            Conn.CloseConnection(SqlConn)

                            If submission = "22" Then
                                submission = "Export"
                            ElseIf submission = "23" Then
                                submission = "Import"
                            End If

                            comp_name = Trim(Mid(sTmp, 142, 35)) 'Company

                            ' comp_code and ProcessInd are taken from the header here and copied
                            ' into every following 59-character detail row.
                            comp_code = Trim(Mid(sTmp, 137, 5)) 'Company
                            ProcessInd = Trim(Mid(sTmp, 112, 17)) 'Process

                            AnyData = New String() {"", ref_no, mToKen, Company, submission, comp_name, ""}
                            wItem = New ListViewItem(AnyData)
                            lst_header.Items.Add(wItem)

                        ElseIf Len(sTmp) = 59 Then

                            decla_no = Trim(Mid(sTmp, 1, 17))

                            AnyData = New String() {"", ref_no, ProcessInd, comp_code, decla_no, "", "", "", "", "SAOPER", ""}
                            wItem = New ListViewItem(AnyData)
                            lst_detail.Items.Add(wItem)
                        End If

                    ElseIf scase = "MMAN" Then

                        If Len(sTmp) = 171 Then
                            ref_no = Trim(Mid(sTmp, 1, 13))
                            mToKen = Trim(Mid(sTmp, 14, 17))
                            Company = "MMAN"
                            SqlConn = Conn.OpenConnection("")
                            ' MMAN looks up its submission code in hman_edi, which is a different
                            ' table from the one the SAOPER branch queries.
                            ds = Conn.SelectDataset("Select processing_indicator from hman_edi Where reference_no = '" & Replace(ref_no, "'", "''") & "'", "MMAN", SqlConn)
                            dt = ds.Tables("MMAN")

                            If dt.Rows.Count > 0 Then
                                submission = dt.Rows.Item(0).Item("processing_indicator").ToString
                            End If
                            Conn.CloseConnection(SqlConn)

                            If submission = "22" Then
                                submission = "Export"
                            ElseIf submission = "23" Then
                                submission = "Import"
                            End If

                            comp_name = Trim(Mid(sTmp, 137, 35)) 'Company

                            ProcessInd = Trim(Mid(sTmp, 112, 17)) 'Process
                            ' The declaration number comes from the MMAN header at characters 54
                            ' to 70 and is repeated on each following 4460-character detail row.
                            decla_no = Trim(Mid(sTmp, 54, 17))
                            AnyData = New String() {"", ref_no, mToKen, Company, submission, comp_name, ""}
                            wItem = New ListViewItem(AnyData)
                            lst_header.Items.Add(wItem)
                        ElseIf Len(sTmp) = 4460 Then

                            ' The company code sits at a different offset for exports (position
                            ' 36) and imports (position 41). For any other submission value
                            ' comp_code keeps its previous value.
                            If submission = "Export" Then
                                comp_code = Trim(Mid(sTmp, 36, 5)) 'Company
                            ElseIf submission = "Import" Then
                                comp_code = Trim(Mid(sTmp, 41, 5)) 'Company
                            End If

                            bill_no = Trim(Mid(sTmp, 1, 35)) 'Bill no.

                            AnyData = New String() {"", ref_no, ProcessInd, comp_code, decla_no, bill_no, "", "", "", "MMAN", ""}
                            wItem = New ListViewItem(AnyData)
                            lst_detail.Items.Add(wItem)

                        End If

                    ElseIf scase = "CLIS" Then

                        If Len(sTmp) = 142 Then
                            ref_no = Trim(Mid(sTmp, 1, 13))
                            mToKen = Trim(Mid(sTmp, 14, 17))
                            Company = "CLIS"
                            ' Unlike SAOPER and MMAN, CLIS carries its submission code in the
                            ' header line itself, at characters 31 and 32.
                            submission = Trim(Mid(sTmp, 31, 2))
                            If submission = "22" Then
                                submission = "Export"
                            ElseIf submission = "23" Then
                                submission = "Import"
                            End If
                            ProcessInd = Trim(Mid(sTmp, 91, 17))
                            comp_name = Trim(Mid(sTmp, 108, 35))
                            AnyData = New String() {"", ref_no, mToKen, Company, submission, comp_name, ""}
                            wItem = New ListViewItem(AnyData)
                            lst_header.Items.Add(wItem)
                        ElseIf Len(sTmp) = 775 Then
                            bill_no = Trim(Mid(sTmp, 1, 17))
                            If submission = "Export" Then
                                comp_code = Trim(Mid(sTmp, 46, 5)) 'Company
                            ElseIf submission = "Import" Then
                                comp_code = Trim(Mid(sTmp, 51, 5)) 'Company
                            End If

                            ' For CLIS the bill number fills both the bill column and the final
                            ' extra column.
                            AnyData = New String() {"", ref_no, ProcessInd, comp_code, "", bill_no, "", "", "", "CLIS", bill_no}
                            wItem = New ListViewItem(AnyData)
                            lst_detail.Items.Add(wItem)
                        End If

                    ElseIf scase = "CANMAN" Then

                        ' CANMAN has only a header record. Its row has nine columns, with the kind
                        ' repeated at index 7.
                        If Len(sTmp) = 201 Then
                            ref_no = Trim(Mid(sTmp, 1, 13))
                            mToKen = Trim(Mid(sTmp, 47, 17))
                            Company = "CANMAN"
                            comp_name = Trim(Mid(sTmp, 167, 35))
                            AnyData = New String() {"", ref_no, mToKen, Company, "", comp_name, "", "CANMAN", ""}
                            wItem = New ListViewItem(AnyData)
                            lst_header.Items.Add(wItem)
                        End If

                    ElseIf scase = "RMMAN" Then

                        If Len(sTmp) = 187 Then
                            ref_no = Trim(Mid(sTmp, 1, 13))
                            mToKen = Trim(Mid(sTmp, 53, 17))
                            Company = "RMMAN"
                            comp_name = Trim(Mid(sTmp, 153, 35))
                            ' comp_code and ProcessInd from this RMMAN header are copied into each
                            ' 82-character detail row that follows.
                            comp_code = Trim(Mid(sTmp, 48, 5))
                            ProcessInd = Trim(Mid(sTmp, 105, 17))
                            AnyData = New String() {"", ref_no, mToKen, Company, "", comp_name, "", "RMMAN", ""}
                            wItem = New ListViewItem(AnyData)
                            lst_header.Items.Add(wItem)
                            ' The detail lines below are read by the type of the changed document.
                            Company = Trim(Mid(sTmp, 37, 10))
                        ElseIf Len(sTmp) = 82 Then
                            ' The field layout of the detail line depends on the document type
                            ' read from the header. For example, a CLIS type takes characters 2 to
                            ' 18 as the declaration and 30 to 46 as the bill. For any unlisted
                            ' type, decla_no and bill_no keep their earlier values.
                            If Company = "VSED" Then
                                decla_no = ""
                                bill_no = ""
                            ElseIf Company = "SAOPER" Then
                                decla_no = Trim(Mid(sTmp, 2, 17))
                                bill_no = ""
                            ElseIf Company = "CLIS" Then
                                decla_no = Trim(Mid(sTmp, 2, 17))
                                bill_no = Trim(Mid(sTmp, 30, 17))
                            ElseIf Company = "MMAN" Then
                                decla_no = Trim(Mid(sTmp, 2, 17))
                                bill_no = Trim(Mid(sTmp, 47, 35))
                            End If
                            AnyData = New String() {"", ref_no, ProcessInd, comp_code, decla_no, bill_no, "", "", "", "RMMAN", ""}
                            wItem = New ListViewItem(AnyData)
                            lst_detail.Items.Add(wItem)
                        End If

                    ElseIf scase = "TSHIP" Then

                        If Len(sTmp) = 559 Then
                            ref_no = Trim(Mid(sTmp, 1, 13))
                            mToKen = ""
                            Company = "TSHIP"
                            comp_name = Trim(Mid(sTmp, 525, 35))
                            ' TSHIP uses codes "24" and "28" instead of "22" and "23", mapped to
                            ' Transit and Transshipment. Other codes are shown as they are.
                            submission = Trim(Mid(sTmp, 14, 2))
                            If submission = "24" Then
                                submission = "Transit"
                            ElseIf submission = "28" Then
                                submission = "Transshipment"
                            End If
                            AnyData = New String() {"", ref_no, mToKen, Company, submission, comp_name, "TSHIP", ""}
                            wItem = New ListViewItem(AnyData)
                            lst_header.Items.Add(wItem)
                        ElseIf Len(sTmp) = 1324 Then
                            ' A 1324-character line adds no row. It only stores its first four
                            ' characters, which become the last column of each 1441-character
                            ' detail row after it.
                            header = Trim(Mid(sTmp, 1, 4))
                        ElseIf Len(sTmp) = 1441 Then
                            ' Company is set to "TSHIP" by the header line, so the fields are read
                            ' here once a header has been seen. Otherwise the detail row reuses
                            ' whatever values were left from earlier lines.
                            If Company = "TSHIP" Then
                                comp_code = Trim(Mid(sTmp, 37, 5))
                                bill_no = Trim(Mid(sTmp, 85, 35))
                                decla_no = Trim(Mid(sTmp, 120, 70))
                            End If
                            AnyData = New String() {"", ref_no, ProcessInd, comp_code, decla_no, bill_no, "", "", "", "TSHIP", header}
                            wItem = New ListViewItem(AnyData)
                            lst_detail.Items.Add(wItem)
                        End If

                    ElseIf scase = "TGDS" Then

                        If Len(sTmp) = 506 Then
                            ref_no = Trim(Mid(sTmp, 1, 13))
                            mToKen = ""
                            Company = "TGDS"
                            comp_name = Trim(Mid(sTmp, 472, 35))
                            submission = Trim(Mid(sTmp, 14, 2))
                            If submission = "24" Then
                                submission = "Transit"
                            ElseIf submission = "28" Then
                                submission = "Transshipment"
                            End If
                            AnyData = New String() {"", ref_no, mToKen, Company, submission, comp_name, "TGDS", ""}
                            wItem = New ListViewItem(AnyData)
                            lst_header.Items.Add(wItem)
                        ElseIf Len(sTmp) = 20 Then
                            ' A 20-character TGDS line works like the TSHIP 1324 line, but it
                            ' keeps the first 14 characters for the last column of later detail
                            ' rows.
                            header = Trim(Mid(sTmp, 1, 14))
                        ElseIf Len(sTmp) = 1600 Then
                            If Company = "TGDS" Then
                                ' TGDS reads a 4-character company code, while the other kinds
                                ' read 5 characters.
                                comp_code = Trim(Mid(sTmp, 45, 4))
                                bill_no = Trim(Mid(sTmp, 84, 35))
                                decla_no = Trim(Mid(sTmp, 119, 70))
                            End If
                            AnyData = New String() {"", ref_no, ProcessInd, comp_code, decla_no, bill_no, "", "", "", "TGDS", header}
                            wItem = New ListViewItem(AnyData)
                            lst_detail.Items.Add(wItem)
                        End If

                    End If

                Loop
                FileClose(FF)
            End If
        Catch ex As Exception
            FileClose(FF)
            ' Shows the full exception text. Rows added before the failure stay in the lists.
            MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The audit log line count is taken before the form opens, and each click creates a new
        ' dw_auditlog window as an MDI child of MainMenu.
        Call countlineAuditlog()

        Dim dw_audit As New dw_auditlog
        dw_audit.MdiParent = My.Forms.MainMenu
        dw_audit.Show()
    End Sub

    Private Sub lst_cancel_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lst_cancel.ItemChecked
        Dim i As Integer = 0
        ' The detail list is rebuilt from scratch each time any item's check changes, so it shows
        ' details for all items checked at that moment.
        lst_detail.Items.Clear()

        For i = 0 To lst_cancel.Items.Count - 1
            If lst_cancel.Items(i).Checked = True Then
                ' The second column of the checked item, SubItems(1), is the key passed to
                ' Setdata_detail.
                Call Setdata_detail(lst_cancel.Items(i).SubItems(1).Text)
            End If
        Next

    End Sub


    Private Sub chkVSED_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVSED.CheckedChanged

        ' flag is held False while this handler runs and is set back to True at its normal end.
        Call NormalPath()
        flag = False
        If chkVSED.Checked = True Then
            Dim dsProfile As DataSet = New DataSet
            Dim dtProfile As DataTable = New DataTable
            SqlConn = Conn.OpenConnection("")
            Dim strSql As String = "select * from Profile "
            dsProfile = Conn.SelectDataset(strSql, "Profile", SqlConn)
            dtProfile = dsProfile.Tables("Profile")

            For Each row As DataRow In dtProfile.Rows
                ' When Profile has several rows, in_path ends as the last row's cusrep_xml_file.
                ' When it has none, in_path keeps its previous value.
                in_path = row.Item("cusrep_xml_file").ToString
            Next
            Conn.CloseConnection(SqlConn)

            Call CheckDeparture(in_path, "VSED")

            ' Only these four agency boxes are checked, so selecting OPS alone still shows the
            ' message asking the user to pick an agency.
            If cbCustoms.Checked = False And
                cbLCB.Checked = False And
                cbMD.Checked = False And
                cbPAT.Checked = False Then
                MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                ' Setting Checked to False raises CheckedChanged again and runs the Else branch
                ' below, which resets the options and deletes VSED output, before this call exits.
                chkVSED.Checked = False
                Exit Sub
            End If

            Dim cusCom As String = ""
            Dim patCom As String = ""
            Dim lcbCom As String = ""
            Dim mdCom As String = ""
            Dim opsCom As String = ""
            Dim ppCom As String = ""
            Dim ans As Boolean = True

            ' Each selected agency adds its routing code. Unselected agencies pass an empty string
            ' to the converter.
            If cbCustoms.Checked Then cusCom = "TCD"
            If cbPAT.Checked Then patCom = "PATBKK"
            If cbLCB.Checked Then lcbCom = "THPATLCB"
            If cbMD.Checked Then mdCom = "MD"
            If cbOPS.Checked Then opsCom = "OPS"

            If chkPPort.Checked Then
                ' When private port is ticked but no port is chosen, the grid is still filled from
                ' the flat file, but no XML is generated.
                If Trim(cbPPORT.Text) = "" Then
                    MsgBox("Please Choose Private Port Before Send !!!!")
                    Call writeGrid(in_path, "VSED")
                    Exit Sub
                End If
                ppCom = cbPPORT.Text
            End If

            If ans = True Then
                Dim XToG As New eman.XML_Converter
                ' The converter is given the kind "CUSREP", the input flat file, the output folder
                ' and every agency code. The grid is then filled from the same input file.
                XToG.GenFlateToXML("CUSREP", in_path, out_path, cusCom, patCom, lcbCom, mdCom, opsCom, ppCom)
                Call writeGrid(in_path, "VSED")

            End If
        Else
            ' Unchecking restores the default selection, with Customs checked and the other
            ' agencies and private port cleared.
            cbCustoms.Checked = True
            cbPAT.Checked = False
            cbLCB.Checked = False
            cbMD.Checked = False
            chkPPort.Checked = False
            cbPPORT.Text = ""
            cbPPORT.SelectedValue = ""

            Dim dif As New System.IO.DirectoryInfo(out_path)
            ' Only .xml files directly in out_path are listed. Subfolders are not searched.
            Dim aryFi As System.IO.FileInfo() = dif.GetFiles("*.xml")
            Dim fi As System.IO.FileInfo

            Dim pos As Integer = 0
            For Each fi In aryFi

                ' The match is case-insensitive and looks at the file name only, so a folder
                ' name containing VSED does not match.
                pos = InStr(fi.Name, "VSED", CompareMethod.Text)
                If pos > 0 Then
                    Kill(fi.FullName)
                End If
            Next

            ' Both grids are cleared after the output files are deleted, so the screen matches the
            ' empty output folder.
            lst_header.Items.Clear()
            lst_detail.Items.Clear()

        End If

        flag = True

    End Sub

End Class
