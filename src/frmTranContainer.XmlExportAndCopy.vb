' Event handlers for a transhipment declaration form: clearing the screen, turning a fixed-width
' flat file into an XML message, printing, deleting one item, copying a whole reference to a new
' number, and filling lookup combo boxes. For the XML path, btXML_Click runs btExport_Click first.
' It then reads the output folder from Profile and the flat-file path from profile_applicant, and
' hands both to Gen_XmlFileList, which builds and saves the XML. The copy path generates a new
' reference, copies the header row and then three detail tables, and removes every row under the
' new number if an exception is thrown. The handlers share fields declared outside these methods
' (SqlConn, ds, dt, dr, in_path, refno, sXML), and each handler opens and closes the connection
' itself.
Imports System.Text
Partial Public Class frmTranContainer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the header and the detail area, then calls getApplicantProfile last, so anything it
    ''' writes into the fields is not wiped by the clearing steps.
    ''' </summary>
    Private Sub btNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNew.Click
        emptyHeader()
        emtryDetail()
        getApplicantProfile()
    End Sub
    ''' <summary>
    ''' Resets every header input to empty and empties lsDetail, so no rows from the previous
    ''' reference remain visible.
    ''' </summary>
    Private Sub emptyHeader()

        txRefno.Text = ""
        txDECNo.Text = ""
        cbTranshipType.Text = ""
        cbIndicator.Text = ""
        txtaxincentive.Text = ""
        cbBonded.Text = ""
        txtaxincentive.Text = ""
        txApplicantTaxno.Text = ""
        txApplicantName.Text = ""
        txApplicantBranch.Text = ""
        cbBrokerTaxno.Text = ""
        txBrokerName.Text = ""
        txBrokerBranch.Text = ""
        txMovement.Text = ""
        cbVessel.Text = ""
        txVoy.Text = ""
        cbShed_im.Text = ""
        txPOD_im.Text = ""
        cbShed_ex.Text = ""
        txPOL_ex.Text = ""

        txCarType.Text = ""
        cbCarLicense.Text = ""
        cbCarProvince.Text = ""
        cbCarCountry.Text = ""
        cbCarLicense2.Text = ""
        cbCarProvince2.Text = ""
        cbCarCountry2.Text = ""
        txSealNo.Text = ""
        txGPSID.Text = ""
        txContainerNo.Text = ""
        txContSizeType.Text = ""
        ' SelectedValue is cleared before Text, so both the bound value and the shown text of the
        ' status box end up empty.
        cbContStatus.SelectedValue = ""
        cbContStatus.Text = ""
        txUserId.Text = ""
        lsDetail.Items.Clear()
    End Sub
    ''' <summary>
    ''' btExport_Click runs first with the same sender and arguments. The XML step then reads the
    ''' file whose path is stored in profile_applicant.tgds_xml_file.
    ''' </summary>
    Private Sub btXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btXML.Click
        Dim pathuot As String
        Dim sSQL As String
        btExport_Click(sender, e)
        pathuot = ""
        Try
            SqlConn = Conn.OpenConnection("")
            sSQL = "select * from Profile "
            ds = Conn.SelectDataset(sSQL, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            ' If Profile has several rows, the last one wins. An empty pathXMLFile falls back to
            ' sPathXML, and with no rows at all pathuot stays "".
            For Each dr In dt.Rows
                If dr("pathXMLFile").ToString <> "" Then
                    pathuot = dr("pathXMLFile").ToString
                Else
                    pathuot = sPathXML
                End If
            Next
            Conn.CloseConnection(SqlConn)
            Try
                SqlConn = Conn.OpenConnection("")
                sSQL = "select * from profile_applicant "
                ds = Conn.SelectDataset(sSQL, "profile_applicant", SqlConn)
                dt = ds.Tables("profile_applicant")


                ' in_path takes tgds_xml_file from the last profile_applicant row. With no rows it
                ' keeps whatever value it already had.
                For Each dr In dt.Rows
                    in_path = dr("tgds_xml_file").ToString

                Next
                ' Strips a wildcard mask from the stored folder, e.g. "D:\out\*.xml" becomes
                ' "D:\out\". Gen_XmlFileList then appends the file name to this folder.
                pathuot = pathuot.Replace("*.xml", "")

                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try

            Conn.CloseConnection(SqlConn)

            ' Stores the reference in the shared refno field, not a local. Gen_XmlFileList embeds
            ' it in the output file name.
            refno = txRefno.Text
            If Gen_XmlFileList(refno, "TGDS", in_path, pathuot) Then
                ' Kill runs only after the XML file is written. An exception here is reported
                ' below.
                Kill(in_path)
                MsgBox("Export XML File To : " & pathuot & " Already")
            Else
                MsgBox("Export XML File Failed")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Runs after the outer Try/Catch, so sXML is reset to False after every attempt, whether
        ' it succeeded or failed.
        sXML = False
    End Sub
    ''' <summary>
    ''' Reads the flat file line by line and classifies each line only by its exact length. A
    ''' 506-character line is a control record, a 19-character line opens a control item, and a
    ''' 1600-character line is a detail item. Lines of any other length are skipped. Returns True
    ''' once the XML is saved, and False if building, parsing or saving throws. If the file cannot
    ''' be opened, the exception comes from the StreamReader constructor, which sits outside the Try
    ''' block, so it reaches the caller.
    ''' </summary>
    Private Function Gen_XmlFileList(ByVal sRefNo As String, ByVal sCase As String, ByVal pathsend As String, ByVal pathuot As String) As Boolean

        Dim sXMLmsgBody As New StringBuilder
        ' The flat file is read with Windows code page 874, which is Thai.
        Dim objreader As New IO.StreamReader(pathsend, System.Text.Encoding.GetEncoding(874))
        Dim str As String
        Dim msgXMLBody As String = ""

        Dim sdetail As String = ""
        Dim countbl As Integer
        Dim chk_type As String

        Dim XmlDoc As Xml.XmlDocument
        Dim FileName As String

        chk_type = ""

        str = ""

        countbl = 0

        ' The document header is written before any record, and the two footers are written after
        ' the loop, so the record fragments end up nested inside them.
        sXMLmsgBody.Append(GenXML.HeaderTGDSXML())

        While Not objreader.EndOfStream
            str = objreader.ReadLine()

            If Len(str) = 506 Then
                sdetail = GenXML.GenXMLTGDSControl(str)
                sXMLmsgBody.Append(sdetail)
            ElseIf Len(str) = 19 Then
                If countbl > 0 Then
                    sXMLmsgBody.Append(GenXML.FooterTGDSControlItemXML())
                End If
                msgXMLBody = GenXML.GenXMLTGDSControlItem(str)
                sXMLmsgBody.Append(msgXMLBody)

                countbl = countbl + 1

            ElseIf Len(str) = 1600 Then
                chk_type = GenXML.GenXMLTGDSDetailItem(str)
                sXMLmsgBody.Append(chk_type)

            End If
        End While
        sXMLmsgBody.Append(GenXML.FooterTGDSControlItemXML())
        sXMLmsgBody.Append(GenXML.FooterTGDSXML())

        'gen xml

        Try

            ' FileName is set to "" just before the test, so the suffix is always "TCD".
            FileName = ""

            If FileName = "" Then
                FileName = "TCD"
            Else
                FileName = FileName & "_TCD"
            End If

            XmlDoc = New Xml.XmlDocument

            ' LoadXml parses the assembled string. Text that is not well-formed throws here, and
            ' the method returns False without writing a file.
            XmlDoc.LoadXml(sXMLmsgBody.ToString())
            ' Produces a name like folder\ebxml_TGDS_<ref>_<14-digit local
            ' timestamp>_<FullZeroInt(countbl)>_0000_M_TCD.XML. The item count is part of the
            ' name.
            FileName = pathuot.Replace("*.xml", "") & "\ebxml_TGDS_" & sRefNo & "_" & _
            Format(Now(), "yyyyMMddHHmmss") & "_" & FullZeroInt(countbl) & "_0000_M_" & FileName & ".XML"

            XmlDoc.Save(FileName)
            objreader.Close()
        Catch ex As Exception
            objreader.Close()
            Conn.CloseConnection(SqlConn)
            Return False
        End Try
        Conn.CloseConnection(SqlConn)
        Return True
    End Function
    ''' <summary>
    ''' With an empty box, loads the full REFCTC list, shown as "code | description" with the code
    ''' as the value. Otherwise it first looks up the display string for the typed code, reloads the
    ''' list, and tries to reselect that entry.
    ''' </summary>
    Private Sub txContSizeType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txContSizeType.DropDown
        Dim sSQL As String = ""
        If txContSizeType.Text = "" Then
            sSQL = " Select CTRCDE + ' | '+ CTRDSC as Show,CTRCDE  from REFCTC "
            Set_Dropdown(sSQL, "customer", txContSizeType, "Show", "CTRCDE")
        Else
            sSQL = " Select CTRCDE + ' | '+ CTRDSC as Show,CTRCDE  from REFCTC "
            Dim sFindShow As String = ""
            ' Single quotes are doubled, so a typed code cannot end the SQL literal early.
            sFindShow = SetCursorDDL(sSQL, "customer_", " where CTRCDE = '" & Replace(txContSizeType.Text, "'", "''") & "'")
            Set_Dropdown(sSQL, "customer", txContSizeType, "Show", "CTRCDE")
            Dim i As Integer
            ' FindStringExact searches from the item after the given index and wraps around. With
            ' more than two items the search starts after index 1; otherwise it covers the whole
            ' list. Because the test is i > 0, a match at index 0 is never selected.
            i = txContSizeType.FindStringExact(sFindShow, If(txContSizeType.Items.Count > 2, 1, -1))
            If i > 0 Then
                txContSizeType.SelectedIndex = i
            End If
        End If
    End Sub
    Private Sub txContSizeType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txContSizeType.KeyDown
        DDLshowlist(txContSizeType, e)
    End Sub
    ''' <summary>
    ''' Keeps only the text before the first "|". For "ABC | desc" that is "ABC " with a trailing
    ''' blank, which SQL Server's = comparison ignores. The box is then reloaded with just the
    ''' matching code.
    ''' </summary>
    Private Sub txContSizeType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txContSizeType.LostFocus
        Dim sSQL As String = ""
        If txContSizeType.Text <> "" Then
            Dim sStr() As String = Split(txContSizeType.Text, "|")
            sSQL = " Select CTRCDE + ' | '+ CTRDSC as Show,CTRCDE  from REFCTC where CTRCDE = '" & Replace(sStr(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "Car", txContSizeType, "CTRCDE")
        End If
    End Sub
    
    ''' <summary>
    ''' sReferenceNo and sTrantype are shared values that must be set before the report form is
    ''' shown. An empty reference stops with a warning.
    ''' </summary>
    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        If Trim(txRefno.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ พิมพ์เอกสาร !!!")
            Exit Sub
        Else
            sReferenceNo = Trim(txRefno.Text)
            sTrantype = Trim(cbTranshipType.Text)
            Frm_TGDSReport.Show()
        End If
    End Sub

    ''' <summary>
    ''' A selected row is required, but the rows deleted are chosen by the txRefno and txTranDecNo
    ''' text, not by the selected item. The three deletes run one by one on the same connection, so
    ''' if a later one throws, the earlier ones stay done.
    ''' </summary>
    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click
        Dim sSQL As String
        Dim sSQLe As String
        Dim sSQLi As String
        If lsDetail.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก BL Record ก่อนทำการ Delete")
            Exit Sub
        End If
        If MessageBox.Show("ต้องการลบ Item No. : " & Me.txTranDecNo.Text & " ใช่ไหม  [Yes/No] ?", "Warning !!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

            Try
                SqlConn = Conn.OpenConnection("")

                sSQL = "Delete From tgds_bl_edi where ReferenceNo = '" & Replace(Me.txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(Me.txTranDecNo.Text, "'", "''") & "'"
                Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                sSQLi = "Delete From tgds_imp_edi where ReferenceNo = '" & Replace(Me.txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(Me.txTranDecNo.Text, "'", "''") & "'"
                Conn.Update_Insert_Delete_Data(sSQLi, SqlConn)
                sSQLe = "Delete From tgds_exp_edi where ReferenceNo = '" & Replace(Me.txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(Me.txTranDecNo.Text, "'", "''") & "'"
                Conn.Update_Insert_Delete_Data(sSQLe, SqlConn)

                MsgBox("Delete Success")
                ' After a successful delete, the detail inputs are cleared and the grid is
                ' reloaded for the same reference.
                emtryDetail()
                Set_DataGrid(txRefno.Text)
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                MsgBox("Delete Unsuccess : " & ex.ToString)
                Conn.CloseConnection(SqlConn)
            End Try
        Else

        End If
    End Sub
    ''' <summary>
    ''' Copies one reference into a newly generated one. The header row is copied first. Then the
    ''' BL, import and export rows are copied, each step running only if the previous one reported
    ''' success. Any exception triggers deletes of every row under the new number in all four
    ''' tables. A step that returns False without throwing does not trigger those deletes.
    ''' </summary>
    Private Sub btCopyRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyRef.Click
        Dim ck As Boolean
        Dim delsql As String
        If Trim(txRefno.Text) = "" Then
            MsgBox("ยังไม่ได้เลือก Reference No ที่ทำการ Copy กรุณาเลือกก่อนทำรายการ")
            Exit Sub
        End If

        Dim sSQL As String = ""
        Dim sSQLdetail As String
        Dim sSQLdetaili As String
        Dim sSQLdetailii As String
        Dim refno As String = ""


        ' The new number is generated before any check. gen.UpdaterefnoApp is called only on the
        ' success path further down.
        refno = gen.GenerateRefnoApp("TGDS", "")


        SqlConn = Conn.OpenConnection("")
        Dim cuspermission As String
        Try

            '@ Copy Master Data
            Dim sSQLchkref As String = "Select * From tgds_edi where Referenceno = '" & Replace(refno, "'", "''") & "'"
            Dim ckRefDup As Integer = 0
            ' A nonzero result from SelectData means the new number already exists in tgds_edi, so
            ' the copy stops before anything is written.
            ckRefDup = Conn.SelectData(sSQLchkref, "chkRef", SqlConn)
            If ckRefDup > 0 Then
                MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If


            cuspermission = ""
            Dim sPro As String = " Select * from profile_applicant"
            sSQLrec = Conn.SelectDataset(sPro, "profile_applicant", SqlConn)
            dt = sSQLrec.Tables("profile_applicant")

            ' The last profile_applicant row supplies xml_user_id_appli, which becomes the copied
            ' header's SenderRegistrationID.
            For Each dr In dt.Rows

                cuspermission = dr("xml_user_id_appli").ToString
            Next


            ' INSERT ... SELECT copies the source header column for column. Only four values are
            ' replaced: the new ReferenceNo, SenderRegistrationID, active_status '1', and the
            ' current user with getdate() as last_user/last_update.
            sSQL = "Insert INTO tgds_edi(ReferenceNo,ProcessingIndicator, TranshipmentType, ApplicantTaxno, ApplicantBranch, " & _
            "ApplicantNameEN, ApplicantNameTH, BrokerTaxno, BrokerBranch, TaxIncentivesID, ModeofMovement, CarLicense, GPSID, " & _
            "CarType, CarProvince, CarCountry, TrailerLicense, TrailerProvince, TrailerCountry, VesselName, Voyage, " & _
            "ShedNoImp, DichargePort, ShedNoExp, LoadPort, ContNo, ContSizeType, ContStatusCode, SealNo, SenderRegistrationID, active_status, last_user, last_update, " & _
            "BondedPort) " & _
            "select '" & Replace(refno, "'", "''") & "',ProcessingIndicator, TranshipmentType, ApplicantTaxno, ApplicantBranch, " & _
            "ApplicantNameEN, ApplicantNameTH, BrokerTaxno, BrokerBranch, TaxIncentivesID, ModeofMovement, CarLicense, GPSID, " & _
            "CarType, CarProvince, CarCountry, TrailerLicense, TrailerProvince, TrailerCountry, VesselName, Voyage, " & _
            "ShedNoImp, DichargePort, ShedNoExp, LoadPort, ContNo, ContSizeType, ContStatusCode, SealNo, '" & Replace(cuspermission, "'", "''") & "', " & _
            "'1','" & Replace(sLoginUser, "'", "''") & "', getdate(), BondedPort " & _
            " from tgds_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "'"
            ' Update_Insert_Delete_Data returns a Boolean here, and that result controls whether
            ' the detail copy starts.
            ck = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
            ' The details are copied only if the header insert reports success. If it fails
            ' without throwing, the connection is closed and a failure message is shown.
            If ck = True Then

                '@ Copy Detail Data


                sSQLdetail = ""
                '@ Bill of Lading
                SqlConn = Conn.OpenConnection("")
                sSQLdetail = "Insert INTO tgds_bl_edi(ReferenceNo, tship_dec_no, noBL, LastEntry, label_status, active_status, last_user, last_update) "
                ' Copied BL rows get label_status 'N', active_status '1' and the current user.
                ' tship_dec_no, noBL and LastEntry are copied unchanged.
                sSQLdetail = sSQLdetail & " Select '" & Replace(refno, "'", "''") & "', tship_dec_no, noBL, LastEntry, 'N', '1', '" & Replace(sLoginUser, "'", "''") & "', getdate() " & _
                "from tgds_bl_edi Where ReferenceNo = '" & Replace(Me.txRefno.Text, "'", "''") & "'"
                ck = Conn.Update_Insert_Delete_Data(sSQLdetail, SqlConn)

                sSQLdetaili = ""
                ' The import rows are copied with every listed column unchanged except
                ' ReferenceNo, and only if the BL copy reported success.
                If ck = True Then
                    sSQLdetaili = "Insert INTO tgds_imp_edi(ReferenceNo, tship_dec_no, Seq, bl_no, mbl_no, ModeofTransport, " & _
                    "VesselName, DischargePort, ArrivalDate, ConsineeName, ConsineeCountry, GoodsDesc, Package, " & _
                    "PackageUnit, NetWeight, NetWeightUnit, GrossWeight, "
                    sSQLdetaili = sSQLdetaili & " GrossWeightUnit, Quantity, QuantityUnit, CIFValueForeign, CIFValueBaht, CurrencyCode, ExchangeRate, " & _
                    "OriginCountry, ConsigmentCountry, POL, ShedNo, LastEntry, FlagImp, bl_no_ex) "
                    sSQLdetaili = sSQLdetaili & " Select '" & Replace(refno, "'", "''") & "',tship_dec_no, Seq, bl_no, mbl_no, ModeofTransport, VesselName, DischargePort, ArrivalDate, " & _
                    "ConsineeName, ConsineeCountry, GoodsDesc, Package, PackageUnit, NetWeight, NetWeightUnit, GrossWeight, " & _
                    " GrossWeightUnit, Quantity, QuantityUnit, CIFValueForeign, CIFValueBaht, CurrencyCode, ExchangeRate, OriginCountry, " & _
                    "ConsigmentCountry, POL, ShedNo, LastEntry, FlagImp, bl_no_ex " & _
                    " from tgds_imp_edi Where ReferenceNo = '" & Replace(Me.txRefno.Text, "'", "''") & "'"
                    ck = Conn.Update_Insert_Delete_Data(sSQLdetaili, SqlConn)
                    sSQLdetailii = ""
                    ' The export rows are copied the same way, and only if the import copy
                    ' reported success.
                    If ck = True Then
                        sSQLdetailii = "Insert INTO tgds_exp_edi(ReferenceNo, tship_dec_no, Seq, bl_no, mbl_no, ModeofTransport, VesselName, " & _
                        "Voyage, DepartureDate, LoadPort, ShipperName, ShipperCountry, GoodsDesc, Package, PackageUnit, " & _
                        "NetWeight, NetWeightUnit, "
                        sSQLdetailii = sSQLdetailii & "GrossWeight, GrossWeightUnit, Quantity, QuantityUnit, PurchaseCountry, " & _
                        "DestinationCountry, ShedNo, LastEntry, bl_no_im) "
                        sSQLdetailii = sSQLdetailii & " Select '" & Replace(refno, "'", "''") & "',tship_dec_no, Seq, bl_no, mbl_no, ModeofTransport, VesselName, Voyage, " & _
                        "DepartureDate, LoadPort, ShipperName, ShipperCountry, GoodsDesc, Package, PackageUnit, NetWeight, NetWeightUnit, " & _
                        " GrossWeight, GrossWeightUnit, Quantity, QuantityUnit, PurchaseCountry, DestinationCountry, ShedNo, LastEntry, bl_no_im " & _
                        " from tgds_exp_edi Where referenceno = '" & Replace(Me.txRefno.Text, "'", "''") & "'"
                        ck = Conn.Update_Insert_Delete_Data(sSQLdetailii, SqlConn)
                    End If
                    
                End If

                '@ Copy Success

                MsgBox("Copy Reference : " & txRefno.Text & " To Reference : " & refno & " Completed")

                ' This block runs whenever the header insert succeeded, whatever the detail steps
                ' returned. The reference counter is advanced and the form switches to the new
                ' reference.
                gen.UpdaterefnoApp("TGDS")
                SetDataToUI(refno)
                Set_DataGrid(refno)
                Conn.CloseConnection(SqlConn)
            Else
                Conn.CloseConnection(SqlConn)
                MsgBox("Copy Reference : " & txRefno.Text & " Failed ")
            End If
        Catch ex As Exception

            ' Cleanup on exception: deletes everything stored under the new number in the header
            ' and all three detail tables, whatever step had been reached.
            delsql = "Delete From tgds_edi where referenceno = '" & Replace(refno, "'", "''") & "' "
            Conn.Update_Insert_Delete_Data(delsql, SqlConn)
            delsql = "Delete From tgds_bl_edi where referenceno = '" & Replace(refno, "'", "''") & "' "
            Conn.Update_Insert_Delete_Data(delsql, SqlConn)
            Dim delsqli As String = "Delete From tgds_imp_edi where referenceno = '" & Replace(refno, "'", "''") & "'"
            Conn.Update_Insert_Delete_Data(delsqli, SqlConn)
            Dim delsqle As String = "Delete From tgds_exp_edi where referenceno = '" & Replace(refno, "'", "''") & "'"
            Conn.Update_Insert_Delete_Data(delsqle, SqlConn)

            Conn.CloseConnection(SqlConn)

            '@ Copy Failed

            MsgBox("Copy Reference : " & txRefno.Text & " Failed ")
        End Try

    End Sub
    ''' <summary>
    ''' Loads all RFPROVINCE rows, shown as "code | description" with the province code as the
    ''' value.
    ''' </summary>
    Private Sub cbCarProvince_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarProvince.DropDown

        Dim sSQL As String = ""

        sSQL = " Select PROVINCE+' | '+DESCR as Show,PROVINCE  from RFPROVINCE "
        Set_Dropdown(sSQL, "PROVINCE", cbCarProvince, "Show", "PROVINCE")

    End Sub
    Private Sub cbCarProvince_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbCarProvince.KeyDown
        DDLshowlist(cbCarProvince, e)
    End Sub
    ''' <summary>
    ''' Narrows the box to the code typed before "|" and then validates it. An unknown code brings a
    ''' warning, empties the box and calls SelectAgain. In WinForms, Leave is raised before
    ''' LostFocus, so the LostFocus handler below also runs the same lookup, without validation.
    ''' </summary>
    Private Sub cbCarProvince_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarProvince.Leave
        Dim sSQL As String = ""
        If cbCarProvince.Text <> "" Then
            Dim sStr() As String = Split(cbCarProvince.Text, "|")
            sSQL = " Select PROVINCE as Show,PROVINCE  from RFPROVINCE where PROVINCE = '" & Replace(sStr(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "PROVINCE", cbCarProvince, "PROVINCE")
            If ValidateProvice(cbCarProvince.Text) Then
            Else
                MessageBox.Show("ไม่พบ Provice Code นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbCarProvince.Text = ""
                SelectAgain(cbCarProvince)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Repeats the code-only lookup on every focus loss, even when Leave has already emptied the
    ''' box. An empty box skips the query.
    ''' </summary>
    Private Sub cbCarProvince_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarProvince.LostFocus
        Dim sSQL As String = ""
        If cbCarProvince.Text <> "" Then
            Dim sStr() As String = Split(cbCarProvince.Text, "|")
            sSQL = " Select PROVINCE as Show,PROVINCE  from RFPROVINCE where PROVINCE = '" & Replace(sStr(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "PROVINCE", cbCarProvince, "PROVINCE")
        End If
    End Sub
    ''' <summary>
    ''' Same province list as cbCarProvince, filled into the second set of car fields.
    ''' </summary>
    Private Sub cbCarProvince2_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarProvince2.DropDown

        Dim sSQL As String = ""

        sSQL = " Select PROVINCE+' | '+DESCR as Show,PROVINCE  from RFPROVINCE "
        Set_Dropdown(sSQL, "PROVINCE", cbCarProvince2, "Show", "PROVINCE")

    End Sub
    Private Sub cbCarProvince2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCarProvince2.KeyDown
        DDLshowlist(cbCarProvince2, e)
    End Sub
    ''' <summary>
    ''' Same validation as cbCarProvince_Leave, applied to the second province box.
    ''' </summary>
    Private Sub cbCarProvince2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarProvince2.Leave

        Dim sSQL As String = ""
        If cbCarProvince2.Text <> "" Then
            Dim sStr() As String = Split(cbCarProvince2.Text, "|")
            sSQL = " Select PROVINCE as Show,PROVINCE  from RFPROVINCE where PROVINCE = '" & Replace(sStr(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "PROVINCE", cbCarProvince2, "PROVINCE")
            If ValidateProvice(cbCarProvince2.Text) Then
            Else
                MessageBox.Show("ไม่พบ Provice Code นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbCarProvince2.Text = ""
                SelectAgain(cbCarProvince2)
            End If
        End If
    End Sub

    Private Sub cbCarProvince2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarProvince2.LostFocus
        Dim sSQL As String = ""
        If cbCarProvince2.Text <> "" Then
            Dim sStr() As String = Split(cbCarProvince2.Text, "|")
            sSQL = " Select PROVINCE as Show,PROVINCE  from RFPROVINCE where PROVINCE = '" & Replace(sStr(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "PROVINCE", cbCarProvince2, "PROVINCE")
        End If
    End Sub

    ''' <summary>
    ''' Loads the country table, shown as "code | name" with country_code as the value.
    ''' </summary>
    Private Sub cbCarCountry_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarCountry.DropDown
        Dim sSQL As String = ""

        sSQL = " Select country_code+' | '+country_name as Show,country_code  from country "
        Set_Dropdown(sSQL, "country_code", cbCarCountry, "Show", "country_code")
    End Sub
    Private Sub cbCarCountry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCarCountry.KeyDown
        DDLshowlist(cbCarCountry, e)
    End Sub
    ''' <summary>
    ''' Keeps the code before "|", reloads the box with that single code, then runs ValidateCountry.
    ''' A failed check warns, clears the box and calls SelectAgain.
    ''' </summary>
    Private Sub cbCarCountry_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarCountry.Leave
        Dim sSQL As String = ""
        If cbCarCountry.Text <> "" Then
            Dim sStr() As String = Split(cbCarCountry.Text, "|")
            sSQL = " Select country_code as Show,country_code  from country where country_code = '" & Replace(sStr(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "country_code", cbCarCountry, "country_code")
            If ValidateCountry(cbCarCountry.Text) Then
            Else
                MessageBox.Show("ไม่พบ Country Code นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbCarCountry.Text = ""
                SelectAgain(cbCarCountry)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Repeats the lookup without validation. It runs after Leave when focus moves away.
    ''' </summary>
    Private Sub cbCarCountry_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarCountry.LostFocus
        Dim sSQL As String = ""
        If cbCarCountry.Text <> "" Then
            Dim sStr() As String = Split(cbCarCountry.Text, "|")
            sSQL = " Select country_code as Show,country_code  from country where country_code = '" & Replace(sStr(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "country_code", cbCarCountry, "country_code")
        End If
    End Sub
    ''' <summary>
    ''' Same country list for the second set of car fields.
    ''' </summary>
    Private Sub cbCarCountry2_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarCountry2.DropDown
        Dim sSQL As String = ""

        sSQL = " Select country_code+' | '+country_name as Show,country_code  from country "
        Set_Dropdown(sSQL, "country_code", cbCarCountry2, "Show", "country_code")
    End Sub
    Private Sub cbCarCountry2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCarCountry2.KeyDown
        DDLshowlist(cbCarCountry2, e)
    End Sub
    ''' <summary>
    ''' Same validation as cbCarCountry_Leave, applied to the second country box.
    ''' </summary>
    Private Sub cbCarCountry2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarCountry2.Leave
        Dim sSQL As String = ""
        If cbCarCountry2.Text <> "" Then
            Dim sStr() As String = Split(cbCarCountry2.Text, "|")
            sSQL = " Select country_code as Show,country_code  from country where country_code = '" & Replace(sStr(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "country_code", cbCarCountry2, "country_code")
            If ValidateCountry(cbCarCountry2.Text) Then
            Else
                MessageBox.Show("ไม่พบ Country Code นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbCarCountry2.Text = ""
                SelectAgain(cbCarCountry2)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lookup-only pass for the second country box, matching cbCarCountry_LostFocus.
    ''' </summary>
    Private Sub cbCarCountry2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarCountry2.LostFocus
        Dim sSQL As String = ""
        If cbCarCountry2.Text <> "" Then
            Dim sStr() As String = Split(cbCarCountry2.Text, "|")
            sSQL = " Select country_code as Show,country_code  from country where country_code = '" & Replace(sStr(0), "'", "''") & "'"
            Set_Dropdown2(sSQL, "country_code", cbCarCountry2, "country_code")
        End If
    End Sub


End Class
