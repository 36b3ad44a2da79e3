' Handles the checkboxes on the send/receive form that choose which documents to convert and which
' agencies receive them. When ticked, each document checkbox reads a source path from the Profile
' table and runs CheckDeparture. It then turns the agency boxes into recipient codes for
' XML_Converter.GenFlateToXML and shows the result through writeGrid. When unticked, it resets the
' agency boxes and deletes that document's XML files from out_path. When flag is True, each agency
' checkbox deletes every XML file in out_path and rebuilds output through CheckDestination for
' each ticked document; flag is held False while a document handler changes agency boxes in code,
' so those changes do not start that rebuild.
Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports eman

Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every change to chkSAOMAN, including changes made in code, such as the untick in the
    ''' agency check below, which re-enters this handler.
    ''' </summary>
    Private Sub chkSAOMAN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSAOMAN.CheckedChanged
        NormalPath()

        Dim ds As DataSet
        Dim dr As DataRow
        Dim dt As DataTable
        Dim moveFile As Boolean
        Dim sql, tcd, pat, lcb, mardep, ops, ppt As String
        ' flag stays False until the last line so that setting the agency boxes in the Else branch
        ' does not start their handlers' delete-and-rebuild.
        flag = False
        If chkSAOMAN.Checked = True Then
            ds = New DataSet
            dt = New DataTable
            ' SqlConn is a shared field; it is opened and closed around this single query, which
            ' only supplies the input path for this document type.
            SqlConn = Conn.OpenConnection("")
            sql = "select * from Profile "
            ds = Conn.SelectDataset(sql, "Profile", SqlConn)
            dt = ds.Tables("Profile")

            ' Each row overwrites in_path, so the last row of Profile wins; if the table has no
            ' rows, in_path keeps the value it held before.
            For Each dr In dt.Rows
                in_path = dr.Item("mman_xml_file").ToString()
            Next
            Conn.CloseConnection(SqlConn)

            ' CheckDeparture runs before the agency check, so it runs even when the box is about
            ' to be unticked again.
            CheckDeparture(in_path, "SAOPER")

            ' Only the Customs, LCB, MD and PAT boxes count here; a selection of OPS alone is
            ' treated as no agency chosen.
            If cbCustoms.Checked = False And cbLCB.Checked = False And cbMD.Checked = False And cbPAT.Checked = False Then
                MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                ' Unticking re-enters this handler at once and runs the Else branch, which resets
                ' the agency boxes, deletes this document's XML files and sets flag to True before
                ' control comes back to the Exit Sub.
                chkSAOMAN.Checked = False
                Exit Sub
            End If


            ' Each code stays empty when its box is clear, so GenFlateToXML always receives all
            ' six codes; for example, Customs and MD ticked gives tcd "TCD", mardep "MD", and the
            ' other four empty.
            tcd = ""
            pat = ""
            lcb = ""
            mardep = ""
            ops = ""
            ppt = ""

            moveFile = True
            If cbCustoms.Checked = True Then
                tcd = "TCD"
            End If
            If cbPAT.Checked = True Then
                pat = "PATBKK"
            End If

            If cbLCB.Checked = True Then
                lcb = "THPATLCB"
            End If

            If cbMD.Checked = True Then
                mardep = "MD"
            End If

            If cbOPS.Checked = True Then
                ops = "OPS"
            End If
            ' If the private port box is ticked but the port name is blank or all spaces, the
            ' handler stops before conversion and only refreshes the grid from in_path; flag is
            ' then left False because Exit Sub skips the last line.
            If chkPPort.Checked = True Then
                If Trim(cbPPORT.Text) = "" Then
                    MsgBox("Please Choose Private Port Before Send !!!!")
                    Call writeGrid(in_path, "SAOPER")
                    Exit Sub
                Else
                    ppt = cbPPORT.Text
                End If
            End If
            If moveFile = True Then
                Dim convert As New XML_Converter
                ' The converter writes into out_path, the same folder that the Else branch and the
                ' agency handlers later delete from.
                convert.GenFlateToXML("SAOPER", in_path, out_path, tcd, pat, lcb, mardep, ops, ppt)
                Call writeGrid(in_path, "SAOPER")
            End If
        Else
            ' These assignments fire the agency handlers, which do nothing while flag is False;
            ' cbOPS keeps its state.
            cbCustoms.Checked = True
            cbPAT.Checked = False
            cbLCB.Checked = False
            cbMD.Checked = False
            chkPPort.Checked = False
            cbPPORT.Text = ""

            Dim dir As New DirectoryInfo(out_path)
            ' Only .xml files directly inside out_path are examined; subfolders are not searched.
            Dim files As FileInfo() = dir.GetFiles("*.xml")
            Dim check_file As FileInfo
            For Each check_file In files
                Dim rs As Integer = 0
                ' InStr is 1-based and returns 0 when the key is absent. The match ignores case
                ' and covers the file name only, so a folder name containing the key does not
                ' match.
                rs = InStr(check_file.Name, "SAOPER", CompareMethod.Text)
                If rs > 0 Then
                    Kill(check_file.FullName)
                End If
            Next
            ' Both lists are cleared entirely, including rows that came from other document types.
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
        End If
        ' Re-enables the agency handlers once the boxes have settled.
        flag = True

    End Sub

    ''' <summary>
    ''' Same sequence as the SAOMAN handler, but it reads the hman_xml_file column and uses the key
    ''' "MMAN" for CheckDeparture, conversion, the grid and deletion.
    ''' </summary>
    Private Sub chkMMAN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMMAN.CheckedChanged
        NormalPath()

        Dim ds As DataSet
        Dim dr As DataRow
        Dim dt As DataTable
        Dim moveFile As Boolean
        Dim sql, tcd, pat, lcb, mardep, ops, ppt As String
        flag = False
        If chkMMAN.Checked = True Then
            ds = New DataSet
            dt = New DataTable
            SqlConn = Conn.OpenConnection("")
            sql = "select * from Profile "
            ds = Conn.SelectDataset(sql, "Profile", SqlConn)
            dt = ds.Tables("Profile")

            For Each dr In dt.Rows
                in_path = dr.Item("hman_xml_file").ToString()
            Next
            Conn.CloseConnection(SqlConn)

            CheckDeparture(in_path, "MMAN")

            If cbCustoms.Checked = False And cbLCB.Checked = False And cbMD.Checked = False And cbPAT.Checked = False Then
                MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                chkMMAN.Checked = False
                Exit Sub
            End If


            tcd = ""
            pat = ""
            lcb = ""
            mardep = ""
            ops = ""
            ppt = ""

            moveFile = True
            If cbCustoms.Checked = True Then
                tcd = "TCD"
            End If
            If cbPAT.Checked = True Then
                pat = "PATBKK"
            End If

            If cbLCB.Checked = True Then
                lcb = "THPATLCB"
            End If

            If cbMD.Checked = True Then
                mardep = "MD"
            End If

            If cbOPS.Checked = True Then
                ops = "OPS"
            End If
            If chkPPort.Checked = True Then
                If Trim(cbPPORT.Text) = "" Then
                    MsgBox("Please Choose Private Port Before Send !!!!")
                    Call writeGrid(in_path, "MMAN")
                    Exit Sub
                Else
                    ppt = cbPPORT.Text
                End If
            End If
            If moveFile = True Then
                Dim convert As New XML_Converter
                convert.GenFlateToXML("MMAN", in_path, out_path, tcd, pat, lcb, mardep, ops, ppt)
                Call writeGrid(in_path, "MMAN")
            End If
        Else
            cbCustoms.Checked = True
            cbPAT.Checked = False
            cbLCB.Checked = False
            cbMD.Checked = False
            chkPPort.Checked = False
            cbPPORT.Text = ""

            Dim dir As New DirectoryInfo(out_path)
            Dim files As FileInfo() = dir.GetFiles("*.xml")
            Dim check_file As FileInfo
            For Each check_file In files
                Dim rs As Integer = 0
                ' For example, a file named "x_mman.xml" gives InStr 3, which is greater than 0,
                ' so it is deleted; a name without the key gives 0 and is kept.
                rs = InStr(check_file.Name, "MMAN", CompareMethod.Text)
                If rs > 0 Then
                    Kill(check_file.FullName)
                End If
            Next
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
        End If
        flag = True

    End Sub
    ''' <summary>
    ''' Same sequence as the SAOMAN handler, but it reads the baplie_xml_file column and uses the
    ''' key "CLIS" throughout.
    ''' </summary>
    Private Sub chkCLIS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCLIS.CheckedChanged
        NormalPath()

        Dim ds As DataSet
        Dim dr As DataRow
        Dim dt As DataTable
        Dim moveFile As Boolean
        Dim sql, tcd, pat, lcb, mardep, ops, ppt As String
        flag = False
        If chkCLIS.Checked = True Then
            ds = New DataSet
            dt = New DataTable
            SqlConn = Conn.OpenConnection("")
            sql = "select * from Profile "
            ds = Conn.SelectDataset(sql, "Profile", SqlConn)
            dt = ds.Tables("Profile")

            For Each dr In dt.Rows
                in_path = dr.Item("baplie_xml_file").ToString()
            Next
            Conn.CloseConnection(SqlConn)

            CheckDeparture(in_path, "CLIS")

            ' As in the other document handlers, OPS is not part of this agency check.
            If cbCustoms.Checked = False And cbLCB.Checked = False And cbMD.Checked = False And cbPAT.Checked = False Then
                MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                chkCLIS.Checked = False
                Exit Sub
            End If


            tcd = ""
            pat = ""
            lcb = ""
            mardep = ""
            ops = ""
            ppt = ""

            moveFile = True
            If cbCustoms.Checked = True Then
                tcd = "TCD"
            End If
            If cbPAT.Checked = True Then
                pat = "PATBKK"
            End If

            If cbLCB.Checked = True Then
                lcb = "THPATLCB"
            End If

            If cbMD.Checked = True Then
                mardep = "MD"
            End If

            If cbOPS.Checked = True Then
                ops = "OPS"
            End If
            If chkPPort.Checked = True Then
                If Trim(cbPPORT.Text) = "" Then
                    MsgBox("Please Choose Private Port Before Send !!!!")
                    Call writeGrid(in_path, "CLIS")
                    Exit Sub
                Else
                    ppt = cbPPORT.Text
                End If
            End If
            If moveFile = True Then
                Dim convert As New XML_Converter
                convert.GenFlateToXML("CLIS", in_path, out_path, tcd, pat, lcb, mardep, ops, ppt)
                Call writeGrid(in_path, "CLIS")
            End If
        Else
            cbCustoms.Checked = True
            cbPAT.Checked = False
            cbLCB.Checked = False
            cbMD.Checked = False
            chkPPort.Checked = False
            cbPPORT.Text = ""

            Dim dir As New DirectoryInfo(out_path)
            Dim files As FileInfo() = dir.GetFiles("*.xml")
            Dim check_file As FileInfo
            For Each check_file In files
                Dim rs As Integer = 0
                rs = InStr(check_file.Name, "CLIS", CompareMethod.Text)
                If rs > 0 Then
                    Kill(check_file.FullName)
                End If
            Next
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
        End If
        flag = True
    End Sub
    ''' <summary>
    ''' Same sequence as the SAOMAN handler, but it reads the cancel_xml_file column;
    ''' CheckDeparture, writeGrid and the deletion filter use "CANMAN", while the converter receives
    ''' "CANCEL".
    ''' </summary>
    Private Sub chkCMAN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCMAN.CheckedChanged
        NormalPath()

        Dim ds As DataSet
        Dim dr As DataRow
        Dim dt As DataTable
        Dim moveFile As Boolean
        Dim sql, tcd, pat, lcb, mardep, ops, ppt As String
        flag = False
        If chkCMAN.Checked = True Then
            ds = New DataSet
            dt = New DataTable
            SqlConn = Conn.OpenConnection("")
            sql = "select * from Profile "
            ds = Conn.SelectDataset(sql, "Profile", SqlConn)
            dt = ds.Tables("Profile")

            For Each dr In dt.Rows
                in_path = dr.Item("cancel_xml_file").ToString()
            Next
            Conn.CloseConnection(SqlConn)

            ' The key passed here must match the one used by writeGrid and the deletion filter
            ' below, since all three refer to the same files.
            CheckDeparture(in_path, "CANMAN")

            If cbCustoms.Checked = False And cbLCB.Checked = False And cbMD.Checked = False And cbPAT.Checked = False Then
                MsgBox("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน")
                chkCMAN.Checked = False
                Exit Sub
            End If


            tcd = ""
            pat = ""
            lcb = ""
            mardep = ""
            ops = ""
            ppt = ""

            moveFile = True
            If cbCustoms.Checked = True Then
                tcd = "TCD"
            End If
            If cbPAT.Checked = True Then
                pat = "PATBKK"
            End If

            If cbLCB.Checked = True Then
                lcb = "THPATLCB"
            End If

            If cbMD.Checked = True Then
                mardep = "MD"
            End If

            If cbOPS.Checked = True Then
                ops = "OPS"
            End If
            If chkPPort.Checked = True Then
                If Trim(cbPPORT.Text) = "" Then
                    MsgBox("Please Choose Private Port Before Send !!!!")
                    Call writeGrid(in_path, "CANMAN")
                    Exit Sub
                Else
                    ppt = cbPPORT.Text
                End If
            End If
            If moveFile = True Then
                Dim convert As New XML_Converter
                ' This is the only call in the handler that uses "CANCEL" instead of "CANMAN" as
                ' the document key.
                convert.GenFlateToXML("CANCEL", in_path, out_path, tcd, pat, lcb, mardep, ops, ppt)
                Call writeGrid(in_path, "CANMAN")
            End If
        Else
            cbCustoms.Checked = True
            cbPAT.Checked = False
            cbLCB.Checked = False
            cbMD.Checked = False
            chkPPort.Checked = False
            cbPPORT.Text = ""

            Dim dir As New DirectoryInfo(out_path)
            Dim files As FileInfo() = dir.GetFiles("*.xml")
            Dim check_file As FileInfo
            For Each check_file In files
                Dim rs As Integer = 0
                ' Deletes only files whose name contains "CANMAN", ignoring case.
                rs = InStr(check_file.Name, "CANMAN", CompareMethod.Text)
                If rs > 0 Then
                    Kill(check_file.FullName)
                End If
            Next
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
        End If
        flag = True
    End Sub

    ''' <summary>
    ''' Any change to an agency box makes every generated file out of date: when flag is True, all
    ''' .xml files in out_path are deleted and each ticked document is rebuilt for the new set of
    ''' agencies.
    ''' </summary>
    Private Sub cbLCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLCB.CheckedChanged
        ' flag is False while a document handler sets agency boxes in code, which keeps that
        ' handler's own output from being wiped and rebuilt partway through.
        If flag = True Then
            Dim dir As New DirectoryInfo(out_path)
            Dim files As FileInfo() = dir.GetFiles("*.xml")
            Dim check_file As FileInfo
            For Each check_file In files
                ' There is no name filter here, unlike in the document handlers, so files of every
                ' document type are removed.
                Kill(check_file.FullName)
            Next
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
            ' Rebuilds run in a fixed order: VSED, SAOPER, MMAN, CLIS, then CMAN; the CMAN box is
            ' passed to CheckDestination as "CMAN".
            If chkVSED.Checked = True Then
                CheckDestination("VSED")
            End If
            If chkSAOMAN.Checked = True Then
                CheckDestination("SAOPER")
            End If
            If chkMMAN.Checked = True Then
                CheckDestination("MMAN")
            End If
            If chkCLIS.Checked = True Then
                CheckDestination("CLIS")
            End If
            If chkCMAN.Checked = True Then
                CheckDestination("CMAN")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works the same as the LCB handler: it clears all XML output and both lists, then rebuilds
    ''' each ticked document.
    ''' </summary>
    Private Sub cbMD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMD.CheckedChanged
        If flag = True Then
            Dim dir As New DirectoryInfo(out_path)
            Dim files As FileInfo() = dir.GetFiles("*.xml")
            Dim check_file As FileInfo
            For Each check_file In files
                Kill(check_file.FullName)
            Next
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
            If chkVSED.Checked = True Then
                CheckDestination("VSED")
            End If
            If chkSAOMAN.Checked = True Then
                CheckDestination("SAOPER")
            End If
            If chkMMAN.Checked = True Then
                CheckDestination("MMAN")
            End If
            If chkCLIS.Checked = True Then
                CheckDestination("CLIS")
            End If
            If chkCMAN.Checked = True Then
                CheckDestination("CMAN")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works the same as the LCB handler; the PAT code only reaches the output through the rebuild
    ''' that CheckDestination triggers.
    ''' </summary>
    Private Sub cbPAT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPAT.CheckedChanged
        If flag = True Then
            Dim dir As New DirectoryInfo(out_path)
            Dim files As FileInfo() = dir.GetFiles("*.xml")
            Dim check_file As FileInfo
            For Each check_file In files
                Kill(check_file.FullName)
            Next
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
            If chkVSED.Checked = True Then
                CheckDestination("VSED")
            End If
            If chkSAOMAN.Checked = True Then
                CheckDestination("SAOPER")
            End If
            If chkMMAN.Checked = True Then
                CheckDestination("MMAN")
            End If
            If chkCLIS.Checked = True Then
                CheckDestination("CLIS")
            End If
            If chkCMAN.Checked = True Then
                CheckDestination("CMAN")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Also fires when a document handler sets cbCustoms to True during a reset, but flag is False
    ''' at that moment, so no files are deleted.
    ''' </summary>
    Private Sub cbCustoms_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCustoms.CheckedChanged
        If flag = True Then
            Dim dir As New DirectoryInfo(out_path)
            Dim files As FileInfo() = dir.GetFiles("*.xml")
            Dim check_file As FileInfo
            For Each check_file In files
                Kill(check_file.FullName)
            Next
            lst_header.Items.Clear()
            lst_detail.Items.Clear()
            ' As in the other agency handlers, only document boxes that are still ticked are
            ' rebuilt; unticked ones stay without output.
            If chkVSED.Checked = True Then
                CheckDestination("VSED")
            End If
            If chkSAOMAN.Checked = True Then
                CheckDestination("SAOPER")
            End If
            If chkMMAN.Checked = True Then
                CheckDestination("MMAN")
            End If
            If chkCLIS.Checked = True Then
                CheckDestination("CLIS")
            End If
            If chkCMAN.Checked = True Then
                CheckDestination("CMAN")
            End If
        End If
    End Sub


End Class
