' Builds the column layout of a detail grid on this import form according to the document type
' currently shown in cbDoctype. The single routine detaches the grid from its data, removes every
' existing column, then adds an ordered set of text columns made by Set_DataGridText for the
' CUSREP, SAOPER, MMAN or CLIS type. Column names run col1, col2 and so on in adding order, so a
' name such as col3 holds a different field under each type. The layout depends only on
' cbDoctype.Text at the moment of the call, so calling it again after the selection changes
' replaces the previous layout completely.
Option Explicit On

Imports EzyCommonLibrary
Imports EzyCommonMsgLibrary
Imports EzyWebClient
Imports EzyNavis
Imports EzyFilenameLibrary
Imports System.Xml.XPath
Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets dgview and fills it with the columns for the current document type, each made by
    ''' Set_DataGridText from a name, a width, a flag and a header text. Column counts are 13 for
    ''' CUSREP, 9 for SAOPER, 73 for MMAN and 33 for CLIS. Any other text in cbDoctype matches no
    ''' case, so the grid is left with no columns at all.
    ''' </summary>
    Private Sub SetgridDetailStyle(ByVal dgview As System.Windows.Forms.DataGridView)

        ' Detaching the data source first means no bound rows are left on the grid when its
        ' columns are removed below.
        dgview.DataSource = Nothing
        ' Called while the old columns still exist, before they are cleared.
        ScrollToFirstColumn(dgview)
        ' Every earlier column goes, so a layout from a previous document type never mixes with
        ' the new one.
        dgview.Columns.Clear()
        Dim Msgtype As String = ""

        ' The match is on the exact display text of the combo box, so the case labels below must
        ' stay in step with the items it offers.
        Select Case cbDoctype.Text
            ' 13 columns, twelve of width 100 and "Dept./Arr. Date Time" at 150, for a total of
            ' 1350. "Last Entry" is the final column here, as in every layout below.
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

            ' 9 columns. Each measured value is followed by its own "Unit Code" column (col5 with
            ' col6, col7 with col8), so the headers repeat and only the col names tell them apart.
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

            ' 73 columns, the widest layout; only "BL No." is 150 wide and the last four are 0
            ' wide, so the 69 visible widths add up to 150 + 68 × 100 = 6950.
            Case "MMAN"
                With dgview
                    .Columns.Add(Set_DataGridText("col1", 150, True, "BL No."))
                    ' Gross weight, measurement and package amount each take two columns, the
                    ' value and then its "Unit Code" (col2 to col7).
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
                    ' Party details come in four blocks of nine columns in the same order (name,
                    ' tax number, branch, street, district, sub province, province, postcode,
                    ' country): shipper col12 to col20, consignee col21 to col29, notify col30 to
                    ' col38 and applicant col39 to col47.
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
                    ' Charges from col55 to col68 come as seven pairs of amount and "Currency", so
                    ' an amount is always at an odd col number and its currency at the next even
                    ' one, for example BAF at col59 with its currency at col60.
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
                    ' These four columns are added after "Last Entry" with a width of 0. Their
                    ' positions col70 to col73 keep them clear of the visible numbering above.
                    .Columns.Add(Set_DataGridText("col70", 0, True, "Shipper512"))
                    .Columns.Add(Set_DataGridText("col71", 0, True, "CNEE512"))
                    .Columns.Add(Set_DataGridText("col72", 0, True, "Notify512"))
                    .Columns.Add(Set_DataGridText("col73", 0, True, "Transhipment512"))

                End With

            ' 33 columns. "Container No." and "Container Operator Tax No." are 150 wide, and the
            ' rest are 100 except the final one.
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
                    ' Size and type, action, status, type and material come together as col14 to
                    ' col18, ahead of the reefer and out-of-gauge measures.
                    .Columns.Add(Set_DataGridText("col14", 100, True, "Container Size and Type"))
                    .Columns.Add(Set_DataGridText("col15", 100, True, "Container Action"))
                    .Columns.Add(Set_DataGridText("col16", 100, True, "Container Status Code"))
                    .Columns.Add(Set_DataGridText("col17", 100, True, "Container Type"))
                    .Columns.Add(Set_DataGridText("col18", 100, True, "Container Material"))
                    .Columns.Add(Set_DataGridText("col19", 100, True, "Reefer Temperature"))
                    ' The five out-of-gauge columns follow one fixed order: height, then fore and
                    ' after length, then right and left width (col20 to col24).
                    .Columns.Add(Set_DataGridText("col20", 100, True, "Overheight"))
                    .Columns.Add(Set_DataGridText("col21", 100, True, "Overlength-Fore"))
                    .Columns.Add(Set_DataGridText("col22", 100, True, "Overlength-After"))
                    .Columns.Add(Set_DataGridText("col23", 100, True, "Overwidth-Right"))
                    .Columns.Add(Set_DataGridText("col24", 100, True, "Overwidth-Left"))
                    .Columns.Add(Set_DataGridText("col25", 100, True, "e-Seal No."))
                    .Columns.Add(Set_DataGridText("col26", 100, True, "UNNo."))
                    .Columns.Add(Set_DataGridText("col27", 100, True, "IMO Class"))
                    .Columns.Add(Set_DataGridText("col28", 100, True, "Commodity Name"))
                    ' "Unit Code" at col30 goes with the gross weight at col29 just before it.
                    .Columns.Add(Set_DataGridText("col29", 100, True, "Total Gross Weight"))
                    .Columns.Add(Set_DataGridText("col30", 100, True, "Unit Code"))
                    .Columns.Add(Set_DataGridText("col31", 100, True, "Remark"))
                    .Columns.Add(Set_DataGridText("col32", 100, True, "Last Entry"))
                    ' "Agent Code" sits after "Last Entry" with a width of 0, as the last column
                    ' of this layout. It has the same position the four extra MMAN columns have
                    ' after their "Last Entry".
                    .Columns.Add(Set_DataGridText("col33", 0, True, "Agent Code"))
                End With

        End Select
    End Sub

End Class
