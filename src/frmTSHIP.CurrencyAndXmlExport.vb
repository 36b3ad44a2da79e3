' Drives a tranship entry form. On load it either fills the applicant and broker fields from the
' profile for a new entry or loads an existing record by the shared sReferenceNo. The currency
' combo looks up the rate and base for the chosen code. The tariff buttons swap values with picker
' dialogs through the shared sTariff and sStat variables. The XML button first runs the export
' click handler, then reads the output folder and the input text file path from profile tables.
' Gen_XmlFileList then turns that file's fixed-width lines into one XML document, saves it and
' deletes the source file.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Partial Public Class frmTSHIP
    Inherits System.Windows.Forms.Form

    Private Function CleanInvalidXmlChars(ByVal text As String)
        ' From xml spec valid chars: 
        ' #x9 | #xA | #xD | [#x20-#xD7FF] | [#xE000-#xFFFD] | [#x10000-#x10FFFF]     
        ' any Unicode character, excluding the surrogate blocks, FFFE, and FFFF. 
        Dim re As String = "[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\uD800-\uDFFF]|[\uD800-\uDBFF](?![\uDC00-\uDFFF])|(?<![\uD800-\uDBFF])[\uDC00-\uDFFF]"
        Return System.Text.RegularExpressions.Regex.Replace(text, re, "")
    End Function

    ''' <summary>
    ''' Returns the first character whose Asc code is above 128, scanning 1-based with Mid. Because
    ''' c is cleared after each ASCII character, a string with no such character, or an empty
    ''' string, returns "". A code of exactly 128 still counts as ASCII.
    ''' </summary>
    Private Function FindSpecialChars(ByVal text As String) As String

        Dim ii As Integer
        Dim text_length As Integer

        Dim c As String
        Dim ac As Integer
        Dim asci_char As Boolean

        text_length = Len(text)
        c = ""
        asci_char = True
        For ii = 1 To text_length
            c = Mid(text, ii, 1)
            ac = Asc(c)
            If ac > 128 Then
                asci_char = False
                Exit For
            Else
                asci_char = True
                c = ""
            End If
        Next

        Return c
    End Function
    ''' <summary>
    ''' Loops over every profile_applicant row, so with several rows the last row's values end up in
    ''' the controls. When brokerFlag is "1", the applicant fields are cleared and left editable,
    ''' and the broker fields are filled only if BrokerTaxno is non-empty. Otherwise the applicant
    ''' fields are filled and locked, and the broker fields are cleared.
    ''' </summary>
    Private Sub getApplicantProfile()

        SqlConn = Conn.OpenConnection("")
        Dim sSQL As String = " Select * from profile_applicant"
        Dim bflag As String = ""

        sSQLrec = Conn.SelectDataset(sSQL, "profile_applicant", SqlConn)
        dt = sSQLrec.Tables("profile_applicant")

        For Each dr In dt.Rows

            bflag = dr("brokerFlag").ToString()

            If bflag = "1" Then
                cbApplicantTaxno.Text = ""
                txApplicantBranch.Text = ""
                txApplicantName.Text = ""

                If dr("BrokerTaxno").ToString() <> "" Then
                    cbBrokerTaxno.Text = dr("BrokerTaxno").ToString()
                    txBrokerBranch.Text = dr("BrokerBranch").ToString()
                    txBrokerName.Text = dr("BrokerName").ToString()
                End If

                cbApplicantTaxno.Enabled = True
            Else
                cbApplicantTaxno.Enabled = False

                cbApplicantTaxno.Text = dr("ApplicantTaxno").ToString()
                txApplicantBranch.Text = dr("ApplicantBranch").ToString()
                txApplicantName.Text = dr("ApplicantNameEN").ToString()

                cbBrokerTaxno.Text = ""
                txBrokerBranch.Text = ""
                txBrokerName.Text = ""

            End If

            txUserId.Text = dr("xml_user_id_appli").ToString()

        Next

        ' The reference number is blanked so the form starts as a new entry.
        txRefno.Text = ""

        Conn.CloseConnection(SqlConn)
    End Sub

    Private Sub frmTSHIP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Resetting the shared reference makes the next opening of this form take the add path in
        ' frmTSHIP_Load.
        sReferenceNo = ""
    End Sub

    Private Sub frmTSHIP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)

        If sReferenceNo = "" Then 'check ว่าเป็นการ เรียกขึ้นมาเพื่อ Edit หรือ Add
            getApplicantProfile()

            emptyDetail()
        Else
            ' Edit mode: the header fields and the grid are both loaded from the shared reference
            ' number.
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)

        End If

    End Sub


    Private Sub txDeposit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txDeposit.Leave
        Try
            ' For example, 1234.5 becomes "1,234.50", and 0.5 becomes ".50" because # suppresses
            ' the leading zero. Non-numeric text makes CDec throw InvalidCastException, which is
            ' swallowed and leaves the text as typed.
            txDeposit.Text = CDec(txDeposit.Text).ToString("##,###.00")
        Catch ex As InvalidCastException
        End Try

    End Sub


    Private Sub cbCurr_Inv_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurr_Inv.DropDown
        Dim sSQL As String = ""

        ' The code is selected twice so one column serves as the displayed text and the other as
        ' the value.
        sSQL = "select distinct cr.CurrencyCountryCode,cr.CurrencyCountryCode as show from  tblExchangeRateIM cr "
        Set_Dropdown(sSQL, "tblCurrency", cbCurr_Inv, "show", "CurrencyCountryCode")

    End Sub

    ''' <summary>
    ''' On Tab or Enter, takes the part before the first "|" (so "USD|US Dollar" gives "USD") and
    ''' loads that code's base and rate. With several matching rows the last one wins. With no rows
    ''' both fields show 0, because sbase and srate keep their default. Any exception, such as a
    ''' non-numeric column, blanks both fields. Unlike Leave, this handler does not rewrite the
    ''' combo text.
    ''' </summary>
    Private Sub cbCurr_Inv_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles cbCurr_Inv.KeyDown
        Dim sbase As Decimal
        Dim srate As Decimal
        DDLshowlist(cbCurr_Inv, e)
        If (e.KeyCode = Keys.Tab) Or (e.KeyCode = Keys.Enter) Then

            Dim drow As DataRow
            Dim curr As String = ""
            Dim sSQL As String = ""
            Dim ds As New DataSet
            Dim dt As New DataTable
            If cbCurr_Inv.Text <> "" Then
                Dim resultarray As String()
                resultarray = Split(cbCurr_Inv.Text, "|")


                If resultarray.Length > 0 Then
                    If resultarray(0) = "" Then

                    Else

                        curr = resultarray(0)

                        Try
                            SqlConn = Conn.OpenConnection("")

                            sSQL = "select * from  tblExchangeRateIM Where CurrencyCountryCode = '" & curr.Replace("'", "''") & "' "
                            ds = Conn.SelectDataset(sSQL, "tblCurrency", SqlConn)
                            dt = ds.Tables("tblCurrency")

                            For Each drow In dt.Rows

                                sbase = CDec(drow("BaseCurrency").ToString())
                                srate = CDec(drow("BathCurrency").ToString())

                            Next
                            txRate_Inv.Text = srate
                            txbase_Inv.Text = sbase


                            Conn.CloseConnection(SqlConn)

                        Catch ex As Exception
                            txRate_Inv.Text = ""
                            txbase_Inv.Text = ""

                            Conn.CloseConnection(SqlConn)

                        End Try
                    End If

                End If
            End If
        End If
    End Sub

    Private Sub cbCurr_Inv_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles cbCurr_Inv.KeyUp

        If Keys.Enter = e.KeyCode Then
            ' Enter is turned into a Tab so focus moves on after KeyDown has already done the
            ' lookup for Enter.
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as KeyDown, but it also trims the combo text down to the code before the first
    ''' "|".
    ''' </summary>
    Private Sub cbCurr_Inv_Leave(sender As System.Object, e As System.EventArgs) Handles cbCurr_Inv.Leave

        Dim sbase As Decimal
        Dim srate As Decimal

        Dim drow As DataRow
        Dim curr As String = ""
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable

        If cbCurr_Inv.Text <> "" Then
            Dim resultarray As String()
            resultarray = Split(cbCurr_Inv.Text, "|")


            If resultarray.Length > 0 Then
                If resultarray(0) = "" Then

                Else
                    cbCurr_Inv.Text = resultarray(0)
                    curr = resultarray(0)

                    Try
                        SqlConn = Conn.OpenConnection("")

                        sSQL = "select * from  tblExchangeRateIM Where CurrencyCountryCode = '" & curr.Replace("'", "''") & "' "
                        ds = Conn.SelectDataset(sSQL, "tblCurrency", SqlConn)
                        dt = ds.Tables("tblCurrency")

                        For Each drow In dt.Rows

                            sbase = CDec(drow("BaseCurrency").ToString())
                            srate = CDec(drow("BathCurrency").ToString())

                        Next
                        txRate_Inv.Text = srate
                        txbase_Inv.Text = sbase

                        Conn.CloseConnection(SqlConn)

                    Catch ex As Exception
                        txRate_Inv.Text = ""
                        txbase_Inv.Text = ""

                        Conn.CloseConnection(SqlConn)

                    End Try
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Repeats the Leave handler's trim and lookup when the combo loses focus.
    ''' </summary>
    Private Sub cbCurr_Inv_LostFocus(sender As Object, e As System.EventArgs) Handles cbCurr_Inv.LostFocus

        Dim sbase As Decimal
        Dim srate As Decimal

        Dim drow As DataRow
        Dim curr As String = ""
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable

        If cbCurr_Inv.Text = "" Then

        Else

            Dim resultarray As String()
            resultarray = Split(cbCurr_Inv.Text, "|")


            If resultarray.Length > 0 Then
                If resultarray(0) = "" Then

                Else
                    cbCurr_Inv.Text = resultarray(0)
                    curr = resultarray(0)

                    Try
                        SqlConn = Conn.OpenConnection("")

                        sSQL = "select * from  tblExchangeRateIM Where CurrencyCountryCode = '" & curr.Replace("'", "''") & "' "
                        ds = Conn.SelectDataset(sSQL, "tblCurrency", SqlConn)
                        dt = ds.Tables("tblCurrency")

                        For Each drow In dt.Rows

                            sbase = CDec(drow("BaseCurrency").ToString())
                            srate = CDec(drow("BathCurrency").ToString())

                        Next
                        txRate_Inv.Text = srate
                        txbase_Inv.Text = sbase

                        Conn.CloseConnection(SqlConn)

                    Catch ex As Exception
                        txRate_Inv.Text = ""
                        txbase_Inv.Text = ""

                        Conn.CloseConnection(SqlConn)

                    End Try
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the same lookup when the user commits a list selection, without rewriting the combo
    ''' text.
    ''' </summary>
    Private Sub cbCurr_Inv_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurr_Inv.SelectionChangeCommitted

        Dim sbase As Decimal
        Dim srate As Decimal

        Dim drow As DataRow
        Dim curr As String = ""
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable

        If cbCurr_Inv.Text = "" Then

        Else

            Dim resultarray As String()
            resultarray = Split(cbCurr_Inv.Text, "|")


            If resultarray.Length > 0 Then
                If resultarray(0) = "" Then

                Else

                    curr = resultarray(0)

                    Try
                        SqlConn = Conn.OpenConnection("")

                        sSQL = "select * from  tblExchangeRateIM Where CurrencyCountryCode = '" & curr.Replace("'", "''") & "' "
                        ds = Conn.SelectDataset(sSQL, "tblCurrency", SqlConn)
                        dt = ds.Tables("tblCurrency")

                        For Each drow In dt.Rows

                            sbase = CDec(drow("BaseCurrency").ToString())
                            srate = CDec(drow("BathCurrency").ToString())

                        Next
                        txRate_Inv.Text = srate
                        txbase_Inv.Text = sbase

                        Conn.CloseConnection(SqlConn)

                    Catch ex As Exception
                        txRate_Inv.Text = ""
                        txbase_Inv.Text = ""

                        Conn.CloseConnection(SqlConn)

                    End Try
                End If

            End If
        End If

    End Sub


    Private Sub bttariff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttariff.Click
        ' sTariff passes the current tariff into the dialog and carries the choice back. sStat is
        ' cleared first so a stale value cannot reach txStatCode. If the dialog leaves sTariff
        ' empty, both fields stay unchanged.
        sTariff = txTariff.Text
        sStat = ""
        select_tariff.ShowDialog()
        If sTariff <> "" Then
            Me.txTariff.Text = sTariff
            Me.txStatCode.Text = sStat
        End If
    End Sub

    Private Sub btSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSeq.Click
        ' Same exchange as bttariff_Click, but the returned sStat goes into the sequence field.
        sTariff = txTariff.Text
        sStat = ""
        select_tariffSeq.ShowDialog()
        If sTariff <> "" Then
            Me.txTariff.Text = sTariff
            Me.txTariffSeq.Text = sStat
        End If
    End Sub

    Private Sub btXML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btXML.Click

        ' The export handler runs first, before the input file named in profile_applicant is read
        ' below.
        btExport_Click(sender, e)

        Dim path4 As String = ""
        Dim sSQL As String

        Try

            SqlConn = Conn.OpenConnection("")
            sSQL = "select * from Profile "

            ds = Conn.SelectDataset(sSQL, "Profile", SqlConn)
            dt = ds.Tables("Profile")

            ' The last Profile row decides the folder, and an empty pathXMLFile falls back to
            ' sPathXML.
            For Each dr In dt.Rows
                If dr("pathXMLFile").ToString() <> "" Then
                    path4 = dr("pathXMLFile").ToString()
                Else
                    path4 = sPathXML
                End If

            Next
            Conn.CloseConnection(SqlConn)
            Try
                SqlConn = Conn.OpenConnection("")

                sSQL = "select * from profile_applicant "

                ds = Conn.SelectDataset(sSQL, "profile_applicant", SqlConn)
                dt = ds.Tables("profile_applicant")

                For Each dr In dt.Rows
                    ' in_path comes from the last profile_applicant row. This is the file
                    ' Gen_XmlFileList reads and the one deleted after success.
                    in_path = dr("tship_xml_file").ToString()
                Next
                ' A path stored as a file mask becomes a folder, for example "D:\xml\*.xml"
                ' becomes "D:\xml\".
                path4 = path4.Replace("*.xml", "")
                Conn.CloseConnection(SqlConn)

            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
            Conn.CloseConnection(SqlConn)


            refno = Me.txRefno.Text

            ' If the input file is missing, the StreamReader constructor throws outside
            ' Gen_XmlFileList's Try, and the outer Catch shows the message instead.
            If Gen_XmlFileList(refno, "TSHIP", in_path, path4) Then
                ' The source text file is deleted only after the XML file is written.
                Kill(in_path)

                MsgBox("Export XML File To : " & path4 & " Already")
            Else
                MsgBox("Export XML File Failed")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' sXML is reset on every path, including after an exception.
        sXML = False
    End Sub

    ''' <summary>
    ''' Reads pathsend in Windows code page 874 and picks each line's record type by its length. A
    ''' 559-character line is a control, 1324 a control item, 61 a permit and 1441 a detail item.
    ''' Lines of any other length are skipped. Returns False only when building or saving the XML
    ''' fails; read errors propagate to the caller.
    ''' </summary>
    Private Function Gen_XmlFileList(ByVal sRefNo As String, ByVal sCase As String, ByVal pathsend As String, ByVal pathuot As String) As Boolean

        Dim xmldoc2 As New StringBuilder
        Dim itemseq As Integer = 0
        Dim txItemXML As String

        Dim filetype As String

        Dim isis As StreamReader = New StreamReader(pathsend, System.Text.Encoding.GetEncoding(874))
        Dim controlXml As String = ""
        Dim controlItemXml As String = ""

        Dim permitXml As String = ""
        Dim detailItemXml As String = ""
        txItemXML = ""

        Dim filexml As String = ""

        itemseq = 0


        'Combine docschema

        xmldoc2.Append(GenXML.HeaderTSHIPXML())


        Do While Not isis.EndOfStream

            txItemXML = isis.ReadLine()

            If Len(txItemXML) = 559 Then
                controlXml = GenXML.GenXMLTSHIPControl(txItemXML)
                xmldoc2.Append(controlXml)
            ElseIf Len(txItemXML) = 1324 Then
                ' Each control item after the first closes the previous item block. With three
                ' item lines the footer is appended here twice, plus once after the loop, giving
                ' three.
                If itemseq > 0 Then
                    xmldoc2.Append(GenXML.FooterTSHIPControlItemXML)
                End If
                controlItemXml = GenXML.GenXMLTSHIPControlItem(txItemXML)
                xmldoc2.Append(controlItemXml)
                itemseq = itemseq + 1
            ElseIf Len(txItemXML) = 61 Then
                permitXml = GenXML.GenXMLTSHIPPermit(txItemXML)
                xmldoc2.Append(permitXml)
            ElseIf Len(txItemXML) = 1441 Then
                detailItemXml = GenXML.GenXMLTSHIPDetailItem(txItemXML)
                xmldoc2.Append(detailItemXml)
            End If

        Loop

        ' This footer is appended once unconditionally, closing the last item block.
        xmldoc2.Append(GenXML.FooterTSHIPControlItemXML)

        xmldoc2.Append(GenXML.FooterTSHIPXML)

        Try
            filetype = ""
            ' filetype is set to "" just above, so it always ends up as "TCD".
            If filetype = "" Then
                filetype = "TCD"
            Else
                filetype = filetype & "_" & "TCD"
            End If
            Dim xmlDoc As New System.Xml.XmlDocument()

            ' Malformed XML throws here and goes to the Catch, returning False, so the caller does
            ' not delete the source file.
            xmlDoc.LoadXml(xmldoc2.ToString())

            ' The file name combines the reference, a yyyyMMddHHmmss timestamp, FullZeroInt of the
            ' item count, a fixed "0000" and "_M_TCD".
            filexml = pathuot.Replace("*.xml", "") & "\" & "ebxml_TSHIP_" & sRefNo & "_" & Format(Now, "yyyyMMddHHmmss") & "_" & FullZeroInt(itemseq) & "_" & "0000" & "_M_" & filetype & ".XML"
            xmlDoc.Save(filexml)

            isis.Close()

        Catch ex As Exception
            ' The reader is closed on both paths so the source file is not left locked before the
            ' caller deletes it.
            isis.Close()
            Conn.CloseConnection(SqlConn)
            Return False
        End Try
        Conn.CloseConnection(SqlConn)
        Return True
    End Function

    Private Sub btPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPrint.Click
        ' A reference is required because the report form receives it only through the shared
        ' sReferenceNo and sTrantype.
        If Trim(txRefno.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ พิมพ์เอกสาร !!!")
            Exit Sub

        End If
        sReferenceNo = Trim(txRefno.Text)
        sTrantype = Trim(cbTranshipType.Text)

        Frm_TSHIPReport.Show()

    End Sub

    ''' <summary>
    ''' Keeps only the text before the first "|", so "A|desc" becomes "A"; text without "|" is left
    ''' unchanged.
    ''' </summary>
    Private Sub txGMethod_Leave(sender As Object, e As System.EventArgs) Handles txGMethod.Leave

        If txGMethod.Text = "" Then

        Else

            Dim resultarray As String()
            resultarray = Split(txGMethod.Text, "|")

            txGMethod.Text = resultarray(0)
        End If

    End Sub

    ''' <summary>
    ''' Repeats the Leave trim, so the field holds only the code however focus leaves it.
    ''' </summary>
    Private Sub txGMethod_LostFocus(sender As Object, e As System.EventArgs) Handles txGMethod.LostFocus
        If txGMethod.Text = "" Then

        Else

            Dim resultarray As String()
            resultarray = Split(txGMethod.Text, "|")

            txGMethod.Text = resultarray(0)
        End If

    End Sub

End Class
