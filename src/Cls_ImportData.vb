''' <summary>
''' Parses one fixed-width text line into a DataGridViewRow of text cells, choosing the layout by
''' length: 299 characters is a header record cut into 17 fields, 101 a detail record cut into 16
''' cells, and any other length shows a message box and returns a row with no cells. Cells are added
''' in a fixed order, so a grid taking the row needs its columns in that order. Cls_WriteFile writes
''' text to a log file by Visual Basic file number, either replacing or appending, and shows any I/O
''' error in a message box instead of raising it.
''' </summary>
Public Class Cls_ImportData

    Public Function ImportCUSREP(ByVal sLineData As String) As DataGridViewRow
        ' These start as empty strings, so a blank voyage or date field in a detail line gives an
        ' empty cell rather than Nothing.
        Dim sVoyageNo As String = ""
        Dim sMonth As String = ""
        Dim sYear As String = ""
        Dim sDay As String = ""


        '###################### Function ImportCUSREP
        '###################################################
        Dim drw As New DataGridViewRow()
        Dim dCel As DataGridViewCell
        ' Declared without initial values, so any field that a branch leaves unset goes into its
        ' cell as Nothing.
        Dim ssToWareHouse, ssToSubInventory, ssTransactionType, ssItemFrom, ssItemTo, ssItemType, ssItemCode, ssItemDesc, ssCSO, ssLocationCode As String
        Dim ssMall, ssMallLocation, ssLocation, ssSizeCode, ssSize, ssQty, ssPurchasePrice, ssRetailPrice, ssDate, ssMonth, ssYear, ssColor, ssUnitItem As String

        '##################################################    Header
        If Len(sLineData) = 299 Then
            ' Mid is 1-based, and the header fields tile positions 1 to 299 with no gap or
            ' overlap, ending with Location at 265-299; changing one width shifts every later
            ' field.
            ssToWareHouse = Trim(Microsoft.VisualBasic.Mid(sLineData, 1, 13))
            ' A new cell object is made for each field so that every column gets its own cell.
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssToWareHouse
            drw.Cells.Add(dCel)

            ssToSubInventory = Trim(Microsoft.VisualBasic.Mid(sLineData, 14, 1))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssToSubInventory
            drw.Cells.Add(dCel)

            ssTransactionType = Trim(Microsoft.VisualBasic.Mid(sLineData, 15, 2))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssTransactionType
            drw.Cells.Add(dCel)

            ssItemType = Trim(Microsoft.VisualBasic.Mid(sLineData, 17, 2))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssItemType
            drw.Cells.Add(dCel)

            ssItemCode = Trim(Microsoft.VisualBasic.Mid(sLineData, 19, 17))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssItemCode
            drw.Cells.Add(dCel)

            ssDate = Trim(Microsoft.VisualBasic.Mid(sLineData, 36, 6))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssDate
            drw.Cells.Add(dCel)

            ssItemDesc = Trim(Microsoft.VisualBasic.Mid(sLineData, 42, 35))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssItemDesc
            drw.Cells.Add(dCel)

            ssLocationCode = Trim(Microsoft.VisualBasic.Mid(sLineData, 77, 35))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssLocationCode
            drw.Cells.Add(dCel)

            ssMall = Trim(Microsoft.VisualBasic.Mid(sLineData, 112, 70))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssMall
            drw.Cells.Add(dCel)

            ssSizeCode = Trim(Microsoft.VisualBasic.Mid(sLineData, 182, 2))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssSizeCode
            drw.Cells.Add(dCel)

            ssCSO = Trim(Microsoft.VisualBasic.Mid(sLineData, 184, 17))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssCSO
            drw.Cells.Add(dCel)

            ssQty = Trim(Microsoft.VisualBasic.Mid(sLineData, 201, 8))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssQty
            drw.Cells.Add(dCel)

            ' The price is built from an 11-character whole part, a dot and a 3-character
            ' fraction, e.g. "00000012345" and "500" give "00000012345.500"; Trim only strips
            ' spaces, so leading zeros stay, and if both parts are blank the cell holds just ".".
            ssPurchasePrice = Trim(Microsoft.VisualBasic.Mid(sLineData, 209, 11)) + "." + Trim(Microsoft.VisualBasic.Mid(sLineData, 220, 3))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssPurchasePrice
            drw.Cells.Add(dCel)

            ssRetailPrice = Trim(Microsoft.VisualBasic.Mid(sLineData, 223, 11)) + "." + Trim(Microsoft.VisualBasic.Mid(sLineData, 234, 3))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssRetailPrice
            drw.Cells.Add(dCel)

            ssMallLocation = Trim(Microsoft.VisualBasic.Mid(sLineData, 237, 18))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssMallLocation
            drw.Cells.Add(dCel)

            ssItemFrom = Trim(Microsoft.VisualBasic.Mid(sLineData, 255, 10))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssItemFrom
            drw.Cells.Add(dCel)

            ssLocation = Trim(Microsoft.VisualBasic.Mid(sLineData, 265, 35))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssLocation
            drw.Cells.Add(dCel)
            '###################################################
            '##################################################    Content

        ElseIf Len(sLineData) = 101 Then
            Dim Tgl As String = ""
            Dim Tgl_view As String = ""
            Dim tgl_view_elc As String = ""
            ' The size is added first. The other fields are added after parsing, in field order.
            ssSize = Trim(Microsoft.VisualBasic.Mid(sLineData, 1, 5))
            dCel = New DataGridViewTextBoxCell
            dCel.Value = ssSize
            drw.Cells.Add(dCel)

            If Trim(Microsoft.VisualBasic.Mid(sLineData, 6, 17)) <> "" Then
                sVoyageNo = Trim(Microsoft.VisualBasic.Mid(sLineData, 6, 17))
            End If

            ' Positions 23-30 are read as four year, two month and two day characters and joined
            ' with dashes, e.g. "AAAABBCC" becomes "AAAA-BB-CC"; the parts are not trimmed, so any
            ' inner spaces are kept.
            If Trim(Microsoft.VisualBasic.Mid(sLineData, 23, 8)) <> "" Then
                sYear = Microsoft.VisualBasic.Mid(sLineData, 23, 4)
                sMonth = Microsoft.VisualBasic.Mid(sLineData, 27, 2)
                sDay = Microsoft.VisualBasic.Mid(sLineData, 29, 2)
                Tgl_view = sYear & "-" & sMonth & "-" & sDay

            End If
            ' Positions 31-38 are kept as raw trimmed text with no reformatting, unlike the two
            ' dates on either side of it.
            ssDate = Trim(Microsoft.VisualBasic.Mid(sLineData, 31, 8))
            ' The second date, ssYear and ssItemFrom are set only when all three fields at 39-46,
            ' 47-54 and 55-59 are non-blank; if any one is blank, the date cell is empty and the
            ' other two cells hold Nothing.
            If Trim(Microsoft.VisualBasic.Mid(sLineData, 39, 8)) <> "" And Trim(Microsoft.VisualBasic.Mid(sLineData, 47, 8)) <> "" And Trim(Microsoft.VisualBasic.Mid(sLineData, 55, 5)) <> "" Then
                If Trim(Microsoft.VisualBasic.Mid(sLineData, 39, 8)) <> "" Then
                    sYear = Microsoft.VisualBasic.Mid(sLineData, 39, 4)
                    sMonth = Microsoft.VisualBasic.Mid(sLineData, 43, 2)
                    sDay = Microsoft.VisualBasic.Mid(sLineData, 45, 2)

                    tgl_view_elc = sYear & "-" & sMonth & "-" & sDay
                End If
                ssYear = Trim(Microsoft.VisualBasic.Mid(sLineData, 47, 8))
                ssItemFrom = Trim(Microsoft.VisualBasic.Mid(sLineData, 55, 5))
            End If

            ssItemTo = Trim(Microsoft.VisualBasic.Mid(sLineData, 60, 5))
            ssColor = Trim(Microsoft.VisualBasic.Mid(sLineData, 65, 5))
            ' When these fields are blank the variables stay Nothing rather than "", so their
            ' cells differ from the always-assigned ones like ssColor.
            If Trim(Microsoft.VisualBasic.Mid(sLineData, 70, 5)) <> "" Then
                ssMallLocation = Trim(Microsoft.VisualBasic.Mid(sLineData, 70, 5))
            End If
            If Trim(Microsoft.VisualBasic.Mid(sLineData, 75, 5)) <> "" Then
                ssLocation = Trim(Microsoft.VisualBasic.Mid(sLineData, 75, 5))
            End If
            If Trim(Microsoft.VisualBasic.Mid(sLineData, 80, 6)) <> "" Then
                ssSizeCode = Trim(Microsoft.VisualBasic.Mid(sLineData, 80, 6))
            End If
            ' Purchase price here is 8 whole characters plus a 3-character fraction at 94-96, so a
            ' blank field yields ".".
            ssPurchasePrice = Trim(Microsoft.VisualBasic.Mid(sLineData, 86, 8)) + "." + Trim(Microsoft.VisualBasic.Mid(sLineData, 94, 3))
            ' Retail price is taken as 3 characters with no decimal point added, unlike the header
            ' layout.
            ssRetailPrice = Trim(Microsoft.VisualBasic.Mid(sLineData, 97, 3))
            ssCSO = Trim(Microsoft.VisualBasic.Mid(sLineData, 100, 1))
            ' Position 101 is the last character of a 101-character detail line.
            ssUnitItem = Trim(Microsoft.VisualBasic.Mid(sLineData, 101, 1))
            ' The array order is the column order after Size: voyage, first date, raw date, second
            ' date, then the remaining fields as parsed; reordering it reorders the grid columns.
            For Each sField As String In New String() {sVoyageNo, Tgl_view, ssDate, tgl_view_elc, ssYear, ssItemFrom, ssItemTo, ssColor, ssMallLocation, ssLocation, ssSizeCode, ssPurchasePrice, ssRetailPrice, ssCSO, ssUnitItem}
                dCel = New DataGridViewTextBoxCell
                dCel.Value = sField
                drw.Cells.Add(dCel)
            Next
            '##################################################
        Else
            ' Nothing is raised, so the caller still receives the row, which has no cells in this
            ' case.
            MsgBox("File Not Match With Layout CUSREP Lenght = " & Len(sLineData) & " (Lenght Header = 299 And Lenght Detail = 101)")
        End If

        Return drw
    End Function

    Public Function ImportSAOPER(ByVal path As String) As DataTable
        '###################### Function ImportSAOPER
        '###################################################

        '###################################################


    End Function

    Public Function ImportMMAN(ByVal path As String) As DataTable
        '###################### Function ImportMMAN
        '###################################################
        '###################################################
    End Function

    Public Function ImportCLIS(ByVal path As String) As DataTable
        '###################### Function ImportCLIS
        '###################################################
        '###################################################
    End Function

    Public Function ImportCUSREP_edi(ByVal path As String) As DataTable
        '###################### Function ImportCUSREP_edi
        '###################################################
        '###################################################
    End Function

    Public Function ImportSAOPER_edi(ByVal path As String) As DataTable
        '###################### Function ImportSAOPER_edi
        '###################################################

        '###################################################
    End Function

    Public Function ImportMMAN_edi(ByVal path As String) As DataTable
        '###################### Function ImportMMAN_edi
        '###################################################
        '###################################################

    End Function

    Public Function ImportCLIS_edi(ByVal path As String) As DataTable
        '###################################################
        '###################################################
    End Function
End Class

Public Class Cls_WriteFile

    ''' <summary>
    ''' Output mode creates the file or empties an existing one, so only this text remains; Print
    ''' writes no line break of its own, hence the added vbNewLine.
    ''' </summary>
    Public Sub WriteLog(ByVal sLog As String, ByVal strError As String)
        Dim FileNum As Integer
        Try
            ' FreeFile gives the next unused file number so this handle does not clash with
            ' another open one.
            FileNum = FreeFile()
            FileOpen(FileNum, sLog, OpenMode.Output)
            Print(FileNum, strError & vbNewLine)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The file number is closed whether or not the write failed, so the handle is released
            ' after an error too.
            FileClose(FileNum)
        End Try
    End Sub

    ''' <summary>
    ''' Append mode creates the file if missing and adds to its end, so earlier entries stay.
    ''' </summary>
    Public Sub AppendLog(ByVal sLog As String, ByVal strError As String)
        Dim FileNum As Integer
        Try
            FileNum = FreeFile()
            FileOpen(FileNum, sLog, OpenMode.Append)
            Print(FileNum, strError & vbNewLine)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            FileClose(FileNum)
        End Try
    End Sub
End Class
