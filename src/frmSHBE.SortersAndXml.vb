Imports eman
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Class frmSHBE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compares two ListViewItems by the text of one column with String.Compare, which is
    ''' case-sensitive and uses the current culture. The column must exist in both items.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        Private col As Integer

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim returnVal As Integer = -1
            returnVal = [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function

    End Class

    ''' <summary>
    ''' Sorts by one column, as decimals when the text parses, otherwise as case-insensitive text,
    ''' in the direction set by Order.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer

        Private ColumnToSort As Integer
        Private OrderOfSort As SortOrder
        Private ObjectCompare As CaseInsensitiveComparer
        Public Sub New()
            ' Initialize the column to '0'.
            ColumnToSort = 0

            ' Initialize the sort order to 'none'.
            OrderOfSort = SortOrder.None

            ' Initialize the CaseInsensitiveComparer object.
            ObjectCompare = New CaseInsensitiveComparer()
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

            Dim compareResult As Integer
            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem

            ' Cast the objects to be compared to ListViewItem objects.
            listviewX = CType(x, ListViewItem)
            listviewY = CType(y, ListViewItem)

            Dim xValue As Decimal = Decimal.Zero
            Dim yValue As Decimal = Decimal.Zero

            ' Any exception here leaves compareResult at 0, so that pair counts as equal and the
            ' sort goes on.
            Try
                ' Both texts must parse to take the numeric path. Numbers then sort by value, so 9 comes
                ' before 10, where a text compare would put 10 first.
                If Decimal.TryParse(listviewX.SubItems(ColumnToSort).Text, xValue) AndAlso Decimal.TryParse(listviewY.SubItems(ColumnToSort).Text, yValue) Then
                    compareResult = Decimal.Compare(xValue, yValue)
                Else
                    ' Perform the default comparison, which is a String compare
                    compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
                End If
            Catch ex As Exception

            End Try


            ' Determine whether the sort order is descending.
            If (OrderOfSort = SortOrder.Ascending) Then
                ' Return the normal comparison result.
                Return compareResult
            ElseIf (OrderOfSort = SortOrder.Descending) Then
                ' Return the inverse of the comparison result.
                Return (-compareResult)
            Else
                ' Return '0' to indicate that they are equal.
                Return 0
            End If

        End Function


        Public Property SortColumn() As Integer
            Set(ByVal Value As Integer)
                ColumnToSort = Value
            End Set
            Get
                Return ColumnToSort
            End Get
        End Property

        Public Property Order() As SortOrder
            Get
                Return OrderOfSort
            End Get

            Set(ByVal Value As SortOrder)
                OrderOfSort = Value
            End Set
        End Property

    End Class

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExXMLData.Click, btExResData.Click
        If txRefNo.Text = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ Export XML File ")
            Exit Sub
        End If

        If Me.lsDetail.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If
        ' sXML stays True through btExport_Click and the steps after it. The Catch lets it
        ' return to False even when the export fails.
        sXML = True
        Call btExport_Click(sender, e)

        Dim DS As DataSet = New DataSet
        Dim DT As DataTable = New DataTable

        Dim sRefNo As String = ""
        Dim sDesc As String = ""
        Dim sNex As String = ""
        Dim sFrDate As String = ""
        Dim sXMLOutputPath As String = ""

        Try

            SqlConn = Conn.OpenConnection("")
            Try
                Dim sql As String
                sql = "select * from Profile "

                DS = Conn.SelectDataset(sql, "Profile", SqlConn)
                DT = DS.Tables("Profile")
                ' Each Profile row overwrites both paths, so with several rows the last one wins.
                For Each Dr As DataRow In DT.Rows
                    in_path = Dr("rmman_xml_file").ToString

                    If Not Dr("pathXMLFile").ToString = "" Then 'Export XML to dir default
                        sXMLOutputPath = Dr("pathXMLFile").ToString
                    Else 'customize dir
                        sXMLOutputPath = sPathXML
                    End If
                Next
            Finally
                Conn.CloseConnection(SqlConn)
            End Try

            Dim NewConv As New XML_Converter
            Call NewConv.GenFlateToXML("RMMAN", in_path, sXMLOutputPath, sRefNo, sDesc, sNex, sFrDate, "", "")

            ' The flat file is deleted only after GenFlateToXML has read it. A throw from the
            ' conversion skips the delete.
            Kill(in_path)

            MsgBox("Export XML File To : " & sXMLOutputPath & " " & "Already")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        sXML = False
    End Sub

    Private Sub btImResData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImResData.Click
        ' The flag is set only while the dialog is open and cleared once it closes. The dialog takes
        ' its document type from sDoctypeRef and stores under sReferenceNo, as for Import XML Data.
        sRMMANImportFG = "RESPONSE"
        sDoctypeRef = cbDoctype.Text
        sReferenceNo = txRefNo.Text
        frmImportXML.ShowDialog()
        sRMMANImportFG = ""

        ' An empty sReferenceNo leaves the screen as it was.
        If Not sReferenceNo = "" Then
            Call SetDataToUI(sReferenceNo)
            Call Set_DataGrid(sReferenceNo, "")

        End If
    End Sub

End Class
