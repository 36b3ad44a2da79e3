Imports System.Linq
Imports System.Threading
Imports ZenneLin

' Issue 15: drop-down lists of two items (which hung under Mono) and of one item (which threw) opened
' again once they hold a text, as a person reopens a list to check or change what it shows.
Public Class DropDownTests
    Private Const AGENT As String = "ZLDDAG"
    Private Const AGENT_TAX As String = "0105500000505"
    Private Const OPER As String = "ZLDDOP"
    Private Const OPER_TAX As String = "0105500000606"
    Private Const PKG As String = "ZD"

    ' Runs steps on the UI thread; steps that do not end within 20 s (a list search that never returns)
    ' are aborted there, so the test fails and the rest of the suite goes on.
    Private Sub RunOrAbort(ByVal steps As Action)
        Dim hung As Boolean = False
        UI.Run(Sub()
                   Dim uiThread = Thread.CurrentThread
                   Dim watch As New Threading.Timer(Sub(s)
                                                        hung = True
                                                        uiThread.Abort()
                                                    End Sub, Nothing, 20000, Timeout.Infinite)
                   Try
                       steps()
                   Catch ex As Exception When hung
                       Thread.ResetAbort()
                   Finally
                       watch.Dispose()
                   End Try
               End Sub)
        Assert.False(hung, "a step did not end within 20 s")
    End Sub

    ' SAOPER import with exactly two ship agents: the Container Operator list is picked from, then
    ' opened again (it holds the operator's name, which is not a tax id, so nothing is reselected),
    ' the operator picked again and the line saved.
    <Fact>
    Public Sub SaoperOperatorListOfTwoAgentsOpenedAgain()
        App.Start()
        modGParam.sReferenceNo = ""
        Dim agents = App.Query("Select * From shipagent")
        Dim f As frmSOAMAN = Nothing
        Try
            App.Exec("Delete From shipagent")
            Dim company = ProfileCompany()
            ShipAgent(OPER, "ZL DROPDOWN OPERATOR", OPER_TAX, "000006")
            Assert.Equal("2", Scalar("Select count(*) From shipagent Where tax_id is not null"))
            Callsign("ZLDD01", "ZL DROPDOWN STAR", "ZLCOMPANY")
            Port("THZDD", "ZL DROPDOWN PORT")
            App.Exec("Delete From RFPKG Where G_UNITC = '" & PKG & "'")
            Assert.True(App.Exec("Insert Into RFPKG (G_UNITC, G_UNITN) Values ('" & PKG & "','ZL PACKAGE " & PKG & "')"))
            App.Exec("Delete From mman_bl_edi Where callsign = 'ZLDD01'")
            App.Exec("Delete From mman_edi Where callsign = 'ZLDD01'")
            Dim arrival As New Date(2031, 6, 3, 9, 0, 0)
            VesselRow(900501, "ZLDD01", "D501N", arrival, "23", "THZDD", "ZLCOMPANY", company, "ZLRCV0000501")
            f = App.OpenFromMenu(Of frmSOAMAN)(App.Main.ShipAgentOperatorToolStripMenuItem)
            OnSelectVessel(arrival, "D501N")
            UI.ClearMessages()
            RunOrAbort(Sub()
                           f.btVessel.PerformClick()
                           f.txRCVNo.Text = "ZLRCV0000501"
                           PickFromList(f.cbOperator, "ZL DROPDOWN OPERATOR")
                           PickFromList(f.cbOperator, "ZL DROPDOWN OPERATOR")
                           Assert.Equal(2, f.cbOperator.Items.Count)
                           Raise(f.cbOperator, "LostFocus")
                           TypeAndLeave(f.txGross, "300")
                           TypeAndLeave(f.cbGUnit, "KGM")
                           TypeAndLeave(f.txPackage, "12")
                           PickFromList(f.cbPUnit, PKG)
                           Raise(f.cbPUnit, "Leave")
                           TypeAndLeave(f.txNOHbl, "1")
                           TypeAndLeave(f.txNOCont, "1")
                           f.btSave.PerformClick()
                       End Sub)
            Assert.Contains("Update Success", UI.AllMessages())
            Dim refNo = UI.RunGet(Function() f.txRefNo.Text)
            Assert.Equal(OPER_TAX, Scalar("Select container_opt_tax_id From mman_bl_edi Where reference_no = '" & refNo & "'"))
        Finally
            If f IsNot Nothing Then UI.Run(Sub() f.Close())
            App.Exec("Delete From shipagent")
            For Each r As DataRow In agents.Rows
                Dim vals As New List(Of String)
                For Each c As DataColumn In agents.Columns
                    vals.Add(If(IsDBNull(r(c)), "NULL", "'" & r(c).ToString().Replace("'", "''") & "'"))
                Next
                App.Exec("Insert Into shipagent (" & String.Join(", ", agents.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)) & ") Values (" & String.Join(", ", vals) & ")")
            Next
        End Try
    End Sub

    ' CUSREP import on the seeded masters: Message Function and Type of Transport each list one item;
    ' both lists are opened once they hold their value, and the schedule is saved with them.
    <Fact>
    Public Sub CusrepOneItemListsOpenedWithTheirValue()
        App.Start()
        modGParam.sReferenceNo = ""
        ShipAgent(AGENT, "ZL DROPDOWN AGENT", AGENT_TAX, "000005")
        Callsign("ZLDD02", "ZL DROPDOWN MOON", AGENT)
        Port("THZDE", "ZL DROPDOWN BAY")
        Berth("ZDB1", "ZL DROPDOWN BERTH")
        App.Exec("Delete From cusrep_det_edi Where reference_no In (Select reference_no From cusrep_edi Where callsign = 'ZLDD02')")
        App.Exec("Delete From cusrep_edi Where callsign = 'ZLDD02'")
        Dim arrival As New Date(2031, 6, 4, 7, 0, 0)
        VesselRow(900502, "ZLDD02", "D502S", arrival, "23", "THZDE", AGENT, AGENT_TAX, "")
        Dim f = App.OpenFromMenu(Of frmCusrep)(App.Main.VesselScheduleToolStripMenuItem1)
        OnSelectVessel(arrival, "D502S")
        UI.ClearMessages()
        Try
            RunOrAbort(Sub()
                           f.btnVessel.PerformClick()
                           PickFromList(f.cbModTran, "1 |")
                           Raise(f.cbModTran, "Leave")
                           PickFromList(f.cbMessage, "2 |")
                           Assert.Equal(1, f.cbMessage.Items.Count)
                           PickFromList(f.cbTypeTran, "11 |")
                           Assert.Equal(1, f.cbTypeTran.Items.Count)
                           Raise(f.cbTypeTran, "Leave")
                           f.txMaster.Text = "ZL MASTER"
                           TypeAndLeave(f.txLastport, "THZDE")
                           TypeAndLeave(f.txNextport, "THZDE")
                           TypeAndLeave(f.txBerthNo, "ZDB1")
                           TypeAndLeave(f.txGWeight, "800")
                           TypeAndLeave(f.cbUnit, "KGM")
                           f.btnSave.PerformClick()
                       End Sub)
            Assert.Contains("Update Success", UI.AllMessages())
            Dim h = App.Query("Select * From cusrep_edi Where callsign = 'ZLDD02'")
            Assert.Equal(1, h.Rows.Count)
            Assert.Equal("11", h.Rows(0)("type_of_transport").ToString())
            Assert.Equal("2", Scalar("Select message_function From cusrep_det_edi Where reference_no = '" & h.Rows(0)("reference_no").ToString() & "'"))
        Finally
            UI.Run(Sub() f.Close())
        End Try
    End Sub
End Class
