Partial Class frmTSHIP
    Inherits System.Windows.Forms.Form

    Private WithEvents Label63 As System.Windows.Forms.Label
    Private WithEvents txSD_cnt As System.Windows.Forms.TextBox
    Private WithEvents txPD_cnt As System.Windows.Forms.TextBox
    Private WithEvents Label62 As System.Windows.Forms.Label
    Private WithEvents txRemark As System.Windows.Forms.TextBox
    Private WithEvents Label18 As System.Windows.Forms.Label
    Private WithEvents txGoodsDescEN As System.Windows.Forms.TextBox
    Private WithEvents txtGoodsDescTH As System.Windows.Forms.TextBox
    Private WithEvents label65 As System.Windows.Forms.Label
    Private WithEvents label66 As System.Windows.Forms.Label
    Private WithEvents txTariffSeq As System.Windows.Forms.TextBox
    Private WithEvents Label16 As System.Windows.Forms.Label
    Private WithEvents txTariff As System.Windows.Forms.TextBox
End Class
