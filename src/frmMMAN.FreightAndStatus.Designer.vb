Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Private controls are reachable only inside frmMMAN, whereas the Friend ones can be reached
    ''' by any code in the same assembly.
    ''' </summary>
    Private WithEvents txApplicantCode As System.Windows.Forms.TextBox
    Private WithEvents txNotifyCode As System.Windows.Forms.TextBox
    Private WithEvents txConsigneeCode As System.Windows.Forms.TextBox
    Private WithEvents txShipperCode As System.Windows.Forms.TextBox
    Private WithEvents txStatus As System.Windows.Forms.TextBox
    Private WithEvents Label20 As System.Windows.Forms.Label
    Private WithEvents btHSave As System.Windows.Forms.Button
    Private WithEvents Label35 As System.Windows.Forms.Label
    Private WithEvents txUCR As System.Windows.Forms.TextBox
    Private WithEvents txSDSeq As System.Windows.Forms.TextBox
    Private WithEvents Label36 As System.Windows.Forms.Label
    Private WithEvents txCFS As System.Windows.Forms.TextBox
    Private WithEvents Label37 As System.Windows.Forms.Label
    Private WithEvents txCY As System.Windows.Forms.TextBox
    Private WithEvents Label38 As System.Windows.Forms.Label
    Private WithEvents txTHC As System.Windows.Forms.TextBox
    Private WithEvents Label39 As System.Windows.Forms.Label
    Private WithEvents txCAF As System.Windows.Forms.TextBox
    Private WithEvents Label40 As System.Windows.Forms.Label
    Private WithEvents txBAF As System.Windows.Forms.TextBox
    Private WithEvents Label41 As System.Windows.Forms.Label
    Private WithEvents txBasic As System.Windows.Forms.TextBox
    Private WithEvents Label42 As System.Windows.Forms.Label
    Private WithEvents txFrieght As System.Windows.Forms.TextBox
    Private WithEvents txFSeq As System.Windows.Forms.TextBox
    Private WithEvents txStatus_bkk As System.Windows.Forms.TextBox
    Private WithEvents txStatus_md As System.Windows.Forms.TextBox
    Private WithEvents txStatus_lcb As System.Windows.Forms.TextBox
    Private WithEvents txBLNo_old As System.Windows.Forms.TextBox
#End Region

End Class
