' Turns a fixed-width flat file of transit records into one XML file, and drives the TGDS and
' cancel-manifest check boxes on the send/receive form. Gen_XmlFileList reads the input file line
' by line, picks each record's kind by its exact length, and asks GenXML for the matching XML
' fragment. It then parses the built text and saves it in the output folder. The two
' CheckedChanged handlers read the input path from profile_applicant and reset the agency choices
' to customs only. On check they build the XML and fill the grids; on uncheck they delete the
' matching XML files and clear the grids. They share the form fields SqlConn, in_path, out_path
' and flag, and Gen_XmlFileList closes SqlConn whichever way it returns.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Security.Cryptography
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports eman.XML_Converter

Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False only when parsing or saving throws inside the Try; any sCase other than TSHIP
    ''' or TGDS writes nothing and still returns True. pathsend is the flat file to read, and
    ''' pathuot is the output folder, with a "*.xml" mask stripped if present.
    ''' </summary>
    Private Function Gen_XmlFileList(ByVal sRefNo As String, ByVal sCase As String, ByVal pathsend As String, ByVal pathuot As String) As Boolean
        Dim xml As New System.Text.StringBuilder
        Dim XmlDoc As System.Xml.XmlDocument
        Dim iCount As Integer
        ' The file is decoded with code page 874, so the record lengths tested below are counts of
        ' decoded characters.
        Dim objStreamReader As StreamReader = New StreamReader(pathsend, System.Text.Encoding.GetEncoding(874))

        Dim XmlControl As String = ""
        Dim XmlControlItem As String = ""
        Dim XmlDetailItem As String = ""
        Dim XmlPermit As String = ""

        Dim strtext As String = ""
        strtext = ""

        XmlPermit = ""
        Gen_XmlFileList = False
        Dim filename As String

        ' iCount counts control-item records; it decides when an item block must be closed and is
        ' also placed in the file name.
        iCount = 0

        If sCase = "TSHIP" Then
            xml.Append(GenXML.HeaderTSHIPXML())
            Do While Not objStreamReader.EndOfStream
                strtext = objStreamReader.ReadLine()
                ' The record kind is chosen by exact line length alone: 559 is the control header,
                ' 1324 a control item, 61 a permit and 1441 a detail. A line of any other length,
                ' blank lines included, is skipped. Permit and detail fragments land inside
                ' whichever control item was opened last.
                If Len(strtext) = 559 Then
                    XmlControl = GenXML.GenXMLTSHIPControl(strtext)
                    xml.Append(XmlControl)
                ElseIf Len(strtext) = 1324 Then
                    ' Each control item after the first closes the previous item's block before
                    ' opening its own, and the footer after the loop closes the last one; with
                    ' three item lines the item footer is appended three times in all.
                    If iCount > 0 Then
                        xml.Append(GenXML.FooterTSHIPControlItemXML())
                    End If
                    XmlControlItem = GenXML.GenXMLTSHIPControlItem(strtext)
                    xml.Append(XmlControlItem)
                    iCount = iCount + 1
                ElseIf Len(strtext) = 61 Then
                    XmlPermit = GenXML.GenXMLTSHIPPermit(strtext)
                    xml.Append(XmlPermit)
                ElseIf Len(strtext) = 1441 Then
                    XmlDetailItem = GenXML.GenXMLTSHIPDetailItem(strtext)
                    xml.Append(XmlDetailItem)
                End If
            Loop
            xml.Append(GenXML.FooterTSHIPControlItemXML())
            xml.Append(GenXML.FooterTSHIPXML())
            Try
                Dim TmpPortName As String
                TmpPortName = ""
                ' TmpPortName is always empty at this point, so the port part of the file name is
                ' always TCD.
                If TmpPortName = "" Then
                    TmpPortName = "TCD"
                Else
                    TmpPortName = TmpPortName & "_" & "TCD"
                End If
                XmlDoc = New System.Xml.XmlDocument
                ' Parsing checks that the fragments form well-formed XML; if not, LoadXml throws
                ' and the Catch returns False without writing a file.
                XmlDoc.LoadXml(xml.ToString)
                ' For pathuot "C:\out", sRefNo "A1" and three item records, the name is
                ' C:\out\ebxml_TSHIP_A1_<yyyyMMddHHmmss>_<FullZeroInt(3)>_0000_M_TCD.XML. Two runs
                ' in the same second with the same values give the same name.
                filename = pathuot.Replace("*.xml", "") & "\" & "ebxml_TSHIP_" & sRefNo & "_" & _
                        Format(Now, "yyyyMMddHHmmss") & "_" & FullZeroInt(iCount) & "_" & "0000" & "_" & _
                        "M" & "_" & TmpPortName & ".XML"
                XmlDoc.Save(filename)
                objStreamReader.Dispose()
                objStreamReader.Close()
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
                objStreamReader.Dispose()
                objStreamReader.Close()
                Gen_XmlFileList = False
                Exit Function
            End Try
        ElseIf sCase = "TGDS" Then
            xml.Append(GenXML.HeaderTGDSXML())
            Do While Not objStreamReader.EndOfStream
                strtext = objStreamReader.ReadLine()
                ' The TGDS layout uses its own lengths: 506 is the control header, 19 a control
                ' item and 1600 a detail. It has no permit record.
                If Len(strtext) = 506 Then
                    XmlControl = GenXML.GenXMLTGDSControl(strtext)
                    xml.Append(XmlControl)
                ElseIf Len(strtext) = 19 Then
                    If iCount > 0 Then
                        xml.Append(GenXML.FooterTGDSControlItemXML())
                    End If
                    XmlControlItem = GenXML.GenXMLTGDSControlItem(strtext)
                    xml.Append(XmlControlItem)
                    iCount = iCount + 1
                ElseIf Len(strtext) = 1600 Then
                    XmlDetailItem = GenXML.GenXMLTGDSDetailItem(strtext)
                    xml.Append(XmlDetailItem)
                End If
            Loop
            xml.Append(GenXML.FooterTGDSControlItemXML())
            xml.Append(GenXML.FooterTGDSXML())
            Try
                Dim TmpPortName As String
                TmpPortName = ""
                If TmpPortName = "" Then
                    TmpPortName = "TCD"
                Else
                    TmpPortName = TmpPortName & "_" & "TCD"
                End If
                XmlDoc = New System.Xml.XmlDocument
                XmlDoc.LoadXml(xml.ToString)
                filename = pathuot.Replace("*.xml", "") & "\" & "ebxml_TGDS_" & sRefNo & "_" & _
                        Format(Now, "yyyyMMddHHmmss") & "_" & FullZeroInt(iCount) & "_" & "0000" & "_" & _
                        "M" & "_" & TmpPortName & ".XML"
                XmlDoc.Save(filename)
                objStreamReader.Dispose()
                objStreamReader.Close()
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
                objStreamReader.Dispose()
                objStreamReader.Close()
                Gen_XmlFileList = False
                Exit Function
            End Try
        End If

        Conn.CloseConnection(SqlConn)
        Gen_XmlFileList = True
    End Function

    ''' <summary>
    ''' Checking loads the TGDS input path, checks departure data and, when customs is selected,
    ''' fills the grids and writes the TGDS XML. Unchecking deletes every XML file in out_path whose
    ''' name contains TGDS and empties both lists.
    ''' </summary>
    Private Sub chkTGDS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTGDS.CheckedChanged
        ApplicantPath()

        flag = False
        If chkTGDS.Checked = True Then
            Dim ds As New DataSet
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            Dim sSql As String = "select * from profile_applicant "
            ds = Conn.SelectDataset(sSql, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            ' With several profile rows the last row's tgds_xml_file wins; with none, in_path
            ' keeps its earlier value.
            For Each row As DataRow In dt.Rows
                in_path = row("tgds_xml_file").ToString()
            Next

            Conn.CloseConnection(SqlConn)
            CheckDeparture(in_path, "TGDS")

            If Not (cbCustoms.Checked) Then
                MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                ' Setting Checked to False raises this handler again. That nested run takes the
                ' unchecked branch, which deletes the TGDS files, clears the lists and sets flag
                ' back to True before this Exit Sub runs.
                chkTGDS.Checked = False
                Exit Sub
            Else
                ' Only customs stays selected, so the XML is always built for the TCD port.
                cbCustoms.Checked = True
                cbPAT.Checked = False
                cbLCB.Checked = False
                cbMD.Checked = False
                chkPPort.Checked = False
                cbPPORT.Text = ""
            End If
            Dim Port_name As String = ""
            Dim flag_B As Boolean
            flag_B = True
            Port_name = "TCD"
            'call gen xml
            If flag_B Then
                writeGrid(in_path, "TGDS")
                Dim sRefNo As String = ""
                ' The reference number is column 1 of the first header row filled by writeGrid. An
                ' empty list makes nothing.
                If lst_header.Items.Count > 0 Then
                    sRefNo = lst_header.Items(0).SubItems(1).Text
                    If Not Gen_XmlFileList(sRefNo, "TGDS", in_path, out_path) Then
                        MsgBox("The XML file could not be created.")
                    End If
                End If
            End If

        Else
            cbCustoms.Checked = True
            cbPAT.Checked = False
            cbLCB.Checked = False
            cbMD.Checked = False
            chkPPort.Checked = False
            cbPPORT.Text = ""
            Try
                Dim dir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(out_path)
                Dim arrFile As System.IO.FileInfo() = dir.GetFiles("*.xml")
                Dim file As System.IO.FileInfo
                For Each file In arrFile
                    Dim s As Integer = 0
                    ' The match is on the file name only and ignores case.
                    s = InStr(file.Name, "TGDS", CompareMethod.Text)
                    If s > 0 Then
                        Kill(file.FullName)
                    End If
                Next
            Catch ex As Exception
            End Try

            lst_header.Items.Clear()
            lst_detail.Items.Clear()
        End If
        flag = True
    End Sub

    ''' <summary>
    ''' Follows the same flow as the TGDS handler for cancel manifests, except that
    ''' XML_Converter.GenFlateToXML writes the XML straight from the flat file before the grid is
    ''' filled.
    ''' </summary>
    Private Sub chkCMANTS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCMANTS.CheckedChanged
        ApplicantPath()
        flag = False
        Dim sSql As String
        If chkCMANTS.Checked = True Then
            Dim row As DataRow
            Dim ds As New DataSet
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSql = "select * from profile_applicant "
            ds = Conn.SelectDataset(sSql, "profile_applicant", SqlConn)
            dt = ds.Tables("profile_applicant")
            For Each row In dt.Rows
                in_path = row("cancel_xml_file").ToString()
            Next

            Conn.CloseConnection(SqlConn)
            CheckDeparture(in_path, "CANMANTS")
            If Not (cbCustoms.Checked) Then
                MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                ' Unchecking here re-enters this handler, whose unchecked branch removes the
                ' CANMAN files and clears the lists.
                chkCMANTS.Checked = False
                Exit Sub
            Else
                Dim Port_name As String = ""

                Dim DoHeader As String = ""
                Dim DoControl As String = ""
                Dim CanToControl As String = ""
                Dim DoDetail As String = ""
                Dim DoExtra As String = ""
                Dim flag_B As Boolean
                flag_B = True

                If cbCustoms.Checked Then
                    Port_name = "TCD"
                End If
                'call gen xml
                If flag_B Then
                    Dim GenXML As New eman.XML_Converter
                    ' The four empty strings are passed as they are; Port_name is TCD because
                    ' cbCustoms is checked on this branch.
                    GenXML.GenFlateToXML("CANCEL", in_path, out_path, Port_name, DoHeader, CanToControl, DoControl, DoDetail, DoExtra)
                    writeGrid(in_path, "CANMAN")
                End If
            End If
        Else
            cbCustoms.Checked = True
            cbPAT.Checked = False
            cbLCB.Checked = False
            cbMD.Checked = False
            chkPPort.Checked = False
            cbPPORT.Text = ""

            ' As in the TGDS branch, errors from a missing out_path folder or a locked file are
            ' dropped, and the lists are cleared anyway.
            Try
                Dim dir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(out_path)
                Dim arrFile As System.IO.FileInfo() = dir.GetFiles("*.xml")
                Dim file As System.IO.FileInfo
                For Each file In arrFile
                    Dim s As Integer = 0
                    ' Matching "CANMAN" on the file name also catches any name containing "CANMANTS".
                    s = InStr(file.Name, "CANMAN", CompareMethod.Text)
                    If s > 0 Then
                        Kill(file.FullName)
                    End If
                Next
            Catch ex As Exception
            End Try
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
        End If
        flag = True
    End Sub

End Class
