' Fills and reads combo boxes on the form from database queries, and handles their keystrokes.
' Each loader opens a connection into the form-level SqlConn, keeps the result set in sSQLrec, and
' closes the connection before returning. If an exception is thrown, the loader still closes the
' connection but swallows the error, so the control may keep its old values. FullZeroInt is a
' separate helper that left-pads number strings.
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Math
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports eman.EIcon

Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            ' Keys with codes below Space, such as Enter, Tab and Escape, call DropList with
            ' False. Any other key calls it with True, but only when the list is not already open.
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            Else
                If Not .DroppedDown Then
                    DropList(cbo, True)
                End If
            End If
        End With
    End Function

    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)

        Dim strTemp As String = ""
        ' strWhere is appended directly to str_sql with no separator, so the caller must supply
        ' any leading space.
        Dim str As String = str_sql & strWhere

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(str, table_name, SqlConn)
        ' dt is a shared form-level field, so this overwrites whatever table it held before.
        dt = sSQLrec.Tables(table_name)
        ' Only the first row's "Show" column is returned, so the query must produce that column.
        ' If there are no rows, the result is an empty string.
        If dt.Rows.Count > 0 Then
            strTemp = dt.Rows(0).Item("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)

        Return strTemp
    End Function

    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dtT As DataTable = New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtT = sSQLrec.Tables(table_name)

            Dim rowInsert As DataRow
            ' Each row overwrites Text, so the combo ends up showing the last row's value. If
            ' there are no rows, Text is left unchanged.
            For Each rowInsert In dtT.Rows
                cb_name.Text = rowInsert.Item(display_name).ToString
            Next

            With cb_name
                .ValueMember = display_name
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dtT As DataTable = New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtT = sSQLrec.Tables(table_name)

            Dim rowInsert As DataRow
            For Each rowInsert In dtT.Rows
                cb_name.Text = rowInsert.Item(display_name).ToString
                txt_name.Text = rowInsert.Item(value_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function FullZeroInt(ByVal str_int As String) As String
        Dim strTemp As String = ""
        Dim intLength As Integer

        intLength = Len(str_int)
        ' For "7", Space(3) becomes "000", giving "0007". Input longer than four characters makes
        ' the count negative, which Space rejects with an exception.
        strTemp = Space(4 - intLength).Replace(" ", "0") & str_int

        Return strTemp
    End Function
End Class
