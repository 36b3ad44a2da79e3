' Lets the user pick a source file, lays out the import grids for the chosen document type, and
' starts the import. The browse handler writes the picked path into txPathSource. The two
' header-style methods read cbDoctype.Text at the moment they run, clear the given grid, and add a
' fixed sequence of text and combo columns named col1 upward for CUSREP, SAOPER, MMAN or CLIS. The
' import button hands off to XMLFileImport or XMLResImport according to sRMMANImportFG. A document
' type has to be selected before a grid is styled, because a different or empty selection leaves
' the grid with no columns at all.
Partial Public Class frmImportXML
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Reconfigures the shared OPFile dialog on every click, so any settings left on the dialog by
   ''' other code are overwritten before it is shown.
   ''' </summary>
   Private Sub btBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btBrowse.Click
      'Set OPFile Properties
      OPFile.InitialDirectory = Environment.CurrentDirectory
      OPFile.Title = "Open File"
      ' There is a single filter entry, and FilterIndex is 1-based, so the value 1 selects it.
      OPFile.Filter = "All files (*.*)|*.*"
      OPFile.FilterIndex = 1
      OPFile.RestoreDirectory = True
      ' Clearing FileName stops the previous pick from being preselected in the dialog's name box.
      OPFile.FileName = ""

      ' Only an OK result updates the path box; Cancel or closing the dialog keeps whatever path
      ' was there before.
      If OPFile.ShowDialog = Windows.Forms.DialogResult.OK Then
         txPathSource.Text = OPFile.FileName
      End If
   End Sub

   ''' <summary>
   ''' Rebuilds the grid's columns from scratch for the document type in cbDoctype. Column names
   ''' restart at col1 in every case, so the same name means a different field per type: for
   ''' example, col2 is Processing Indicator for CUSREP but Callsign for SAOPER, MMAN and CLIS.
   ''' </summary>
   Private Sub SetgridHeaderStyle(ByVal dgview As DataGridView)
      ' Unbinding first detaches the previous rows, so the grid holds no bound data while its
      ' columns are removed and the new layout is added.
      dgview.DataSource = Nothing
      ScrollToFirstColumn(dgview)
      ' The clear runs before the type check, so any cbDoctype text other than the four cases
      ' below, including empty text, leaves the grid with zero columns.
      dgview.Columns.Clear()
      Dim sql As String = ""

      ' The layout is chosen from the combo's displayed text, not its selected index, so the item
      ' text must stay exactly CUSREP, SAOPER, MMAN or CLIS for a layout to be built.
      Select Case cbDoctype.Text
         ' CUSREP has no Voyage column. Its 14 columns open with Callsign and carry vessel details
         ' (master, nationality, three tonnages, IMO number) in col7 to col13.
         Case "CUSREP"
            With dgview
               sql = "Select callsign From callsign"
               .Columns.Add(Set_DataGridCombo(sql, "callsign", "callsign", "callsign", "col1", 150, "Callsign"))
               sql = "Select processing_indicator,processing_desc From processing_indicator"
               .Columns.Add(Set_DataGridCombo(sql, "processing_indicator", "processing_desc", "processing_indicator", "col2", 150, "Processing Indicator"))
               ' Only agents with a tax id are listed, so an agent whose tax_id is null cannot be
               ' picked in this column.
               sql = "Select tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col3", 150, "Ship Agent Tax Id"))
               .Columns.Add(Set_DataGridText("col4", 100, True, "Branch"))
               ' The description is aliased as show, and that alias is passed by name in the next
               ' call, so renaming the alias in the query means changing the argument too.
               sql = "Select trans_desc as show, trans_code From mode_of_transport"
               .Columns.Add(Set_DataGridCombo(sql, "trans_code", "show", "trans_code", "col5", 150, "Mode of Transport"))
               sql = "Select type_desc as show, type_of_transport From type_of_transport"
               .Columns.Add(Set_DataGridCombo(sql, "type_of_transport", "show", "type_of_transport", "col6", 150, "Type of Transport"))
               .Columns.Add(Set_DataGridText("col7", 100, True, "Vessel"))
               .Columns.Add(Set_DataGridText("col8", 100, True, "Master Name"))
               .Columns.Add(Set_DataGridText("col9", 100, True, "Nationality"))
               .Columns.Add(Set_DataGridText("col10", 100, True, "Dead Weight Tonnage"))
               .Columns.Add(Set_DataGridText("col11", 100, True, "Net Register Tonnage"))
               .Columns.Add(Set_DataGridText("col12", 100, True, "Gross Register Tonnage"))
               .Columns.Add(Set_DataGridText("col13", 100, True, "Ship IMO number"))
               .Columns.Add(Set_DataGridText("col14", 150, True, "XML User Id"))
            End With
         ' SAOPER offers two agent combos from the same query, col5 labelled Company Tax No. and
         ' col7 labelled Ship Agent Tax ID. Each is followed by its own Branch text column, giving
         ' 11 columns in all.
         Case "SAOPER"
            With dgview
               .Columns.Add(Set_DataGridText("col1", 100, True, "Voyage"))
               sql = "Select callsign From callsign"
               .Columns.Add(Set_DataGridCombo(sql, "callsign", "callsign", "callsign", "col2", 150, "Callsign"))
               .Columns.Add(Set_DataGridText("col3", 150, True, "Receive Control No."))
               sql = "Select processing_indicator,processing_desc From processing_indicator"
               .Columns.Add(Set_DataGridCombo(sql, "processing_indicator", "processing_desc", "processing_indicator", "col4", 150, "Processing Indicator"))
               ' Where + concatenates strings, as in SQL Server, a null shipagent_code or
               ' shipagent_name makes the whole show value null under the default null handling.
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col5", 150, "Company Tax No."))
               .Columns.Add(Set_DataGridText("col6", 100, True, "Branch"))
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col7", 150, "Ship Agent Tax ID"))
               .Columns.Add(Set_DataGridText("col8", 100, True, "Branch"))
               .Columns.Add(Set_DataGridText("col9", 100, True, "Dept./Arr. Date"))
               ' SAOPER's port combo lists bare codes, while MMAN builds code | name text in show.
               ' Both queries return port_code as well.
               sql = "Select port_code From port"
               .Columns.Add(Set_DataGridCombo(sql, "port_code", "port_code", "port_code", "col10", 100, "POD/POL"))
               .Columns.Add(Set_DataGridText("col11", 150, True, "XML User Id"))
            End With
         ' MMAN puts XML User Id at col10 and the port combo at col11, the reverse of SAOPER's
         ' order. Cells looked up by column name or position therefore differ between the two
         ' types.
         Case "MMAN"
            With dgview
               .Columns.Add(Set_DataGridText("col1", 100, True, "Voyage"))
               sql = "Select callsign From callsign"
               .Columns.Add(Set_DataGridCombo(sql, "callsign", "callsign", "callsign", "col2", 150, "Callsign"))
               .Columns.Add(Set_DataGridText("col3", 150, True, "Receive Control No."))
               sql = "Select processing_indicator,processing_desc From processing_indicator"
               .Columns.Add(Set_DataGridCombo(sql, "processing_indicator", "processing_desc", "processing_indicator", "col4", 150, "Processing Indicator"))
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col5", 150, "Ship Agent Tax ID"))
               .Columns.Add(Set_DataGridText("col6", 100, True, "Branch"))
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col7", 150, "Container Operator Tax No."))
               .Columns.Add(Set_DataGridText("col8", 100, True, "Branch"))
               .Columns.Add(Set_DataGridText("col9", 150, True, "Dept./Arr. Date "))
               .Columns.Add(Set_DataGridText("col10", 150, True, "XML User Id"))
               sql = "Select port_code+' | '+port_name as show,port_code From port"
               .Columns.Add(Set_DataGridCombo(sql, "port", "port_code", "port_code", "col11", 150, "POD/POL"))
               ' col12 and col13 are added with width 0. They still take positions 12 and 13 in
               ' the Columns collection, after the visible col11.
               .Columns.Add(Set_DataGridText("col12", 0, True, "shipagent code"))
               .Columns.Add(Set_DataGridText("col13", 0, True, "agent code"))
            End With
         ' CLIS has ten columns. The container operator combo sits after XML User Id at col9, and
         ' a width-0 agent code column comes last at col10.
         Case "CLIS"
            With dgview
               .Columns.Add(Set_DataGridText("col1", 100, True, "Voyage"))
               sql = "Select callsign From callsign"
               .Columns.Add(Set_DataGridCombo(sql, "callsign", "callsign", "callsign", "col2", 150, "Callsign"))
               .Columns.Add(Set_DataGridText("col3", 150, True, "Receive Control No."))
               sql = "Select processing_indicator,processing_desc From processing_indicator"
               .Columns.Add(Set_DataGridCombo(sql, "processing_indicator", "processing_desc", "processing_indicator", "col4", 150, "Processing Indicator"))
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col5", 150, "Ship Agent Tax ID"))
               .Columns.Add(Set_DataGridText("col6", 100, True, "Branch"))
               .Columns.Add(Set_DataGridText("col7", 150, True, "Dept./Arr. Date"))
               .Columns.Add(Set_DataGridText("col8", 150, True, "XML User Id"))
               ' This is the same agent query as col5, so both combos offer identical rows and
               ' differ only in their column name and header text.
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col9", 150, "Container Operator Tax No."))
               .Columns.Add(Set_DataGridText("col10", 0, True, "ship Agent Code"))
            End With
      End Select
   End Sub

   ''' <summary>
   ''' Builds, case for case, the same column layouts as SetgridHeaderStyle. The two are separate
   ''' copies, so a layout change made in one must be repeated in the other for the grids to match.
   ''' </summary>
   Private Sub SetgridHeaderResStyle(ByVal dgview As DataGridView)
      dgview.DataSource = Nothing
      ScrollToFirstColumn(dgview)
      ' As above, an unknown document type leaves this grid with no columns, because the clear
      ' happens before the Select Case.
      dgview.Columns.Clear()
      Dim sql As String = ""

      Select Case cbDoctype.Text
         Case "CUSREP"
            With dgview
               sql = "Select callsign From callsign"
               .Columns.Add(Set_DataGridCombo(sql, "callsign", "callsign", "callsign", "col1", 150, "Callsign"))
               sql = "Select processing_indicator,processing_desc From processing_indicator"
               .Columns.Add(Set_DataGridCombo(sql, "processing_indicator", "processing_desc", "processing_indicator", "col2", 150, "Processing Indicator"))
               sql = "Select tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col3", 150, "Ship Agent Tax Id"))
               .Columns.Add(Set_DataGridText("col4", 100, True, "Branch"))
               ' The show alias here must match the name passed in the next call, exactly as in
               ' the first layout method.
               sql = "Select trans_desc as show, trans_code From mode_of_transport"
               .Columns.Add(Set_DataGridCombo(sql, "trans_code", "show", "trans_code", "col5", 150, "Mode of Transport"))
               sql = "Select type_desc as show, type_of_transport From type_of_transport"
               .Columns.Add(Set_DataGridCombo(sql, "type_of_transport", "show", "type_of_transport", "col6", 150, "Type of Transport"))
               .Columns.Add(Set_DataGridText("col7", 100, True, "Vessel"))
               .Columns.Add(Set_DataGridText("col8", 100, True, "Master Name"))
               .Columns.Add(Set_DataGridText("col9", 100, True, "Nationality"))
               .Columns.Add(Set_DataGridText("col10", 100, True, "Dead Weight Tonnage"))
               .Columns.Add(Set_DataGridText("col11", 100, True, "Net Register Tonnage"))
               .Columns.Add(Set_DataGridText("col12", 100, True, "Gross Register Tonnage"))
               .Columns.Add(Set_DataGridText("col13", 100, True, "Ship IMO number"))
               .Columns.Add(Set_DataGridText("col14", 150, True, "XML User Id"))
            End With
         Case "SAOPER"
            With dgview
               .Columns.Add(Set_DataGridText("col1", 100, True, "Voyage"))
               sql = "Select callsign From callsign"
               .Columns.Add(Set_DataGridCombo(sql, "callsign", "callsign", "callsign", "col2", 150, "Callsign"))
               .Columns.Add(Set_DataGridText("col3", 150, True, "Receive Control No."))
               sql = "Select processing_indicator,processing_desc From processing_indicator"
               .Columns.Add(Set_DataGridCombo(sql, "processing_indicator", "processing_desc", "processing_indicator", "col4", 150, "Processing Indicator"))
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col5", 150, "Company Tax No."))
               .Columns.Add(Set_DataGridText("col6", 100, True, "Branch"))
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col7", 150, "Ship Agent Tax ID"))
               .Columns.Add(Set_DataGridText("col8", 100, True, "Branch"))
               .Columns.Add(Set_DataGridText("col9", 100, True, "Dept./Arr. Date"))
               sql = "Select port_code From port"
               .Columns.Add(Set_DataGridCombo(sql, "port_code", "port_code", "port_code", "col10", 100, "POD/POL"))
               .Columns.Add(Set_DataGridText("col11", 150, True, "XML User Id"))
            End With
         Case "MMAN"
            With dgview
               .Columns.Add(Set_DataGridText("col1", 100, True, "Voyage"))
               sql = "Select callsign From callsign"
               .Columns.Add(Set_DataGridCombo(sql, "callsign", "callsign", "callsign", "col2", 150, "Callsign"))
               .Columns.Add(Set_DataGridText("col3", 150, True, "Receive Control No."))
               sql = "Select processing_indicator,processing_desc From processing_indicator"
               .Columns.Add(Set_DataGridCombo(sql, "processing_indicator", "processing_desc", "processing_indicator", "col4", 150, "Processing Indicator"))
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col5", 150, "Ship Agent Tax ID"))
               .Columns.Add(Set_DataGridText("col6", 100, True, "Branch"))
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col7", 150, "Container Operator Tax No."))
               .Columns.Add(Set_DataGridText("col8", 100, True, "Branch"))
               .Columns.Add(Set_DataGridText("col9", 150, True, "Dept./Arr. Date "))
               .Columns.Add(Set_DataGridText("col10", 150, True, "XML User Id"))
               sql = "Select port_code+' | '+port_name as show,port_code From port"
               .Columns.Add(Set_DataGridCombo(sql, "port", "port_code", "port_code", "col11", 150, "POD/POL"))
               ' These zero-width columns keep the same positions as in the first method, so both
               ' grids place shipagent code and agent code at positions 12 and 13.
               .Columns.Add(Set_DataGridText("col12", 0, True, "shipagent code"))
               .Columns.Add(Set_DataGridText("col13", 0, True, "agent code"))
            End With
         Case "CLIS"
            With dgview
               .Columns.Add(Set_DataGridText("col1", 100, True, "Voyage"))
               sql = "Select callsign From callsign"
               .Columns.Add(Set_DataGridCombo(sql, "callsign", "callsign", "callsign", "col2", 150, "Callsign"))
               .Columns.Add(Set_DataGridText("col3", 150, True, "Receive Control No."))
               sql = "Select processing_indicator,processing_desc From processing_indicator"
               .Columns.Add(Set_DataGridCombo(sql, "processing_indicator", "processing_desc", "processing_indicator", "col4", 150, "Processing Indicator"))
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col5", 150, "Ship Agent Tax ID"))
               .Columns.Add(Set_DataGridText("col6", 100, True, "Branch"))
               .Columns.Add(Set_DataGridText("col7", 150, True, "Dept./Arr. Date"))
               .Columns.Add(Set_DataGridText("col8", 150, True, "XML User Id"))
               sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
               .Columns.Add(Set_DataGridCombo(sql, "shipagent", "tax_id", "tax_id", "col9", 150, "Container Operator Tax No."))
               ' The CLIS layout ends at col10 in both methods, so the two grids have the same
               ' column count for this type.
               .Columns.Add(Set_DataGridText("col10", 0, True, "ship Agent Code"))
            End With
      End Select
   End Sub

   Private Sub btClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClose.Click
      Me.Close()
   End Sub

   ''' <summary>
   ''' Any flag value other than exactly DATA, including an empty or unset one, routes to
   ''' XMLResImport. The flag is read on each click, so changing it between clicks switches the
   ''' import path.
   ''' </summary>
   Private Sub btImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImport.Click
      If sRMMANImportFG = "DATA" Then
         XMLFileImport()
      Else
         XMLResImport()
      End If
   End Sub
End Class
