' Checks codes typed on the form against lookup tables and fills combo boxes from query results.
' Each helper opens a connection through Conn, runs one query, reads the result and closes the
' connection again. The connection and dataset are kept in the shared form-level SqlConn and
' sSQLrec fields, so these calls must not overlap. The validators accept an empty code and return
' False when any exception occurs.
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class frmSHBE
    Inherits System.Windows.Forms.Form

    Private WithEvents Label25 As System.Windows.Forms.Label
    Private WithEvents txDseq As System.Windows.Forms.TextBox
    Private WithEvents Label24 As System.Windows.Forms.Label

    ''' <summary>
    ''' Returns True for an empty code or when the code matches a trans_code in mode_of_transport.
    ''' </summary>
    Private Function ValidateModeoftran(ByVal CN As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            Dim sSQL As String
            Dim recCount As Integer

            If CN = "" Then
                ValidateModeoftran = True
            Else
                ' The code is trimmed and each single quote is doubled, so O'B is sent as 'O''B'.
                sSQL = "Select * From mode_of_transport Where trans_code = '" & Replace(Trim(CN), "'", "''") & "'"

                ' Any positive return from SelectData counts as a match.
                recCount = Conn.SelectData(sSQL, "cnt", SqlConn)

                If recCount > 0 Then
                    ValidateModeoftran = True
                Else
                    ValidateModeoftran = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateModeoftran = False
            ' CloseConnection runs here as well, even if the exception came from OpenConnection
            ' itself.
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Appends strWhere to str_sql as given, so the caller must supply the spacing and WHERE
    ''' keyword. Returns the Show column of the first row, or an empty string when there are no
    ''' rows.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim re_val As String = ""
        Dim str As String = str_sql & strWhere

        SqlConn = Conn.OpenConnection("")

        ' This overwrites the shared sSQLrec and dt fields.
        sSQLrec = Conn.SelectDataset(str, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)

        If dt.Rows.Count > 0 Then
            re_val = dt.Rows(0)("Show").ToString
        End If

        Conn.CloseConnection(SqlConn)

        Return re_val
    End Function

    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Conn.CloseConnection(SqlConn)

            ' The combo box is bound only when rows come back, so an empty result leaves its
            ' earlier list in place.
            If sSQLrec.Tables(table_name).Rows.Count > 0 Then
                With cb_name
                    .DataSource = sSQLrec.Tables(table_name)
                    .DisplayMember = display_name
                    .ValueMember = value_name
                    .DropDownWidth = 300
                End With
            End If

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt As New DataTable

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            dt = sSQLrec.Tables(table_name)

            ' Each row overwrites Text, so only the last row's value remains; with no rows the
            ' text is unchanged.
            For Each row As DataRow In dt.Rows
                cb_name.Text = row(display_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dt As New DataTable

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            dt = sSQLrec.Tables(table_name)

            For Each row As DataRow In dt.Rows
                cb_name.Text = row(display_name).ToString
                ' The text box is paired with the combo box, and it also ends up holding the last
                ' row's value.
                txt_name.Text = row(value_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    '*** Control Key down of Dropdown box
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            ' Key codes below Space close the list (Tab 9, Enter 13, Escape 27). Any other key
            ' opens it if it is not already open, including the arrows (Left 37).
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            Else
                If Not .DroppedDown Then DropList(cbo, True)
            End If
        End With
    End Function

    Private Function ValidatePort(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            Dim sSQL As String
            Dim recCount As Integer

            If Port = "" Then
                ValidatePort = True
            Else
                ' Unlike ValidateModeoftran, this does not trim the code, so leading or trailing
                ' spaces become part of the match.
                sSQL = "Select * From port Where port_code = '" & Replace(Port, "'", "''") & "'"

                recCount = Conn.SelectData(sSQL, "cnt", SqlConn)

                If recCount > 0 Then
                    ValidatePort = True
                Else
                    ValidatePort = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidatePort = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

End Class
