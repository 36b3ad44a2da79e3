''' <summary>
''' Lets the user pick a port from a list read from the port table and passes the chosen code back
''' through modGParam.sPort. On load, the list is narrowed to codes starting with
''' modGParam.sPortcase. The search button builds a new filter from the code and name boxes.
''' Clicking or selecting a row copies its code and name into those boxes. OK, or Enter in the list,
''' stores the code box text and Cancel stores an empty string, and each then closes the form.
''' </summary>
Public Class fromPort
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim sSQLrec As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' Builds each item with a blank first column, so code and name land in subitems 1 and 2, which
    ''' the list handlers read. The connection is closed on both the success and error paths.
    ''' </summary>
    Private Sub Setdata_Grid(ByVal swhere As String)
        Try
            Dim sCode As String
            Dim sName As String
            ' Cleared first so each search replaces the list rather than adding to it.
            lsPort.Items.Clear()
            modGParam.SqlConn = Conn.OpenConnection("")
            sCode = ""
            sName = ""
            Dim StrSql As String = "Select * from port "
            ' swhere is appended straight after the table name, so it must begin with " Where".
            If swhere <> "" Then StrSql += swhere
            StrSql += " Order By port_code"
            sSQLrec = Conn.SelectDataset(StrSql, "port", modGParam.SqlConn)
            dt = sSQLrec.Tables("port")
            For Each dr In dt.Rows
                sCode = dr.Item("port_code").ToString
                sName = dr.Item("port_name").ToString
                AnyData = New String() {"", sCode, sName}
                wItem = New ListViewItem(AnyData)
                lsPort.Items.Add(wItem)
            Next
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub fromPort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sWhere As String = ""
        If modGParam.sPortcase <> "" Then
            ' Doubling quotes turns O'Hare into O''Hare inside the literal, and the trailing %
            ' makes this a prefix match on the code.
            sWhere = " Where port_code like '" & Replace(modGParam.sPortcase, "'", "''") & "%'"
        End If
        Setdata_Grid(sWhere)
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        Dim sWhere As String = ""
        If txCode.Text <> "" Then
            sWhere = " Where port_code like '" & Replace(txCode.Text, "'", "''") & "%'"
        End If
        If txName.Text <> "" Then
            If sWhere = "" Then
                ' The name matches anywhere because of the % on both sides, unlike the code's
                ' prefix match.
                sWhere = " Where port_name like '%" & Replace(txName.Text, "'", "''") & "%'"
            Else
                ' When both boxes are filled, the two conditions are joined with "and".
                sWhere += " and port_name like '%" & Replace(txName.Text, "'", "''") & "%'"
            End If
        End If
        Setdata_Grid(sWhere)
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        modGParam.sPort = ""
        Me.Close()
    End Sub

    Private Sub lsPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsPort.Click

        If lsPort.SelectedItems.Count > 0 Then
            txCode.Text = lsPort.SelectedItems(0).SubItems(1).Text
            txName.Text = lsPort.SelectedItems(0).SubItems(2).Text
        End If

    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' Returns the code box text, whether it was typed or copied from the list.
        modGParam.sPort = txCode.Text
        Me.Close()
    End Sub

    Private Sub lsPort_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsPort.ItemSelectionChanged

        ' This event also fires when an item is deselected, and the boxes then take that item's
        ' values.
        txCode.Text = lsPort.Items(e.ItemIndex).SubItems(1).Text
        txName.Text = lsPort.Items(e.ItemIndex).SubItems(2).Text

    End Sub

    Private Sub lsPort_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lsPort.KeyDown
        If e.KeyCode = Keys.Enter Then
            btOk_Click(sender, e)
        End If
    End Sub
End Class
