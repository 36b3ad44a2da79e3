Imports ZenneLin

' Jobs 6 and 8: the master forms from their menu items: the shared grid save (SqlCommandBuilder), the
' party picker Master_Customer, Private Port, the Exchange Rate and Tariff Code masters, and the
' tariff pickers of Master_Product.
Public Class MasterTests
    ' The program runs (logged in) before a test arranges or reads its data.
    Public Sub New()
        ' xUnit makes a new instance of the class for every Fact, so this constructor runs before
        ' each test, ahead of any App.Exec or App.Query the test makes.
        App.Start()
    End Sub

    ''' <summary>
    ''' Returns how many rows the query gives, not a count(*) value, so callers pass "select *" and
    ''' compare row numbers; a "select count(*)" here would always come back as 1.
    ''' </summary>
    Private Shared Function Count(ByVal sql As String) As Integer
        Return App.Query(sql).Rows.Count
    End Function

    ' What typing a new row into a bound grid does: a new row in the grid's table.
    Private Shared Sub AddGridRow(ByVal grid As DataGridView, ByVal ParamArray values As Object())
        ' The values go straight into the DataTable behind the grid, in column order, e.g. ("Z7",
        ' "P7 TEST INDICATOR") for code then description. The cast throws when the grid is not
        ' bound directly to a DataTable.
        CType(grid.DataSource, DataTable).Rows.Add(values)
    End Sub

    ' Clicks the grid row whose first column is key.
    Private Shared Sub SelectGridRow(ByVal grid As DataGridView, ByVal key As String)
        ' The placeholder new row is skipped because its cell value is Nothing and ToString would
        ' fail on it. Trim lets a stored code with trailing spaces still match. Setting
        ' CurrentCell is what the grid's delete and edit work on, and the first match wins.
        For Each r As DataGridViewRow In grid.Rows
            If Not r.IsNewRow AndAlso Trim(r.Cells(0).Value.ToString()) = key Then grid.CurrentCell = r.Cells(0) : Return
        Next
        Throw New InvalidOperationException("no grid row " & key)
    End Sub

    <Fact>
    Public Sub GridSaveAddsEditsAndDeletes()
        ' Z7 is removed up front so the add, edit and delete below start from a table without it,
        ' whatever an earlier run left.
        App.Exec("delete from processing_indicator where processing_indicator = 'Z7'")
        Dim frm = App.OpenFromMenu(Of Master_ProcessingIndicator)(App.Main.ProcessingIndicatorToolStripMenuItem)
        ' Cleared here so that UI.AllMessages afterwards holds only the messages of this save.
        UI.ClearMessages()
        UI.Run(Sub()
                   frm.btAdd.PerformClick()
                   AddGridRow(frm.DG_Processing, "Z7", "P7 TEST INDICATOR")
                   frm.btn_Csave.PerformClick()
               End Sub)
        ' "Update Success" is the message the shared grid save shows once it has stored the rows.
        Assert.Contains("Update Success", UI.AllMessages())
        Assert.Equal("P7 TEST INDICATOR", App.Query("select processing_desc from processing_indicator where processing_indicator = 'Z7'").Rows(0)(0))
        UI.Run(Sub()
                   SelectGridRow(frm.DG_Processing, "Z7")
                   ' The description is changed through the bound DataRowView, which is where an
                   ' edit typed into the cell ends up.
                   CType(frm.DG_Processing.CurrentRow.DataBoundItem, DataRowView)("processing_desc") = "P7 EDITED"
                   frm.btn_Csave.PerformClick()
               End Sub)
        Assert.Equal("P7 EDITED", App.Query("select processing_desc from processing_indicator where processing_indicator = 'Z7'").Rows(0)(0))
        ' Delete in the form as opened again.
        UI.Run(Sub() frm.Close())
        ' Opened again so the delete runs against rows freshly loaded from the database, not the
        ' table that still holds the row added above.
        frm = App.OpenFromMenu(Of Master_ProcessingIndicator)(App.Main.ProcessingIndicatorToolStripMenuItem)
        UI.Run(Sub()
                   SelectGridRow(frm.DG_Processing, "Z7")
                   ' Delete and then Save, as a person does. The count below is read only after
                   ' both.
                   frm.btn_Cdel.PerformClick()
                   frm.btn_Csave.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Equal(0, Count("select * from processing_indicator where processing_indicator = 'Z7'"))
    End Sub

    <Fact>
    Public Sub GridSaveRefusesDuplicateKey()
        ' The first existing code is used as the clashing key, so this test needs at least one
        ' processing indicator row; with an empty table, Rows(0) throws.
        Dim key = App.Query("select processing_indicator from processing_indicator").Rows(0)(0).ToString()
        ' Taken before the form opens, so the row count after the refusal can be compared with it.
        Dim before = Count("select * from processing_indicator")
        Dim frm = App.OpenFromMenu(Of Master_ProcessingIndicator)(App.Main.ProcessingIndicatorToolStripMenuItem)
        UI.ClearMessages()
        UI.Run(Sub()
                   AddGridRow(frm.DG_Processing, key, "P7 DUPLICATE")
                   frm.btn_Csave.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Contains("มีข้อมูล Duplicate ไม่สามารถบันทึกได้", UI.AllMessages())
        ' An equal row count shows that the refused save stored nothing, not even part of the new
        ' rows.
        Assert.Equal(before, Count("select * from processing_indicator"))
    End Sub

    ' A save refused for a duplicate key keeps the grid's rows; with the key put right, the next Save
    ' stores it, and the row the refused save stored already is not sent again.
    <Fact>
    Public Sub ShipAgentRefusedSaveKeepsTheRows()
        ' P35SA0 is inserted directly, so the second grid row clashes with a stored key while the
        ' first grid row, P35SA1, is new.
        App.Exec("delete from shipagent where shipagent_code in ('P35SA0', 'P35SA1', 'P35SA2')")
        App.Exec("insert into shipagent (shipagent_code, shipagent_name) values ('P35SA0', 'P35 AGENT')")
        Dim frm = App.OpenFromMenu(Of Master_Shipagent)(App.Main.ShipAgentToolStripMenuItem)
        UI.ClearMessages()
        UI.Run(Sub()
                   AddGridRow(frm.DG_Shipagent, "P35SA1", "P35 AGENT ONE")
                   AddGridRow(frm.DG_Shipagent, "P35SA0", "P35 AGENT TWO")
                   frm.btn_Csave.PerformClick()
               End Sub)
        ' Equal rather than Contains: the refusal is the only message, so no success message came
        ' with it.
        Assert.Equal("มีข้อมูล Duplicate ไม่สามารถบันทึกได้", UI.AllMessages())
        UI.ClearMessages()
        UI.Run(Sub()
                   ' The refused row is found by its name, which shows that the grid still holds
                   ' it; the new code P35SA2 makes it unique.
                   CType(frm.DG_Shipagent.DataSource, DataTable).Select("shipagent_name = 'P35 AGENT TWO'")(0)("shipagent_code") = "P35SA2"
                   frm.btn_Csave.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Equal("Update Success", UI.AllMessages())
        ' Two rows, one for each code, show that the second save stored P35SA2 and did not fail on
        ' P35SA1, which the refused save had already stored.
        Assert.Equal(2, Count("select * from shipagent where shipagent_code in ('P35SA1', 'P35SA2')"))
    End Sub

    ' As frmMMAN's consignee button does: the shared flags name the party, Master_Customer opens as a
    ' dialog, and Select saves the customer and hands it back through con_array and sCusCode.
    <Fact>
    Public Sub CustomerPickerSelectsAndCancels()
        ' The customer is removed first, so Select has to create it rather than find a stored one.
        App.Exec("delete from customer where cust_code = 'P7CNEE'")
        ' The handler is registered before ShowDialog below, because ShowDialog blocks until the
        ' handler's clicks close the dialog.
        UI.OnDialog("Master_Customer", Sub(f)
                                           Dim c = CType(f, Master_Customer)
                                           c.txt_code.Text = "P7CNEE"
                                           c.cb_type.Text = "Consignee"
                                           c.txt_name.Text = "P7 CONSIGNEE CO., LTD."
                                           c.txt_address.Text = "1 RAMA IV ROAD"
                                           c.txt_province.Text = "BANGKOK"
                                           c.txt_postcode.Text = "10110"
                                           c.cb_country.Text = "TH"
                                           ' Clicked after the handler returns, so the message boxes Select raises get answered.
                                           c.BeginInvoke(New MethodInvoker(Sub() c.btn_select.PerformClick()))
                                       End Sub)
        UI.Run(Sub()
                   ' sFlagcon is the only party flag set, which marks the pick as the consignee;
                   ' sCustype "C" is the cust_type checked in the stored row below.
                   sCusCode = "" : sCustype = "C" : sEntryToCus = True
                   sFlagshp = False : sFlagcon = True : sFlagnot = False : sFlagapp = False
                   ' This opens the project's default Master_Customer instance.
                   Global.ZenneLin.My.MyProject.Forms.Master_Customer.ShowDialog()
               End Sub)
        Assert.Equal("P7CNEE", sCusCode)
        ' con_array hands back the country, name and address at indexes 0, 1 and 2.
        Assert.Equal({"TH", "P7 CONSIGNEE CO., LTD.", "1 RAMA IV ROAD"}, {con_array(0), con_array(1), con_array(2)})
        Assert.Equal("C|P7 CONSIGNEE CO., LTD.|10110", String.Join("|", App.Query("select cust_type, cust_name, post_code from customer where cust_code = 'P7CNEE'").Rows(0).ItemArray))
        ' Cancel hands nothing back.
        UI.OnDialog("Master_Customer", Sub(f) f.BeginInvoke(New MethodInvoker(Sub() CType(f, Master_Customer).btn_cancel.PerformClick())))
        UI.Run(Sub()
                   ' sCusCode and sFlagcon are set beforehand, so the asserts below can only pass
                   ' if Cancel clears them.
                   sCusCode = "P7CNEE" : sEntryToCus = True : sFlagcon = True
                   Global.ZenneLin.My.MyProject.Forms.Master_Customer.ShowDialog()
               End Sub)
        Assert.Equal("", sCusCode)
        Assert.False(sFlagcon)
    End Sub

    <Fact>
    Public Sub PrivatePortAddsAndRefusesDuplicateShortName()
        ' The LIKE also removes P7PORT2, which this test inserts further down, if an earlier run
        ' left it.
        App.Exec("delete from tblPrivatePort where SHNAME like 'P7PORT%'")
        ' The same port is entered twice, each time on a freshly opened form: the first round adds
        ' it and the second must be refused for its short name.
        For i = 1 To 2
            Dim frm = App.OpenFromMenu(Of Master_PrivatePort)(App.Main.ท่าเรือเอกชนToolStripMenuItem)
            UI.ClearMessages()
            UI.Run(Sub()
                       frm.btn_add.PerformClick()
                       frm.txt_taxno.Text = "0105550000077"
                       frm.txt_code.Text = "P7PORT"
                       frm.txt_name.Text = "P7 PRIVATE TERMINAL"
                       frm.chkExport.Checked = True
                       frm.btn_save.PerformClick()
                       frm.Close()
                   End Sub)
            ' ClearMessages runs at the start of each round, so after the loop UI.AllMessages
            ' holds only the second round's messages, checked below.
            If i = 1 Then Assert.Contains("Add  Data Success", UI.AllMessages())
        Next
        Assert.Contains("Duplicate Short Port Name = P7PORT. Not Save Data", UI.AllMessages())
        ' There is a single row, and ExportFlg reads "1" from the ticked chkExport.
        Assert.Equal({"0105550000077|P7 PRIVATE TERMINAL|1"}, App.Query("select TaxNo, FULLNAME, ExportFlg from tblPrivatePort where SHNAME = 'P7PORT'").Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)).ToArray())
        ' A second port of the same tax number deleted, P7PORT's tax number edited: P7PORT stays, with its new number (issue 29, items 1, 2).
        App.Exec("insert into tblPrivatePort (TaxNo, FULLNAME, SHNAME, ExportFlg) values ('0105550000077', 'P7 SECOND', 'P7PORT2', '0')")
        Dim port = App.OpenFromMenu(Of Master_PrivatePort)(App.Main.ท่าเรือเอกชนToolStripMenuItem)
        UI.Run(Sub()
                   ' The delete is given both the tax number and the short name, and P7PORT shares
                   ' that tax number.
                   port.txt_taxno.Text = "0105550000077" : port.txt_code.Text = "P7PORT2" : port.btn_del.PerformClick()
               End Sub)
        ' P7PORT is still there, so the delete matched on the short name and not on the tax number
        ' alone.
        Assert.Equal(1, Count("select * from tblPrivatePort where SHNAME = 'P7PORT'"))
        UI.Run(Sub()
                   ' Saving the stored short name with a new tax number works as an edit of that
                   ' row.
                   port.txt_taxno.Text = "0105550000078" : port.txt_code.Text = "P7PORT" : port.txt_name.Text = "P7 PRIVATE TERMINAL" : port.btn_save.PerformClick()
                   port.Close()
               End Sub)
        ' Exactly one row is left: P7PORT2 is gone and P7PORT carries 0105550000078.
        Assert.Equal({"0105550000078|P7PORT"}, App.Query("select TaxNo, SHNAME from tblPrivatePort where SHNAME like 'P7PORT%'").Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)).ToArray())
    End Sub

    <Fact>
    Public Sub ExchangeRateAndTariffCodeSave()
        App.Exec("delete from tblExchangeRateIM where CurrencyCountryCode = 'P7X'")
        Dim cur = App.OpenFromMenu(Of Master_Currency)(App.Main.ExchangeRateToolStripMenuItem)
        UI.Run(Sub()
                   ' The values are in column order: currency code, base amount, baht rate, first
                   ' date, last date.
                   AddGridRow(cur.DG_Currency, "P7X", 100D, 34.5D, New Date(2024, 1, 1), New Date(2024, 1, 31))
                   cur.btn_Csave.PerformClick()
                   cur.Close()
               End Sub)
        ' The stored values read back with two and six decimals: 100D gives "100.00" and 34.5D
        ' gives "34.500000".
        Assert.Equal("100.00|34.500000", String.Join("|", App.Query("select BaseCurrency, BathCurrency from tblExchangeRateIM where CurrencyCountryCode = 'P7X'").Rows(0).ItemArray))

        App.Exec("delete from REFTRC where TAR_CL = 'P7010000'")
        Dim tar = App.OpenFromMenu(Of Master_Tariff)(App.Main.TariffCodeToolStripMenuItem)
        UI.Run(Sub()
                   ' The values are in column order: tariff code, Thai and English descriptions,
                   ' start and end dates, and a last column given as "P7".
                   AddGridRow(tar.DG_Tariff, "P7010000", "ม้ามีชีวิต", "LIVE HORSES", New Date(2024, 1, 1), New Date(9999, 12, 31), "P7")
                   tar.btn_Csave.PerformClick()
                   tar.Close()
               End Sub)
        Assert.Equal("ม้ามีชีวิต|LIVE HORSES", String.Join("|", App.Query("select THAIDESCR, ENGDESCR from REFTRC where TAR_CL = 'P7010000'").Rows(0).ItemArray))
        ' Opened again, Search moves to the saved row.
        tar = App.OpenFromMenu(Of Master_Tariff)(App.Main.TariffCodeToolStripMenuItem)
        ' RunGet runs the search on the form's thread and returns the code of the current row. The
        ' prefix "P7010" is enough to land on P7010000.
        Dim found = UI.RunGet(Function()
                                  tar.txSearch.Text = "P7010"
                                  tar.btSearch.PerformClick()
                                  Dim code = CType(tar.DG_Tariff.CurrentRow.DataBoundItem, DataRowView)(0).ToString()
                                  tar.Close()
                                  Return code
                              End Function)
        Assert.Equal("P7010000", found)
    End Sub

    ' Master_Product's tariff buttons open select_tariff and select_tariffSeq; the picked codes land
    ' in the product fields and Save stores them.
    <Fact>
    Public Sub ProductTariffPickersFillAndSave()
        ' Each picker lists its own table: REFTRS supplies the statistical code 007 and REFDRT the
        ' sequence 00003, both under tariff 98765432.
        App.Exec("delete from REFTRS where TAR_CL = '98765432'")
        App.Exec("delete from REFDRT where TAR_CL = '98765432'")
        App.Exec("delete from tblProduct where ProductID = 'P7-PROD'")
        App.Exec("insert into REFTRS (TAR_CL, TAR_ST, THAIDESCR, ENGDESCR, G_UNIT, STR_DATE, FIN_DATE) values ('98765432', '007', 'สินค้าทดสอบ', 'P7 GOODS', 'KGM', '2024-01-01', '9999-12-31')")
        App.Exec("insert into REFDRT (TAR_CL, TAR_SE, PRIVILEGE, DUTY_CODE, AD_V, SPEC_DUTY, DESCR, STR_DATE, FIN_DATE) values ('98765432', '00003', '000', 'A', 10, 0, 'P7 SEQ', '2024-01-01', '9999-12-31')")
        ' Both handlers are registered before the form's buttons open the pickers. Items(0)
        ' assumes that the search for "9876" lists 98765432 first.
        UI.OnDialog("select_tariff", Sub(f)
                                         Dim p = CType(f, select_tariff)
                                         p.txCode.Text = "9876"
                                         p.btSearch.PerformClick()
                                         p.lsTariff.Items(0).Selected = True
                                         p.btOk.PerformClick()
                                     End Sub)
        UI.OnDialog("select_tariffSeq", Sub(f)
                                            Dim p = CType(f, select_tariffSeq)
                                            p.lsTariff.Items(0).Selected = True
                                            p.btOk.PerformClick()
                                        End Sub)
        Dim frm = App.OpenFromMenu(Of Master_Product)(App.Main.ProductToolStripMenuItem)
        UI.ClearMessages()
        ' The three fields are read before Save, so the first assert checks what the pickers
        ' filled and the second checks what Save stored.
        Dim fields = UI.RunGet(Function()
                                   frm.btn_add.PerformClick()
                                   frm.txt_code.Text = "P7-PROD"
                                   UI.Field(Of TextBox)(frm, "txtGoodsDescriptionThai_Inv").Text = "สินค้าทดสอบ"
                                   UI.Field(Of TextBox)(frm, "txtGoodsDescriptionEnglish_Inv").Text = "P7 GOODS"
                                   frm.bttariff.PerformClick()
                                   frm.btSeq.PerformClick()
                                   Dim shown = UI.Field(Of TextBox)(frm, "txTariff_Inv").Text & "|" & UI.Field(Of TextBox)(frm, "txStatCode_Inv").Text & "|" & UI.Field(Of TextBox)(frm, "txTariffSeq").Text
                                   frm.btn_save.PerformClick()
                                   Return shown
                               End Function)
        Assert.Equal("98765432|007|00003", fields)
        Assert.Equal("98765432|007|00003", String.Join("|", App.Query("select TariffCode, StatisticalCode, TariffSeq from tblProduct where ProductID = 'P7-PROD'").Rows(0).ItemArray))
        ' A second product with the same code is refused.
        UI.Run(Sub()
                   frm.btn_add.PerformClick()
                   frm.txt_code.Text = "P7-PROD"
                   UI.Field(Of TextBox)(frm, "txtGoodsDescriptionThai_Inv").Text = "ซ้ำ"
                   UI.Field(Of TextBox)(frm, "txtGoodsDescriptionEnglish_Inv").Text = "DUPLICATE"
                   ' The same product code is added again and saved; the assert below expects the
                   ' duplicate message.
                   frm.btn_save.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Contains("Duplicate Data in Product Code : P7-PROD", UI.AllMessages())
        ' The stored English description is still the first product's, so the refused save changed
        ' nothing.
        Assert.Equal("P7 GOODS", App.Query("select DescEN from tblProduct where ProductID = 'P7-PROD'").Rows(0)(0))
    End Sub
    ' The first product of the list, just added, is edited and saved again: the edit is stored (issue 19,
    ' item 10).
    <Fact>
    Public Sub FirstProductAddedCanBeEditedAtOnce()
        ' All products are removed, so the one added here is the first and only product in the
        ' list.
        App.Exec("delete from tblProduct")
        Dim frm = App.OpenFromMenu(Of Master_Product)(App.Main.ProductToolStripMenuItem)
        UI.ClearMessages()
        UI.Run(Sub()
                   frm.btn_add.PerformClick()
                   frm.txt_code.Text = "P19-PROD"
                   UI.Field(Of TextBox)(frm, "txtGoodsDescriptionThai_Inv").Text = "สินค้า"
                   UI.Field(Of TextBox)(frm, "txtGoodsDescriptionEnglish_Inv").Text = "P19 GOODS"
                   frm.btn_save.PerformClick()
                   ' The second Save follows the first with no Add between them, so it has to be
                   ' treated as an edit of the row just stored; the test expects no duplicate
                   ' message.
                   UI.Field(Of TextBox)(frm, "txtGoodsDescriptionEnglish_Inv").Text = "P19 GOODS EDITED"
                   frm.btn_save.PerformClick()
                   frm.Close()
               End Sub)
        Assert.DoesNotContain("Duplicate", UI.AllMessages())
        Assert.Equal("P19 GOODS EDITED", App.Query("select DescEN from tblProduct where ProductID = 'P19-PROD'").Rows(0)(0))
    End Sub
End Class
