Imports System.Data.SqlClient

''' <summary>
''' Tariff picker: lists tariff and statistical codes from REFTRS. OK returns the chosen tariff code
''' in modGParam.sTariff and its stat code in sStat; Cancel clears both.
''' </summary>
Public Class select_tariff
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim sSQLrec As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem

    ''' <summary>
    ''' Lists the rows whose tariff code starts with sCode and, when sName is given, whose
    ''' description contains it.
    ''' </summary>
    Private Sub Setdata_Grid(ByVal sCode As String, ByVal sName As String)
        Try
            lsTariff.Items.Clear()
            modGParam.SqlConn = Conn.OpenConnection("")
            Dim StrSql As String = "Select TAR_CL, TAR_ST, THAIDESCR, ENGDESCR from REFTRS Where TAR_CL like @TAR_CL"
            If sName <> "" Then StrSql += " and (ENGDESCR like @DESCR or THAIDESCR like @DESCR)"
            StrSql += " Order By TAR_CL, TAR_ST"
            Dim cmd As New SqlCommand(StrSql, modGParam.SqlConn)
            cmd.Parameters.AddWithValue("@TAR_CL", sCode & "%")
            If sName <> "" Then cmd.Parameters.AddWithValue("@DESCR", "%" & sName & "%")
            sSQLrec = New DataSet
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(sSQLrec, "REFTRS")
            dt = sSQLrec.Tables("REFTRS")
            For Each dr In dt.Rows
                ' The first cell is empty because the first column has width 0; the code, stat code
                ' and description sit at SubItems(1) to (3).
                AnyData = New String() {"", dr.Item("TAR_CL").ToString, dr.Item("TAR_ST").ToString, dr.Item("ENGDESCR").ToString & " " & dr.Item("THAIDESCR").ToString}
                wItem = New ListViewItem(AnyData)
                lsTariff.Items.Add(wItem)
            Next
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
            MessageBox.Show(ex.Message, "ZenneLin")
        End Try
    End Sub

    Private Sub select_tariff_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caller hands over the current tariff code in sTariff; the list starts at it.
        txCode.Text = modGParam.sTariff
        txName.Text = ""
        Setdata_Grid(txCode.Text, "")
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        Setdata_Grid(Trim(txCode.Text), Trim(txName.Text))
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' The caller reads the tariff code from sTariff and the stat code from sStat; with no
        ' row selected both are cleared, which the caller takes as nothing picked.
        If lsTariff.SelectedItems.Count > 0 Then
            modGParam.sTariff = lsTariff.SelectedItems(0).SubItems(1).Text
            modGParam.sStat = lsTariff.SelectedItems(0).SubItems(2).Text
        Else
            modGParam.sTariff = ""
            modGParam.sStat = ""
        End If
        Me.Close()
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        modGParam.sTariff = ""
        modGParam.sStat = ""
        Me.Close()
    End Sub

    Private Sub lsTariff_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsTariff.DoubleClick
        btOk_Click(sender, e)
    End Sub

    Private Sub lsTariff_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lsTariff.KeyDown
        If e.KeyCode = Keys.Enter Then
            btOk_Click(sender, e)
        End If
    End Sub
End Class
