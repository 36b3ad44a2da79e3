Imports System.Linq
Imports System.Reflection
Imports ZenneLin

' Steps the Master Sea Cargo (MMAN) and Container List (CLIS) tests share, beside DocFormSteps': what a
' person does with the mouse and keyboard that PerformClick does not cover (opening a drop-down list,
' clicking or double-clicking a list row), the master rows a document needs, and the files the forms
' write. Many of these forms' controls are Private, so they are reached by name.
Public MustInherit Class ManifestSteps

    ' A control of a form by its name (Friend or Private).
    Protected Shared Function Ctl(ByVal owner As Object, ByVal name As String) As Control
        Return UI.Field(Of Control)(owner, name)
    End Function

    Protected Shared Function Btn(ByVal owner As Object, ByVal name As String) As Button
        Return CType(Ctl(owner, name), Button)
    End Function

    Protected Shared Function Cbo(ByVal owner As Object, ByVal name As String) As ComboBox
        Return CType(Ctl(owner, name), ComboBox)
    End Function

    Protected Shared Function Lv(ByVal owner As Object, ByVal name As String) As ListView
        Return CType(Ctl(owner, name), ListView)
    End Function

    Protected Shared Sub Click(ByVal owner As Object, ByVal name As String)
        Btn(owner, name).PerformClick()
    End Sub

    ' Raises a protected On<Event> of a control, as the mouse or keyboard does.
    Protected Shared Sub Raise(ByVal ctrl As Control, ByVal eventName As String, Optional ByVal args As EventArgs = Nothing)
        Dim m = ctrl.GetType().GetMethod("On" & eventName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {If(args, EventArgs.Empty).GetType()}, Nothing)
        If m Is Nothing Then m = ctrl.GetType().GetMethod("On" & eventName, BindingFlags.NonPublic Or BindingFlags.Instance)
        m.Invoke(ctrl, New Object() {If(args, EventArgs.Empty)})
    End Sub

    ' Opens a combo's list (its DropDown handler loads it) and picks the item whose value is code.
    Protected Shared Sub PickValue(ByVal cb As ComboBox, ByVal code As String)
        Raise(cb, "DropDown")
        cb.SelectedValue = code
        If cb.SelectedIndex < 0 OrElse Convert.ToString(cb.SelectedValue) <> code Then
            Throw New InvalidOperationException(code & " not in the list of " & cb.Name & " (" & cb.Items.Count & " items)")
        End If
        App.Pick(cb, cb.SelectedIndex)
    End Sub

    ' Selects the list row whose sub-item at col equals value and returns it.
    Protected Shared Function SelectRow(ByVal lv As ListView, ByVal col As Integer, ByVal value As String) As ListViewItem
        For Each it As ListViewItem In lv.SelectedItems.Cast(Of ListViewItem)().ToArray()
            If it.SubItems(col).Text <> value Then it.Selected = False
        Next
        For Each it As ListViewItem In lv.Items
            If it.SubItems(col).Text = value Then
                it.Selected = True
                it.Focused = True
                Return it
            End If
        Next
        Throw New InvalidOperationException(value & " not listed in " & lv.Name & " (" & lv.Items.Count & " rows)")
    End Function

    ' A click on a list row.
    Protected Shared Function ClickRow(ByVal lv As ListView, ByVal col As Integer, ByVal value As String) As ListViewItem
        Dim it = SelectRow(lv, col, value)
        Raise(lv, "Click")
        Return it
    End Function

    ' Ticks the list row whose sub-item at col equals value.
    Protected Shared Sub Tick(ByVal lv As ListView, ByVal col As Integer, ByVal value As String)
        For Each it As ListViewItem In lv.Items
            If it.SubItems(col).Text = value Then
                it.Checked = True
                Return
            End If
        Next
        Throw New InvalidOperationException(value & " not listed in " & lv.Name)
    End Sub

    ' Master rows (each is entered on its own master form; here they are arranged directly; the ship
    ' agent and port rows are DocFormSteps').
    Protected Shared Sub Callsign(ByVal cs As String, ByVal vessel As String, ByVal agentCode As String)
        App.Exec("Delete From callsign Where callsign = '" & cs & "'")
        Assert.True(App.Exec("Insert Into callsign (callsign, vessel, shipagent_code, type_transport, nationality) Values ('" &
                             cs & "','" & vessel & "','" & agentCode & "','11','TH')"))
    End Sub

    Protected Shared Sub Shed(ByVal code As String, ByVal name As String)
        App.Exec("Delete From port_lodgement Where lodgement_code = '" & code & "'")
        Assert.True(App.Exec("Insert Into port_lodgement (lodgement_code, lodgement_name) Values ('" & code & "','" & name & "')"))
    End Sub

    ' A code row of a lookup table, added when the code is not there yet.
    Protected Shared Sub LookupCode(ByVal table As String, ByVal codeCol As String, ByVal descCol As String, ByVal value As String, ByVal desc As String)
        If Scalar("Select count(*) From " & table & " Where " & codeCol & " = '" & value & "'") = "0" Then
            Assert.True(App.Exec("Insert Into " & table & " (" & codeCol & ", " & descCol & ") Values ('" & value & "','" & desc & "')"))
        End If
    End Sub

    Protected Shared Sub Customer(ByVal code As String, ByVal type As String, ByVal name As String, ByVal address As String, ByVal country As String)
        App.Exec("Delete From customer Where cust_code = '" & code & "'")
        Assert.True(App.Exec("Insert Into customer (cust_code, cust_type, cust_name, cust_address, district, sub_province, province, post_code, cust_country) Values ('" &
                             code & "','" & type & "','" & name & "','" & address & "','DISTRICT','SUBPROV','PROVINCE','10110','" & country & "')"))
    End Sub

    ' A vessel schedule row as Manifest Schedule saves it.
    Protected Shared Sub VesselRow(ByVal seq As Integer, ByVal cs As String, ByVal voy As String, ByVal arrival As Date, ByVal proc As String,
                                   ByVal agentCode As String, ByVal agentTax As String, ByVal rcv As String)
        App.Exec("Delete From vessel_edi Where seq_no = " & seq)
        Assert.True(App.Exec("Insert Into vessel_edi (seq_no, voyage, callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_code, shipagent_tax_id, " &
                             "shipagent_branch, vessel, type_of_transport, user_id, received_ctrn_no, berth_no, last_user, last_update) Values (" &
                             seq & ",'" & voy & "','" & cs & "','" & arrival.ToString("yyyy-MM-dd HH:mm:ss") & "','" & proc & "','THZMA','" & agentCode & "','" &
                             agentTax & "','000001','" & cs & " VESSEL','11','ZLXMLUSER','" & rcv & "','B1','admin', getdate())"))
    End Sub

    ' A vessel schedule (CUSREP) with its received control number, as the customs answer leaves it.
    Protected Shared Sub CusrepRow(ByVal refNo As String, ByVal cs As String, ByVal voy As String, ByVal arrival As Date, ByVal proc As String, ByVal rcv As String)
        App.Exec("Delete From cusrep_det_edi Where reference_no = '" & refNo & "'")
        App.Exec("Delete From cusrep_edi Where reference_no = '" & refNo & "'")
        Assert.True(App.Exec("Insert Into cusrep_edi (reference_no, received_ctrn_no, processing_indicator, callsign, voyage, arrival_date, shipagent_tax_id) Values ('" &
                             refNo & "','" & rcv & "','" & proc & "','" & cs & "','" & voy & "','" & arrival.ToString("yyyy-MM-dd HH:mm:ss") & "','')"))
        Assert.True(App.Exec("Insert Into cusrep_det_edi (reference_no, voyage, arrival_date, port_of_discharge) Values ('" &
                             refNo & "','" & voy & "','" & arrival.ToString("yyyy-MM-dd HH:mm:ss") & "','THZMA')"))
    End Sub

    ' frmSelectVessel, as a person uses it: dates around the arrival, List, pick the voyage, OK.
    Protected Shared Sub OnSelectVessel(ByVal arrival As Date, ByVal voyage As String)
        UI.OnDialog("frmSelectVessel", Sub(f)
                                           Dim d = CType(f, frmSelectVessel)
                                           d.dtpArrival.Value = arrival.Date
                                           d.dtpTo.Value = arrival.Date
                                           d.btList.PerformClick()
                                           SelectRow(d.lsVessel, 1, voyage)
                                           d.btOk.PerformClick()
                                       End Sub)
    End Sub

    ' frmSelectdata, as a person uses it: the reference typed, List, pick it, OK.
    Protected Shared Sub OnSelectData(ByVal refNo As String, Optional ByVal arrival As Date = Nothing)
        UI.OnDialog("frmSelectdata", Sub(f)
                                         Dim d = CType(f, frmSelectdata)
                                         d.cbRefno.Text = refNo
                                         If arrival <> Nothing Then
                                             d.dtpArrival.Value = arrival.Date
                                             d.dtpTo.Value = arrival.Date
                                         End If
                                         d.btList.PerformClick()
                                         SelectRow(d.lsSelect, 1, refNo)
                                         d.btOk.PerformClick()
                                     End Sub)
    End Sub

    ' fromPort: the code typed, Search, pick it, OK.
    Protected Shared Sub OnPickPort(ByVal code As String)
        UI.OnDialog("fromPort", Sub(f)
                                    Dim d = CType(f, fromPort)
                                    d.txCode.Text = code
                                    d.txName.Text = ""
                                    d.btSearch.PerformClick()
                                    SelectRow(d.lsPort, 1, code)
                                    d.btOk.PerformClick()
                                End Sub)
    End Sub

    ' A flat-file path of the profile (relative to the exe folder, the current folder).
    Protected Shared Function FlatFile(ByVal column As String) As String
        Dim p = Scalar("Select " & column & " From profile")
        Return IO.Path.Combine(UI.AppDir, p.Replace("\", IO.Path.DirectorySeparatorChar))
    End Function

    ' The flat-file path of a profile column and the EDI folder, as Profile Setting stores them, with
    ' "/" for "\": under Mono, MONO_IOMAP maps "\" when a file is opened but not in File.Exists or
    ' when a folder is made, so with "Txt\MMAN95.TXT" every writer's "Exists then append, else write"
    ' starts the file anew on each line (and the start's MkDir("Txt\") makes a folder named "Txt\").
    Protected Shared Sub FlatFolder(ByVal column As String, ByVal path As String)
        If Scalar("Select " & column & " From profile").Contains("\") Then App.Exec("Update profile Set " & column & " = '" & path & "'")
        If String.IsNullOrEmpty(Scalar("Select pathEDIFile From profile")) Then App.Exec("Update profile Set pathEDIFile = 'EDIFile/'")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FlatFile(column)))
    End Sub

    ' The Export XML files (.xml) of a reference, in the program's XML folder (Profile.pathXMLFile or the
    ' XMLFile folder beside the exe).
    Protected Shared Function XmlFiles(ByVal docName As String, ByVal refNo As String) As String()
        Dim dir = Scalar("Select pathXMLFile From profile")
        If String.IsNullOrEmpty(dir) Then dir = IO.Path.Combine(UI.AppDir, "XMLFile") Else dir = IO.Path.Combine(UI.AppDir, dir.Replace("\", IO.Path.DirectorySeparatorChar))
        If Not IO.Directory.Exists(dir) Then Return New String() {}
        Return IO.Directory.GetFiles(dir, "ebxml_" & docName & "_" & refNo & "_*").Where(Function(f) f.EndsWith(".xml", StringComparison.OrdinalIgnoreCase)).ToArray()
    End Function

    ' Removes the Export XML files an earlier test run left for a reference (the reference numbers
    ' start again with each fresh database, the exe folder stays).
    Protected Shared Sub ClearXml(ByVal docName As String, ByVal refNo As String)
        For Each f In XmlFiles(docName, refNo)
            IO.File.Delete(f)
        Next
    End Sub

    ' The EDI/PAT file the forms write (Profile.pathEDIFile or the EDIFile folder beside the exe).
    Protected Shared Function EdiFile(ByVal name As String) As String
        Dim dir = Scalar("Select pathEDIFile From profile")
        If String.IsNullOrEmpty(dir) Then dir = IO.Path.Combine(UI.AppDir, "EDIFile") Else dir = IO.Path.Combine(UI.AppDir, dir.Replace("\", IO.Path.DirectorySeparatorChar))
        Return IO.Path.Combine(dir, name)
    End Function

    ' Reopens a document as a person does from mainscreen (Main Screen menu): its tab, the document
    ' type, the callsign, Search, then a double-click on the reference.
    Protected Shared Sub ReopenFromMainscreen(ByVal docType As String, ByVal cs As String, ByVal arrival As Date, ByVal refNo As String, ByVal import As Boolean)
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
    Protected Shared Function Child(Of T As Form)() As T
        Return UI.RunGet(Function()
                             For Each f In App.Main.MdiChildren
                                 If TypeOf f Is T AndAlso Not f.IsDisposed Then Return CType(f, T)
                             Next
                             Return Nothing
                         End Function)
    End Function

    ' An open top-level form of a type (the report forms the Print buttons show).
    Protected Shared Function OpenForm(ByVal typeName As String) As Form
        Return UI.RunGet(Function()
                             For Each f As Form In Application.OpenForms
                                 If f.GetType().Name = typeName AndAlso f.Visible Then Return f
                             Next
                             Return CType(Nothing, Form)
                         End Function)
    End Function
End Class
