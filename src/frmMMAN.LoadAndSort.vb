Imports ZenneLin.ACC
Imports ZenneLin.SQL
Imports Microsoft.Win32
Imports eman
Imports ZenneLin.CRTL

Imports ZenneLin.modDB
Imports ZenneLin.modGlobal
Imports ZenneLin.modGParam
Imports ZenneLin.modQuery
Imports ZenneLin.modSysCheck
Imports ZenneLin.modValidate
Imports ZenneLin.modSecurity
Imports ZenneLin.modList

Imports ZenneLin.MTDC
Imports ZenneLin.MCCL
Imports ZenneLin.INV
Imports ZenneLin.CLS
Imports ZenneLin.SCANNER

Imports System.Data.SqlClient
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel




Partial Public Class frmMMAN

    Inherits System.Windows.Forms.Form


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        UpdateSeqNo_columnClick()

    End Sub

    Private Sub frmMMAN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)

        ' An empty reference means nothing is pending, and the form opens with no record loaded.
        If sReferenceNo <> "" Then
            Call SetDataToUI(sReferenceNo)
            Call Set_DataGrid(sReferenceNo)
        End If

        ' Disabled whether or not a record was loaded.
        btFreight.Enabled = False
        ' Cleared once used, so a later load of this form only loads a record if a caller sets a
        ' reference again.
        sReferenceNo = ""

    End Sub



    Private Sub txBlSearch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txBlSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The search handler receives the text box as sender, so it must not assume the sender
            ' is the search button.
            btSearch_Click(sender, e)
        End If
    End Sub

    Private Sub lsSubDet_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsSubDet.ColumnClick

        ' Specify the ListView for which the ColumnSorter class
        ' should sort the items.
        lsSubDet.ListViewItemSorter = lvwColumnSorter

        ' Toggle the sort order if the user clicks on the same ColumnHeader.
        If e.Column = lvwColumnSorter.SortColumn Then
            ' Set the sort order to the opposite.
            If lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending Then
                lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Descending
            Else
                lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending
            End If

        Else
            ' Set the sort column to the clicked column, and the
            ' sort order to ascending.

            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending

        End If

        ' Sort.
        lsSubDet.Sort()

    End Sub

End Class
