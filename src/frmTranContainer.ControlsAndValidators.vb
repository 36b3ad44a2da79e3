' Holds the form's control fields plus helpers that check codes typed into the form. Each Validate
' function treats an empty entry as valid. Otherwise the table-backed validators open a connection
' into the shared SqlConn field, run a lookup through Conn.SelectData and close the connection
' again, while ValidateWT compares against a fixed list. Any exception makes a validator return
' False after closing the connection. FullZeroInt left-pads a short numeric string to four
' characters.
Imports ZenneLin.modGParam
Imports System.Data.SqlClient
Imports System
Imports System.Xml.Serialization

Partial Public Class frmTranContainer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private WithEvents Label24 As System.Windows.Forms.Label
    Private WithEvents Label25 As System.Windows.Forms.Label
    Private WithEvents Label28 As System.Windows.Forms.Label
    Private WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents Label27 As System.Windows.Forms.Label
    Private WithEvents Label29 As System.Windows.Forms.Label
    Private WithEvents Label30 As System.Windows.Forms.Label
    Private WithEvents txContainerNo As System.Windows.Forms.TextBox
    Private WithEvents btCopyRef As System.Windows.Forms.Button
    Private WithEvents btHSave As System.Windows.Forms.Button
    Private WithEvents Label32 As System.Windows.Forms.Label
    Private WithEvents txStatus As System.Windows.Forms.TextBox
    Private WithEvents btEdit As System.Windows.Forms.Button
    Private WithEvents btClose As System.Windows.Forms.Button
    Private WithEvents btSave As System.Windows.Forms.Button
    Private WithEvents btDel As System.Windows.Forms.Button
    Private WithEvents btAdd As System.Windows.Forms.Button
    Private WithEvents btExport As System.Windows.Forms.Button
    Private WithEvents txTranDecNo As System.Windows.Forms.TextBox
    Private WithEvents label84 As System.Windows.Forms.Label
    Private WithEvents btNew As System.Windows.Forms.Button
    Private WithEvents btImport As System.Windows.Forms.Button
    Private WithEvents txTranDecNo_old As System.Windows.Forms.TextBox
#End Region

    ''' <summary>
    ''' Pads with zeros on the left to a width of four. For "12", Len gives 2, Space(2) turns into
    ''' "00", and the result is "0012". An input already four characters long comes back unchanged,
    ''' while a longer one gives Space a negative count, which raises an ArgumentException to the
    ''' caller.
    ''' </summary>
    Private Function FullZeroInt(ByVal str_int As String) As String
        Dim Gen_Method As String = ""
        Dim int_size As Integer = Len(str_int)
        Gen_Method = (Space(4 - int_size)).Replace(" ", "0") & str_int
        Return Gen_Method
    End Function

#Region "Validate Port"
    Private Function ValidatePort(ByVal Port As String) As Boolean
        Try
            ' The connection is opened before the empty check, so even an empty code opens and
            ' closes it. A failure to open falls to the Catch and yields False.
            SqlConn = Conn.OpenConnection("")
            If Port = "" Then
                ValidatePort = True
            Else

                ' Doubling each single quote keeps the code inside the SQL string literal. The
                ' lookup matches only an exact port_code value.
                Dim SQL As String = "Select * From port Where port_code = '" & Port.Replace("'", "''") & "'"
                ' "cnt" is passed to SelectData, and any returned value above zero counts as a
                ' match.
                Dim dbcount As Integer = Conn.SelectData(SQL, "cnt", SqlConn)

                If dbcount > 0 Then
                    ValidatePort = True
                Else
                    ValidatePort = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidatePort = False
            ' Closing here as well as in the Try block keeps the shared connection from being left
            ' open when the query throws.
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
#End Region

#Region "Validate Shed"
    Private Function ValidateShed(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If Port = "" Then
                ValidateShed = True
            Else

                ' Follows the same pattern as ValidatePort, but the code is looked up as a
                ' lodgement_code in port_lodgement.
                Dim SQL As String = "Select * From port_lodgement Where lodgement_code = '" & Port.Replace("'", "''") & "'"
                Dim dbcount As Integer = Conn.SelectData(SQL, "cnt", SqlConn)

                If dbcount > 0 Then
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
#End Region

#Region "Validate WT"

    Private Function ValidateWT(ByVal WT As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If WT = "" Then
                ValidateWT = True
            Else


                ' Both sides go through UCase, so the comparison ignores case and "kgm" passes.
                ' The result rests only on this list of five codes.
                If ((UCase(WT) = "KGM") Or (UCase(WT) = "TNE") Or (UCase(WT) = "GRM") Or (UCase(WT) = "CTM") Or (UCase(WT) = "MTQ")) Then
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

#Region "Validate Pack"
    Private Function ValidatePack(ByVal pk As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If pk = "" Then
                ValidatePack = True
            Else

                ' Pack codes are checked against unit_code in the unit table, with quotes escaped
                ' the same way as in the other lookups.
                Dim SQL As String = "Select * From unit Where unit_code = '" & pk.Replace("'", "''") & "'"
                Dim dbcount As Integer = Conn.SelectData(SQL, "cnt", SqlConn)

                If dbcount > 0 Then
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
#End Region

#Region "Validate Provice"
    Private Function ValidateProvice(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If Port = "" Then
                ValidateProvice = True
            Else

                ' Despite the parameter name, the value is matched against the PROVINCE column of
                ' RFPROVINCE.
                Dim SQL As String = "Select * From RFPROVINCE Where PROVINCE = '" & Port.Replace("'", "''") & "'"
                Dim dbcount As Integer = Conn.SelectData(SQL, "cnt", SqlConn)

                If dbcount > 0 Then
                    ValidateProvice = True
                Else
                    ValidateProvice = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateProvice = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
#End Region

End Class
