' Sets up the import screen's grids for the document type chosen in cbDoctype and sends the file
' path in txPathSource to that type's importer. It handles three input routes: XMLImport,
' XMLFileImport and EDIImport. Each route calls SetgridHeaderStyle and SetgridDetailStyle, and for
' MMAN and CLIS also SetgridSDetailStyle, before it calls the importer. These style methods unbind
' and clear their grid, so they must run before any data is loaded. For CLIS, XMLImport may first
' run an external program on a spreadsheet and then point the import at the .TXT file beside it.
' ShellandWait runs that program and blocks until it ends.
Imports System.IO
Imports System.Environment
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb

Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the columns of the detail grid for the document type in cbDoctype. The grid is
    ''' unbound and emptied first, then columns col1 to colN are added in display order. Any text
    ''' that matches no Case leaves the grid with no columns at all.
    ''' </summary>
    Private Sub SetgridDetailStyle(ByVal dgview As DataGridView)
        ' Unbinding first stops rows from an earlier import staying on screen while the columns
        ' are replaced.
        dgview.DataSource = Nothing
        ScrollToFirstColumn(dgview)
        ' Clearing happens on every call, so calling this after an import would throw away what
        ' that import showed.
        dgview.Columns.Clear()
        Dim strName As String = ""
        Select Case cbDoctype.Text
            ' CUSREP builds one row of thirteen columns, col1 to col13, with voyage and port-call
            ' totals.
            Case "CUSREP"
                With dgview
                    .Columns.Add(Set_DataGridText("col1", 100, True, "Voyage"))
                    .Columns.Add(Set_DataGridText("col2", 100, True, "POD/POL"))
                    .Columns.Add(Set_DataGridText("col3", 150, True, "Dept./Arr. Date Time"))
                    .Columns.Add(Set_DataGridText("col4", 100, True, "Berth No."))
                    .Columns.Add(Set_DataGridText("col5", 100, True, "Last Port of Call"))
                    .Columns.Add(Set_DataGridText("col6", 100, True, "Next Port"))
                    .Columns.Add(Set_DataGridText("col7", 100, True, "Number of MAWB/MBL"))
                    .Columns.Add(Set_DataGridText("col8", 100, True, "Number of HAWB/ HBL"))
                    .Columns.Add(Set_DataGridText("col9", 100, True, "Number of Containers"))
                    .Columns.Add(Set_DataGridText("col10", 100, True, "Total Gross Weight"))
                    .Columns.Add(Set_DataGridText("col11", 100, True, "Unit Code"))
                    .Columns.Add(Set_DataGridText("col12", 100, True, "Message Function"))
                    .Columns.Add(Set_DataGridText("col13", 100, True, "Last Entry"))
                End With
            ' SAOPER needs nine columns. Two of them are both captioned "Unit Code", so tell them
            ' apart by column name, not caption.
            Case "SAOPER"
                With dgview
                    .Columns.Add(Set_DataGridText("col1", 150, True, "Container Operators Tax No."))
                    .Columns.Add(Set_DataGridText("col2", 100, True, "Branch"))
                    .Columns.Add(Set_DataGridText("col3", 100, True, "Number of HAWB/ HBL"))
                    .Columns.Add(Set_DataGridText("col4", 100, True, "Number of Containers"))
                    .Columns.Add(Set_DataGridText("col5", 100, True, "Total Gross Weight"))
                    .Columns.Add(Set_DataGridText("col6", 100, True, "Unit Code"))
                    .Columns.Add(Set_DataGridText("col7", 100, True, "Total Package Amount"))
                    .Columns.Add(Set_DataGridText("col8", 100, True, "Unit Code"))
                    .Columns.Add(Set_DataGridText("col9", 100, True, "Last Entry"))
                End With
            ' MMAN has the widest layout, 73 columns. Shipper, consignee, notify and applicant
            ' each take a block of nine party columns: name, tax number, branch, then six address
            ' parts. The blocks run from col12, col21, col30 and col39. After them come charge and
            ' currency pairs.
            Case "MMAN"
                With dgview
                    .Columns.Add(Set_DataGridText("col1", 150, True, "BL No."))
                    .Columns.Add(Set_DataGridText("col2", 100, True, "Total Gross Weight"))
                    .Columns.Add(Set_DataGridText("col3", 100, True, "Unit Code"))
                    .Columns.Add(Set_DataGridText("col4", 100, True, "Measurement"))
                    .Columns.Add(Set_DataGridText("col5", 100, True, "Unit Code"))
                    .Columns.Add(Set_DataGridText("col6", 100, True, "Total Package Amount"))
                    .Columns.Add(Set_DataGridText("col7", 100, True, "Unit Code"))
                    .Columns.Add(Set_DataGridText("col8", 100, True, "POL"))
                    .Columns.Add(Set_DataGridText("col9", 100, True, "POD"))
                    .Columns.Add(Set_DataGridText("col10", 100, True, "DEL"))
                    .Columns.Add(Set_DataGridText("col11", 100, True, "Shed Number"))
                    .Columns.Add(Set_DataGridText("col12", 100, True, "Shipper Name"))
                    .Columns.Add(Set_DataGridText("col13", 100, True, "Company Tax Number"))
                    .Columns.Add(Set_DataGridText("col14", 100, True, "Company Branch"))
                    .Columns.Add(Set_DataGridText("col15", 100, True, "Street and Number"))
                    .Columns.Add(Set_DataGridText("col16", 100, True, "District"))
                    .Columns.Add(Set_DataGridText("col17", 100, True, "Sub Province"))
                    .Columns.Add(Set_DataGridText("col18", 100, True, "Province"))
                    .Columns.Add(Set_DataGridText("col19", 100, True, "Postcode"))
                    .Columns.Add(Set_DataGridText("col20", 100, True, "Country"))
                    .Columns.Add(Set_DataGridText("col21", 100, True, "Consignee Name"))
                    .Columns.Add(Set_DataGridText("col22", 100, True, "Company Tax Number"))
                    .Columns.Add(Set_DataGridText("col23", 100, True, "Company Branch"))
                    .Columns.Add(Set_DataGridText("col24", 100, True, "Street and Number"))
                    .Columns.Add(Set_DataGridText("col25", 100, True, "District"))
                    .Columns.Add(Set_DataGridText("col26", 100, True, "Sub Province"))
                    .Columns.Add(Set_DataGridText("col27", 100, True, "Province"))
                    .Columns.Add(Set_DataGridText("col28", 100, True, "Postcode"))
                    .Columns.Add(Set_DataGridText("col29", 100, True, "Country"))
                    .Columns.Add(Set_DataGridText("col30", 100, True, "Notify Name"))
                    .Columns.Add(Set_DataGridText("col31", 100, True, "Company Tax Number"))
                    .Columns.Add(Set_DataGridText("col32", 100, True, "Company Branch"))
                    .Columns.Add(Set_DataGridText("col33", 100, True, "Street and Number"))
                    .Columns.Add(Set_DataGridText("col34", 100, True, "District"))
                    .Columns.Add(Set_DataGridText("col35", 100, True, "Sub Province"))
                    .Columns.Add(Set_DataGridText("col36", 100, True, "Province"))
                    .Columns.Add(Set_DataGridText("col37", 100, True, "Postcode"))
                    .Columns.Add(Set_DataGridText("col38", 100, True, "Country"))
                    .Columns.Add(Set_DataGridText("col39", 100, True, "Applicant Name"))
                    .Columns.Add(Set_DataGridText("col40", 100, True, "Company Tax Number"))
                    .Columns.Add(Set_DataGridText("col41", 100, True, "Company Branch"))
                    .Columns.Add(Set_DataGridText("col42", 100, True, "Street and Number"))
                    .Columns.Add(Set_DataGridText("col43", 100, True, "District"))
                    .Columns.Add(Set_DataGridText("col44", 100, True, "Sub Province"))
                    .Columns.Add(Set_DataGridText("col45", 100, True, "Province"))
                    .Columns.Add(Set_DataGridText("col46", 100, True, "Postcode"))
                    .Columns.Add(Set_DataGridText("col47", 100, True, "Country"))
                    .Columns.Add(Set_DataGridText("col48", 100, True, "UCR"))
                    .Columns.Add(Set_DataGridText("col49", 100, True, "Shipping Marks"))
                    .Columns.Add(Set_DataGridText("col50", 100, True, "Description of Goods"))
                    .Columns.Add(Set_DataGridText("col51", 100, True, "Cargo Movement"))
                    .Columns.Add(Set_DataGridText("col52", 100, True, "Cargo Type"))
                    .Columns.Add(Set_DataGridText("col53", 100, True, "Unno."))
                    .Columns.Add(Set_DataGridText("col54", 100, True, "IMO Class"))
                    .Columns.Add(Set_DataGridText("col55", 100, True, "Freight Value"))
                    .Columns.Add(Set_DataGridText("col56", 100, True, "Currency"))
                    .Columns.Add(Set_DataGridText("col57", 100, True, "Basic"))
                    .Columns.Add(Set_DataGridText("col58", 100, True, "Currency"))
                    .Columns.Add(Set_DataGridText("col59", 100, True, "BAF"))
                    .Columns.Add(Set_DataGridText("col60", 100, True, "Currency"))
                    .Columns.Add(Set_DataGridText("col61", 100, True, "CAF"))
                    .Columns.Add(Set_DataGridText("col62", 100, True, "Currency"))
                    .Columns.Add(Set_DataGridText("col63", 100, True, "THC"))
                    .Columns.Add(Set_DataGridText("col64", 100, True, "Currency"))
                    .Columns.Add(Set_DataGridText("col65", 100, True, "CY Charge"))
                    .Columns.Add(Set_DataGridText("col66", 100, True, "Currency"))
                    .Columns.Add(Set_DataGridText("col67", 100, True, "CFS"))
                    .Columns.Add(Set_DataGridText("col68", 100, True, "Currency"))
                    .Columns.Add(Set_DataGridText("col69", 100, True, "Last Entry"))
                    ' These four columns get 0 as the second argument where the visible columns
                    ' get 100 or 150. They come after "Last Entry", so any column inserted before
                    ' them moves their positions.
                    .Columns.Add(Set_DataGridText("col70", 0, True, "Shipper512"))
                    .Columns.Add(Set_DataGridText("col71", 0, True, "CNEE512"))
                    .Columns.Add(Set_DataGridText("col72", 0, True, "Notify512"))
                    .Columns.Add(Set_DataGridText("col73", 0, True, "Transhipment512"))
                End With
            ' CLIS describes one container per row. Agent Code, col33, is the only column here
            ' given 0 as its second argument.
            Case "CLIS"
                With dgview
                    .Columns.Add(Set_DataGridText("col1", 150, True, "Container No."))
                    .Columns.Add(Set_DataGridText("col2", 150, True, "Container Operator Tax No."))
                    .Columns.Add(Set_DataGridText("col3", 100, True, "Branch"))
                    .Columns.Add(Set_DataGridText("col4", 100, True, "POL"))
                    .Columns.Add(Set_DataGridText("col5", 100, True, "Origin"))
                    .Columns.Add(Set_DataGridText("col6", 100, True, "POD"))
                    .Columns.Add(Set_DataGridText("col7", 100, True, "DEL"))
                    .Columns.Add(Set_DataGridText("col8", 100, True, "Shed No."))
                    .Columns.Add(Set_DataGridText("col9", 100, True, "Transit"))
                    .Columns.Add(Set_DataGridText("col10", 100, True, "Final"))
                    .Columns.Add(Set_DataGridText("col11", 100, True, "Stowage Position"))
                    .Columns.Add(Set_DataGridText("col12", 100, True, "Second Vessel"))
                    .Columns.Add(Set_DataGridText("col13", 100, True, "Second Voyage"))
                    .Columns.Add(Set_DataGridText("col14", 100, True, "Container Size and Type"))
                    .Columns.Add(Set_DataGridText("col15", 100, True, "Container Action"))
                    .Columns.Add(Set_DataGridText("col16", 100, True, "Container Status Code"))
                    .Columns.Add(Set_DataGridText("col17", 100, True, "Container Type"))
                    .Columns.Add(Set_DataGridText("col18", 100, True, "Container Material"))
                    .Columns.Add(Set_DataGridText("col19", 100, True, "Reefer Temperature"))
                    .Columns.Add(Set_DataGridText("col20", 100, True, "Overheight"))
                    .Columns.Add(Set_DataGridText("col21", 100, True, "Overlength-Fore"))
                    .Columns.Add(Set_DataGridText("col22", 100, True, "Overlength-After"))
                    .Columns.Add(Set_DataGridText("col23", 100, True, "Overwidth-Right"))
                    .Columns.Add(Set_DataGridText("col24", 100, True, "Overwidth-Left"))
                    .Columns.Add(Set_DataGridText("col25", 100, True, "e-Seal No."))
                    .Columns.Add(Set_DataGridText("col26", 100, True, "UNNo."))
                    .Columns.Add(Set_DataGridText("col27", 100, True, "IMO Class"))
                    .Columns.Add(Set_DataGridText("col28", 100, True, "Commodity Name"))
                    .Columns.Add(Set_DataGridText("col29", 100, True, "Total Gross Weight"))
                    .Columns.Add(Set_DataGridText("col30", 100, True, "Unit Code"))
                    .Columns.Add(Set_DataGridText("col31", 100, True, "Remark"))
                    .Columns.Add(Set_DataGridText("col32", 100, True, "Last Entry"))
                    .Columns.Add(Set_DataGridText("col33", 0, True, "Agent Code"))
                End With


        End Select
    End Sub

    ''' <summary>
    ''' Builds the columns of the third grid, which holds rows below the detail level. It unbinds
    ''' and clears the grid in the same order as SetgridDetailStyle. For CUSREP and SAOPER the With
    ''' blocks are empty, so the grid is left with no columns. The dispatchers never call this
    ''' method for those two types.
    ''' </summary>
    Private Sub SetgridSDetailStyle(ByVal dgview As DataGridView)
        dgview.DataSource = Nothing
        ScrollToFirstColumn(dgview)
        dgview.Columns.Clear()
        Dim strName As String = ""
        Select Case cbDoctype.Text
            Case "CUSREP"
                With dgview

                End With
            Case "SAOPER"
                With dgview

                End With
            ' MMAN rows list containers. The last two columns, BL and seq, come after "Last Entry"
            ' and look like link or order fields back to the BL rows in the detail grid.
            Case "MMAN"
                With dgview
                    .Columns.Add(Set_DataGridText("col1", 100, True, "Container No."))
                    .Columns.Add(Set_DataGridText("col2", 100, True, "Container Status Code"))
                    .Columns.Add(Set_DataGridText("col3", 100, True, "Rack Indicator"))
                    .Columns.Add(Set_DataGridText("col4", 100, True, "Goods Cargo Type"))
                    .Columns.Add(Set_DataGridText("col5", 100, True, "UNNo."))
                    .Columns.Add(Set_DataGridText("col6", 100, True, "IMO Class"))
                    .Columns.Add(Set_DataGridText("col7", 100, True, "Last Entry"))

                    ' A second argument of 40 gives seq a narrower column than the others.
                    .Columns.Add(Set_DataGridText("col8", 100, True, "BL"))
                    .Columns.Add(Set_DataGridText("col9", 40, True, "seq"))
                End With
            ' CLIS rows describe racks. "Cont no", given 0 as its second argument, and Seqno come
            ' after "Last Entry", as in the MMAN layout.
            Case "CLIS"
                With dgview

                    .Columns.Add(Set_DataGridText("col1", 100, True, "Number of Rack"))
                    .Columns.Add(Set_DataGridText("col2", 100, True, "Rack Type Description"))
                    .Columns.Add(Set_DataGridText("col3", 100, True, "Container Weight (KGM)"))
                    .Columns.Add(Set_DataGridText("col4", 100, True, "Last Entry"))

                    .Columns.Add(Set_DataGridText("col5", 0, True, "Cont no"))
                    .Columns.Add(Set_DataGridText("col6", 40, True, "Seqno"))

                End With

        End Select
    End Sub

    ''' <summary>
    ''' Handles the non-XML, non-EDI route. It rebuilds the grids and calls the type's importer with
    ''' the current path. For CLIS it may first convert an Excel file with the program in
    ''' modGParam.YMApplication. A document type that matches no Case does nothing.
    ''' </summary>
    Private Sub XMLImport()
        Select Case cbDoctype.Text
            Case "CUSREP"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportCusrep(txPathSource.Text)
            Case "SAOPER"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportSAOPER(txPathSource.Text)
            Case "MMAN"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                SetgridSDetailStyle(dgsdetail)
                ImportMMAN(txPathSource.Text)
            Case "CLIS"
                ' Takes the extension after the last dot. LastIndexOf is zero-based and Mid is
                ' one-based, hence the +2. For "C:\a\list.xlsx" the dot is at index 9, so Mid
                ' starts at 11 and returns "xlsx". A path with no dot gives -1, so Mid starts at 1
                ' and returns the whole path, which then fails the test.
                Dim strFileType As String = Mid(txPathSource.Text, txPathSource.Text.LastIndexOf(".") + 2)
                ' Because UCase is used, ".xls", ".XLS" and ".Xlsx" all match.
                If UCase(strFileType) = "XLS" Or UCase(strFileType) = "XLSX" Then
                    ' If the converter path does not exist, no conversion runs, but the path below
                    ' is still rewritten to .TXT.
                    If System.IO.File.Exists(modGParam.YMApplication) Then
                        ' The path is wrapped in double quotes so that a path with spaces reaches
                        ' the program as one argument. The call blocks until the program exits, so
                        ' the .TXT file it writes is in place before ImportCLIS opens it.
                        Call ShellandWait(modGParam.YMApplication, """" & txPathSource.Text & """")
                    End If
                End If
                ' Replace ".XLSX" before ".XLS". In the other order "LIST.XLSX" would become
                ' "LIST.TXTX". The extension is matched in any case and only it is rewritten, so
                ' "C:\Data\list.xlsx" becomes "C:\Data\list.TXT", the file the tool writes; the
                ' rest of the path keeps its case, which file systems that tell case apart need.
                ' The text box now shows the converted path.
                txPathSource.Text = Replace(txPathSource.Text, ".XLSX", ".TXT", , , CompareMethod.Text)
                txPathSource.Text = Replace(txPathSource.Text, ".XLS", ".TXT", , , CompareMethod.Text)

                ' The grids are rebuilt only after the path is rewritten, so ImportCLIS reads the
                ' converted file into freshly cleared grids.
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                SetgridSDetailStyle(dgsdetail)
                ImportCLIS(txPathSource.Text)
        End Select
    End Sub

    ''' <summary>
    ''' Starts an external program in a normal window and waits for it to finish. Any exception
    ''' while setting up, starting or waiting is caught and shown as a message box instead of being
    ''' raised. A caller such as XMLImport therefore goes on even when the program never ran.
    ''' </summary>
    Sub ShellandWait(ByVal ProcessPath As String, Optional ByVal arg As String = "")
        Try
            Dim myProcess As New Process()
            myProcess.StartInfo.FileName = ProcessPath
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            ' Trim treats an all-blank argument as none, so StartInfo.Arguments is left at its
            ' default.
            If Trim(arg) <> "" Then
                myProcess.StartInfo.Arguments = arg
            End If

            myProcess.Start()
            ' WaitForExit with no timeout blocks the calling thread, here the form's UI thread,
            ' until the process ends. The form stays unresponsive for that time.
            myProcess.WaitForExit()
            ' Close frees the Process object's resources; it does not end the process, which has
            ' already exited.
            myProcess.Close()
        Catch
            MessageBox.Show("Could not start process " + ProcessPath, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the XML file route. It follows the same pattern as XMLImport but calls the _xml
    ''' importers, and CLIS gets no spreadsheet conversion or path rewrite. MMAN and CLIS also
    ''' prepare the sub-detail grid because their data fills three grids.
    ''' </summary>
    Private Sub XMLFileImport()
        Select Case cbDoctype.Text
            Case "CUSREP"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportCusrep_xml(txPathSource.Text)
            Case "SAOPER"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportSAOPER_xml(txPathSource.Text)
            Case "MMAN"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                SetgridSDetailStyle(dgsdetail)
                ImportMMAN_xml(txPathSource.Text)
            Case "CLIS"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                SetgridSDetailStyle(dgsdetail)
                ImportCLIS_xml(txPathSource.Text)
        End Select
    End Sub

    ''' <summary>
    ''' Handles the EDI route. Grid setup is the same as in XMLFileImport, and each type goes to its
    ''' _edi importer with the unchanged path from txPathSource. A type not listed leaves every grid
    ''' as it was.
    ''' </summary>
    Private Sub EDIImport()
        Select Case cbDoctype.Text
            Case "CUSREP"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportCusrep_edi(txPathSource.Text)
            Case "SAOPER"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportSAOPER_edi(txPathSource.Text)
            Case "MMAN"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                SetgridSDetailStyle(dgsdetail)
                ImportMMAN_edi(txPathSource.Text)
            Case "CLIS"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                SetgridSDetailStyle(dgsdetail)
                ImportCLIS_edi(txPathSource.Text)
        End Select
    End Sub

End Class
