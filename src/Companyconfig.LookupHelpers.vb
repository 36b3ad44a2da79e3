' Lookup helpers for the Companyconfig form that validate a country code and fill ComboBox and
' TextBox controls from database queries. Each helper opens SqlConn through Conn, runs its query,
' uses the result and closes SqlConn again. SqlConn and sSQLrec are reassigned by every helper
' rather than declared locally, so calls must not overlap.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class Companyconfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty code counts as valid; otherwise the result is True only when at least one country
    ''' row matches, and any exception returns False. Quotes are doubled, so O'X is sent as O''X.
    ''' </summary>
    Private Function Validatecountry(ByVal CN As String) As Boolean
        Try
            ' The connection is opened even for an empty code, so both paths close it.
            SqlConn = Conn.OpenConnection("")
            If CN = "" Then
                Validatecountry = True
            Else
                Dim strSQLstring As String = "Select * From country Where country_code = '" & CN.Replace("'", "''") & "'"
                Dim iRowcount As Integer = Conn.SelectData(strSQLstring, "cnt", SqlConn)
                If iRowcount > 0 Then
                    Validatecountry = True
                Else
                    Validatecountry = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Validatecountry = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Keys below Space, such as Enter, Tab or Escape, close the list; any other key opens it only
    ''' if it is not already open.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            ElseIf Not .DroppedDown Then
                DropList(cbo, True)
            End If
        End With
    End Function
    ''' <summary>
    ''' strWhere is appended verbatim, so it must carry its own WHERE text. Returns the first row's
    ''' Show column, or "" when no rows match. Exceptions propagate, but Finally still closes the
    ''' connection.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim show_name As String = ""
        Dim str As String = str_sql + strWhere
        SqlConn = Conn.OpenConnection("")
        Try
        sSQLrec = Conn.SelectDataset(str, table_name, SqlConn)
        ' Overwrites the shared dt, not a local one.
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            show_name = dt.Rows(0).Item("Show").ToString
        End If

        Finally
            Conn.CloseConnection(SqlConn)
        End Try
        Return show_name
    End Function
    ''' <summary>
    ''' On any error the exception is swallowed and the combo keeps its previous binding.
    ''' </summary>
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
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            ' Each row overwrites Text, so the last row wins; an empty result leaves Text
            ' unchanged.
            For Each row As DataRow In dt.Rows
                cb_name.Text = row(display_name).ToString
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
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            ' As in Set_Dropdown2, the last row supplies both controls.
            For Each row As DataRow In dt.Rows
                cb_name.Text = row(display_name).ToString
                txt_name.Text = row(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

End Class
