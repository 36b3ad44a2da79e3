' Builds outbound XML documents for each ticked document type, addressed to the recipients ticked
' on the form (Customs, PAT, LCB, MD, with optional OPS and private port). Each type reads its
' source file path from a profile table and turns the recipient and private-port checkboxes into
' codes. eman.XML_Converter then writes into out_path, and writeGrid refreshes the header and
' detail lists. The handlers share the form fields in_path, out_path, SqlConn and flag, and
' NormalPath or ApplicantPath must run first to set the folders. Changing the OPS or private-port
' options deletes every XML file in out_path and rebuilds each ticked type in a fixed order; flag,
' lowered while the RMMAN and TSHIP handlers run, keeps their own checkbox resets from starting a
' rebuild.
Imports System.Drawing.Printing

Imports ZenneLin.CLASS_Declaration
Imports ZenneLin.OutPath
Imports ZenneLin.ModuleFunctions
Imports ZenneLin.modGParam
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Generates one document type, chosen by sCase, for the current recipient selection; any key
    ''' other than the five cases falls through and does nothing. Every branch runs the same steps:
    ''' set folders, read the source path, validate recipients, build codes, validate the private
    ''' port, convert, then refresh the grid. The converter and grid names are not always sCase:
    ''' VSED converts as CUSREP, and CMAN converts as CANCEL and lists as CANMAN.
    ''' </summary>
    Private Sub CheckDestination(ByVal sCase As String)
        Select Case sCase
            Case "VSED"
                ' NormalPath runs first so that out_path, which the converter writes into, is the
                ' folder for the Profile-based types rather than the one ApplicantPath selects for
                ' TSHIP.
                NormalPath()

                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim dr As DataRow
                Dim st_custom As String
                Dim st_pat As String
                Dim st_MD As String
                Dim st_lcb As String
                Dim outp As String
                Dim strPrivatePort As String
                Dim cmd As String
                Dim XMlObj As eman.XML_Converter

                ' The connection is opened only to read the source path, and it is closed right
                ' after the loop, before any dialog or conversion.
                SqlConn = Conn.OpenConnection("")

                cmd = "select * from Profile "
                ds = Conn.SelectDataset(cmd, "Profile", SqlConn)
                dt = ds.Tables("Profile")
                ' in_path keeps the value from the last row, so with several Profile rows only the
                ' last counts; with no rows in_path keeps whatever an earlier handler left in it.
                For Each dr In dt.Rows
                    in_path = dr("cusrep_xml_file").ToString()
                Next
                Conn.CloseConnection(SqlConn)

                ' At least one of the four recipients must be ticked, and OPS alone does not
                ' count. If none is, a message is shown, the VSED box is unticked and nothing is
                ' generated; in_path has already changed on this early exit.
                If cbCustoms.Checked = False And cbLCB.Checked = False And cbMD.Checked = False And cbPAT.Checked = False Then
                    MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                    chkVSED.Checked = False
                    Exit Sub
                End If

                ' An empty string means the recipient is not addressed. Each ticked box below
                ' fills its own slot with a fixed code, e.g. Customs plus LCB gives TCD, "",
                ' THPATLCB, "" for the custom, pat, lcb and MD arguments.
                st_custom = ""
                st_lcb = ""
                st_pat = ""
                st_MD = ""
                outp = ""
                strPrivatePort = ""

                If cbCustoms.Checked = True Then
                    st_custom = "TCD"
                End If


                If cbPAT.Checked = True Then
                    st_pat = "PATBKK"
                End If

                If cbLCB.Checked = True Then
                    st_lcb = "THPATLCB"
                End If

                If cbMD.Checked = True Then
                    st_MD = "MD"
                End If

                ' OPS travels separately as outp and is optional, unlike the four recipient codes
                ' checked above.
                If cbOPS.Checked = True Then
                    outp = "OPS"
                End If

                ' A ticked private-port box requires a name in cbPPORT. A blank or whitespace-only
                ' name stops this type with a message; writeGrid still lists the source file, but
                ' no XML is written.
                If chkPPort.Checked = True Then
                    If Trim(cbPPORT.Text) = "" Then
                        MsgBox("Please Choose Private Port Before Send !!!!")
                        Call writeGrid(in_path, "VSED")
                        Exit Sub
                    Else
                        strPrivatePort = cbPPORT.Text
                    End If
                End If


                XMlObj = New eman.XML_Converter
                ' Arguments go in a fixed order: type name, source file, output folder, the
                ' custom, pat, lcb and MD codes, then OPS and the private-port name.
                XMlObj.GenFlateToXML("CUSREP", in_path, out_path, st_custom, st_pat, st_lcb, st_MD, outp, strPrivatePort)
                ' The lists are refreshed after conversion under the same type name used on the
                ' early exit above.
                Call writeGrid(in_path, "VSED")
            ' Same flow as VSED, reading mman_xml_file and converting as SAOPER; a recipient
            ' failure unticks chkSAOMAN.
            Case "SAOPER"
                NormalPath()
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim dr As DataRow
                Dim st_custom As String
                Dim st_pat As String
                Dim st_MD As String
                Dim st_lcb As String
                Dim outp As String
                Dim strPrivatePort As String
                Dim cmd As String

                Dim XMlObj As eman.XML_Converter
                SqlConn = Conn.OpenConnection("")

                cmd = "select * from Profile "
                ds = Conn.SelectDataset(cmd, "Profile", SqlConn)
                dt = ds.Tables("Profile")
                For Each dr In dt.Rows
                    in_path = dr("mman_xml_file").ToString()
                Next
                Conn.CloseConnection(SqlConn)
                If cbCustoms.Checked = False And cbLCB.Checked = False And cbMD.Checked = False And cbPAT.Checked = False Then
                    MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                    chkSAOMAN.Checked = False
                    Exit Sub
                End If

                st_custom = ""
                st_lcb = ""
                st_pat = ""
                st_MD = ""
                outp = ""
                strPrivatePort = ""
                If cbCustoms.Checked = True Then
                    st_custom = "TCD"
                End If


                If cbPAT.Checked = True Then
                    st_pat = "PATBKK"
                End If

                If cbLCB.Checked = True Then
                    st_lcb = "THPATLCB"
                End If

                If cbMD.Checked = True Then
                    st_MD = "MD"
                End If

                If cbOPS.Checked = True Then
                    outp = "OPS"
                End If

                If chkPPort.Checked = True Then
                    If Trim(cbPPORT.Text) = "" Then
                        MsgBox("Please Choose Private Port Before Send !!!!")
                        Call writeGrid(in_path, "SAOPER")
                        Exit Sub
                    Else
                        strPrivatePort = cbPPORT.Text
                    End If
                End If

                XMlObj = New eman.XML_Converter
                XMlObj.GenFlateToXML("SAOPER", in_path, out_path, st_custom, st_pat, st_lcb, st_MD, outp, strPrivatePort)
                Call writeGrid(in_path, "SAOPER")
            ' Same flow, reading hman_xml_file for MMAN; a recipient failure unticks chkMMAN.
            Case "MMAN"
                NormalPath()
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim dr As DataRow
                Dim st_custom As String
                Dim st_pat As String
                Dim st_MD As String
                Dim st_lcb As String
                Dim outp As String
                Dim strPrivatePort As String
                Dim cmd As String

                Dim XMlObj As eman.XML_Converter
                SqlConn = Conn.OpenConnection("")

                cmd = "select * from Profile "
                ds = Conn.SelectDataset(cmd, "Profile", SqlConn)
                dt = ds.Tables("Profile")
                For Each dr In dt.Rows
                    in_path = dr("hman_xml_file").ToString()
                Next
                Conn.CloseConnection(SqlConn)
                If cbCustoms.Checked = False And cbLCB.Checked = False And cbMD.Checked = False And cbPAT.Checked = False Then
                    MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                    chkMMAN.Checked = False
                    Exit Sub
                End If

                st_custom = ""
                st_lcb = ""
                st_pat = ""
                st_MD = ""
                outp = ""
                strPrivatePort = ""
                If cbCustoms.Checked = True Then
                    st_custom = "TCD"
                End If


                If cbPAT.Checked = True Then
                    st_pat = "PATBKK"
                End If

                If cbLCB.Checked = True Then
                    st_lcb = "THPATLCB"
                End If

                If cbMD.Checked = True Then
                    st_MD = "MD"
                End If

                If cbOPS.Checked = True Then
                    outp = "OPS"
                End If

                If chkPPort.Checked = True Then
                    If Trim(cbPPORT.Text) = "" Then
                        MsgBox("Please Choose Private Port Before Send !!!!")
                        Call writeGrid(in_path, "MMAN")
                        Exit Sub
                    Else
                        strPrivatePort = cbPPORT.Text
                    End If
                End If

                XMlObj = New eman.XML_Converter
                XMlObj.GenFlateToXML("MMAN", in_path, out_path, st_custom, st_pat, st_lcb, st_MD, outp, strPrivatePort)
                Call writeGrid(in_path, "MMAN")
            ' Same flow, reading baplie_xml_file for CLIS; a recipient failure unticks chkCLIS.
            Case "CLIS"
                NormalPath()
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim dr As DataRow
                Dim st_custom As String
                Dim st_pat As String
                Dim st_MD As String
                Dim st_lcb As String
                Dim outp As String
                Dim strPrivatePort As String
                Dim cmd As String

                Dim XMlObj As eman.XML_Converter
                SqlConn = Conn.OpenConnection("")

                cmd = "select * from Profile "
                ds = Conn.SelectDataset(cmd, "Profile", SqlConn)
                dt = ds.Tables("Profile")
                For Each dr In dt.Rows
                    in_path = dr("baplie_xml_file").ToString()
                Next
                Conn.CloseConnection(SqlConn)
                If cbCustoms.Checked = False And cbLCB.Checked = False And cbMD.Checked = False And cbPAT.Checked = False Then
                    MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                    chkCLIS.Checked = False
                    Exit Sub
                End If

                st_custom = ""
                st_lcb = ""
                st_pat = ""
                st_MD = ""
                outp = ""
                strPrivatePort = ""
                If cbCustoms.Checked = True Then
                    st_custom = "TCD"
                End If


                If cbPAT.Checked = True Then
                    st_pat = "PATBKK"
                End If

                If cbLCB.Checked = True Then
                    st_lcb = "THPATLCB"
                End If

                If cbMD.Checked = True Then
                    st_MD = "MD"
                End If

                If cbOPS.Checked = True Then
                    outp = "OPS"
                End If

                If chkPPort.Checked = True Then
                    If Trim(cbPPORT.Text) = "" Then
                        MsgBox("Please Choose Private Port Before Send !!!!")
                        Call writeGrid(in_path, "CLIS")
                        Exit Sub
                    Else
                        strPrivatePort = cbPPORT.Text
                    End If
                End If

                XMlObj = New eman.XML_Converter
                XMlObj.GenFlateToXML("CLIS", in_path, out_path, st_custom, st_pat, st_lcb, st_MD, outp, strPrivatePort)
                Call writeGrid(in_path, "CLIS")
            Case "CMAN"
                NormalPath()
                ' Unlike the other branches, this recipient check runs before the Profile read, so
                ' a failed check leaves in_path as it was.
                If cbCustoms.Checked = False And cbLCB.Checked = False And cbMD.Checked = False And cbPAT.Checked = False Then
                    MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                    chkCMAN.Checked = False
                    Exit Sub
                End If
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim dr As DataRow
                Dim st_custom As String
                Dim st_pat As String
                Dim st_MD As String
                Dim st_lcb As String
                Dim outp As String
                Dim strPrivatePort As String
                Dim cmd As String

                Dim XMlObj As eman.XML_Converter

                SqlConn = Conn.OpenConnection("")

                cmd = "select * from Profile "
                ds = Conn.SelectDataset(cmd, "Profile", SqlConn)
                dt = ds.Tables("Profile")
                For Each dr In dt.Rows
                    in_path = dr("cancel_xml_file").ToString()
                Next
                Conn.CloseConnection(SqlConn)

                st_custom = ""
                st_lcb = ""
                st_pat = ""
                st_MD = ""
                outp = ""
                strPrivatePort = ""
                If cbCustoms.Checked = True Then
                    st_custom = "TCD"
                End If


                If cbPAT.Checked = True Then
                    st_pat = "PATBKK"
                End If

                If cbLCB.Checked = True Then
                    st_lcb = "THPATLCB"
                End If

                If cbMD.Checked = True Then
                    st_MD = "MD"
                End If

                If cbOPS.Checked = True Then
                    outp = "OPS"
                End If

                If chkPPort.Checked = True Then
                    If Trim(cbPPORT.Text) = "" Then
                        MsgBox("Please Choose Private Port Before Send !!!!")
                        ' The grid uses CANMAN here and below while the converter receives CANCEL;
                        ' both names must stay as they are if this branch is changed.
                        Call writeGrid(in_path, "CANMAN")
                        Exit Sub
                    Else
                        strPrivatePort = cbPPORT.Text
                    End If
                End If

                XMlObj = New eman.XML_Converter
                XMlObj.GenFlateToXML("CANCEL", in_path, out_path, st_custom, st_pat, st_lcb, st_MD, outp, strPrivatePort)
                Call writeGrid(in_path, "CANMAN")

        End Select
    End Sub

    ''' <summary>
    ''' Each rebuild deletes every *.xml in out_path, including RMMAN and TSHIP output, then
    ''' regenerates TSHIP and RMMAN if ticked, followed by the five types in CheckDestination,
    ''' always in the order VSED, SAOPER, MMAN, CLIS, CMAN.
    ''' </summary>
    Private Sub cbOPS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbOPS.CheckedChanged
        ' flag is False while the RMMAN and TSHIP handlers run, and after a private-port tick with
        ' no port chosen, so in those states this change does nothing.
        If flag = True Then
            ' Deletion uses whatever folder out_path holds at this moment, which is the one set by
            ' the most recent NormalPath or ApplicantPath call.
            Dim di As New IO.DirectoryInfo(out_path)
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.xml")
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                Kill(fi.FullName)
            Next
            ' Both lists are emptied first so the rows shown afterwards come only from the
            ' regeneration below.
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
            RegenerateDepartureTypes()
            If chkVSED.Checked Then
                CheckDestination("VSED")
            End If
            If chkSAOMAN.Checked Then
                CheckDestination("SAOPER")
            End If
            If chkMMAN.Checked Then
                CheckDestination("MMAN")
            End If
            If chkCLIS.Checked Then
                CheckDestination("CLIS")
            End If
            If chkCMAN.Checked Then
                CheckDestination("CMAN")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Refills the private-port list each time it opens. The first header row decides the filter:
    ''' if its SubItems(4) text is Export, only ports whose ExportFlg is 0 or null are offered, and
    ''' any other value lists every port.
    ''' </summary>
    Private Sub cbPPORT_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPPORT.DropDown
        Dim strSql As String = ""
        If lst_header.Items.Count > 0 Then

            If lst_header.Items(0).SubItems(4).Text = "Export" Then
                strSql = " Select SHNAME as Show,SHNAME  from tblPrivatePort where ExportFlg = 0 or ExportFlg is null"

            Else
                strSql = " Select SHNAME as Show,SHNAME  from tblPrivatePort "

            End If

            ' Set_Dropdown binds the result to cbPPORT with Show as the display column and SHNAME
            ' as the value column; both hold SHNAME.
            Set_Dropdown(strSql, "tblPrivatePort", cbPPORT, "Show", "SHNAME")

        Else
            ' With no header row there is nothing to filter on. Unticking chkPPort fires its
            ' handler, which clears cbPPORT and rebuilds if flag is True.
            chkPPort.Checked = False
            MsgBox("Please Choose Send Document Before Choose Private Port !!!")


            Exit Sub
        End If
    End Sub




    ''' <summary>
    ''' Key presses are handed to DDLshowlist together with the combo box.
    ''' </summary>
    Private Sub cbPPORT_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPPORT.KeyDown
        Call DDLshowlist(cbPPORT, e)

    End Sub



    ''' <summary>
    ''' Ticking with an empty port sets flag False, so no files are deleted yet. A later user
    ''' selection raises flag through SelectionChangeCommitted, and the rebuild then happens in
    ''' cbPPORT_Leave. Ticking while a port is already shown raises flag and rebuilds at once.
    ''' </summary>
    Private Sub chkPPort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPPort.CheckedChanged
        If chkPPort.Checked = True Then
            If cbPPORT.Text = "" Then
                flag = False
            Else
                flag = True
            End If
        Else
            ' Unticking clears the port name but leaves flag unchanged, so the rebuild below runs
            ' only if flag was already True, now without a private port.
            cbPPORT.Text = ""
        End If

        ' Same rebuild as cbOPS_CheckedChanged: every XML in out_path is deleted, both lists are
        ' cleared, TSHIP and RMMAN are regenerated, then the five CheckDestination types run in
        ' order.
        If flag = True Then
            Dim di As New IO.DirectoryInfo(out_path)
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.xml")
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                Kill(fi.FullName)
            Next
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
            RegenerateDepartureTypes()
            If chkVSED.Checked Then
                CheckDestination("VSED")
            End If
            If chkSAOMAN.Checked Then
                CheckDestination("SAOPER")
            End If
            If chkMMAN.Checked Then
                CheckDestination("MMAN")
            End If
            If chkCLIS.Checked Then
                CheckDestination("CLIS")
            End If
            If chkCMAN.Checked Then
                CheckDestination("CMAN")
            End If
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds when focus leaves the port box, but only while chkPPort is ticked and flag is True.
    ''' flag is still True after the rebuild, so each later Leave repeats it.
    ''' </summary>
    Private Sub cbPPORT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPPORT.Leave
        Dim st As String
        If chkPPort.Checked = True Then
            st = cbPPORT.Text
            If flag = True Then
                Dim di As New IO.DirectoryInfo(out_path)
                Dim aryFi As IO.FileInfo() = di.GetFiles("*.xml")
                Dim fi As IO.FileInfo
                For Each fi In aryFi
                    Kill(fi.FullName)
                Next
                lst_header.Items.Clear()
                lst_detail.Items.Clear()
                RegenerateDepartureTypes()
                If chkVSED.Checked Then
                    CheckDestination("VSED")
                End If
                If chkSAOMAN.Checked Then
                    CheckDestination("SAOPER")
                End If
                If chkMMAN.Checked Then
                    CheckDestination("MMAN")
                End If
                If chkCLIS.Checked Then
                    CheckDestination("CLIS")
                End If
                If chkCMAN.Checked Then
                    CheckDestination("CMAN")
                End If
            End If
        End If
    End Sub

    Private Sub cbPPORT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPPORT.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' SelectionChangeCommitted fires only for a choice the user makes, not for Text set in code,
    ''' so flag is raised only by a real port selection.
    ''' </summary>
    Private Sub cbPPORT_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPPORT.SelectionChangeCommitted
        flag = True

    End Sub


    ''' <summary>
    ''' Generates or removes the RMMAN document, which CheckDestination does not handle. Ticking
    ''' reads rmman_xml_file, runs CheckDeparture, then follows the CheckDestination flow. Unticking
    ''' resets the recipient options and deletes RMMAN files.
    ''' </summary>
    Private Sub chkRMMAN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRMMAN.CheckedChanged
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim ck As Boolean
        Dim cmd As String
        Dim st_custom As String
        Dim st_pat As String
        Dim st_MD As String
        Dim st_lcb As String
        Dim outp As String
        Dim strPrivatePort As String
        Dim XMlObj As eman.XML_Converter

        NormalPath()
        ' flag stays False until the last line, so the chkPPort and recipient changes made here do
        ' not trigger a full rebuild.
        flag = False
        If chkRMMAN.Checked Then

            SqlConn = Conn.OpenConnection("")

            cmd = "select * from Profile "
            ds = Conn.SelectDataset(cmd, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            ' As in CheckDestination, the last Profile row wins.
            For Each dr In dt.Rows
                in_path = dr("rmman_xml_file").ToString()
            Next
            Conn.CloseConnection(SqlConn)
            ' CheckDeparture runs before the recipient check, so it sees the source file even when
            ' generation is then refused.
            CheckDeparture(in_path, "RMMAN")
            If cbCustoms.Checked = False And cbLCB.Checked = False And cbMD.Checked = False And cbPAT.Checked = False Then
                MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                ' Unticking re-enters this handler through the else branch. That branch ticks
                ' Customs, deletes RMMAN files, clears the lists and sets flag True before this
                ' call exits.
                chkRMMAN.Checked = False
                Exit Sub
            End If
            st_custom = ""
            st_lcb = ""
            st_pat = ""
            st_MD = ""
            outp = ""
            strPrivatePort = ""
            ck = True
            If cbCustoms.Checked = True Then
                st_custom = "TCD"
            End If


            If cbPAT.Checked = True Then
                st_pat = "PATBKK"
            End If

            If cbLCB.Checked = True Then
                st_lcb = "THPATLCB"
            End If

            If cbMD.Checked = True Then
                st_MD = "MD"
            End If

            If cbOPS.Checked = True Then
                outp = "OPS"
            End If

            If chkPPort.Checked = True Then
                If Trim(cbPPORT.Text) = "" Then
                    MsgBox("Please Choose Private Port Before Send !!!!")
                    ' Unlike CheckDestination, this exit skips writeGrid and also skips the final
                    ' flag = True. flag therefore remains False until SelectionChangeCommitted, or
                    ' ticking chkPPort with a port shown, raises it.
                    Exit Sub
                Else
                    strPrivatePort = cbPPORT.Text
                End If
            End If

            If ck = True Then
                XMlObj = New eman.XML_Converter
                XMlObj.GenFlateToXML("RMMAN", in_path, out_path, st_custom, st_pat, st_lcb, st_MD, outp, strPrivatePort)
                Call writeGrid(in_path, "RMMAN")

            End If
        Else
            ' Unticking returns the options to Customs only and drops the private port; with flag
            ' False, the chkPPort handler this fires only clears the port text.
            cbCustoms.Checked = True
            cbPAT.Checked = False
            cbLCB.Checked = False
            cbMD.Checked = False
            chkPPort.Checked = False
            cbPPORT.Text = ""

            Dim di As New IO.DirectoryInfo(out_path)
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.xml")
            Dim fi As IO.FileInfo
            Dim ipos As Integer = 0
            For Each fi In aryFi
                ' Each file's match result is reset before the test, so a hit on one file cannot
                ' carry over to the next.
                ipos = 0
                ' CompareMethod.Text makes the match case-insensitive, and it tests the file name
                ' only. For example, "C:\out\rmman_01.xml" is deleted.
                ipos = InStr(fi.Name, "RMMAN", CompareMethod.Text)
                If ipos > 0 Then
                    Kill(fi.FullName)
                End If
            Next

            ' Both lists are emptied entirely, so rows of other types also disappear from view
            ' although only RMMAN files were deleted.
            lst_header.Items.Clear()
            lst_detail.Items.Clear()

        End If
        ' Raised again so later option changes can rebuild.
        flag = True
    End Sub

    ''' <summary>
    ''' Generates or removes the TSHIP document from the applicant profile. Ticking reads
    ''' tship_xml_file, runs CheckDeparture, requires Customs, then forces the selection to Customs
    ''' only. It then lists the source and writes the XML through Gen_XmlFileList. Unticking deletes
    ''' TSHIP files.
    ''' </summary>
    Private Sub chkTSHIP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTSHIP.CheckedChanged

        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim ck As Boolean
        Dim cmd As String
        Dim st_custom As String
        Dim st_pat As String
        Dim st_MD As String
        Dim st_lcb As String
        Dim outp As String
        Dim strPrivatePort As String

        ' ApplicantPath replaces NormalPath here; RegenerateDepartureTypes compares the out_path
        ' it yields with the folder just cleared.
        ApplicantPath()
        flag = False
        If chkTSHIP.Checked Then

            SqlConn = Conn.OpenConnection("")

            ' The applicant table is loaded under the DataSet table name Profile, which is why the
            ' next line reads ds.Tables("Profile").
            cmd = "select * from profile_applicant "
            ds = Conn.SelectDataset(cmd, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            For Each dr In dt.Rows
                in_path = dr("tship_xml_file").ToString()
            Next
            Conn.CloseConnection(SqlConn)
            CheckDeparture(in_path, "TSHIP")

            ' Only Customs is required here. The lines after it untick PAT, LCB, MD and the
            ' private port, whatever their state was.
            If cbCustoms.Checked = False Then
                MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                chkTSHIP.Checked = False
                Exit Sub
            End If
            cbCustoms.Checked = True
            cbPAT.Checked = False
            cbLCB.Checked = False
            cbMD.Checked = False
            chkPPort.Checked = False
            cbPPORT.Text = ""

            st_custom = ""
            st_lcb = ""
            st_pat = ""
            st_MD = ""
            outp = ""
            strPrivatePort = ""
            ck = True
            st_custom = "TCD"


            If ck = True Then
                ' writeGrid must run before Gen_XmlFileList, because the customs number is taken
                ' from the first header row.
                writeGrid(in_path, "TSHIP")

                Dim cusno As String = ""

                ' If the header list is still empty after writeGrid, there is no customs number,
                ' and Gen_XmlFileList is skipped without any message, leaving out_path with no
                ' TSHIP file.
                If lst_header.Items.Count > 0 Then
                    cusno = lst_header.Items(0).SubItems(1).Text


                    ' A False result only shows a message; chkTSHIP stays ticked.
                    If Not Gen_XmlFileList(cusno, "TSHIP", in_path, out_path) Then
                        MsgBox("The XML file could not be created.")
                    End If
                End If

            End If
        Else
            ' Same reset as RMMAN. The deletion below is wrapped in a Try that ignores any error,
            ' such as a missing out_path folder or a locked file, and the lists are cleared either
            ' way.
            cbCustoms.Checked = True
            cbPAT.Checked = False
            cbLCB.Checked = False
            cbMD.Checked = False

            chkPPort.Checked = False
            cbPPORT.Text = ""

            Try
                Dim di As New IO.DirectoryInfo(out_path)
                Dim aryFi As IO.FileInfo() = di.GetFiles("*.xml")
                Dim fi As IO.FileInfo
                Dim ipos As Integer = 0
                For Each fi In aryFi
                    ipos = 0
                    ' Same case-insensitive file-name match as RMMAN, so only files whose name
                    ' contains TSHIP are removed.
                    ipos = InStr(fi.Name, "TSHIP", CompareMethod.Text)
                    If ipos > 0 Then
                        Kill(fi.FullName)
                    End If
                Next
            Catch ex As Exception

            End Try

            lst_header.Items.Clear()
            lst_detail.Items.Clear()

        End If

        ' Every path leaves flag True; the early exit at the Customs check returns after the
        ' nested untick call has already raised it.
        flag = True
    End Sub

    ''' <summary>
    ''' Called by the three rebuild handlers right after they delete the XML files. It calls the
    ''' checkbox handlers directly, so their ticked branch runs without the box changing state.
    ''' </summary>
    Private Sub RegenerateDepartureTypes()
        ' A type is rebuilt only when its own folder is the out_path just cleared, so a file that
        ' was not deleted is not written twice. TSHIP comes first: it reads its customs number
        ' from the first header row.
        Dim sCleared As String = out_path
        If chkTSHIP.Checked Then
            ApplicantPath()
            ' Example: if out_path was the normal folder and ApplicantPath points elsewhere, TSHIP
            ' is skipped, its files stay and its rows are not listed again. Each handler call
            ' lowers flag and raises it again before returning.
            If out_path = sCleared Then chkTSHIP_CheckedChanged(chkTSHIP, EventArgs.Empty)
        End If
        If chkRMMAN.Checked Then
            ' NormalPath is set again because ApplicantPath above may have changed out_path.
            ' CheckDestination calls NormalPath itself, so the types rebuilt after this use the
            ' normal folder either way.
            NormalPath()
            If out_path = sCleared Then chkRMMAN_CheckedChanged(chkRMMAN, EventArgs.Empty)
        End If
    End Sub


End Class
