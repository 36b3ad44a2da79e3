' Declares the form's combo boxes, text boxes and labels, plus four checks that decide whether a
' code typed into the form is acceptable. Each check accepts an empty code. The country, port and
' shed checks look for a matching row in a database table through the shared SqlConn and Conn
' helpers. The weight check compares against a fixed list of unit codes. Every check opens SqlConn
' on entry and closes it on both the normal and the exception path, and any exception makes it
' return False.
Imports ZenneLin.modGParam

Partial Public Class frmDetailItem
    Inherits System.Windows.Forms.Form

    Private WithEvents cbDestination_ex As System.Windows.Forms.ComboBox
    Private WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents cbPurchase_ex As System.Windows.Forms.ComboBox
    Private WithEvents Label13 As System.Windows.Forms.Label
    Private WithEvents txNet_ex As System.Windows.Forms.TextBox
    Private WithEvents Label16 As System.Windows.Forms.Label
    Private WithEvents txGross_ex As System.Windows.Forms.TextBox
    Private WithEvents Label17 As System.Windows.Forms.Label
    Private WithEvents txQty_ex As System.Windows.Forms.TextBox
    Private WithEvents Label19 As System.Windows.Forms.Label
    Private WithEvents txPackage_ex As System.Windows.Forms.TextBox
    Private WithEvents Label22 As System.Windows.Forms.Label
    Private WithEvents txShipper_ex As System.Windows.Forms.TextBox
    Private WithEvents Label23 As System.Windows.Forms.Label
    Private WithEvents txMbl_ex As System.Windows.Forms.TextBox
    Private WithEvents txBLNo_ex_old As System.Windows.Forms.TextBox
    Private WithEvents Label24 As System.Windows.Forms.Label
    Private WithEvents txBLNo_ex As System.Windows.Forms.TextBox
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents Label21 As System.Windows.Forms.Label
    Private WithEvents txCNeeCode As System.Windows.Forms.TextBox
    Private WithEvents txShipperCode As System.Windows.Forms.TextBox
    Private WithEvents txSeq_im As System.Windows.Forms.TextBox
    Private WithEvents txSeq_ex As System.Windows.Forms.TextBox

#Region "Procedures"
    ''' <summary>
    ''' Returns True when CN is empty or when the country table holds a row whose country_code
    ''' equals CN. Single quotes are doubled before the value goes into the SQL literal, so O'X is
    ''' sent as 'O''X' and the quote cannot end the string early.
    ''' </summary>
    Private Function Validatecountry(ByVal CN As String) As Boolean
        Try
            ' The connection is opened before the empty-code test, so it is opened and closed even
            ' when no query runs.
            SqlConn = Conn.OpenConnection("")
            If CN = "" Then
                Validatecountry = True
            Else
                Dim strCNSql As String = "Select * From country Where country_code = '" & CN.Replace("'", "''") & "'"
                ' The value SelectData returns for the "cnt" argument is compared with zero, and
                ' anything above zero counts as a match.
                Dim CNCount As Integer = Conn.SelectData(strCNSql, "cnt", SqlConn)
                If CNCount > 0 Then
                    Validatecountry = True
                Else
                    Validatecountry = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Any failure, including a failed OpenConnection, rejects the code, even an empty one.
            Validatecountry = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as Validatecountry, matching Port against port_code in the port table.
    ''' </summary>
    Private Function ValidatePort(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If Port = "" Then
                ValidatePort = True
            Else
                Dim strPortSql As String = "Select * From port Where port_code = '" & Port.Replace("'", "''") & "'"
                Dim PortCount As Integer = Conn.SelectData(strPortSql, "cnt", SqlConn)
                If PortCount > 0 Then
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
    ''' <summary>
    ''' Same pattern as ValidatePort, but the value is matched against lodgement_code in
    ''' port_lodgement.
    ''' </summary>
    Private Function ValidateShed(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If Port = "" Then
                ValidateShed = True
            Else
                Dim strPortSql As String = "Select * From port_lodgement Where lodgement_code = '" & Port.Replace("'", "''") & "'"
                Dim PortCount As Integer = Conn.SelectData(strPortSql, "cnt", SqlConn)
                If PortCount > 0 Then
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
    ''' <summary>
    ''' Accepts an empty value or one of five unit codes, with no table lookup.
    ''' </summary>
    Private Function ValidateWT(ByVal WT As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If WT = "" Then
                ValidateWT = True
            Else
                ' UCase makes the test case-insensitive, so "kgm" and "Kgm" both pass as KGM.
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
#End Region

End Class
