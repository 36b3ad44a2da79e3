' Provides helpers for a shipment form: checking entered codes against lookup tables, zero-padding
' numbers, and filling combo boxes or text boxes from SQL queries. Each helper that reaches the
' database opens a connection into the shared SqlConn field and closes it before returning. Query
' helpers put their results in the shared sSQLrec dataset, and SetCursorDDL also uses the shared
' dt table, so these calls overwrite each other's results. The Validate functions treat an empty
' string as valid and return False when an exception occurs.
Imports System
Imports System.Data.SqlClient
Imports ZenneLin.Conn
Imports ZenneLin.TSPFunct
Imports System.Math
Imports Microsoft.Office.Interop

Partial Public Class frmTSHIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that handlers in the partial class can attach to these controls with
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents txStatCode As System.Windows.Forms.TextBox
    Private WithEvents label84 As System.Windows.Forms.Label
    Private WithEvents label99 As System.Windows.Forms.Label
    Private WithEvents btExport As System.Windows.Forms.Button
    Private WithEvents btEdit As System.Windows.Forms.Button
    Private WithEvents btClose As System.Windows.Forms.Button
    Private WithEvents btSave As System.Windows.Forms.Button
    Private WithEvents btDel As System.Windows.Forms.Button
    Private WithEvents btAdd As System.Windows.Forms.Button
    Private WithEvents btCopyRef As System.Windows.Forms.Button
    Private WithEvents btHSave As System.Windows.Forms.Button
    Private WithEvents Label21 As System.Windows.Forms.Label
    Private WithEvents txStatus As System.Windows.Forms.TextBox
    Private WithEvents btImMMAN As System.Windows.Forms.Button
    Private WithEvents btNew As System.Windows.Forms.Button
    Private WithEvents txProduct As System.Windows.Forms.TextBox
    Private WithEvents Label23 As System.Windows.Forms.Label

    Private Function FullZeroInt(ByVal str_int As String) As String
        Dim rtnstr As String = ""
        Dim lenstr As Integer
        lenstr = Len(str_int)
        ' Prefixes zeros until the result is four characters long, e.g. "7" becomes "0007" and
        ' "123" becomes "0123"; input is expected to be at most four characters.
        rtnstr = Microsoft.VisualBasic.Space(4 - lenstr).Replace(" ", "0") & str_int

        Return rtnstr
    End Function

    Private Function ValidatePort(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            ' An empty code counts as valid, so optional fields pass without a database lookup.
            If Port = "" Then
                ValidatePort = True
            Else
                ' Single quotes are doubled so that a code containing an apostrophe does not break
                ' the SQL string literal.
                Dim sqltxt As String = "Select * From port Where port_code = '" & Port.Replace("'", "''") & "'"
                Dim cnt As Integer = Conn.SelectData(sqltxt, "cnt", SqlConn)
                ' Any positive count from SelectData means the code exists in the port table.
                If cnt > 0 Then
                    ValidatePort = True
                Else
                    ValidatePort = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Any failure, such as a connection or query error, is reported as an invalid code,
            ' and the connection is still closed.
            ValidatePort = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function ValidateShed(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If Port = "" Then
                ValidateShed = True
            Else
                ' Checks the code against lodgement_code in port_lodgement, using the same
                ' empty-is-valid and quote-doubling rules as ValidatePort.
                Dim sqltxt As String = "Select * From port_lodgement Where lodgement_code = '" & Port.Replace("'", "''") & "'"
                Dim cnt As Integer = Conn.SelectData(sqltxt, "cnt", SqlConn)
                If cnt > 0 Then
                    ValidateShed = True
                Else
                    ValidateShed = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateShed = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function ValidateWT(ByVal WT As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If WT = "" Then
                ValidateWT = True
            Else
                ' Only these five unit codes are accepted, compared case-insensitively, so "kgm"
                ' and "KGM" both pass and "LBR" fails.
                If UCase(WT) = "KGM" Or UCase(WT) = "TNE" Or UCase(WT) = "GRM" Or UCase(WT) = "CTM" Or UCase(WT) = "MTQ" Then
                    ValidateWT = True
                Else
                    ValidateWT = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateWT = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function ValidatePack(ByVal pk As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If pk = "" Then
                ValidatePack = True
            Else
                ' A package code is valid only when it matches a unit_code row in the unit table.
                Dim sqltxt As String = "Select * From unit Where unit_code = '" & pk.Replace("'", "''") & "'"
                Dim cnt As Integer = Conn.SelectData(sqltxt, "cnt", SqlConn)
                If cnt > 0 Then
                    ValidatePack = True
                Else
                    ValidatePack = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidatePack = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function DDLshowlist(ByVal cbo As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            ' Keys with codes below Space, such as Enter, Tab, Backspace and Escape, close the
            ' list; any other key opens it only if it is not already dropped down.
            If e.KeyCode < System.Windows.Forms.Keys.Space Then
                ' to hide  
                DropList(cbo, False)

            ElseIf .DroppedDown = False Then
                ' to show  
                DropList(cbo, True)

            End If

        End With
    End Function

    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim tmpstr As String = ""
        ' strWhere is appended directly to str_sql, so it must begin with its own WHERE or AND
        ' keyword and a separating space.
        Dim tmpSQL As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(tmpSQL, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        ' Returns the Show column of the first row only, or an empty string when the query returns
        ' no rows.
        If dt.Rows.Count > 0 Then
            tmpstr = dt.Rows(0).Item("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)
        Return tmpstr
    End Function

    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            ' The connection is closed before binding because the combo box reads from the dataset
            ' already filled in memory.
            Conn.CloseConnection(SqlConn)

            ' Binding the whole table lets the combo box show display_name while SelectedValue
            ' returns value_name.
            cb_name.DataSource = sSQLrec.Tables(table_name)
            cb_name.DisplayMember = display_name
            cb_name.ValueMember = value_name
            cb_name.DropDownWidth = 300
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String)
        Try
            Dim dtb As New DataTable
            Dim dta As DataRow

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtb = sSQLrec.Tables(table_name)
            ' Each row overwrites the combo box text, so the last row returned wins; with no rows
            ' the text is left unchanged.
            For Each dta In dtb.Rows

                cb_name.Text = dta.Item(display_name).ToString
            Next

            With cb_name
                .ValueMember = display_name
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String, ByVal txt_name As System.Windows.Forms.TextBox, ByVal value_name As String)
        Try
            Dim dtb As New DataTable
            Dim dta As DataRow

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtb = sSQLrec.Tables(table_name)
            ' Fills the combo box with display_name and the text box with value_name from the same
            ' row, so the last row sets both; an empty result leaves both controls unchanged.
            For Each dta In dtb.Rows

                cb_name.Text = dta.Item(display_name).ToString
                txt_name.Text = dta.Item(value_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

End Class
