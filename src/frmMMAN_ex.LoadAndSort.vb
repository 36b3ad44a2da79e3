Imports System.Drawing.Printing
Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        UpdateSeqNo_columnClick()

    End Sub

    Private Sub frmMMAN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)

        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)
        End If

        ' Disabled whether or not a reference was loaded.
        btFreight.Enabled = False
        ' Cleared after use so the pending reference is loaded only once, and a later load with it
        ' still empty skips the fill.
        sReferenceNo = ""

    End Sub

    Private Sub txBlSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txBlSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the same handler as the search button, passing the text box as sender.
            btSearch_Click(sender, e)
        End If
    End Sub

    Private Sub lsSubDet_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsSubDet.ColumnClick
        lsSubDet.ListViewItemSorter = lvwColumnSorter

        ' Determine whether the column is the same as the last column clicked.
        If e.Column = lvwColumnSorter.SortColumn Then
            ' Reverse the current sort direction for this column.
            If lvwColumnSorter.Order = SortOrder.Ascending Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            ' A newly chosen column always starts ascending.
            lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        lsSubDet.Sort()

    End Sub

End Class
