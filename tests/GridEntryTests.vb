Imports ZenneLin

' Jobs 4, 6, 8 and 17: rows entered into the master and setup grids the way the grid takes typing
' (the cursor on the "*" row, an edit begun, the editing control's text or picked item, the edit
' ended and the cursor moved on), then saved with the form's Save button and read back from the
' database. One test per shape of grid: plain text columns, combo columns, combo codes whose names
' the form fills in, and Import File's one-row header grid whose combo cells commit on each pick.
Public Class GridEntryTests
    Public Sub New()
        App.Start()
    End Sub

    ' Moves the cursor to a cell (a click, or Tab to the next cell), begins an edit, types the text
    ' and ends the edit.
    Friend Shared Sub TypeCell(ByVal grid As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        grid.CurrentCell = grid.Rows(row).Cells(col)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
    End Sub

    ' Opens the list of a combo cell and picks the item shown as text.
    Private Shared Sub PickCell(ByVal grid As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        grid.CurrentCell = grid.Rows(row).Cells(col)
        grid.BeginEdit(True)
        Dim cb = CType(grid.EditingControl, ComboBox)
        cb.SelectedIndex = cb.FindStringExact(text)
        Assert.NotEqual(-1, cb.SelectedIndex)
        grid.EndEdit()
    End Sub

    <Fact>
    Public Sub PlainGridTakesTypedRows()
        App.Exec("delete from processing_indicator where processing_indicator in ('Z8', 'Z9')")
        Dim before = App.Query("select * from processing_indicator").Rows.Count
        Assert.True(before >= 2)
        Dim frm = App.OpenFromMenu(Of Master_ProcessingIndicator)(App.Main.ProcessingIndicatorToolStripMenuItem)
        Dim g = frm.DG_Processing
        UI.ClearMessages()
        UI.Run(Sub()
                   ' Onto the "*" row and off it again without typing.
                   frm.btAdd.PerformClick()
                   g.CurrentCell = g.Rows(0).Cells(1)
                   ' Two rows typed one after the other, Tab between the cells.
                   frm.btAdd.PerformClick()
                   TypeCell(g, g.CurrentCell.RowIndex, 0, "Z8")
                   TypeCell(g, g.CurrentCell.RowIndex, 1, "P14 TYPED FIRST")
                   TypeCell(g, g.NewRowIndex, 0, "Z9")
                   TypeCell(g, g.CurrentCell.RowIndex, 1, "P14 TYPED SECOND")
                   frm.btn_Csave.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Equal("Update Success", UI.AllMessages())
        Assert.Equal("P14 TYPED FIRST", App.Query("select processing_desc from processing_indicator where processing_indicator = 'Z8'").Rows(0)(0))
        Assert.Equal("P14 TYPED SECOND", App.Query("select processing_desc from processing_indicator where processing_indicator = 'Z9'").Rows(0)(0))
        Assert.Equal(before + 2, App.Query("select * from processing_indicator").Rows.Count)
        Assert.Equal("Import", App.Query("select processing_desc from processing_indicator where processing_indicator = '23'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ComboGridStoresPickedCode()
        DocFormSteps.ShipAgent("P14AGENT", "P14 THAI LINER AGENCY COMPANY", "0105514000014", "000000")
        App.Exec("delete from callsign where callsign in ('ZL14A', 'ZL14B', 'ZL14C')")
        App.Exec("insert into callsign (callsign, vessel, shipagent_code, type_transport, nationality) values ('ZL14A', 'P14 FIRST', 'P14AGENT', '11', 'TH')")
        App.Exec("insert into callsign (callsign, vessel, shipagent_code, type_transport, nationality) values ('ZL14B', 'P14 SECOND', 'P14AGENT', '11', 'TH')")
        Dim frm = App.OpenFromMenu(Of Master_callsign)(App.Main.CallsignToolStripMenuItem)
        Dim g = frm.DG_Callsign
        UI.ClearMessages()
        UI.Run(Sub()
                   frm.btAdd.PerformClick()
                   TypeCell(g, g.CurrentCell.RowIndex, 0, "ZL14C")
                   TypeCell(g, g.CurrentCell.RowIndex, 1, "P14 PICKED")
                   PickCell(g, g.CurrentCell.RowIndex, 2, "P14 THAI LINER AGENCY COMPANY")
                   PickCell(g, g.CurrentCell.RowIndex, 3, "Vessel")
                   ' The shown text of a combo cell is the picked item's.
                   Assert.Equal("P14 THAI LINER AGENCY COMPANY", g.CurrentRow.Cells(2).FormattedValue)
                   frm.btn_Csave.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Equal("Update Success", UI.AllMessages())
        Dim t = App.Query("select shipagent_code, type_transport, vessel from callsign where callsign = 'ZL14C'")
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("P14AGENT", t.Rows(0)("shipagent_code"))
        Assert.Equal("11", t.Rows(0)("type_transport"))
        Assert.Equal("P14 PICKED", t.Rows(0)("vessel"))
    End Sub

    ' Car License: picking the province and country codes fills their name cells.
    <Fact>
    Public Sub LookupGridFillsNamesOfPickedCodes()
        App.Exec("delete from CARLICENSE where CARLICENSENO = 'ZL24A'")
        App.Exec("delete from RFPROVINCE where PROVINCE = 'Z4'")
        App.Exec("delete from country where country_code = 'ZQ'")
        App.Exec("insert into RFPROVINCE (PROVINCE, DESCR) values ('Z4', 'P24 PROVINCE')")
        App.Exec("insert into country (country_code, country_name) values ('ZQ', 'P24 LAND')")
        Dim frm = App.OpenFromMenu(Of Master_Car)(App.Main.CarLicenseToolStripMenuItem)
        Dim g = frm.DG_Unit
        UI.ClearMessages()
        UI.Run(Sub()
                   frm.btn_New.PerformClick()
                   TypeCell(g, g.CurrentCell.RowIndex, 0, "ZL24A")
                   PickCell(g, g.CurrentCell.RowIndex, 1, "Z4" & Space(8) & "| P24 PROVINCE")
                   PickCell(g, g.CurrentCell.RowIndex, 3, "ZQ" & Space(9) & "| P24 LAND")
                   frm.btn_Csave.PerformClick()
                   frm.Close()
               End Sub, 60)
        Assert.Equal("Update Success", UI.AllMessages())
        Assert.Equal({"Z4", "P24 PROVINCE", "ZQ", "P24 LAND"}, App.Query("select PROVINCECODE, PROVINCEDESC, COUNTRYCODE, COUNTRYDESC from CARLICENSE where CARLICENSENO = 'ZL24A'").Rows(0).ItemArray)
    End Sub

    ' Import File's header grid: one imported row, whose combo cells commit on each pick.
    <Fact>
    Public Sub HeaderComboGridStoresPickedCode()
        Dim f = P10.OpenImport()
        P10.Import(f, 1, P10.Work("saoper_flat.txt"), f.rbXML)
        UI.Run(Sub()
                   For Each c As DataGridViewColumn In f.dghead.Columns
                       If c.DataPropertyName = "col4" Then PickCell(f.dghead, 0, c.Index, "Import")
                   Next
               End Sub)
        Dim sRef = P10.Save(f)
        Assert.Equal("23", App.Query("Select processing_indicator from mman_edi Where reference_no = '" & sRef & "'").Rows(0)(0))
        P10.Close(f)
    End Sub

    ' Import File's header grid scrolled sideways (the cursor moved, as Tab moves it, past its last
    ' shown column); the next import begins with the document type picked again, which clears the
    ' grid's columns while it is shown.
    <Fact>
    Public Sub ScrolledHeaderGridTakesTheNextImport()
        Dim f = P10.OpenImport()
        P10.Import(f, 1, P10.Work("saoper_flat.txt"), f.rbXML)
        UI.Run(Sub() f.dghead.CurrentCell = f.dghead.Rows(0).Cells(f.dghead.ColumnCount - 1))
        Assert.True(UI.RunGet(Function() f.dghead.HorizontalScrollingOffset) > 0)
        UI.Run(Sub() App.Pick(f.cbDoctype, 1))
        ' A person's pause: the grid is painted with its columns cleared.
        Threading.Thread.Sleep(1000)
        P10.Import(f, 1, P10.Work("saoper_flat.txt"), f.rbXML)
        Assert.Equal("P10V001", P10.Grid(f.dghead).Rows(0)(0))
        P10.Close(f)
    End Sub

    ' Import File, the user's way (X events): Mode of Transport picked with the mouse, the Callsign cell
    ' clicked and Down pressed, then Down on the last port. Save stores the pick and no blank rows, and
    ' the next import shows its header row.
    <Fact>
    Public Sub ImportGridsTakeMousePickAndDown()
        Dim f = P10.OpenImport()
        P10.Import(f, 0, P10.Work("cusrep_flat.txt"), f.rbXML)
        Dim cell = Function(g As DataGridView, c As Integer) UI.RunGet(Function() g.GetCellDisplayRectangle(c, 0, False))
        Dim r = cell(f.dghead, 4)
        FocusTests.ClickAt(f.dghead, r.X + 10, r.Y + r.Height \ 2)
        FocusTests.ClickAt(f.dghead, r.Right - 8, r.Y + r.Height \ 2)
        Dim cb = UI.RunGet(Function() CType(f.dghead.EditingControl, ComboBox))
        FocusTests.ClickAt(FocusTests.Inner(cb, "listbox_ctrl"), 10, cb.ItemHeight * 2 + cb.ItemHeight \ 2 + 1)
        For Each g In {f.dghead, f.dgdetail}
            r = cell(g, 0)
            FocusTests.ClickAt(g, r.X + 10, r.Y + r.Height \ 2)
            ComboPickTests.Press(g, &HFF54)
        Next
        Dim sRef = P10.Save(f)
        Assert.Equal("3", App.Query("Select transport_mode from cusrep_edi Where reference_no = '" & sRef & "'").Rows(0)(0))
        Assert.Equal(1, App.Query("Select * from cusrep_det_edi Where reference_no = '" & sRef & "'").Rows.Count)
        P10.Import(f, 0, P10.Work("cusrep_flat.txt"), f.rbXML)
        Assert.False(UI.RunGet(Function() f.dghead.Rows(0).IsNewRow))
        P10.Close(f)
    End Sub
End Class
