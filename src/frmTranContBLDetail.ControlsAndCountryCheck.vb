' Declares the export-side input controls of the bill-of-lading detail form and checks a country
' code against the country table. Validatecountry opens a connection through the shared SqlConn
' and Conn members and closes it again on both the success path and the error path.
Partial Public Class frmTranContBLDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets event handlers anywhere in the partial class attach to these controls with
    ''' Handles clauses.
    ''' </summary>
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
    Private WithEvents Label38 As System.Windows.Forms.Label
    Private WithEvents txGoods_ex As System.Windows.Forms.TextBox
    Private WithEvents txSeq_im As System.Windows.Forms.TextBox
    Private WithEvents txSeq_ex As System.Windows.Forms.TextBox

    Private Function Validatecountry(ByVal CN As String) As Boolean
        Dim cnt As Integer
        Dim sql As String

        Try
            SqlConn = Conn.OpenConnection("")
            ' The connection is opened before this check, so an empty code still opens and closes
            ' it, and empty counts as valid.
            If CN = "" Then
                Validatecountry = True
            Else
                ' Doubling single quotes keeps a code such as A'B from ending the SQL string
                ' literal early.
                sql = "Select * From country Where country_code = '" & CN.Replace("'", "''") & "'"
                cnt = Conn.SelectData(sql, "cnt", SqlConn)

                ' Any positive value from SelectData counts as a match; zero or less means the
                ' code is unknown.
                If cnt > 0 Then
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
End Class
