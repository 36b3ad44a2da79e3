' Builds the column layout of a detail grid for one of four document types chosen in cbDoctype,
' and routes an import of the file named in txPathSource to a type-specific importer. There is one
' dispatcher per source format (XMLResImport, XMLFileImport and EDIImport). Each one first resets
' dghead and dgdetail through SetgridHeaderStyle and SetgridDetailStyle, and only then calls the
' importer, so the importer always writes into freshly laid-out grids. The form controls are the
' only state these routines share: cbDoctype.Text picks the branch and txPathSource.Text supplies
' the path. ShellandWait is separate from the import flow and runs an external program until it
' exits.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds dgview's columns from scratch for the current document type. The grid is unbound
    ''' and emptied first, so columns from a previous type never linger beside the new ones.
    ''' </summary>
    Private Sub SetgridDetailResStyle(ByVal dgview As DataGridView)

        ' Unbinding comes before Columns.Clear so that no rows from the old source remain tied to
        ' the columns being removed.
        dgview.DataSource = Nothing
        dgview.Columns.Clear()
        Dim label_name As String = ""

        ' The columns were cleared above, so any text other than the four listed types leaves the
        ' grid with no columns at all.
        Select Case cbDoctype.Text

            ' Each header passed to Set_DataGridText is paired with a name of the form colN,
            ' numbered in display order. Inserting a column in the middle therefore renames every
            ' column after it.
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

                    ' The header "Unit Code" appears in several places. Each one follows the
                    ' quantity it qualifies, so here col11 belongs to the gross weight in col10.
                    ' Because headers repeat, only the column names tell these columns apart.
                    .Columns.Add(Set_DataGridText("col11", 100, True, "Unit Code"))
                    .Columns.Add(Set_DataGridText("col12", 100, True, "Message Function"))

                    .Columns.Add(Set_DataGridText("col13", 100, True, "Last Entry"))

                End With

            Case "SAOPER"
                With dgview


                    ' This column gets a width of 150 rather than 100, the same widening that BL
                    ' No. and the CLIS container columns receive.
                    .Columns.Add(Set_DataGridText("col1", 150, True, "Container Operators Tax No."))
                    .Columns.Add(Set_DataGridText("col2", 100, True, "Branch"))


                    .Columns.Add(Set_DataGridText("col3", 100, True, "Number of HAWB/ HBL"))

                    .Columns.Add(Set_DataGridText("col4", 100, True, "Number of Containers"))

                    .Columns.Add(Set_DataGridText("col5", 100, True, "Total Gross Weight"))

                    .Columns.Add(Set_DataGridText("col6", 100, True, "Unit Code"))

                    ' This package amount and its unit code (col7 and col8) repeat the header text
                    ' of col6. They stay distinct only through their names.
                    .Columns.Add(Set_DataGridText("col7", 100, True, "Total Package Amount"))
                    .Columns.Add(Set_DataGridText("col8", 100, True, "Unit Code"))



                    .Columns.Add(Set_DataGridText("col9", 100, True, "Last Entry"))

                End With
            Case "MMAN"
                With dgview


                    ' For MMAN the grid has 73 columns. Cargo totals and ports come first, then
                    ' four party blocks, then references, goods, charges and four zero-width
                    ' columns.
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

                    ' The shipper block runs from col12 to col20: a name followed by eight
                    ' identical tax, branch and address fields. The consignee (col21–29), notify
                    ' (col30–38) and applicant (col39–47) blocks follow the same nine-column
                    ' shape, so each block's fields lie at fixed offsets from its name column.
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

                    ' From here to col68, each amount is immediately followed by its own Currency
                    ' column. For example, Basic is col57 with its currency in col58, and CFS is
                    ' col67 with its currency in col68.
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

                    ' These last four columns are the only MMAN columns passed a width of 0 rather
                    ' than 100 or 150.
                    .Columns.Add(Set_DataGridText("col70", 0, True, "Shipper512"))
                    .Columns.Add(Set_DataGridText("col71", 0, True, "CNEE512"))
                    .Columns.Add(Set_DataGridText("col72", 0, True, "Notify512"))
                    .Columns.Add(Set_DataGridText("col73", 0, True, "Transhipment512"))


                End With

            Case "CLIS"
                With dgview


                    ' For CLIS the grid has 33 columns. The first is the container number, and the
                    ' last, col33, is the only CLIS column passed a width of 0.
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

                    ' The four over-dimension columns (col21–24) sit directly after Overheight.
                    ' Together they hold the five out-of-gauge measurements in one contiguous run.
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

                    ' Agent Code is placed after Last Entry and passed a width of 0, unlike every
                    ' other CLIS column.
                    .Columns.Add(Set_DataGridText("col33", 0, True, "Agent Code"))

                End With

        End Select


    End Sub


    ''' <summary>
    ''' Dispatches the import for all four document types. The two grids are reset before each
    ''' import so the importer fills a freshly laid-out header and detail grid. A document type
    ''' outside these four does nothing, and the grids are left untouched.
    ''' </summary>
    Private Sub XMLResImport()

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
                ImportMMAN(txPathSource.Text)
            Case "CLIS"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportCLIS(txPathSource.Text)

        End Select

    End Sub


    ''' <summary>
    ''' Starts the program at ProcessPath and blocks the calling thread until it exits. When this is
    ''' called from the form's UI thread, the window stops responding for that whole time.
    ''' </summary>
    Public Sub ShellandWait(ByVal ProcessPath As String, Optional ByVal arg As String = "")

        Try

            Dim myProcess As New Process
            myProcess.StartInfo.FileName = ProcessPath
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal

            ' An argument string that is empty or only spaces leaves Arguments unset, so the
            ' program starts with no command line.
            If Trim(arg) <> "" Then
                myProcess.StartInfo.Arguments = arg
            End If

            ' Start and WaitForExit sit inside the Try, so a path that cannot be launched lands in
            ' the Catch below.
            myProcess.Start()
            myProcess.WaitForExit()
            myProcess.Close()

        Catch ex As Exception
            ' Whatever the exception was, the user sees only the path that failed, and the
            ' exception details are dropped.
            MessageBox.Show("Could not start process " & ProcessPath, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The XML-file dispatcher covers only SAOPER, MMAN and CLIS. With CUSREP selected, neither the
    ''' grids are reset nor any importer is called.
    ''' </summary>
    Private Sub XMLFileImport()

        Select Case cbDoctype.Text

            Case "SAOPER"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportSAOPER_xml(txPathSource.Text)
            Case "MMAN"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportMMAN_xml(txPathSource.Text)
            Case "CLIS"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportCLIS_xml(txPathSource.Text)

        End Select

    End Sub


    ''' <summary>
    ''' The EDI dispatcher covers all four types. Each one is sent to its _edi importer after the
    ''' same header-then-detail grid reset used by the other dispatchers.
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
                ImportMMAN_edi(txPathSource.Text)
            Case "CLIS"
                SetgridHeaderStyle(dghead)
                SetgridDetailStyle(dgdetail)
                ImportCLIS_edi(txPathSource.Text)

        End Select

    End Sub

End Class
