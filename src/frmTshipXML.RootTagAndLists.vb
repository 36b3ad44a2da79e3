' Rewrites customs XML files so that their root opening tag carries no attributes, and lists the
' rows stored under a reference number in two check lists. checkFileT copies the source file line
' by line into a Test.xml in the same folder, swapping the root tag for a bare one, and then
' replaces the source with that copy. SetGrid queries hman_bl_edi through Conn and sorts each row
' into the Tranship or Transit list by its cargo_movment code. It enables each list's group box
' only when that list gets a row. The select and clear buttons tick or untick every item in one
' list.
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.File
Imports System.Windows.Forms.ListView
Imports System.Xml
Partial Public Class frmTshipXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Conn runs the query in SetGrid; sSQLrec, dt and dr hold its last result and the row being
    ''' read.
    ''' </summary>
    Private Conn As Cls_connection
    Private sSQLrec As DataSet
    Private dt As DataTable
    Private dr As DataRow
    ''' <summary>
    ''' AnyData and wItem are rebuilt for each row in SetGrid, and the array order sets the order of
    ''' the list item's columns.
    ''' </summary>
    Private AnyData() As String
    Private wItem As ListViewItem
    Dim sCaseSelect As String = ""
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txPathSource As System.Windows.Forms.TextBox
    Friend WithEvents lsTransit As System.Windows.Forms.ListView

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rewrites strfile in place so its root opening tag has no attributes, for example
    ''' &lt;CustomsVesselSchedule xmlns="..."&gt; becomes &lt;CustomsVesselSchedule&gt;. Matching
    ''' ignores case. Closing tags are left alone because they begin with &lt;/ and never contain
    ''' the searched text.
    ''' </summary>
    Private Sub checkFileT(ByVal strfile As String)
        Dim a As New Cls_WriteFile
        Dim n As Integer
        Dim i As Int16

        Dim txtNew, fName, fname1 As String
        Dim strLine As String
        Dim f1 As Integer
        Dim sF As String()

        fname1 = ""
        f1 = 0
        fName = ""
        ' The last path segment is the file name, and removing it leaves the folder with its
        ' trailing backslash, where the temporary copy is built.
        sF = Split(strfile, "\")
        f1 = UBound(sF)
        fName = sF(f1)
        fname1 = strfile.Replace(fName, "")

        n = 0
        ' A missing source leaves n at 0 and copies nothing, so the final swap is skipped.
        If File.Exists(strfile) Then
            i = FreeFile()
            FileOpen(i, strfile, OpenMode.Input, OpenAccess.Read)
            Do Until EOF(i)
                strLine = LineInput(i)
                ' A line holding only the XML declaration (after any byte order mark), and blank
                ' lines, are not counted, so n is the number of content lines. An n of 1 means
                ' the whole document sits on one line.
                If (InStr(strLine, "<?xml") > 0 And Trim(strLine).EndsWith("?>")) Or Trim(strLine) = "" Then
                Else
                    n = n + 1
                End If
            Loop
            FileClose(i)
        End If
        txtNew = fname1 + "\Test.xml"
        ' A stale Test.xml is deleted first, because the copy loops append to the file whenever it
        ' exists.
        If File.Exists(txtNew) Then Kill(txtNew)
        ' With the content spread over several lines, any line containing a root opening tag is
        ' replaced whole by the bare tag. This drops its attributes and anything else on that
        ' line.
        If n > 1 Then
            If File.Exists(strfile) Then
                i = FreeFile()
                FileOpen(i, strfile, OpenMode.Input, OpenAccess.Read)
                Do Until EOF(i)
                    strLine = LineInput(i)
                    If InStr(strLine, "<CustomsVesselSchedule", CompareMethod.Text) > 0 Then
                        strLine = strLine.Replace(strLine, "<CustomsVesselSchedule>")
                    End If
                    If InStr(strLine, "<CustomsShipAgentOperator", CompareMethod.Text) > 0 Then
                        strLine = strLine.Replace(strLine, "<CustomsShipAgentOperator>")
                    End If
                    If InStr(strLine, "<CustomsMasterSeaCargoManifest", CompareMethod.Text) > 0 Then
                        strLine = strLine.Replace(strLine, "<CustomsMasterSeaCargoManifest>")
                    End If
                    If InStr(strLine, "<CustomsContainerList", CompareMethod.Text) > 0 Then
                        strLine = strLine.Replace(strLine, "<CustomsContainerList>")
                    End If
                    If InStr(strLine, "<CustomsCarManifest", CompareMethod.Text) > 0 Then
                        strLine = strLine.Replace(strLine, "<CustomsCarManifest>")
                    End If
                    ' The first copied line goes through WriteLog, since Test.xml does not exist
                    ' yet, and every later line goes through AppendLog.
                    If File.Exists(txtNew) Then
                        a.AppendLog(txtNew, strLine)
                    Else
                        a.WriteLog(txtNew, strLine)
                    End If
                Loop
                FileClose(i)
            End If
        Else
            If File.Exists(strfile) Then
                i = FreeFile()
                FileOpen(i, strfile, OpenMode.Input, OpenAccess.Read)
                Do Until EOF(i)
                    strLine = LineInput(i)
                    Dim n3 As Integer = 0
                    ' For a one-line document, everything before <DocumentControl> (the
                    ' declaration and the root tag) is taken as the prefix s3 and replaced by the
                    ' bare root tag. For example, <?xml version="1.0"?><CustomsCarManifest
                    ' a="b"><DocumentControl>… becomes <CustomsCarManifest><DocumentControl>….
                    ' Lines without <DocumentControl> pass through unchanged.
                    n3 = InStr(strLine, "<DocumentControl>", CompareMethod.Text)
                    If n3 > 0 Then
                        Dim s3 As String
                        s3 = Mid(strLine, 1, n3 - 1)
                        ' Each check tests the saved s3, so once one replacement has removed it
                        ' from strLine, any later match finds nothing left to replace.
                        If InStr(s3, "<CustomsVesselSchedule", CompareMethod.Text) > 0 Then
                            strLine = Strings.Replace(strLine, s3, "<CustomsVesselSchedule>")
                        End If
                        If InStr(s3, "<CustomsShipAgentOperator", CompareMethod.Text) > 0 Then
                            strLine = Strings.Replace(strLine, s3, "<CustomsShipAgentOperator>")
                        End If
                        If InStr(s3, "<CustomsMasterSeaCargoManifest", CompareMethod.Text) > 0 Then
                            strLine = Strings.Replace(strLine, s3, "<CustomsMasterSeaCargoManifest>")
                        End If
                        If InStr(s3, "<CustomsContainerList", CompareMethod.Text) > 0 Then
                            strLine = Strings.Replace(strLine, s3, "<CustomsContainerList>")
                        End If
                        If InStr(s3, "<CustomsCarManifest", CompareMethod.Text) > 0 Then
                            strLine = Strings.Replace(strLine, s3, "<CustomsCarManifest>")
                        End If
                    End If
                    If File.Exists(txtNew) Then
                        a.AppendLog(txtNew, strLine)
                    Else
                        a.WriteLog(txtNew, strLine)
                    End If
                Loop
                FileClose(i)
            End If
        End If

        ' Test.xml exists only if at least one line was copied. In that case the original is
        ' deleted and the copy takes its name.
        If File.Exists(txtNew) Then
            Kill(strfile)
            Rename(txtNew, strfile)
        End If
    End Sub

    ''' <summary>
    ''' Both lists start empty, with their group boxes disabled until SetGrid finds matching rows.
    ''' </summary>
    Private Sub frmTshipXML_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lsSelect.Items.Clear()
        lsTranship.Items.Clear()
        lsTransit.Items.Clear()
        GroupBox2.Enabled = False
        GroupBox3.Enabled = False
        txPathSource.Text = ""
    End Sub

    Private Sub lsSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsSelect.Click
    End Sub

    ''' <summary>
    ''' Loads every row for ReferenceNo and sends it to a list by its cargo_movment code: 3 goes to
    ''' lsTranship, and 7 or L goes to lsTransit. Rows with any other code are not shown. Doubling
    ''' single quotes keeps any quote in ReferenceNo inside the SQL string literal.
    ''' </summary>
    Private Sub SetGrid(ByVal ReferenceNo As String)
        Dim s As String = ""
        s = "Select * from hman_bl_edi where reference_no = '" & Strings.Replace(ReferenceNo, "'", "''") & "' "
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(s, "t", SqlConn)
        dt = sSQLrec.Tables("t")
        ' Earlier results are cleared and both boxes disabled, so a reference with no matching
        ' rows leaves both lists empty and locked.
        lsTranship.Items.Clear()
        lsTransit.Items.Clear()
        GroupBox2.Enabled = False
        GroupBox3.Enabled = False
        Dim BLno, L_D, pol, grweight, Shipper, Consign, Country, strcargo As String

        For Each dr In dt.Rows
            BLno = "" : pol = "" : L_D = "" : Shipper = "" : Consign = "" : Country = "" : grweight = "" : strcargo = ""
            BLno = dr("bl_no").ToString()
            pol = dr("pol").ToString()
            L_D = dr("port_of_discharge").ToString()
            Shipper = dr("applicant_detail").ToString()
            Consign = dr("cnee_detail").ToString()
            Country = dr("cnee_country").ToString()
            strcargo = dr("cargo_movment").ToString
            ' The first column is left blank, followed by reference, BL number, discharge port,
            ' pol, shipper, consignee and country.
            AnyData = New String() {"", ReferenceNo, BLno, L_D, pol, Shipper, Consign, Country}
            wItem = New ListViewItem(AnyData)
            If strcargo = "3" Then
                lsTranship.Items.Add(wItem)
                ' A box is enabled as soon as one row lands in its list and is never disabled
                ' again within the loop.
                GroupBox2.Enabled = True
            ElseIf strcargo = "7" Or strcargo = "L" Then
                lsTransit.Items.Add(wItem)
                GroupBox3.Enabled = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ticks every item in the Tranship list; btDesel below unticks them.
    ''' </summary>
    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        Dim i As Integer
        For i = 0 To lsTranship.Items.Count - 1
            lsTranship.Items(i).Checked = True
        Next
    End Sub

    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        Dim i As Integer
        For i = 0 To lsTranship.Items.Count - 1
            lsTranship.Items(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' The same select-all and clear-all for the Transit list.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Integer
        For i = 0 To lsTransit.Items.Count - 1
            lsTransit.Items(i).Checked = True
        Next
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim i As Integer
        For i = 0 To lsTransit.Items.Count - 1
            lsTransit.Items(i).Checked = False
        Next
    End Sub
End Class
