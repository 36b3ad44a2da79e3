Imports System.Reflection
Imports System.Text
Imports ZenneLin

' Steps the document tests (Vessel, CUSREP, SAOPER, Cancel) share: what a person does with the mouse
' and keyboard that PerformClick does not cover (opening a drop-down list, leaving a field, double-
' clicking a list), the master rows a document needs, and the files the forms write.
Friend Module DocFormSteps
    ' Raises a protected On<Event> of a control, as the mouse or keyboard does (DropDown, Leave,
    ' LostFocus, DoubleClick, KeyDown).
    Public Sub Raise(ByVal ctrl As Control, ByVal eventName As String, Optional ByVal args As EventArgs = Nothing)
        Dim m = ctrl.GetType().GetMethod("On" & eventName, BindingFlags.NonPublic Or BindingFlags.Instance)
        m.Invoke(ctrl, New Object() {If(args, EventArgs.Empty)})
    End Sub

    ' Opens a combo's list (its DropDown handler loads it) and picks the first item whose text starts
    ' with the given text, as the mouse does.
    Public Sub PickFromList(ByVal cb As ComboBox, ByVal startsWith As String)
        Raise(cb, "DropDown")
        For i As Integer = 0 To cb.Items.Count - 1
            If cb.GetItemText(cb.Items(i)).StartsWith(startsWith) Then
                App.Pick(cb, i)
                Return
            End If
        Next
        Throw New InvalidOperationException("no item starting with " & startsWith & " in " & cb.Name)
    End Sub

    ' Types a text into a field and leaves it (its Leave/LostFocus handlers run).
    Public Sub TypeAndLeave(ByVal ctrl As Control, ByVal text As String)
        ctrl.Text = text
        Raise(ctrl, "Leave")
        Raise(ctrl, "LostFocus")
    End Sub

    ' Selects the list row whose sub-item at col equals value and returns it.
    Public Function SelectRow(ByVal lv As ListView, ByVal col As Integer, ByVal value As String) As ListViewItem
        For Each it As ListViewItem In lv.Items
            If it.SubItems(col).Text = value Then
                it.Selected = True
                it.Focused = True
                Return it
            End If
        Next
        Throw New InvalidOperationException(value & " not listed in " & lv.Name & " (" & lv.Items.Count & " rows)")
    End Function

    Public Function Scalar(ByVal sql As String) As String
        Dim t = App.Query(sql)
        If t.Rows.Count = 0 Then Return Nothing
        Return t.Rows(0)(0).ToString()
    End Function

    ' Master rows (the masters are entered on their own forms; here they are arranged directly).
    Public Sub ShipAgent(ByVal code As String, ByVal name As String, ByVal taxId As String, ByVal branch As String)
        App.Exec("Delete From shipagent Where shipagent_code = '" & code & "'")
        Assert.True(App.Exec("Insert Into shipagent (shipagent_code, shipagent_name, tax_id, company_tax_id, shipagent_branch) Values ('" &
                             code & "','" & name & "','" & taxId & "','" & taxId & "','" & branch & "')"))
    End Sub

    Public Sub Callsign(ByVal cs As String, ByVal vessel As String, ByVal agentCode As String)
        App.Exec("Delete From callsign Where callsign = '" & cs & "'")
        Assert.True(App.Exec("Insert Into callsign (callsign, vessel, shipagent_code, type_transport, nationality, dwt, nrt, grt, shipIMO_no) Values ('" &
                             cs & "','" & vessel & "','" & agentCode & "','11','TH','12000','5400','8600','9123456')"))
    End Sub

    Public Sub Port(ByVal code As String, ByVal name As String)
        App.Exec("Delete From port Where port_code = '" & code & "'")
        Assert.True(App.Exec("Insert Into port (port_code, country_code, port_name) Values ('" & code & "','" & Left(code, 2) & "','" & name & "')"))
    End Sub

    Public Sub Berth(ByVal no As String, ByVal name As String)
        App.Exec("Delete From BerthNumber Where BerthNo = '" & no & "'")
        Assert.True(App.Exec("Insert Into BerthNumber (BerthNo, BerthName) Values ('" & no & "','" & name & "')"))
    End Sub

    ' The profile's company and XML user (set on the Profile/Applicant settings forms): kept when
    ' another test set them already, else given here; the company gets a ship agent row of its tax id.
    Public Function ProfileCompany() As String
        If String.IsNullOrEmpty(Scalar("Select company_tax_no From profile")) Then
            App.Exec("Update profile Set company_tax_no = '0105561000017'")
        End If
        If String.IsNullOrEmpty(Scalar("Select xml_user_id From profile")) Then
            App.Exec("Update profile Set xml_user_id = 'ZLXMLUSER'")
        End If
        Dim tax = Scalar("Select company_tax_no From profile")
        If Scalar("Select count(*) From shipagent Where tax_id = '" & tax & "'") = "0" Then
            ShipAgent("ZLCOMPANY", "ZENNELIN COMPANY", tax, "000000")
        End If
        Return tax
    End Function

    ' A vessel schedule row as Manifest Schedule saves it.
    Public Sub VesselRow(ByVal seq As Integer, ByVal cs As String, ByVal voy As String, ByVal arrival As Date, ByVal proc As String,
                         ByVal pod As String, ByVal agentCode As String, ByVal agentTax As String, ByVal rcv As String)
        App.Exec("Delete From vessel_edi Where seq_no = " & seq)
        Assert.True(App.Exec("Insert Into vessel_edi (seq_no, voyage, callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_code, shipagent_tax_id, " &
                             "shipagent_branch, vessel, type_of_transport, ad_date, user_id, received_ctrn_no, berth_no, last_user, last_update) Values (" &
                             seq & ",'" & voy & "','" & cs & "','" & arrival.ToString("yyyy-MM-dd HH:mm:ss") & "','" & proc & "','" & pod & "','" & agentCode & "','" &
                             agentTax & "','000001','" & cs & " VESSEL','11','" & arrival.ToString("yyyy-MM-dd HH:mm:ss") & "','ZLXMLUSER','" & rcv & "','',  'admin', getdate())"))
    End Sub

    ' Runs a dialog step; a failing step closes the dialog so the test fails instead of hanging.
    Private Sub Guarded(ByVal f As Form, ByVal steps As Action)
        Try
            steps()
        Catch
            f.Close()
            Throw
        End Try
    End Sub

    ' frmSelectVessel, as a person uses it: dates around the arrival, the indicator (where the list
    ' lets it be chosen), List, pick the voyage, OK.
    Public Sub OnSelectVessel(ByVal arrival As Date, ByVal voyage As String, Optional ByVal indicator As String = "")
        UI.OnDialog("frmSelectVessel", Sub(f) Guarded(f, Sub()
                                                             Dim d = CType(f, frmSelectVessel)
                                                             d.dtpArrival.Value = arrival.Date
                                                             d.dtpTo.Value = arrival.Date
                                                             If indicator <> "" Then PickFromList(d.cbProcess, indicator)
                                                             d.btList.PerformClick()
                                                             SelectRow(d.lsVessel, 1, voyage)
                                                             d.btOk.PerformClick()
                                                         End Sub))
    End Sub

    ' frmSelectdata, as a person uses it: the reference typed, List, pick it, OK.
    Public Sub OnSelectData(ByVal refNo As String)
        UI.OnDialog("frmSelectdata", Sub(f) Guarded(f, Sub()
                                                           Dim d = CType(f, frmSelectdata)
                                                           d.cbRefno.Text = refNo
                                                           d.btList.PerformClick()
                                                           SelectRow(d.lsSelect, 1, refNo)
                                                           d.btOk.PerformClick()
                                                       End Sub))
    End Sub

    ' fromPort: the code typed (the name box cleared: the picker keeps the last pick's name), Search,
    ' pick it, OK.
    Public Sub OnPickPort(ByVal code As String)
        UI.OnDialog("fromPort", Sub(f) Guarded(f, Sub()
                                                      Dim d = CType(f, fromPort)
                                                      d.txCode.Text = code
                                                      d.txName.Text = ""
                                                      d.btSearch.PerformClick()
                                                      SelectRow(d.lsPort, 1, code)
                                                      d.btOk.PerformClick()
                                                  End Sub))
    End Sub

    ' A flat-file path of the profile (relative to the exe folder, the current folder), set as Profile
    ' Setting stores it with "/" for "\": under Mono, MONO_IOMAP maps "\" when a file is opened but not
    ' in File.Exists or when a folder is made, so with "Txt\CUSREP95.TXT" the writers' "Exists then
    ' append, else write" starts the file anew on each record (and the start's MkDir("Txt\") makes a
    ' folder named "Txt\"). The folder is made here.
    Public Function FlatFile(ByVal column As String) As String
        Dim p = Scalar("Select " & column & " From profile")
        If p.Contains("\") Then
            p = p.Replace("\", "/")
            App.Exec("Update profile Set " & column & " = '" & p & "'")
        End If
        Dim path = IO.Path.Combine(UI.AppDir, p)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        Return path
    End Function

    ' The Export EDI/PAT file: the profile's EDI folder ("EDIFile/" as Profile Setting stores it, when
    ' none is set) and the file name the form writes.
    Public Function EdiFile(ByVal name As String) As String
        If String.IsNullOrEmpty(Scalar("Select pathEDIFile From profile")) Then App.Exec("Update profile Set pathEDIFile = 'EDIFile/'")
        Dim path = IO.Path.Combine(UI.AppDir, Scalar("Select pathEDIFile From profile").Replace("\", "/"), name)
        If IO.File.Exists(path) Then IO.File.Delete(path)
        Return path
    End Function

    ' The flat file as the program wrote it: Thai ANSI, code page 874.
    Public Function ReadFlat(ByVal path As String) As String()
        Return IO.File.ReadAllLines(path, Encoding.GetEncoding(874))
    End Function

    ' The Export XML files of a reference, in the program's XML folder.
    Public Function XmlFiles(ByVal docName As String, ByVal refNo As String) As String()
        Dim dir = IO.Path.Combine(UI.AppDir, "XMLFile")
        If Not IO.Directory.Exists(dir) Then Return New String() {}
        Return IO.Directory.GetFiles(dir, "ebxml_" & docName & "_" & refNo & "_*").Where(Function(p) p.ToLower().EndsWith(".xml")).ToArray()
    End Function

    ' Reopens a document as a person does from mainscreen (Main Screen menu): its tab, the document
    ' type, the callsign and the arrival day, Search, then a double-click on the reference.
    Public Sub ReopenFromMainscreen(ByVal docType As String, ByVal cs As String, ByVal arrival As Date, ByVal refNo As String, ByVal import As Boolean)
        Dim m = App.OpenFromMenu(Of mainscreen)(App.Main.MainScreenToolStripMenuItem)
        UI.Run(Sub()
                   If import Then
                       m.TabControl2.SelectedTab = m.TabPage6
                       m.cbDoctype_im.SelectedItem = docType
                       m.txCallsign_im.Text = cs
                       m.txt_sdate_im.Value = arrival.Date
                       m.txt_edate_im.Value = arrival.Date
                       m.btn_list_im.PerformClick()
                       SelectRow(m.lst_header_im, 2, refNo)
                       Raise(m.lst_header_im, "DoubleClick")
                   Else
                       m.TabControl2.SelectedTab = m.TabPage7
                       m.cbDoctype.SelectedItem = docType
                       m.txCallsign.Text = cs
                       m.txt_sdate.Value = arrival.Date
                       m.txt_edate.Value = arrival.Date
                       m.btn_list.PerformClick()
                       SelectRow(m.lst_header, 2, refNo)
                       Raise(m.lst_header, "DoubleClick")
                   End If
               End Sub)
    End Sub

    ' The opened MDI child of a type (forms the program opens itself, e.g. from mainscreen).
    Public Function Child(Of T As Form)() As T
        For Each f In App.Main.MdiChildren
            If TypeOf f Is T AndAlso Not f.IsDisposed Then Return CType(f, T)
        Next
        Return Nothing
    End Function
End Module
