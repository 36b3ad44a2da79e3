Imports System.IO
Imports ZenneLin

' Jobs 7 and 4: the reference-file imports of the master forms, by download (through the RefData
' stand-in, the HTTP proxy that run.sh sets) and from a chosen file, with PopupWait shown and closed.
Public Class ReferenceImportTests
    ' The program runs (logged in) before a test arranges or reads its data.
    Public Sub New()
        App.Start()
    End Sub

    ' The folder RefData serves (its build puts the text files and the two ZIPs there).
    Private Shared ReadOnly RefFiles As String = Path.GetFullPath(Path.Combine(UI.AppDir, "..", "..", "..", "..", "stubs", "RefData", "bin", "Debug", "net48", "files"))

    ' Opens form T from its menu item and imports twice, as a person may (the second import takes the
    ' place of the first; issue 29, items 3 and 5): chosen Nothing downloads (the copy the program
    ' keeps in its download folder is removed first, so a stale one cannot pass); otherwise chosen is
    ' what the file dialog would set. Save writes the grid (the text imports); the ZIP imports write
    ' at once. Returns the message texts. PopupWait must have shown (where the form uses it) and be
    ' closed afterwards.
    Private Function Import(Of T As Form)(ByVal item As ToolStripMenuItem, ByVal downloadAs As String, ByVal chosen As String, Optional ByVal save As Boolean = True, Optional ByVal popup As Boolean = True) As String
        For Each name In downloadAs.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
            File.Delete(Path.Combine(UI.AppDir, "download", name))
        Next
        Dim frm = App.OpenFromMenu(Of T)(item)
        Dim shown As Boolean = False
        UI.ClearMessages()
        UI.Run(Sub()
                   Dim wait = Global.ZenneLin.My.MyProject.Forms.PopupWait
                   AddHandler wait.VisibleChanged, Sub() If wait.Visible Then shown = True
                   UI.Field(Of TextBox)(frm, "txt_filename").Text = If(chosen, "")
                   UI.Field(Of Button)(frm, "btn_Import").PerformClick()
                   UI.Field(Of Button)(frm, "btn_Import").PerformClick()
                   If save Then UI.Field(Of Button)(frm, "btn_Csave").PerformClick()
               End Sub)
        Assert.Equal(popup, shown)
        Assert.False(UI.RunGet(Function() Application.OpenForms.OfType(Of PopupWait)().Any(Function(p) p.Visible)), "PopupWait still open")
        UI.Run(Sub() frm.Close())
        Return UI.AllMessages()
    End Function

    Private Shared Function Rows(ByVal sql As String) As String()
        Return App.Query(sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) If(TypeOf v Is Date, CDate(v).ToString("yyyy-MM-dd"), v.ToString())))).ToArray()
    End Function

    ' A copy of a served file in a folder of its own, as a person would pick it.
    ' Opens the form again, imports and returns the rows its grid shows.
    Private Shared Function RowsAfterReimport(Of T As Form)(ByVal item As ToolStripMenuItem) As Integer
        Dim frm = App.OpenFromMenu(Of T)(item)
        Return UI.RunGet(Function()
                             UI.Field(Of Button)(frm, "btn_Import").PerformClick()
                             Dim n = UI.Field(Of DataGridView)(frm, "DG_ISOType").Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow)
                             frm.Close()
                             Return n
                         End Function)
    End Function

    Private Shared Function Chosen(ByVal name As String) As String
        Dim dir = Path.Combine(Path.GetTempPath(), "zl-p7-chosen")
        Directory.CreateDirectory(dir)
        File.Copy(Path.Combine(RefFiles, name), Path.Combine(dir, name), True)
        Return Path.Combine(dir, name)
    End Function

    <Fact>
    Public Sub CountryDownloadsAndSearches()
        Dim msgs = Import(Of Master_country)(App.Main.CountryToolStripMenuItem, "REFICC.txt", Nothing)
        Assert.Contains("Update Success", msgs)
        Assert.Equal({"CN|CHINA", "JP|JAPAN", "MY|MALAYSIA", "SG|SINGAPORE", "TH|THAILAND", "US|UNITED STATES"},
                     Rows("select country_code, country_name from country order by country_code"))
        ' Search by name moves the grid to the matching row.
        Dim frm = App.OpenFromMenu(Of Master_country)(App.Main.CountryToolStripMenuItem)
        Dim found = UI.RunGet(Function()
                                  frm.btSearch.PerformClick()
                                  frm.cbSearch.Text = "Name"
                                  frm.txSearch.Text = "singa"
                                  frm.btSearchGB.PerformClick()
                                  Dim code = frm.DG_Country.CurrentRow.Cells(0).Value.ToString()
                                  frm.Close()
                                  Return code
                              End Function)
        Assert.Equal("SG", found)
    End Sub

    <Fact>
    Public Sub UnitDownloads()
        Import(Of Master_Unit)(App.Main.UnitToolStripMenuItem, "RFUNT.TXT", Nothing)
        Assert.Equal({"C62|ONE (UNIT)", "KGM|KILOGRAM", "LTR|LITRE", "MTQ|CUBIC METRE", "TNE|METRIC TON"},
                     Rows("select unit_code, unit_name from unit order by unit_code"))
    End Sub

    <Fact>
    Public Sub ProvinceDownloads()
        Import(Of Master_Province)(App.Main.ProvinceToolStripMenuItem, "REFPRVDWL.TXT", Nothing)
        Assert.Equal({"10|KRUNG THEP MAHA NAKHON", "11|SAMUT PRAKAN", "20|CHON BURI", "50|CHIANG MAI", "90|SONGKHLA"},
                     Rows("select PROVINCE, DESCR from RFPROVINCE order by PROVINCE"))
    End Sub

    <Fact>
    Public Sub PackUnitDownloadsWithDates()
        Import(Of Master_PackUnit)(App.Main.PackUnitToolStripMenuItem, "REFPKG.txt", Nothing)
        ' 99999999 as the end date means open-ended: 9999-12-31.
        Assert.Equal({"BG|BAG|BAG|2005-01-01|2018-12-31", "BX|BOX|BOX|2005-01-01|9999-12-31", "CT|CARTON|CTN|2005-01-01|9999-12-31",
                      "PK|PACKAGE|PKG|2005-01-01|9999-12-31", "PL|PALLET|PLT|2006-03-15|9999-12-31"},
                     Rows("select G_UNITC, G_UNITN, G_UNITN_S, STR_DATE, FIN_DATE from RFPKG order by G_UNITC"))
    End Sub

    <Fact>
    Public Sub ContainerSizeTypeDownloads()
        Import(Of Master_ContSizeType)(App.Main.ContainerSizeTypeToolStripMenuItem, "REFCTC.txt", Nothing)
        Assert.Equal({"22G1|GENERAL PURPOSE CONTAINER|20 FEET|20050101|99999999", "22R1|REEFER CONTAINER|20 FEET|20070301|99999999",
                      "22T1|TANK CONTAINER|20 FEET|20070301|20191231", "42G1|GENERAL PURPOSE CONTAINER|40 FEET|20050101|99999999",
                      "45G1|HIGH CUBE CONTAINER|40 FEET HIGH CUBE|20050101|99999999"},
                     Rows("select CTRCDE, CTRDSC, CTRSIZ, DTESTR, DTEFIN from REFCTC order by CTRCDE"))
    End Sub

    <Fact>
    Public Sub CarTypeDownloads()
        Import(Of Master_CarType)(App.Main.CarTypeToolStripMenuItem, "REFCAR.txt", Nothing)
        Assert.Equal({"01|01|TRUCK 6 WHEELS|20100101|99999999|A", "01|02|TRUCK 10 WHEELS|20100101|99999999|A",
                      "02|01|TRAILER|20120615|99999999|A", "03|01|PICK-UP|20100101|20201231|D"},
                     Rows("select MANCDE, SUBCDE, TYPDSC, DTESTR, DTEFIN, MNT from CarType order by MANCDE, SUBCDE"))
    End Sub

    <Fact>
    Public Sub CurrencyCodeDownloads()
        Assert.Equal("Update Success", Import(Of Master_CurrencyCode)(App.Main.CurrencyCodeToolStripMenuItem, "Currency.txt", Nothing))
        Assert.Equal({"EUR|EURO", "JPY|YEN", "SGD|SINGAPORE DOLLAR", "THB|BAHT", "USD|US DOLLAR"},
                     Rows("select CURRENCY_CODE, CURRENCY_DESC from CURRENCY order by CURRENCY_CODE"))
        Assert.Equal(Today, CDate(App.Query("select LAST_UPDATED from CURRENCY where CURRENCY_CODE = 'THB'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub IsoPortDownloadsAndSkipsESCCu()
        Dim msgs = Import(Of Master_RTCPort)(App.Main.ISOPortToolStripMenuItem1, "REFIPC.txt", Nothing)
        Assert.Contains("Import Record : 5", msgs)
        Assert.Equal({"JPTYO|JP|TOKYO", "SGSIN|SG|SINGAPORE", "THBKK|TH|BANGKOK", "THLCH|TH|LAEM CHABANG", "USLAX|US|LOS ANGELES"},
                     Rows("select port_code, country_code, port_name from port order by port_code"))
    End Sub

    <Fact>
    Public Sub ShedNoDownloads()
        Import(Of Master_Shedno)(App.Main.ShedNoToolStripMenuItem, "REFARS.txt", Nothing)
        Assert.Equal({"2801|BANGKOK PORT", "2805|PAT WAREHOUSE 5", "2810|SAHATHAI TERMINAL", "2901|LAEM CHABANG PORT"},
                     Rows("select lodgement_code, lodgement_name from port_lodgement order by lodgement_code"))
    End Sub

    <Fact>
    Public Sub TariffSeqDownloadsZip()
        ' The ZIP import writes REFDRT itself; Save is not needed.
        Import(Of Master_SeqTariff)(App.Main.TariffSeqToolStripMenuItem, "REFDRT.ZIP|REFDRT.txt", Nothing, False)
        Assert.Equal({"01012100|00001|000|A|0.000|0.000|KGM|12/2560|2017-01-01|2017-01-01|9999-12-31|ม้าพันธุ์แท้สำหรับผสมพันธุ์",
                      "03028100|00001|000|A|5.000|0.000|KGM|12/2560|2017-01-01|2017-01-01|9999-12-31|ปลาฉลาม สดหรือแช่เย็น",
                      "03028100|00002|FTA|A|0.000|0.000|KGM|3/2561|2018-01-01|2018-01-01|9999-12-31|ปลาฉลาม สดหรือแช่เย็น (อัตราอาเซียน)",
                      "85171200|00001|000|C|0.000|2.500|C62|7/2562|2019-06-01|2019-06-01|9999-12-31|โทรศัพท์สำหรับเครือข่ายเซลลูลาร์"},
                     Rows("select rtrim(TAR_CL), TAR_SE, PRIVILEGE, DUTY_CODE, AD_V, SPEC_DUTY, SPEC_CODE, rtrim(ANN_NO), ANN_DATE, STR_DATE, FIN_DATE, DESCR from REFDRT order by TAR_CL, TAR_SE"))
        ' Imported again after reopening: the grid's rows are removed and read anew, each shown once.
        Assert.Equal(4, RowsAfterReimport(Of Master_SeqTariff)(App.Main.TariffSeqToolStripMenuItem))
    End Sub

    <Fact>
    Public Sub TariffStatDownloadsZip()
        Import(Of Master_StateCode)(App.Main.TariffStatToolStripMenuItem, "REFTRS.ZIP|REFTRS.txt", Nothing, False)
        Assert.Equal({"01012100|000|ม้าพันธุ์แท้สำหรับผสมพันธุ์|PURE-BRED BREEDING HORSES|C62|12/2560|2017-01-01|9999-12-31",
                      "03028100|000|ปลาฉลาม สดหรือแช่เย็น|DOGFISH AND OTHER SHARKS|KGM|12/2560|2017-01-01|9999-12-31",
                      "85171200|000|โทรศัพท์สำหรับเครือข่ายเซลลูลาร์|TELEPHONES FOR CELLULAR NETWORKS|C62|7/2562|2019-06-01|9999-12-31",
                      "85171200|001|โทรศัพท์มือถือแบบสมาร์ทโฟน|SMARTPHONES|C62|7/2562|2019-06-01|2029-12-31"},
                     Rows("select rtrim(TAR_CL), TAR_ST, THAIDESCR, rtrim(ENGDESCR), G_UNIT, rtrim(ANN_NO), STR_DATE, FIN_DATE from REFTRS order by TAR_CL, TAR_ST"))
        ' Imported again after reopening: each row shown once (issue 29, item 4).
        Assert.Equal(4, RowsAfterReimport(Of Master_StateCode)(App.Main.TariffStatToolStripMenuItem))
    End Sub

    <Fact>
    Public Sub ChosenTextAndZipFilesImport()
        ' A chosen text file: the download is not touched.
        Import(Of Master_Unit)(App.Main.UnitToolStripMenuItem, "RFUNT.TXT", Chosen("RFUNT.TXT"))
        Assert.False(File.Exists(Path.Combine(UI.AppDir, "download", "RFUNT.TXT")))
        Assert.Equal(5, App.Query("select * from unit").Rows.Count)
        ' A chosen ZIP is unzipped beside itself and its text file read.
        App.Exec("delete from REFTRS")
        Import(Of Master_StateCode)(App.Main.TariffStatToolStripMenuItem, "REFTRS.ZIP|REFTRS.txt", Chosen("REFTRS.ZIP"), False)
        Assert.Equal({"01012100|000", "03028100|000", "85171200|000", "85171200|001"}, Rows("select rtrim(TAR_CL), TAR_ST from REFTRS order by TAR_CL, TAR_ST"))
    End Sub

    <Fact>
    Public Sub IsoTypeFromChosenFileKeepsFirstOfEachCode()
        Import(Of Master_ISOType)(App.Main.ISOTypeToolStripMenuItem, "", Chosen("ISOTYPE.TXT"), popup:=False)
        Assert.Equal({"G0|GENERAL - OPENINGS AT ONE OR BOTH ENDS", "G1|GENERAL - PASSIVE VENTS AT UPPER PART",
                      "R0|THERMAL - MECHANICALLY REFRIGERATED", "U1|OPEN TOP - REMOVABLE TOP MEMBERS"},
                     Rows("select ISOType_Code, ISOType_Desc from ISOType order by ISOType_Code"))
    End Sub

    <Fact>
    Public Sub BerthNumberFromChosenFileSkipsHeader()
        Import(Of Master_BerthNumber)(App.Main.BerthNumberToolStripMenuItem1, "", Chosen("BERTH.TXT"), popup:=False)
        Assert.Equal({"B0001|ท่าเทียบเรือ A1|LAEM CHABANG PORT|THLCH|ชลบุรี|HUTCHISON LAEM CHABANG",
                      "B0002|ท่าเทียบเรือ B5|LAEM CHABANG PORT|THLCH|ชลบุรี|LCMT",
                      "B0003|ท่าเรือกรุงเทพ 22|BANGKOK PORT|THBKK|กรุงเทพมหานคร|PORT AUTHORITY OF THAILAND"},
                     Rows("select BerthNo, BerthName, BerthPortNm, BerthPortCode, Province, Owner from BerthNumber order by BerthNo"))
        ' Search shows its panel in front and moves to the berth of the code given (issue 28, item 2).
        Dim frm = App.OpenFromMenu(Of Master_BerthNumber)(App.Main.BerthNumberToolStripMenuItem1)
        Dim found = UI.RunGet(Function()
                                  frm.btSearch.PerformClick()
                                  Dim front = frm.GetChildAtPoint(frm.gbSearch.Location + New Drawing.Size(20, 20)) Is frm.gbSearch
                                  frm.cbSearch.Text = "Code" : frm.txSearch.Text = "B0003"
                                  frm.btSearchGB.PerformClick()
                                  Dim code = front & "|" & frm.DG_Berth.CurrentRow.Cells("BerthNo").Value.ToString()
                                  frm.Close()
                                  Return code
                              End Function)
        Assert.Equal("True|B0003", found)
        ' In one form, an edit saved after the import's save changes that row alone (issue 43: the
        ' import path stayed on and the edit's save emptied the table).
        Dim again = App.OpenFromMenu(Of Master_BerthNumber)(App.Main.BerthNumberToolStripMenuItem1)
        UI.Run(Sub()
                   UI.Field(Of TextBox)(again, "txt_filename").Text = Chosen("BERTH.TXT")
                   UI.Field(Of Button)(again, "btn_Import").PerformClick()
                   UI.Field(Of Button)(again, "btn_Csave").PerformClick()
                   CType(again.DG_Berth.DataSource, DataTable).Select("BerthNo = 'B0002'")(0)("Owner") = "LCMT EDITED"
                   UI.Field(Of Button)(again, "btn_Csave").PerformClick()
                   again.Close()
               End Sub)
        Assert.Equal({"B0001|HUTCHISON LAEM CHABANG", "B0002|LCMT EDITED", "B0003|PORT AUTHORITY OF THAILAND"},
                     Rows("select BerthNo, Owner from BerthNumber order by BerthNo"))
    End Sub

    ' A save of an imported file that the database refuses (a code twice) leaves the table as it was
    ' (issue 43, finds 12, 13, 16, 17, 18, 20, 21 and the same fault in BerthNumber, CurrencyCode, country
    ' and ISOType), as does a pack unit file the import itself refuses.
    <Fact>
    Public Sub RefusedImportSaveKeepsTheTable()
        App.Exec("delete from CarType")
        App.Exec("insert into CarType (MANCDE, SUBCDE, TYPDSC) values ('09', '09', 'KEEP')")
        Dim twice = Chosen("REFCAR.TXT")
        File.WriteAllLines(twice, File.ReadAllLines(twice).Concat(File.ReadAllLines(twice).Take(1)))
        Assert.Contains("Duplicate", Import(Of Master_CarType)(App.Main.CarTypeToolStripMenuItem, "", twice))
        Assert.Equal({"09|09|KEEP"}, Rows("select MANCDE, SUBCDE, TYPDSC from CarType"))
        Assert.Equal({"99Z9|KEEP"}, RefusedImport(Of Master_ContSizeType)(App.Main.ContainerSizeTypeToolStripMenuItem, "REFCTC.TXT", "REFCTC", "CTRCDE, CTRDSC", "99Z9"))
        Assert.Equal({"ZZ|KEEP"}, RefusedImport(Of Master_PackUnit)(App.Main.PackUnitToolStripMenuItem, "REFPKG.TXT", "RFPKG", "G_UNITC, G_UNITN", "ZZ"))
        Assert.Equal({"77|KEEP"}, RefusedImport(Of Master_Province)(App.Main.ProvinceToolStripMenuItem, "REFPRVDWL.TXT", "RFPROVINCE", "PROVINCE, DESCR", "77"))
        Assert.Equal({"ZZKEP|KEEP"}, RefusedImport(Of Master_RTCPort)(App.Main.ISOPortToolStripMenuItem1, "REFIPC.TXT", "port", "port_code, port_name", "ZZKEP"))
        Assert.Equal({"9999|KEEP"}, RefusedImport(Of Master_Shedno)(App.Main.ShedNoToolStripMenuItem, "REFARS.TXT", "port_lodgement", "lodgement_code, lodgement_name", "9999"))
        Assert.Equal({"ZZZ|KEEP"}, RefusedImport(Of Master_Unit)(App.Main.UnitToolStripMenuItem, "RFUNT.TXT", "unit", "unit_code, unit_name", "ZZZ"))
        Assert.Equal({"ZZZ|KEEP"}, RefusedImport(Of Master_CurrencyCode)(App.Main.CurrencyCodeToolStripMenuItem, "RFICU.TXT", "CURRENCY", "CURRENCY_CODE, CURRENCY_DESC", "ZZZ"))
        Assert.Equal({"ZZ|KEEP"}, RefusedImport(Of Master_country)(App.Main.CountryToolStripMenuItem, "REFICC.TXT", "country", "country_code, country_name", "ZZ"))
        ' ISO types: a code twice, in another case.
        Assert.Equal({"Z9|KEEP"}, RefusedImport(Of Master_ISOType)(App.Main.ISOTypeToolStripMenuItem, "ISOTYPE.TXT", "ISOType", "ISOType_Code, ISOType_Desc", "Z9", "22g0GENERAL - LOWER CASE"))
        ' BerthNumber has no code key: a berth name of the file's full 256 characters is too long.
        Dim berth = File.ReadAllLines(Chosen("BERTH.TXT"), Text.Encoding.GetEncoding(874))(1)
        Assert.Equal({"B0099|KEEP"}, RefusedImport(Of Master_BerthNumber)(App.Main.BerthNumberToolStripMenuItem1, "BERTH.TXT", "BerthNumber", "BerthNo, BerthName", "B0099",
                     "B0009" & String.Concat(Enumerable.Repeat("LONG BERTH NAME ", 16)) & berth.Substring(261), "มีขนาดเกินกว่า"))
        ' Pack units: a line with a blank start date (characters 640-647) refuses the import itself with
        ' a message, and a Save after it keeps every row (issue 47, find 70).
        App.Exec("delete from RFPKG")
        App.Exec("insert into RFPKG (G_UNITC, G_UNITN) values ('ZY', 'KEEP')")
        App.Exec("insert into RFPKG (G_UNITC, G_UNITN) values ('ZZ', 'KEEP')")
        Dim pkg = Chosen("REFPKG.TXT")
        Dim enc = Text.Encoding.GetEncoding(874)
        Dim lines = File.ReadAllLines(pkg, enc)
        File.WriteAllLines(pkg, lines.Concat({lines(0).Substring(0, 639) & Space(8) & lines(0).Substring(647)}), enc)
        Assert.Contains("Other Error is Not Save", Import(Of Master_PackUnit)(App.Main.PackUnitToolStripMenuItem, "", pkg))
        Assert.Equal({"ZY|KEEP", "ZZ|KEEP"}, Rows("select G_UNITC, G_UNITN from RFPKG order by G_UNITC"))
    End Sub

    ' Keeps one row (code, 'KEEP') in table, imports the served file with its first line again (or
    ' the line given), saves, and returns the table's rows after the refused save.
    Private Function RefusedImport(Of T As Form)(ByVal item As ToolStripMenuItem, ByVal name As String, ByVal table As String, ByVal cols As String, ByVal code As String, Optional ByVal extra As String = Nothing, Optional ByVal msg As String = "Duplicate") As String()
        App.Exec("delete from " & table)
        App.Exec("insert into " & table & " (" & cols & ") values ('" & code & "', 'KEEP')")
        Dim twice = Chosen(name)
        Dim enc = Text.Encoding.GetEncoding(874)
        File.WriteAllLines(twice, File.ReadAllLines(twice, enc).Concat({If(extra, File.ReadAllLines(twice, enc)(0))}), enc)
        Assert.Contains(msg, Import(Of T)(item, "", twice, popup:=GetType(T) IsNot GetType(Master_BerthNumber) AndAlso GetType(T) IsNot GetType(Master_ISOType)))
        Return Rows("select " & cols & " from " & table)
    End Function

    ' A tariff import whose text holds a line the database refuses (a key twice) or a line with a
    ' blank date is refused as a whole with a message, and the table keeps its rows (issue 45, finds
    ' 38, 49, 50 and the same faults in the other tariff import).
    <Fact>
    Public Sub RefusedTariffImportKeepsTheTable()
        Dim trs = File.ReadAllLines(ZipText("REFTRS"), Text.Encoding.GetEncoding(874))(0)
        Dim drt = File.ReadAllLines(ZipText("REFDRT"), Text.Encoding.GetEncoding(874))(0)
        ' The start date of REFTRS is characters 549-556, the end date of REFDRT characters 335-342.
        For Each extra In {trs, trs.Substring(0, 548) & Space(8) & trs.Substring(556)}
            Assert.Equal({"99999999|999|KEEP"}, RefusedTariffImport(Of Master_StateCode)(App.Main.TariffStatToolStripMenuItem, "REFTRS", "TAR_CL, TAR_ST, THAIDESCR, STR_DATE", extra, If(extra Is trs, "Duplicate", "Other Error is Not Save")))
        Next
        For Each extra In {drt, drt.Substring(0, 334) & Space(8) & drt.Substring(342)}
            Assert.Equal({"99999999|99999|KEEP"}, RefusedTariffImport(Of Master_SeqTariff)(App.Main.TariffSeqToolStripMenuItem, "REFDRT", "TAR_CL, TAR_SE, DESCR", extra, If(extra Is drt, "Duplicate", "Other Error is Not Save")))
        Next
    End Sub

    ' The text a served tariff ZIP holds.
    Private Shared Function ZipText(ByVal name As String) As String
        Return Path.GetFullPath(Path.Combine(UI.AppDir, "..", "..", "..", "..", "stubs", "RefData", "zip", name, name & ".txt"))
    End Function

    ' Keeps one row (tariff 99999999, named KEEP) in table, imports the ZIP's text as a chosen file
    ' with the line extra added, and returns the table's rows (tariff, sequence, name) afterwards.
    Private Function RefusedTariffImport(Of T As Form)(ByVal item As ToolStripMenuItem, ByVal table As String, ByVal cols As String, ByVal extra As String, ByVal msg As String) As String()
        App.Exec("delete from " & table)
        App.Exec("insert into " & table & " (" & cols & ") values ('99999999', '" & If(table = "REFTRS", "999", "99999") & "', 'KEEP'" & If(table = "REFTRS", ", '2024-01-01'", "") & ")")
        Dim dir = Path.Combine(Path.GetTempPath(), "zl-tariff-chosen")
        Directory.CreateDirectory(dir)
        Dim chosen = Path.Combine(dir, table & ".txt")
        Dim enc = Text.Encoding.GetEncoding(874)
        File.WriteAllLines(chosen, File.ReadAllLines(ZipText(table), enc).Concat({extra}), enc)
        Assert.Contains(msg, Import(Of T)(item, "", chosen, False))
        Return Rows("select " & String.Join(",", cols.Split(","c).Take(3)) & " from " & table)
    End Function

    <Fact>
    Public Sub MissingChosenFileClosesPopupAndKeepsTable()
        App.Exec("delete from RFPROVINCE")
        App.Exec("insert into RFPROVINCE (PROVINCE, DESCR) values ('77', 'P7 KEEP')")
        Import(Of Master_Province)(App.Main.ProvinceToolStripMenuItem, "", Path.Combine(Path.GetTempPath(), "zl-p7-none", "REFPRVDWL.TXT"), False)
        Assert.Equal({"77|P7 KEEP"}, Rows("select PROVINCE, DESCR from RFPROVINCE"))
    End Sub

    ' After an import is saved, a grid edit saved next is stored as an edit: not as a second import
    ' that empties the ISO types, nor dropped from the tariff sequences (issue 43, find 15).
    <Fact>
    Public Sub EditAfterImportSaveIsStored()
        Dim iso = Chosen("ISOTYPE.TXT")
        Dim frm = App.OpenFromMenu(Of Master_ISOType)(App.Main.ISOTypeToolStripMenuItem)
        UI.Run(Sub()
                   frm.txt_filename.Text = iso
                   frm.btn_Import.PerformClick()
                   frm.btn_Csave.PerformClick()
                   CType(frm.DG_ISOType.DataSource, DataTable).Select("ISOType_Code = 'G0'")(0)("ISOType_Desc") = "P43 EDITED"
                   frm.btn_Csave.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Equal({"G0|P43 EDITED", "G1|GENERAL - PASSIVE VENTS AT UPPER PART", "R0|THERMAL - MECHANICALLY REFRIGERATED", "U1|OPEN TOP - REMOVABLE TOP MEMBERS"},
                     Rows("select ISOType_Code, ISOType_Desc from ISOType order by ISOType_Code"))
        Dim zip = Chosen("REFDRT.ZIP")
        Dim seq = App.OpenFromMenu(Of Master_SeqTariff)(App.Main.TariffSeqToolStripMenuItem)
        UI.Run(Sub()
                   seq.txt_filename.Text = zip
                   seq.btn_Import.PerformClick()
                   seq.btn_Csave.PerformClick()
                   CType(seq.DG_ISOType.DataSource, DataTable).Select("TAR_SE = '00002'")(0)("ANN_REMARK") = "P43 EDITED"
                   seq.btn_Csave.PerformClick()
                   seq.Close()
               End Sub)
        Assert.Equal({"00001|PURE-BRED BREEDING HORSES", "00001|DOGFISH AND OTHER SHARKS", "00002|P43 EDITED", "00001|TELEPHONES FOR CELLULAR NETWORKS"},
                     Rows("select TAR_SE, ANN_REMARK from REFDRT order by TAR_CL, TAR_SE"))
    End Sub
End Class
