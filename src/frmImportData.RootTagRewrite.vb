' Rewrites an XML file in place so that the opening tag of any of four Customs root elements
' becomes a bare tag, then counts grid rows that share a value. checkFileT first counts the
' meaningful lines of the file to choose a branch. With more than one such line, each line holding
' one of those tags is replaced whole. Otherwise only the text before <DocumentControl> is
' replaced. Every output line goes to Test.xml through Cls_WriteFile, and Test.xml then takes the
' original file's place.
Imports System.IO
Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    Private Sub checkFileT(ByVal strfile As String)
        Dim varWriteNad As New Cls_WriteFile
        Dim strnewline As String = ""
        Dim intLines As Integer = 0
        Dim ubounlines As Integer = 0
        Dim newfilename As String = ""
        ' The file name is what follows the last "\" or "/", so Test.xml is made in the file's own folder.
        Dim arrayname() As String = Split(strfile.Replace("/", "\"), "\")
        ubounlines = UBound(arrayname)
        newfilename = arrayname(ubounlines)
        ' strPath keeps the trailing separator, so "C:\in\a.xml" gives "C:\in\".
        Dim strPath As String = strfile.Replace(newfilename, "")
        intLines = 0
        If File.Exists(strfile) = True Then
            ' FreeFile supplies an unused file number, and each pass opens and closes its own.
            Dim filebk As Short = FreeFile()
            FileOpen(filebk, strfile, OpenMode.Input, OpenAccess.Read)
            Do While Not EOF(filebk)
                Dim linetext As String = LineInput(filebk)
                ' Only lines that are neither blank nor an XML declaration alone (after any byte
                ' order mark) are counted. A declaration line plus one line holding the whole
                ' document gives intLines = 1, which selects the single-line branch below.
                If (InStr(linetext, "<?xml") > 0 And Trim(linetext).EndsWith("?>")) Or Trim(linetext) = "" Then
                Else
                    intLines = intLines + 1
                End If
            Loop
            FileClose(filebk)
        End If
        ' Every output line is written to Test.xml in the file's folder. WriteLog is used only
        ' while that file does not exist yet, so one left from an earlier run is deleted first.
        Dim tempfilename As String = strPath & "\Test.xml"
        If File.Exists(tempfilename) = True Then Kill(tempfilename)
        ' Zero or one counted line, including an empty or missing file, falls to the single-line
        ' branch.
        If intLines > 1 Then
            If File.Exists(strfile) = True Then
                Dim filebk As Short = FreeFile()
                FileOpen(filebk, strfile, OpenMode.Input, OpenAccess.Read)
                Do While Not EOF(filebk)
                    Dim linetext As String = LineInput(filebk)

                    ' The match is case-insensitive and needs only the tag's start, so a line with
                    ' attributes after the name still matches.
                    If InStr(linetext, "<CustomsVesselSchedule", CompareMethod.Text) > 0 Then
                        ' Replacing the line with itself as the search text swaps the entire line,
                        ' including anything else on it, for the bare tag.
                        linetext = linetext.Replace(linetext, "<CustomsVesselSchedule>")
                    End If

                    If InStr(linetext, "<CustomsShipAgentOperator", CompareMethod.Text) > 0 Then
                        linetext = linetext.Replace(linetext, "<CustomsShipAgentOperator>")
                    End If

                    If InStr(linetext, "<CustomsMasterSeaCargoManifest", CompareMethod.Text) > 0 Then
                        linetext = linetext.Replace(linetext, "<CustomsMasterSeaCargoManifest>")
                    End If

                    If InStr(linetext, "<CustomsContainerList", CompareMethod.Text) > 0 Then
                        linetext = linetext.Replace(linetext, "<CustomsContainerList>")
                    End If

                    ' Only the first written line creates Test.xml; every later line is appended.
                    If File.Exists(tempfilename) = True Then
                        varWriteNad.AppendLog(tempfilename, linetext)
                    Else
                        varWriteNad.WriteLog(tempfilename, linetext)
                    End If
                Loop
                FileClose(filebk)
            End If
        Else
            If File.Exists(strfile) = True Then
                Dim filebk As Short = FreeFile()
                FileOpen(filebk, strfile, OpenMode.Input, OpenAccess.Read)
                Do While Not EOF(filebk)
                    Dim linetext As String = LineInput(filebk)
                    Dim startat As Integer = 0
                    startat = InStr(linetext, "<DocumentControl>", CompareMethod.Text)
                    ' A line without <DocumentControl>, such as a separate declaration line, is
                    ' written unchanged.
                    If startat > 0 Then
                        ' linestring is everything before <DocumentControl>. For
                        ' "<CustomsContainerList a=\"1\"><DocumentControl>…" it is
                        ' "<CustomsContainerList a=\"1\">", which becomes
                        ' "<CustomsContainerList>".
                        Dim linestring As String = Mid(linetext, 1, startat - 1)
                        If InStr(linestring, "<CustomsVesselSchedule", CompareMethod.Text) > 0 Then
                            ' Replace here compares case-sensitively and swaps every occurrence of
                            ' linestring in the line, not just the leading one.
                            linetext = Replace(linetext, linestring, "<CustomsVesselSchedule>")
                        End If

                        If InStr(linestring, "<CustomsShipAgentOperator", CompareMethod.Text) > 0 Then
                            linetext = Replace(linetext, linestring, "<CustomsShipAgentOperator>")
                        End If

                        If InStr(linestring, "<CustomsMasterSeaCargoManifest", CompareMethod.Text) > 0 Then
                            linetext = Replace(linetext, linestring, "<CustomsMasterSeaCargoManifest>")
                        End If

                        If InStr(linestring, "<CustomsContainerList", CompareMethod.Text) > 0 Then
                            linetext = Replace(linetext, linestring, "<CustomsContainerList>")
                        End If
                    End If

                    If File.Exists(tempfilename) = True Then
                        varWriteNad.AppendLog(tempfilename, linetext)
                    Else
                        varWriteNad.WriteLog(tempfilename, linetext)
                    End If
                Loop
                FileClose(filebk)
            End If
        End If
        ' Test.xml exists only if at least one line was written, so a missing or empty source is
        ' left untouched. Otherwise the original is deleted and Test.xml is renamed to its name.
        If File.Exists(tempfilename) = True Then
            Kill(strfile)
            Rename(tempfilename, strfile)
        End If
    End Sub
    ''' <summary>
    ''' The result is a count, not a position: it returns 0 when no row's eighth cell (index 7)
    ''' equals blno, and more than 1 when the value repeats.
    ''' </summary>
    Private Function FindBLInListview(ByVal blno As String) As Integer
        Dim intreturn As Integer = 0
        For Each drv As DataGridViewRow In dgsdetail.Rows
            If drv.Cells(7).Value = blno Then
                intreturn = intreturn + 1
            Else

            End If
        Next
        Return intreturn
    End Function
End Class
