' Rewrites an XML file in place so that its root element becomes a bare tag with no attributes.
' checkFileT first counts content lines to tell a multi-line file from one held on a single line.
' It then copies the file line by line into Test.xml in the same folder, rewriting root tags on
' the way. Last, it deletes the original and renames the copy to the original's name.
' FindBLInListview counts matching grid rows, and the Load handler fills the caption and document
' type from shared values.
Imports System.IO

Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    Private Sub checkFileT(ByVal strfile As String)
        Dim arrPath() As String
        Dim intLines As Integer
        Dim strTempFile As String
        Dim strFileName As String
        Dim intFile As Short
        Dim intLast As Integer
        Dim strPath As String
        Dim strLine As String
        Dim objWriteFile As New Cls_WriteFile

        strPath = ""
        intLast = 0
        strFileName = ""
        ' The last segment after a "\" or "/" is the file name; the rest is the folder.
        arrPath = Split(strfile.Replace("/", "\"), "\")
        intLast = UBound(arrPath, 1)
        ' UBound gives the last index, so for "C:\In\a.xml" strFileName is "a.xml" and strPath
        ' keeps the trailing backslash.
        strFileName = arrPath(intLast)
        strPath = strfile.Replace(strFileName, "")
        intLines = 0

        Dim intPos As Integer
        Dim strHead As String

        If File.Exists(strfile) Then
            intFile = CShort(FreeFile())
            FileOpen(intFile, strfile, OpenMode.Input, OpenAccess.Read)
            Do While Not EOF(intFile)
                strLine = LineInput(intFile)
                ' A line holding only the XML declaration (after any byte order mark), and blank lines,
                ' are not counted, so intLines holds only content lines.
                If (InStr(strLine, "<?xml") > 0 And Trim(strLine).EndsWith("?>")) Or Trim(strLine) = "" Then
                Else
                    intLines = intLines + 1
                End If
            Loop
            FileClose(intFile)
        End If

        strTempFile = strPath & "\Test.xml"
        ' A leftover Test.xml is deleted first, because an existing file is appended to and its
        ' old lines would end up in the output.
        If File.Exists(strTempFile) Then Kill(strTempFile)

        ' Two or more content lines means each root tag sits on its own line. Otherwise the whole
        ' document is treated as one line, and only the text before <DocumentControl> is
        ' rewritten.
        If intLines > 1 Then
            If File.Exists(strfile) Then
                intFile = CShort(FreeFile())
                FileOpen(intFile, strfile, OpenMode.Input, OpenAccess.Read)
                Do While Not EOF(intFile)
                    strLine = LineInput(intFile)
                    ' The match ignores case, and the whole line becomes the bare tag, so
                    ' attributes such as namespace declarations on that element are dropped.
                    If InStr(strLine, "<CustomsVesselSchedule", CompareMethod.Text) > 0 Then strLine = strLine.Replace(strLine, "<CustomsVesselSchedule>")
                    If InStr(strLine, "<CustomsShipAgentOperator", CompareMethod.Text) > 0 Then strLine = strLine.Replace(strLine, "<CustomsShipAgentOperator>")
                    If InStr(strLine, "<CustomsMasterSeaCargoManifest", CompareMethod.Text) > 0 Then strLine = strLine.Replace(strLine, "<CustomsMasterSeaCargoManifest>")
                    If InStr(strLine, "<CustomsContainerList", CompareMethod.Text) > 0 Then strLine = strLine.Replace(strLine, "<CustomsContainerList>")
                    If File.Exists(strTempFile) Then
                        objWriteFile.AppendLog(strTempFile, strLine)
                    Else
                        objWriteFile.WriteLog(strTempFile, strLine)
                    End If
                Loop
                FileClose(intFile)
            End If
        Else
            If File.Exists(strfile) Then
                intFile = CShort(FreeFile())
                FileOpen(intFile, strfile, OpenMode.Input, OpenAccess.Read)
                Do While Not EOF(intFile)
                    strLine = LineInput(intFile)
                    intPos = 0
                    intPos = InStr(strLine, "<DocumentControl>", CompareMethod.Text)
                    If intPos > 0 Then
                        ' For "<?xml version="1.0"?><CustomsContainerList
                        ' xmlns="x"><DocumentControl>", the whole head, declaration included,
                        ' becomes "<CustomsContainerList>".
                        strHead = Mid(strLine, 1, intPos - 1)
                        If InStr(strHead, "<CustomsVesselSchedule", CompareMethod.Text) > 0 Then strLine = Replace(strLine, strHead, "<CustomsVesselSchedule>")
                        If InStr(strHead, "<CustomsShipAgentOperator", CompareMethod.Text) > 0 Then strLine = Replace(strLine, strHead, "<CustomsShipAgentOperator>")
                        If InStr(strHead, "<CustomsMasterSeaCargoManifest", CompareMethod.Text) > 0 Then strLine = Replace(strLine, strHead, "<CustomsMasterSeaCargoManifest>")
                        If InStr(strHead, "<CustomsContainerList", CompareMethod.Text) > 0 Then strLine = Replace(strLine, strHead, "<CustomsContainerList>")
                    End If
                    ' While Test.xml is missing, the line goes through WriteLog; later lines go
                    ' through AppendLog.
                    If File.Exists(strTempFile) Then
                        objWriteFile.AppendLog(strTempFile, strLine)
                    Else
                        objWriteFile.WriteLog(strTempFile, strLine)
                    End If
                Loop
                FileClose(intFile)
            End If
        End If

        ' The original is replaced only if a copy was written, so an empty or missing input file
        ' is left as it was.
        If File.Exists(strTempFile) Then
            Kill(strfile)
            Rename(strTempFile, strfile)
        End If
    End Sub

    Private Function FindBLInListview(ByVal blno As String) As Integer
        Dim intCount As Integer = 0
        ' Counts the rows whose cell at index 7 equals blno; a result of zero means the number is
        ' not in the grid.
        For Each dgRow As DataGridViewRow In dgsdetail.Rows
            If dgRow.Cells(7).Value = blno Then
                intCount = intCount + 1
            End If
        Next
        Return intCount
    End Function

    Private Sub frmImportXML_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Import XML File " & sRMMANImportFG
        cbDoctype.Text = sDoctypeRef
    End Sub

End Class
