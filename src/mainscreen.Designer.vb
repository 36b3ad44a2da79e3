<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainscreen
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Conn = New Cls_connection(StrConn)
        lvwColumnSorter = New ListViewColumnSorter()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader30 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader32 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader33 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader34 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader39 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader49 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader37 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader38 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader46 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader47 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader48 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader42 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader43 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader44 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader45 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_list As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader35 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader36 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader81 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader40 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader31 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader41 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader50 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader51 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader52 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader53 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader54 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader55 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader56 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader57 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader58 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader59 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader60 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader61 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader62 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader63 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader64 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader65 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader66 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader67 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader68 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader69 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader70 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader71 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader72 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader73 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader74 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader75 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader76 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader77 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader78 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader79 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader80 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_list_im As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader82 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader83 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader84 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader85 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader86 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader87 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader88 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader89 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader90 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader91 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader92 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader93 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader94 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader95 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader96 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader97 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader98 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader99 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader100 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader101 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader102 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader103 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader104 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader105 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader106 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader107 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader108 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader109 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader110 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader111 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader112 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader113 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader114 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader115 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader116 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader117 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader118 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader119 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader120 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader121 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader122 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader123 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader124 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader125 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader126 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader127 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader128 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader129 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader130 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader131 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader132 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader133 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader134 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader135 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader136 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader137 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader138 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader139 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader140 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader141 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader142 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader143 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader144 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader145 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader146 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader147 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader148 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader149 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader150 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader151 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader152 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader153 As System.Windows.Forms.ColumnHeader

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mainscreen))
        Me.lsCLIS = New System.Windows.Forms.ListView()
        Me.ColumnHeader26 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader32 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader33 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader34 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader39 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader49 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lsMMAN = New System.Windows.Forms.ListView()
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lsSAOPER = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lsCUSREP = New System.Windows.Forms.ListView()
        Me.ColumnHeader37 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader38 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader46 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader47 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader48 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader42 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader43 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader44 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader45 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbVessel = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbDoctype = New System.Windows.Forms.ComboBox()
        Me.txt_edate = New System.Windows.Forms.DateTimePicker()
        Me.txt_sdate = New System.Windows.Forms.DateTimePicker()
        Me.btn_list = New System.Windows.Forms.Button()
        Me.txCallsign = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lst_header = New System.Windows.Forms.ListView()
        Me.ColumnHeader35 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader36 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader81 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader40 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lst_detail = New System.Windows.Forms.ListView()
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader31 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader41 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader50 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader51 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader52 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lst_detail_bkk = New System.Windows.Forms.ListView()
        Me.ColumnHeader53 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader54 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader55 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader56 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader57 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader58 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader59 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lst_detail_lcb = New System.Windows.Forms.ListView()
        Me.ColumnHeader60 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader61 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader62 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader63 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader64 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader65 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader66 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lst_detail_md = New System.Windows.Forms.ListView()
        Me.ColumnHeader67 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader68 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader69 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader70 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader71 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader72 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader73 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.lst_detail_ops = New System.Windows.Forms.ListView()
        Me.ColumnHeader74 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader75 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader76 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader77 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader78 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader79 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader80 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.lsCancelIm = New System.Windows.Forms.ListView()
        Me.ColumnHeader198 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader199 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader200 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader201 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader202 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader203 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cbVessel_im = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbDoctype_im = New System.Windows.Forms.ComboBox()
        Me.txt_edate_im = New System.Windows.Forms.DateTimePicker()
        Me.txt_sdate_im = New System.Windows.Forms.DateTimePicker()
        Me.btn_list_im = New System.Windows.Forms.Button()
        Me.txCallsign_im = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.lst_detail_im = New System.Windows.Forms.ListView()
        Me.ColumnHeader82 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader83 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader84 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader85 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader86 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader87 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader88 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.lst_detail_bkk_im = New System.Windows.Forms.ListView()
        Me.ColumnHeader89 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader90 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader91 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader92 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader93 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader94 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader95 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.lst_detail_lcb_im = New System.Windows.Forms.ListView()
        Me.ColumnHeader96 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader97 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader98 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader99 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader100 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader101 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader102 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.lst_detail_md_im = New System.Windows.Forms.ListView()
        Me.ColumnHeader103 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader104 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader105 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader106 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader107 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader108 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader109 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.lst_detail_ops_im = New System.Windows.Forms.ListView()
        Me.ColumnHeader110 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader111 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader112 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader113 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader114 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader115 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader116 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lst_header_im = New System.Windows.Forms.ListView()
        Me.ColumnHeader117 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader118 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader119 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader120 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader121 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader122 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader123 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader124 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader125 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lsCUSREP_im = New System.Windows.Forms.ListView()
        Me.ColumnHeader154 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader155 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader156 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader157 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader158 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader159 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader160 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader161 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader162 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lsSAOPER_im = New System.Windows.Forms.ListView()
        Me.ColumnHeader126 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader127 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader128 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader129 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader130 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader131 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader132 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader133 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lsCLIS_im = New System.Windows.Forms.ListView()
        Me.ColumnHeader134 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader135 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader136 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader137 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader138 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader139 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader140 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader141 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader142 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader143 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader144 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lsMMAN_im = New System.Windows.Forms.ListView()
        Me.ColumnHeader145 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader146 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader147 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader148 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader149 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader150 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader151 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader152 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader153 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.lsCancelEx = New System.Windows.Forms.ListView()
        Me.ColumnHeader192 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader193 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader194 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader195 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader196 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader197 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.lsCancelT = New System.Windows.Forms.ListView()
        Me.ColumnHeader186 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader191 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader187 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader188 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader189 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader190 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabControl4 = New System.Windows.Forms.TabControl()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.lsResponseT = New System.Windows.Forms.ListView()
        Me.ColumnHeader179 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader180 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader181 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader182 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader183 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader184 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader185 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.lsDetailT = New System.Windows.Forms.ListView()
        Me.ColumnHeader168 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader178 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader169 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader170 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader171 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader172 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader173 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader174 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader175 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader176 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader177 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lsSelectT = New System.Windows.Forms.ListView()
        Me.ColumnHeader163 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader164 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader167 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader165 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader166 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cbIndicator = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txRef = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbTypeT = New System.Windows.Forms.ComboBox()
        Me.btTran = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ColumnHeader204 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txTSHIPNO = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'lsCLIS
        '
        Me.lsCLIS.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29, Me.ColumnHeader30, Me.ColumnHeader32, Me.ColumnHeader33, Me.ColumnHeader34, Me.ColumnHeader39, Me.ColumnHeader49, Me.ColumnHeader11})
        Me.lsCLIS.GridLines = True
        Me.lsCLIS.Location = New System.Drawing.Point(10, 15)
        Me.lsCLIS.Name = "lsCLIS"
        Me.lsCLIS.Size = New System.Drawing.Size(888, 190)
        Me.lsCLIS.TabIndex = 6
        Me.lsCLIS.UseCompatibleStateImageBehavior = False
        Me.lsCLIS.View = System.Windows.Forms.View.Details
        Me.lsCLIS.Visible = False
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = ""
        Me.ColumnHeader26.Width = 0
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Status"
        Me.ColumnHeader27.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader27.Width = 80
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "Stauts BKK"
        Me.ColumnHeader28.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader28.Width = 80
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Status LCB"
        Me.ColumnHeader29.Width = 80
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Status MD"
        Me.ColumnHeader30.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader30.Width = 80
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "Cont No."
        Me.ColumnHeader32.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader32.Width = 150
        '
        'ColumnHeader33
        '
        Me.ColumnHeader33.Text = "POL"
        Me.ColumnHeader33.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader33.Width = 100
        '
        'ColumnHeader34
        '
        Me.ColumnHeader34.Text = "POD"
        Me.ColumnHeader34.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader34.Width = 100
        '
        'ColumnHeader39
        '
        Me.ColumnHeader39.Text = "DEL"
        Me.ColumnHeader39.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader39.Width = 100
        '
        'ColumnHeader49
        '
        Me.ColumnHeader49.Text = "Cont. Status"
        Me.ColumnHeader49.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader49.Width = 100
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Size & Type"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader11.Width = 100
        '
        'lsMMAN
        '
        Me.lsMMAN.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader25})
        Me.lsMMAN.GridLines = True
        Me.lsMMAN.Location = New System.Drawing.Point(10, 15)
        Me.lsMMAN.Name = "lsMMAN"
        Me.lsMMAN.Size = New System.Drawing.Size(888, 190)
        Me.lsMMAN.TabIndex = 5
        Me.lsMMAN.UseCompatibleStateImageBehavior = False
        Me.lsMMAN.View = System.Windows.Forms.View.Details
        Me.lsMMAN.Visible = False
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = ""
        Me.ColumnHeader15.Width = 0
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Status"
        Me.ColumnHeader16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader16.Width = 80
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Stauts BKK"
        Me.ColumnHeader17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader17.Width = 80
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Status LCB"
        Me.ColumnHeader18.Width = 80
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Status MD"
        Me.ColumnHeader19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader19.Width = 80
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "BL No."
        Me.ColumnHeader21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader21.Width = 150
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "POL"
        Me.ColumnHeader22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader22.Width = 100
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "POD"
        Me.ColumnHeader23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader23.Width = 100
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "DEL"
        Me.ColumnHeader25.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader25.Width = 100
        '
        'lsSAOPER
        '
        Me.lsSAOPER.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14})
        Me.lsSAOPER.GridLines = True
        Me.lsSAOPER.Location = New System.Drawing.Point(10, 15)
        Me.lsSAOPER.Name = "lsSAOPER"
        Me.lsSAOPER.Size = New System.Drawing.Size(888, 190)
        Me.lsSAOPER.TabIndex = 4
        Me.lsSAOPER.UseCompatibleStateImageBehavior = False
        Me.lsSAOPER.View = System.Windows.Forms.View.Details
        Me.lsSAOPER.Visible = False
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = ""
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Status"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Stauts BKK"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 80
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Status LCB"
        Me.ColumnHeader9.Width = 80
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Status MD"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader10.Width = 80
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Cont. Opt Name"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader12.Width = 250
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Cont. Opt. Tax No."
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader13.Width = 150
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Branch"
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader14.Width = 100
        '
        'lsCUSREP
        '
        Me.lsCUSREP.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader37, Me.ColumnHeader38, Me.ColumnHeader46, Me.ColumnHeader47, Me.ColumnHeader48, Me.ColumnHeader42, Me.ColumnHeader43, Me.ColumnHeader44, Me.ColumnHeader45})
        Me.lsCUSREP.GridLines = True
        Me.lsCUSREP.Location = New System.Drawing.Point(10, 15)
        Me.lsCUSREP.Name = "lsCUSREP"
        Me.lsCUSREP.Size = New System.Drawing.Size(888, 190)
        Me.lsCUSREP.TabIndex = 3
        Me.lsCUSREP.UseCompatibleStateImageBehavior = False
        Me.lsCUSREP.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader37
        '
        Me.ColumnHeader37.Text = ""
        Me.ColumnHeader37.Width = 0
        '
        'ColumnHeader38
        '
        Me.ColumnHeader38.Text = "Status"
        Me.ColumnHeader38.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader38.Width = 80
        '
        'ColumnHeader46
        '
        Me.ColumnHeader46.Text = "Stauts BKK"
        Me.ColumnHeader46.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader46.Width = 80
        '
        'ColumnHeader47
        '
        Me.ColumnHeader47.Text = "Status LCB"
        Me.ColumnHeader47.Width = 80
        '
        'ColumnHeader48
        '
        Me.ColumnHeader48.Text = "Status MD"
        Me.ColumnHeader48.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader48.Width = 80
        '
        'ColumnHeader42
        '
        Me.ColumnHeader42.Text = "Voyage"
        Me.ColumnHeader42.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader42.Width = 100
        '
        'ColumnHeader43
        '
        Me.ColumnHeader43.Text = "POL"
        Me.ColumnHeader43.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader43.Width = 120
        '
        'ColumnHeader44
        '
        Me.ColumnHeader44.Text = "Departure Date"
        Me.ColumnHeader44.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader44.Width = 120
        '
        'ColumnHeader45
        '
        Me.ColumnHeader45.Text = "Berth No."
        Me.ColumnHeader45.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader45.Width = 100
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbVessel)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cbDoctype)
        Me.GroupBox1.Controls.Add(Me.txt_edate)
        Me.GroupBox1.Controls.Add(Me.txt_sdate)
        Me.GroupBox1.Controls.Add(Me.btn_list)
        Me.GroupBox1.Controls.Add(Me.txCallsign)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(897, 43)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        '
        'cbVessel
        '
        Me.cbVessel.DropDownWidth = 300
        Me.cbVessel.FormattingEnabled = True
        Me.cbVessel.Location = New System.Drawing.Point(664, 15)
        Me.cbVessel.Name = "cbVessel"
        Me.cbVessel.Size = New System.Drawing.Size(171, 21)
        Me.cbVessel.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Doc Type"
        '
        'cbDoctype
        '
        Me.cbDoctype.FormattingEnabled = True
        Me.cbDoctype.Items.AddRange(New Object() {"CUSREP", "SAOPER", "MMAN", "CLIS", "CANCEL"})
        Me.cbDoctype.Location = New System.Drawing.Point(56, 15)
        Me.cbDoctype.Name = "cbDoctype"
        Me.cbDoctype.Size = New System.Drawing.Size(72, 21)
        Me.cbDoctype.TabIndex = 17
        '
        'txt_edate
        '
        Me.txt_edate.CustomFormat = "dd/MM/yyyy"
        Me.txt_edate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txt_edate.Location = New System.Drawing.Point(464, 16)
        Me.txt_edate.Name = "txt_edate"
        Me.txt_edate.Size = New System.Drawing.Size(116, 20)
        Me.txt_edate.TabIndex = 16
        '
        'txt_sdate
        '
        Me.txt_sdate.CustomFormat = "dd/MM/yyyy"
        Me.txt_sdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txt_sdate.Location = New System.Drawing.Point(237, 16)
        Me.txt_sdate.Name = "txt_sdate"
        Me.txt_sdate.Size = New System.Drawing.Size(116, 20)
        Me.txt_sdate.TabIndex = 15
        '
        'btn_list
        '
        Me.btn_list.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_list.Location = New System.Drawing.Point(841, 10)
        Me.btn_list.Name = "btn_list"
        Me.btn_list.Size = New System.Drawing.Size(51, 30)
        Me.btn_list.TabIndex = 14
        Me.btn_list.Text = "Search"
        Me.btn_list.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_list.UseVisualStyleBackColor = True
        '
        'txCallsign
        '
        Me.txCallsign.Location = New System.Drawing.Point(852, 15)
        Me.txCallsign.Name = "txCallsign"
        Me.txCallsign.Size = New System.Drawing.Size(39, 20)
        Me.txCallsign.TabIndex = 8
        Me.txCallsign.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(594, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Vessel Name"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(357, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "End Departure Date"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(130, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Start Departure Date"
        '
        'lst_header
        '
        Me.lst_header.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader35, Me.ColumnHeader36, Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader81, Me.ColumnHeader4, Me.ColumnHeader40, Me.ColumnHeader2, Me.ColumnHeader5})
        Me.lst_header.FullRowSelect = True
        Me.lst_header.GridLines = True
        Me.lst_header.Location = New System.Drawing.Point(7, 62)
        Me.lst_header.Name = "lst_header"
        Me.lst_header.Size = New System.Drawing.Size(907, 148)
        Me.lst_header.TabIndex = 25
        Me.lst_header.UseCompatibleStateImageBehavior = False
        Me.lst_header.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader35
        '
        Me.ColumnHeader35.Text = ""
        Me.ColumnHeader35.Width = 0
        '
        'ColumnHeader36
        '
        Me.ColumnHeader36.Text = "Status"
        Me.ColumnHeader36.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader36.Width = 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Reference No."
        Me.ColumnHeader1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader1.Width = 130
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Callsign"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader81
        '
        Me.ColumnHeader81.Text = "Vessel Name"
        Me.ColumnHeader81.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader81.Width = 200
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Voyage"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader40
        '
        Me.ColumnHeader40.Text = "Ship Agent Name"
        Me.ColumnHeader40.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader40.Width = 300
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Ship Agent Tax ID."
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Detail Count"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 100
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lsCLIS)
        Me.GroupBox2.Controls.Add(Me.lsMMAN)
        Me.GroupBox2.Controls.Add(Me.lsCUSREP)
        Me.GroupBox2.Controls.Add(Me.lsSAOPER)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 212)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(908, 213)
        Me.GroupBox2.TabIndex = 28
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Detail"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(0, 418)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(908, 191)
        Me.TabControl1.TabIndex = 29
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lst_detail)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(900, 165)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Customs Response"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lst_detail
        '
        Me.lst_detail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader20, Me.ColumnHeader24, Me.ColumnHeader31, Me.ColumnHeader41, Me.ColumnHeader50, Me.ColumnHeader51, Me.ColumnHeader52})
        Me.lst_detail.GridLines = True
        Me.lst_detail.Location = New System.Drawing.Point(9, 16)
        Me.lst_detail.Name = "lst_detail"
        Me.lst_detail.Size = New System.Drawing.Size(894, 160)
        Me.lst_detail.TabIndex = 3
        Me.lst_detail.UseCompatibleStateImageBehavior = False
        Me.lst_detail.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Width = 0
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Seq."
        Me.ColumnHeader24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader24.Width = 45
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "Doc No."
        Me.ColumnHeader31.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader31.Width = 150
        '
        'ColumnHeader41
        '
        Me.ColumnHeader41.Text = "Message Desc."
        Me.ColumnHeader41.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader41.Width = 300
        '
        'ColumnHeader50
        '
        Me.ColumnHeader50.Text = "Msg.Status"
        Me.ColumnHeader50.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader50.Width = 80
        '
        'ColumnHeader51
        '
        Me.ColumnHeader51.Text = "Recv.Date"
        Me.ColumnHeader51.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader51.Width = 150
        '
        'ColumnHeader52
        '
        Me.ColumnHeader52.Text = "Port Code"
        Me.ColumnHeader52.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader52.Width = 100
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lst_detail_bkk)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(900, 165)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "PAT BKK Response"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lst_detail_bkk
        '
        Me.lst_detail_bkk.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader53, Me.ColumnHeader54, Me.ColumnHeader55, Me.ColumnHeader56, Me.ColumnHeader57, Me.ColumnHeader58, Me.ColumnHeader59})
        Me.lst_detail_bkk.GridLines = True
        Me.lst_detail_bkk.Location = New System.Drawing.Point(3, 5)
        Me.lst_detail_bkk.Name = "lst_detail_bkk"
        Me.lst_detail_bkk.Size = New System.Drawing.Size(894, 154)
        Me.lst_detail_bkk.TabIndex = 4
        Me.lst_detail_bkk.UseCompatibleStateImageBehavior = False
        Me.lst_detail_bkk.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader53
        '
        Me.ColumnHeader53.Width = 0
        '
        'ColumnHeader54
        '
        Me.ColumnHeader54.Text = "Seq."
        Me.ColumnHeader54.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader54.Width = 45
        '
        'ColumnHeader55
        '
        Me.ColumnHeader55.Text = "Doc No"
        Me.ColumnHeader55.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader55.Width = 150
        '
        'ColumnHeader56
        '
        Me.ColumnHeader56.Text = "Message Desc."
        Me.ColumnHeader56.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader56.Width = 300
        '
        'ColumnHeader57
        '
        Me.ColumnHeader57.Text = "Msg.Status"
        Me.ColumnHeader57.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader57.Width = 80
        '
        'ColumnHeader58
        '
        Me.ColumnHeader58.Text = "วันที่รับ"
        Me.ColumnHeader58.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader58.Width = 150
        '
        'ColumnHeader59
        '
        Me.ColumnHeader59.Text = "Port Code"
        Me.ColumnHeader59.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader59.Width = 100
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lst_detail_lcb)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(900, 165)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "PAT LCB Response"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'lst_detail_lcb
        '
        Me.lst_detail_lcb.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader60, Me.ColumnHeader61, Me.ColumnHeader62, Me.ColumnHeader63, Me.ColumnHeader64, Me.ColumnHeader65, Me.ColumnHeader66})
        Me.lst_detail_lcb.GridLines = True
        Me.lst_detail_lcb.Location = New System.Drawing.Point(3, 5)
        Me.lst_detail_lcb.Name = "lst_detail_lcb"
        Me.lst_detail_lcb.Size = New System.Drawing.Size(894, 154)
        Me.lst_detail_lcb.TabIndex = 4
        Me.lst_detail_lcb.UseCompatibleStateImageBehavior = False
        Me.lst_detail_lcb.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader60
        '
        Me.ColumnHeader60.Width = 0
        '
        'ColumnHeader61
        '
        Me.ColumnHeader61.Text = "Seq."
        Me.ColumnHeader61.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader61.Width = 45
        '
        'ColumnHeader62
        '
        Me.ColumnHeader62.Text = "Doc No"
        Me.ColumnHeader62.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader62.Width = 150
        '
        'ColumnHeader63
        '
        Me.ColumnHeader63.Text = "Message Desc."
        Me.ColumnHeader63.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader63.Width = 300
        '
        'ColumnHeader64
        '
        Me.ColumnHeader64.Text = "Msg.Status"
        Me.ColumnHeader64.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader64.Width = 80
        '
        'ColumnHeader65
        '
        Me.ColumnHeader65.Text = "วันที่รับ"
        Me.ColumnHeader65.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader65.Width = 150
        '
        'ColumnHeader66
        '
        Me.ColumnHeader66.Text = "Port Code"
        Me.ColumnHeader66.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader66.Width = 100
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.lst_detail_md)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(900, 165)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "MD Response"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'lst_detail_md
        '
        Me.lst_detail_md.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader67, Me.ColumnHeader68, Me.ColumnHeader69, Me.ColumnHeader70, Me.ColumnHeader71, Me.ColumnHeader72, Me.ColumnHeader73})
        Me.lst_detail_md.GridLines = True
        Me.lst_detail_md.Location = New System.Drawing.Point(3, 5)
        Me.lst_detail_md.Name = "lst_detail_md"
        Me.lst_detail_md.Size = New System.Drawing.Size(894, 154)
        Me.lst_detail_md.TabIndex = 4
        Me.lst_detail_md.UseCompatibleStateImageBehavior = False
        Me.lst_detail_md.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader67
        '
        Me.ColumnHeader67.Width = 0
        '
        'ColumnHeader68
        '
        Me.ColumnHeader68.Text = "Seq."
        Me.ColumnHeader68.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader68.Width = 45
        '
        'ColumnHeader69
        '
        Me.ColumnHeader69.Text = "Doc No"
        Me.ColumnHeader69.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader69.Width = 150
        '
        'ColumnHeader70
        '
        Me.ColumnHeader70.Text = "Message Desc."
        Me.ColumnHeader70.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader70.Width = 300
        '
        'ColumnHeader71
        '
        Me.ColumnHeader71.Text = "Msg.Status"
        Me.ColumnHeader71.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader71.Width = 80
        '
        'ColumnHeader72
        '
        Me.ColumnHeader72.Text = "วันที่รับ"
        Me.ColumnHeader72.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader72.Width = 150
        '
        'ColumnHeader73
        '
        Me.ColumnHeader73.Text = "Port Code"
        Me.ColumnHeader73.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader73.Width = 100
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.lst_detail_ops)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(900, 165)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "B2B Response"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'lst_detail_ops
        '
        Me.lst_detail_ops.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader74, Me.ColumnHeader75, Me.ColumnHeader76, Me.ColumnHeader77, Me.ColumnHeader78, Me.ColumnHeader79, Me.ColumnHeader80})
        Me.lst_detail_ops.GridLines = True
        Me.lst_detail_ops.Location = New System.Drawing.Point(3, 5)
        Me.lst_detail_ops.Name = "lst_detail_ops"
        Me.lst_detail_ops.Size = New System.Drawing.Size(894, 154)
        Me.lst_detail_ops.TabIndex = 4
        Me.lst_detail_ops.UseCompatibleStateImageBehavior = False
        Me.lst_detail_ops.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader74
        '
        Me.ColumnHeader74.Width = 0
        '
        'ColumnHeader75
        '
        Me.ColumnHeader75.Text = "Seq."
        Me.ColumnHeader75.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader75.Width = 45
        '
        'ColumnHeader76
        '
        Me.ColumnHeader76.Text = "Doc No"
        Me.ColumnHeader76.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader76.Width = 150
        '
        'ColumnHeader77
        '
        Me.ColumnHeader77.Text = "Message Desc."
        Me.ColumnHeader77.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader77.Width = 300
        '
        'ColumnHeader78
        '
        Me.ColumnHeader78.Text = "Msg.Status"
        Me.ColumnHeader78.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader78.Width = 80
        '
        'ColumnHeader79
        '
        Me.ColumnHeader79.Text = "วันที่รับ"
        Me.ColumnHeader79.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader79.Width = 150
        '
        'ColumnHeader80
        '
        Me.ColumnHeader80.Text = "Port Code"
        Me.ColumnHeader80.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader80.Width = 100
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage13)
        Me.TabControl2.Location = New System.Drawing.Point(6, 5)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(923, 656)
        Me.TabControl2.TabIndex = 30
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.lsCancelIm)
        Me.TabPage6.Controls.Add(Me.GroupBox3)
        Me.TabPage6.Controls.Add(Me.TabControl3)
        Me.TabPage6.Controls.Add(Me.lst_header_im)
        Me.TabPage6.Controls.Add(Me.GroupBox4)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(915, 630)
        Me.TabPage6.TabIndex = 0
        Me.TabPage6.Text = "Manifest - Import"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'lsCancelIm
        '
        Me.lsCancelIm.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader198, Me.ColumnHeader199, Me.ColumnHeader200, Me.ColumnHeader201, Me.ColumnHeader202, Me.ColumnHeader203})
        Me.lsCancelIm.FullRowSelect = True
        Me.lsCancelIm.GridLines = True
        Me.lsCancelIm.Location = New System.Drawing.Point(4, 60)
        Me.lsCancelIm.Name = "lsCancelIm"
        Me.lsCancelIm.Size = New System.Drawing.Size(907, 148)
        Me.lsCancelIm.TabIndex = 71
        Me.lsCancelIm.UseCompatibleStateImageBehavior = False
        Me.lsCancelIm.View = System.Windows.Forms.View.Details
        Me.lsCancelIm.Visible = False
        '
        'ColumnHeader198
        '
        Me.ColumnHeader198.Width = 0
        '
        'ColumnHeader199
        '
        Me.ColumnHeader199.Text = "Status"
        Me.ColumnHeader199.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader199.Width = 100
        '
        'ColumnHeader200
        '
        Me.ColumnHeader200.Text = "Reference No"
        Me.ColumnHeader200.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader200.Width = 150
        '
        'ColumnHeader201
        '
        Me.ColumnHeader201.Text = "DocType"
        Me.ColumnHeader201.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader201.Width = 100
        '
        'ColumnHeader202
        '
        Me.ColumnHeader202.Text = "Doc. Reference "
        Me.ColumnHeader202.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader202.Width = 180
        '
        'ColumnHeader203
        '
        Me.ColumnHeader203.Text = "Received Ctrn No."
        Me.ColumnHeader203.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader203.Width = 200
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbVessel_im)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.cbDoctype_im)
        Me.GroupBox3.Controls.Add(Me.txt_edate_im)
        Me.GroupBox3.Controls.Add(Me.txt_sdate_im)
        Me.GroupBox3.Controls.Add(Me.btn_list_im)
        Me.GroupBox3.Controls.Add(Me.txCallsign_im)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(897, 43)
        Me.GroupBox3.TabIndex = 31
        Me.GroupBox3.TabStop = False
        '
        'cbVessel_im
        '
        Me.cbVessel_im.DropDownWidth = 300
        Me.cbVessel_im.FormattingEnabled = True
        Me.cbVessel_im.Location = New System.Drawing.Point(664, 15)
        Me.cbVessel_im.Name = "cbVessel_im"
        Me.cbVessel_im.Size = New System.Drawing.Size(171, 21)
        Me.cbVessel_im.TabIndex = 19
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(1, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Doc Type"
        '
        'cbDoctype_im
        '
        Me.cbDoctype_im.FormattingEnabled = True
        Me.cbDoctype_im.Items.AddRange(New Object() {"CUSREP", "SAOPER", "MMAN", "CLIS", "CANCEL"})
        Me.cbDoctype_im.Location = New System.Drawing.Point(61, 15)
        Me.cbDoctype_im.Name = "cbDoctype_im"
        Me.cbDoctype_im.Size = New System.Drawing.Size(72, 21)
        Me.cbDoctype_im.TabIndex = 17
        '
        'txt_edate_im
        '
        Me.txt_edate_im.CustomFormat = "dd/MM/yyyy"
        Me.txt_edate_im.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txt_edate_im.Location = New System.Drawing.Point(457, 16)
        Me.txt_edate_im.Name = "txt_edate_im"
        Me.txt_edate_im.Size = New System.Drawing.Size(131, 20)
        Me.txt_edate_im.TabIndex = 16
        '
        'txt_sdate_im
        '
        Me.txt_sdate_im.CustomFormat = "dd/MM/yyyy"
        Me.txt_sdate_im.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txt_sdate_im.Location = New System.Drawing.Point(230, 16)
        Me.txt_sdate_im.Name = "txt_sdate_im"
        Me.txt_sdate_im.Size = New System.Drawing.Size(131, 20)
        Me.txt_sdate_im.TabIndex = 15
        '
        'btn_list_im
        '
        Me.btn_list_im.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_list_im.Location = New System.Drawing.Point(841, 10)
        Me.btn_list_im.Name = "btn_list_im"
        Me.btn_list_im.Size = New System.Drawing.Size(50, 30)
        Me.btn_list_im.TabIndex = 14
        Me.btn_list_im.Text = "Search"
        Me.btn_list_im.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_list_im.UseVisualStyleBackColor = True
        '
        'txCallsign_im
        '
        Me.txCallsign_im.Location = New System.Drawing.Point(597, 16)
        Me.txCallsign_im.Name = "txCallsign_im"
        Me.txCallsign_im.Size = New System.Drawing.Size(39, 20)
        Me.txCallsign_im.TabIndex = 8
        Me.txCallsign_im.Visible = False
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(594, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Vessel Name"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Location = New System.Drawing.Point(367, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "End Arrival Date"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Location = New System.Drawing.Point(137, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Start Arrival Date"
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage8)
        Me.TabControl3.Controls.Add(Me.TabPage9)
        Me.TabControl3.Controls.Add(Me.TabPage10)
        Me.TabControl3.Controls.Add(Me.TabPage11)
        Me.TabControl3.Controls.Add(Me.TabPage12)
        Me.TabControl3.Location = New System.Drawing.Point(3, 426)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(908, 191)
        Me.TabControl3.TabIndex = 33
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.lst_detail_im)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(900, 165)
        Me.TabPage8.TabIndex = 0
        Me.TabPage8.Text = "Customs Response"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'lst_detail_im
        '
        Me.lst_detail_im.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader82, Me.ColumnHeader83, Me.ColumnHeader84, Me.ColumnHeader85, Me.ColumnHeader86, Me.ColumnHeader87, Me.ColumnHeader88})
        Me.lst_detail_im.GridLines = True
        Me.lst_detail_im.Location = New System.Drawing.Point(3, 6)
        Me.lst_detail_im.Name = "lst_detail_im"
        Me.lst_detail_im.Size = New System.Drawing.Size(894, 160)
        Me.lst_detail_im.TabIndex = 3
        Me.lst_detail_im.UseCompatibleStateImageBehavior = False
        Me.lst_detail_im.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader82
        '
        Me.ColumnHeader82.Width = 0
        '
        'ColumnHeader83
        '
        Me.ColumnHeader83.Text = "Seq."
        Me.ColumnHeader83.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader83.Width = 45
        '
        'ColumnHeader84
        '
        Me.ColumnHeader84.Text = "Doc No."
        Me.ColumnHeader84.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader84.Width = 150
        '
        'ColumnHeader85
        '
        Me.ColumnHeader85.Text = "Message Desc."
        Me.ColumnHeader85.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader85.Width = 300
        '
        'ColumnHeader86
        '
        Me.ColumnHeader86.Text = "Msg.Status"
        Me.ColumnHeader86.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader86.Width = 80
        '
        'ColumnHeader87
        '
        Me.ColumnHeader87.Text = "Recv. Date"
        Me.ColumnHeader87.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader87.Width = 150
        '
        'ColumnHeader88
        '
        Me.ColumnHeader88.Text = "Port Code"
        Me.ColumnHeader88.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader88.Width = 100
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.lst_detail_bkk_im)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(900, 165)
        Me.TabPage9.TabIndex = 1
        Me.TabPage9.Text = "PAT BKK Response"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'lst_detail_bkk_im
        '
        Me.lst_detail_bkk_im.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader89, Me.ColumnHeader90, Me.ColumnHeader91, Me.ColumnHeader92, Me.ColumnHeader93, Me.ColumnHeader94, Me.ColumnHeader95})
        Me.lst_detail_bkk_im.GridLines = True
        Me.lst_detail_bkk_im.Location = New System.Drawing.Point(3, 5)
        Me.lst_detail_bkk_im.Name = "lst_detail_bkk_im"
        Me.lst_detail_bkk_im.Size = New System.Drawing.Size(894, 154)
        Me.lst_detail_bkk_im.TabIndex = 4
        Me.lst_detail_bkk_im.UseCompatibleStateImageBehavior = False
        Me.lst_detail_bkk_im.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader89
        '
        Me.ColumnHeader89.Width = 0
        '
        'ColumnHeader90
        '
        Me.ColumnHeader90.Text = "Seq."
        Me.ColumnHeader90.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader90.Width = 45
        '
        'ColumnHeader91
        '
        Me.ColumnHeader91.Text = "Doc No"
        Me.ColumnHeader91.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader91.Width = 150
        '
        'ColumnHeader92
        '
        Me.ColumnHeader92.Text = "Message Desc."
        Me.ColumnHeader92.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader92.Width = 300
        '
        'ColumnHeader93
        '
        Me.ColumnHeader93.Text = "Msg.Status"
        Me.ColumnHeader93.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader93.Width = 80
        '
        'ColumnHeader94
        '
        Me.ColumnHeader94.Text = "วันที่รับ"
        Me.ColumnHeader94.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader94.Width = 150
        '
        'ColumnHeader95
        '
        Me.ColumnHeader95.Text = "Port Code"
        Me.ColumnHeader95.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader95.Width = 100
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.lst_detail_lcb_im)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(900, 165)
        Me.TabPage10.TabIndex = 2
        Me.TabPage10.Text = "PAT LCB Response"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'lst_detail_lcb_im
        '
        Me.lst_detail_lcb_im.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader96, Me.ColumnHeader97, Me.ColumnHeader98, Me.ColumnHeader99, Me.ColumnHeader100, Me.ColumnHeader101, Me.ColumnHeader102})
        Me.lst_detail_lcb_im.GridLines = True
        Me.lst_detail_lcb_im.Location = New System.Drawing.Point(3, 5)
        Me.lst_detail_lcb_im.Name = "lst_detail_lcb_im"
        Me.lst_detail_lcb_im.Size = New System.Drawing.Size(894, 154)
        Me.lst_detail_lcb_im.TabIndex = 4
        Me.lst_detail_lcb_im.UseCompatibleStateImageBehavior = False
        Me.lst_detail_lcb_im.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader96
        '
        Me.ColumnHeader96.Width = 0
        '
        'ColumnHeader97
        '
        Me.ColumnHeader97.Text = "Seq."
        Me.ColumnHeader97.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader97.Width = 45
        '
        'ColumnHeader98
        '
        Me.ColumnHeader98.Text = "Doc No"
        Me.ColumnHeader98.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader98.Width = 150
        '
        'ColumnHeader99
        '
        Me.ColumnHeader99.Text = "Message Desc."
        Me.ColumnHeader99.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader99.Width = 300
        '
        'ColumnHeader100
        '
        Me.ColumnHeader100.Text = "Msg.Status"
        Me.ColumnHeader100.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader100.Width = 80
        '
        'ColumnHeader101
        '
        Me.ColumnHeader101.Text = "วันที่รับ"
        Me.ColumnHeader101.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader101.Width = 150
        '
        'ColumnHeader102
        '
        Me.ColumnHeader102.Text = "Port Code"
        Me.ColumnHeader102.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader102.Width = 100
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.lst_detail_md_im)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(900, 165)
        Me.TabPage11.TabIndex = 3
        Me.TabPage11.Text = "MD Response"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'lst_detail_md_im
        '
        Me.lst_detail_md_im.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader103, Me.ColumnHeader104, Me.ColumnHeader105, Me.ColumnHeader106, Me.ColumnHeader107, Me.ColumnHeader108, Me.ColumnHeader109})
        Me.lst_detail_md_im.GridLines = True
        Me.lst_detail_md_im.Location = New System.Drawing.Point(3, 5)
        Me.lst_detail_md_im.Name = "lst_detail_md_im"
        Me.lst_detail_md_im.Size = New System.Drawing.Size(894, 154)
        Me.lst_detail_md_im.TabIndex = 4
        Me.lst_detail_md_im.UseCompatibleStateImageBehavior = False
        Me.lst_detail_md_im.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader103
        '
        Me.ColumnHeader103.Width = 0
        '
        'ColumnHeader104
        '
        Me.ColumnHeader104.Text = "Seq."
        Me.ColumnHeader104.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader104.Width = 45
        '
        'ColumnHeader105
        '
        Me.ColumnHeader105.Text = "Doc No"
        Me.ColumnHeader105.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader105.Width = 150
        '
        'ColumnHeader106
        '
        Me.ColumnHeader106.Text = "Message Desc."
        Me.ColumnHeader106.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader106.Width = 300
        '
        'ColumnHeader107
        '
        Me.ColumnHeader107.Text = "Msg.Status"
        Me.ColumnHeader107.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader107.Width = 80
        '
        'ColumnHeader108
        '
        Me.ColumnHeader108.Text = "วันที่รับ"
        Me.ColumnHeader108.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader108.Width = 150
        '
        'ColumnHeader109
        '
        Me.ColumnHeader109.Text = "Port Code"
        Me.ColumnHeader109.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader109.Width = 100
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.lst_detail_ops_im)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(900, 165)
        Me.TabPage12.TabIndex = 4
        Me.TabPage12.Text = "B2B Response"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'lst_detail_ops_im
        '
        Me.lst_detail_ops_im.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader110, Me.ColumnHeader111, Me.ColumnHeader112, Me.ColumnHeader113, Me.ColumnHeader114, Me.ColumnHeader115, Me.ColumnHeader116})
        Me.lst_detail_ops_im.GridLines = True
        Me.lst_detail_ops_im.Location = New System.Drawing.Point(3, 5)
        Me.lst_detail_ops_im.Name = "lst_detail_ops_im"
        Me.lst_detail_ops_im.Size = New System.Drawing.Size(894, 154)
        Me.lst_detail_ops_im.TabIndex = 4
        Me.lst_detail_ops_im.UseCompatibleStateImageBehavior = False
        Me.lst_detail_ops_im.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader110
        '
        Me.ColumnHeader110.Width = 0
        '
        'ColumnHeader111
        '
        Me.ColumnHeader111.Text = "Seq."
        Me.ColumnHeader111.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader111.Width = 45
        '
        'ColumnHeader112
        '
        Me.ColumnHeader112.Text = "Doc No"
        Me.ColumnHeader112.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader112.Width = 150
        '
        'ColumnHeader113
        '
        Me.ColumnHeader113.Text = "Message Desc."
        Me.ColumnHeader113.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader113.Width = 300
        '
        'ColumnHeader114
        '
        Me.ColumnHeader114.Text = "Msg.Status"
        Me.ColumnHeader114.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader114.Width = 80
        '
        'ColumnHeader115
        '
        Me.ColumnHeader115.Text = "วันที่รับ"
        Me.ColumnHeader115.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader115.Width = 150
        '
        'ColumnHeader116
        '
        Me.ColumnHeader116.Text = "Port Code"
        Me.ColumnHeader116.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader116.Width = 100
        '
        'lst_header_im
        '
        Me.lst_header_im.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader117, Me.ColumnHeader118, Me.ColumnHeader119, Me.ColumnHeader120, Me.ColumnHeader121, Me.ColumnHeader122, Me.ColumnHeader123, Me.ColumnHeader124, Me.ColumnHeader125})
        Me.lst_header_im.FullRowSelect = True
        Me.lst_header_im.GridLines = True
        Me.lst_header_im.Location = New System.Drawing.Point(4, 60)
        Me.lst_header_im.Name = "lst_header_im"
        Me.lst_header_im.Size = New System.Drawing.Size(907, 148)
        Me.lst_header_im.TabIndex = 30
        Me.lst_header_im.UseCompatibleStateImageBehavior = False
        Me.lst_header_im.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader117
        '
        Me.ColumnHeader117.Text = ""
        Me.ColumnHeader117.Width = 0
        '
        'ColumnHeader118
        '
        Me.ColumnHeader118.Text = "Status"
        Me.ColumnHeader118.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader118.Width = 0
        '
        'ColumnHeader119
        '
        Me.ColumnHeader119.Text = "Reference No."
        Me.ColumnHeader119.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader119.Width = 130
        '
        'ColumnHeader120
        '
        Me.ColumnHeader120.Text = "Callsign"
        Me.ColumnHeader120.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader120.Width = 100
        '
        'ColumnHeader121
        '
        Me.ColumnHeader121.Text = "Vessel Name"
        Me.ColumnHeader121.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader121.Width = 200
        '
        'ColumnHeader122
        '
        Me.ColumnHeader122.Text = "Voyage"
        Me.ColumnHeader122.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader122.Width = 100
        '
        'ColumnHeader123
        '
        Me.ColumnHeader123.Text = "Ship Agent Name"
        Me.ColumnHeader123.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader123.Width = 300
        '
        'ColumnHeader124
        '
        Me.ColumnHeader124.Text = "Ship Agent Tax ID."
        Me.ColumnHeader124.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader124.Width = 150
        '
        'ColumnHeader125
        '
        Me.ColumnHeader125.Text = "Detail Count"
        Me.ColumnHeader125.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader125.Width = 100
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lsCUSREP_im)
        Me.GroupBox4.Controls.Add(Me.lsSAOPER_im)
        Me.GroupBox4.Controls.Add(Me.lsCLIS_im)
        Me.GroupBox4.Controls.Add(Me.lsMMAN_im)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 210)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(908, 213)
        Me.GroupBox4.TabIndex = 32
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Detail"
        '
        'lsCUSREP_im
        '
        Me.lsCUSREP_im.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader154, Me.ColumnHeader155, Me.ColumnHeader156, Me.ColumnHeader157, Me.ColumnHeader158, Me.ColumnHeader159, Me.ColumnHeader160, Me.ColumnHeader161, Me.ColumnHeader162})
        Me.lsCUSREP_im.GridLines = True
        Me.lsCUSREP_im.Location = New System.Drawing.Point(10, 15)
        Me.lsCUSREP_im.Name = "lsCUSREP_im"
        Me.lsCUSREP_im.Size = New System.Drawing.Size(888, 190)
        Me.lsCUSREP_im.TabIndex = 3
        Me.lsCUSREP_im.UseCompatibleStateImageBehavior = False
        Me.lsCUSREP_im.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader154
        '
        Me.ColumnHeader154.Text = ""
        Me.ColumnHeader154.Width = 0
        '
        'ColumnHeader155
        '
        Me.ColumnHeader155.Text = "Status"
        Me.ColumnHeader155.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader155.Width = 80
        '
        'ColumnHeader156
        '
        Me.ColumnHeader156.Text = "Stauts BKK"
        Me.ColumnHeader156.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader156.Width = 80
        '
        'ColumnHeader157
        '
        Me.ColumnHeader157.Text = "Status LCB"
        Me.ColumnHeader157.Width = 80
        '
        'ColumnHeader158
        '
        Me.ColumnHeader158.Text = "Status MD"
        Me.ColumnHeader158.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader158.Width = 80
        '
        'ColumnHeader159
        '
        Me.ColumnHeader159.Text = "Voyage"
        Me.ColumnHeader159.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader159.Width = 100
        '
        'ColumnHeader160
        '
        Me.ColumnHeader160.Text = "POD"
        Me.ColumnHeader160.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader160.Width = 120
        '
        'ColumnHeader161
        '
        Me.ColumnHeader161.Text = "Arrival Date"
        Me.ColumnHeader161.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader161.Width = 120
        '
        'ColumnHeader162
        '
        Me.ColumnHeader162.Text = "Berth No."
        Me.ColumnHeader162.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader162.Width = 100
        '
        'lsSAOPER_im
        '
        Me.lsSAOPER_im.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader126, Me.ColumnHeader127, Me.ColumnHeader128, Me.ColumnHeader129, Me.ColumnHeader130, Me.ColumnHeader131, Me.ColumnHeader132, Me.ColumnHeader133})
        Me.lsSAOPER_im.GridLines = True
        Me.lsSAOPER_im.Location = New System.Drawing.Point(10, 15)
        Me.lsSAOPER_im.Name = "lsSAOPER_im"
        Me.lsSAOPER_im.Size = New System.Drawing.Size(888, 190)
        Me.lsSAOPER_im.TabIndex = 4
        Me.lsSAOPER_im.UseCompatibleStateImageBehavior = False
        Me.lsSAOPER_im.View = System.Windows.Forms.View.Details
        Me.lsSAOPER_im.Visible = False
        '
        'ColumnHeader126
        '
        Me.ColumnHeader126.Text = ""
        Me.ColumnHeader126.Width = 0
        '
        'ColumnHeader127
        '
        Me.ColumnHeader127.Text = "Status"
        Me.ColumnHeader127.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader127.Width = 80
        '
        'ColumnHeader128
        '
        Me.ColumnHeader128.Text = "Stauts BKK"
        Me.ColumnHeader128.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader128.Width = 80
        '
        'ColumnHeader129
        '
        Me.ColumnHeader129.Text = "Status LCB"
        Me.ColumnHeader129.Width = 80
        '
        'ColumnHeader130
        '
        Me.ColumnHeader130.Text = "Status MD"
        Me.ColumnHeader130.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader130.Width = 80
        '
        'ColumnHeader131
        '
        Me.ColumnHeader131.Text = "Cont. Opt Name"
        Me.ColumnHeader131.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader131.Width = 250
        '
        'ColumnHeader132
        '
        Me.ColumnHeader132.Text = "Cont. Opt. Tax No."
        Me.ColumnHeader132.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader132.Width = 150
        '
        'ColumnHeader133
        '
        Me.ColumnHeader133.Text = "Branch"
        Me.ColumnHeader133.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader133.Width = 100
        '
        'lsCLIS_im
        '
        Me.lsCLIS_im.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader134, Me.ColumnHeader135, Me.ColumnHeader136, Me.ColumnHeader137, Me.ColumnHeader138, Me.ColumnHeader139, Me.ColumnHeader140, Me.ColumnHeader141, Me.ColumnHeader142, Me.ColumnHeader143, Me.ColumnHeader144})
        Me.lsCLIS_im.GridLines = True
        Me.lsCLIS_im.Location = New System.Drawing.Point(10, 15)
        Me.lsCLIS_im.Name = "lsCLIS_im"
        Me.lsCLIS_im.Size = New System.Drawing.Size(888, 190)
        Me.lsCLIS_im.TabIndex = 6
        Me.lsCLIS_im.UseCompatibleStateImageBehavior = False
        Me.lsCLIS_im.View = System.Windows.Forms.View.Details
        Me.lsCLIS_im.Visible = False
        '
        'ColumnHeader134
        '
        Me.ColumnHeader134.Text = ""
        Me.ColumnHeader134.Width = 0
        '
        'ColumnHeader135
        '
        Me.ColumnHeader135.Text = "Status"
        Me.ColumnHeader135.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader135.Width = 80
        '
        'ColumnHeader136
        '
        Me.ColumnHeader136.Text = "Stauts BKK"
        Me.ColumnHeader136.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader136.Width = 80
        '
        'ColumnHeader137
        '
        Me.ColumnHeader137.Text = "Status LCB"
        Me.ColumnHeader137.Width = 80
        '
        'ColumnHeader138
        '
        Me.ColumnHeader138.Text = "Status MD"
        Me.ColumnHeader138.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader138.Width = 80
        '
        'ColumnHeader139
        '
        Me.ColumnHeader139.Text = "Cont No."
        Me.ColumnHeader139.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader139.Width = 150
        '
        'ColumnHeader140
        '
        Me.ColumnHeader140.Text = "POL"
        Me.ColumnHeader140.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader140.Width = 100
        '
        'ColumnHeader141
        '
        Me.ColumnHeader141.Text = "POD"
        Me.ColumnHeader141.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader141.Width = 100
        '
        'ColumnHeader142
        '
        Me.ColumnHeader142.Text = "DEL"
        Me.ColumnHeader142.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader142.Width = 100
        '
        'ColumnHeader143
        '
        Me.ColumnHeader143.Text = "Cont. Status"
        Me.ColumnHeader143.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader143.Width = 100
        '
        'ColumnHeader144
        '
        Me.ColumnHeader144.Text = "Size & Type"
        Me.ColumnHeader144.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader144.Width = 100
        '
        'lsMMAN_im
        '
        Me.lsMMAN_im.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader145, Me.ColumnHeader146, Me.ColumnHeader147, Me.ColumnHeader148, Me.ColumnHeader149, Me.ColumnHeader150, Me.ColumnHeader151, Me.ColumnHeader152, Me.ColumnHeader153})
        Me.lsMMAN_im.GridLines = True
        Me.lsMMAN_im.Location = New System.Drawing.Point(10, 15)
        Me.lsMMAN_im.Name = "lsMMAN_im"
        Me.lsMMAN_im.Size = New System.Drawing.Size(888, 190)
        Me.lsMMAN_im.TabIndex = 5
        Me.lsMMAN_im.UseCompatibleStateImageBehavior = False
        Me.lsMMAN_im.View = System.Windows.Forms.View.Details
        Me.lsMMAN_im.Visible = False
        '
        'ColumnHeader145
        '
        Me.ColumnHeader145.Text = ""
        Me.ColumnHeader145.Width = 0
        '
        'ColumnHeader146
        '
        Me.ColumnHeader146.Text = "Status"
        Me.ColumnHeader146.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader146.Width = 80
        '
        'ColumnHeader147
        '
        Me.ColumnHeader147.Text = "Stauts BKK"
        Me.ColumnHeader147.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader147.Width = 80
        '
        'ColumnHeader148
        '
        Me.ColumnHeader148.Text = "Status LCB"
        Me.ColumnHeader148.Width = 80
        '
        'ColumnHeader149
        '
        Me.ColumnHeader149.Text = "Status MD"
        Me.ColumnHeader149.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader149.Width = 80
        '
        'ColumnHeader150
        '
        Me.ColumnHeader150.Text = "BL No."
        Me.ColumnHeader150.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader150.Width = 150
        '
        'ColumnHeader151
        '
        Me.ColumnHeader151.Text = "POL"
        Me.ColumnHeader151.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader151.Width = 100
        '
        'ColumnHeader152
        '
        Me.ColumnHeader152.Text = "POD"
        Me.ColumnHeader152.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader152.Width = 100
        '
        'ColumnHeader153
        '
        Me.ColumnHeader153.Text = "DEL"
        Me.ColumnHeader153.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader153.Width = 100
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.lsCancelEx)
        Me.TabPage7.Controls.Add(Me.GroupBox1)
        Me.TabPage7.Controls.Add(Me.TabControl1)
        Me.TabPage7.Controls.Add(Me.lst_header)
        Me.TabPage7.Controls.Add(Me.GroupBox2)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(915, 630)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "Manifest - Export"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'lsCancelEx
        '
        Me.lsCancelEx.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader192, Me.ColumnHeader193, Me.ColumnHeader194, Me.ColumnHeader195, Me.ColumnHeader196, Me.ColumnHeader197})
        Me.lsCancelEx.FullRowSelect = True
        Me.lsCancelEx.GridLines = True
        Me.lsCancelEx.Location = New System.Drawing.Point(7, 62)
        Me.lsCancelEx.Name = "lsCancelEx"
        Me.lsCancelEx.Size = New System.Drawing.Size(907, 148)
        Me.lsCancelEx.TabIndex = 70
        Me.lsCancelEx.UseCompatibleStateImageBehavior = False
        Me.lsCancelEx.View = System.Windows.Forms.View.Details
        Me.lsCancelEx.Visible = False
        '
        'ColumnHeader192
        '
        Me.ColumnHeader192.Width = 0
        '
        'ColumnHeader193
        '
        Me.ColumnHeader193.Text = "Status"
        Me.ColumnHeader193.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader193.Width = 100
        '
        'ColumnHeader194
        '
        Me.ColumnHeader194.Text = "Reference No"
        Me.ColumnHeader194.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader194.Width = 150
        '
        'ColumnHeader195
        '
        Me.ColumnHeader195.Text = "DocType"
        Me.ColumnHeader195.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader195.Width = 100
        '
        'ColumnHeader196
        '
        Me.ColumnHeader196.Text = "Doc. Reference "
        Me.ColumnHeader196.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader196.Width = 180
        '
        'ColumnHeader197
        '
        Me.ColumnHeader197.Text = "Received Ctrn No."
        Me.ColumnHeader197.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader197.Width = 200
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.TabControl4)
        Me.TabPage13.Controls.Add(Me.GroupBox6)
        Me.TabPage13.Controls.Add(Me.lsSelectT)
        Me.TabPage13.Controls.Add(Me.GroupBox5)
        Me.TabPage13.Controls.Add(Me.lsCancelT)
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(915, 630)
        Me.TabPage13.TabIndex = 2
        Me.TabPage13.Text = "Transshipment/Transit"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'lsCancelT
        '
        Me.lsCancelT.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader186, Me.ColumnHeader191, Me.ColumnHeader187, Me.ColumnHeader188, Me.ColumnHeader189, Me.ColumnHeader190})
        Me.lsCancelT.FullRowSelect = True
        Me.lsCancelT.GridLines = True
        Me.lsCancelT.Location = New System.Drawing.Point(6, 55)
        Me.lsCancelT.Name = "lsCancelT"
        Me.lsCancelT.Size = New System.Drawing.Size(897, 151)
        Me.lsCancelT.TabIndex = 69
        Me.lsCancelT.UseCompatibleStateImageBehavior = False
        Me.lsCancelT.View = System.Windows.Forms.View.Details
        Me.lsCancelT.Visible = False
        '
        'ColumnHeader186
        '
        Me.ColumnHeader186.Width = 0
        '
        'ColumnHeader191
        '
        Me.ColumnHeader191.Text = "Status"
        Me.ColumnHeader191.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader191.Width = 100
        '
        'ColumnHeader187
        '
        Me.ColumnHeader187.Text = "Reference No"
        Me.ColumnHeader187.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader187.Width = 150
        '
        'ColumnHeader188
        '
        Me.ColumnHeader188.Text = "DocType"
        Me.ColumnHeader188.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader188.Width = 100
        '
        'ColumnHeader189
        '
        Me.ColumnHeader189.Text = "Doc. Reference "
        Me.ColumnHeader189.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader189.Width = 180
        '
        'ColumnHeader190
        '
        Me.ColumnHeader190.Text = "TSHIP/TGSD No."
        Me.ColumnHeader190.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader190.Width = 200
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage14)
        Me.TabControl4.Location = New System.Drawing.Point(6, 409)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(908, 215)
        Me.TabControl4.TabIndex = 68
        '
        'TabPage14
        '
        Me.TabPage14.Controls.Add(Me.lsResponseT)
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(900, 189)
        Me.TabPage14.TabIndex = 0
        Me.TabPage14.Text = "Customs Response"
        Me.TabPage14.UseVisualStyleBackColor = True
        '
        'lsResponseT
        '
        Me.lsResponseT.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader179, Me.ColumnHeader180, Me.ColumnHeader181, Me.ColumnHeader182, Me.ColumnHeader183, Me.ColumnHeader184, Me.ColumnHeader185})
        Me.lsResponseT.GridLines = True
        Me.lsResponseT.Location = New System.Drawing.Point(9, 6)
        Me.lsResponseT.Name = "lsResponseT"
        Me.lsResponseT.Size = New System.Drawing.Size(894, 177)
        Me.lsResponseT.TabIndex = 3
        Me.lsResponseT.UseCompatibleStateImageBehavior = False
        Me.lsResponseT.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader179
        '
        Me.ColumnHeader179.Width = 0
        '
        'ColumnHeader180
        '
        Me.ColumnHeader180.Text = "Seq."
        Me.ColumnHeader180.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader180.Width = 45
        '
        'ColumnHeader181
        '
        Me.ColumnHeader181.Text = "Doc No."
        Me.ColumnHeader181.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader181.Width = 150
        '
        'ColumnHeader182
        '
        Me.ColumnHeader182.Text = "Message Desc."
        Me.ColumnHeader182.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader182.Width = 300
        '
        'ColumnHeader183
        '
        Me.ColumnHeader183.Text = "Msg.Status"
        Me.ColumnHeader183.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader183.Width = 80
        '
        'ColumnHeader184
        '
        Me.ColumnHeader184.Text = "Recv.Date"
        Me.ColumnHeader184.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader184.Width = 150
        '
        'ColumnHeader185
        '
        Me.ColumnHeader185.Text = "Port Code"
        Me.ColumnHeader185.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader185.Width = 100
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lsDetailT)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 210)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(908, 193)
        Me.GroupBox6.TabIndex = 67
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Detail"
        '
        'lsDetailT
        '
        Me.lsDetailT.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader168, Me.ColumnHeader178, Me.ColumnHeader169, Me.ColumnHeader170, Me.ColumnHeader171, Me.ColumnHeader172, Me.ColumnHeader173, Me.ColumnHeader174, Me.ColumnHeader175, Me.ColumnHeader176, Me.ColumnHeader177})
        Me.lsDetailT.FullRowSelect = True
        Me.lsDetailT.GridLines = True
        Me.lsDetailT.Location = New System.Drawing.Point(6, 19)
        Me.lsDetailT.Name = "lsDetailT"
        Me.lsDetailT.Size = New System.Drawing.Size(896, 157)
        Me.lsDetailT.TabIndex = 1
        Me.lsDetailT.UseCompatibleStateImageBehavior = False
        Me.lsDetailT.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader168
        '
        Me.ColumnHeader168.Text = ""
        Me.ColumnHeader168.Width = 30
        '
        'ColumnHeader178
        '
        Me.ColumnHeader178.Text = "Status"
        Me.ColumnHeader178.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader178.Width = 100
        '
        'ColumnHeader169
        '
        Me.ColumnHeader169.Text = "BL No."
        Me.ColumnHeader169.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader169.Width = 150
        '
        'ColumnHeader170
        '
        Me.ColumnHeader170.Text = "Transport Mode (IM)"
        Me.ColumnHeader170.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader170.Width = 110
        '
        'ColumnHeader171
        '
        Me.ColumnHeader171.Text = "Vessel Name (IM)"
        Me.ColumnHeader171.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader171.Width = 150
        '
        'ColumnHeader172
        '
        Me.ColumnHeader172.Text = "POD"
        Me.ColumnHeader172.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader172.Width = 120
        '
        'ColumnHeader173
        '
        Me.ColumnHeader173.Text = "BL No. (EX)"
        Me.ColumnHeader173.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader173.Width = 150
        '
        'ColumnHeader174
        '
        Me.ColumnHeader174.Text = "Transport Mode (EX)"
        Me.ColumnHeader174.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader174.Width = 110
        '
        'ColumnHeader175
        '
        Me.ColumnHeader175.Text = "Vessel Name (EX)"
        Me.ColumnHeader175.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader175.Width = 150
        '
        'ColumnHeader176
        '
        Me.ColumnHeader176.Text = "Voyage (EX)"
        Me.ColumnHeader176.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader176.Width = 100
        '
        'ColumnHeader177
        '
        Me.ColumnHeader177.Text = "POL"
        Me.ColumnHeader177.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader177.Width = 100
        '
        'lsSelectT
        '
        Me.lsSelectT.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader163, Me.ColumnHeader164, Me.ColumnHeader204, Me.ColumnHeader167, Me.ColumnHeader165, Me.ColumnHeader166})
        Me.lsSelectT.FullRowSelect = True
        Me.lsSelectT.GridLines = True
        Me.lsSelectT.Location = New System.Drawing.Point(6, 55)
        Me.lsSelectT.Name = "lsSelectT"
        Me.lsSelectT.Size = New System.Drawing.Size(897, 151)
        Me.lsSelectT.TabIndex = 66
        Me.lsSelectT.UseCompatibleStateImageBehavior = False
        Me.lsSelectT.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader163
        '
        Me.ColumnHeader163.Width = 0
        '
        'ColumnHeader164
        '
        Me.ColumnHeader164.Text = "Reference No"
        Me.ColumnHeader164.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader164.Width = 150
        '
        'ColumnHeader167
        '
        Me.ColumnHeader167.Text = "Processing Indicator"
        Me.ColumnHeader167.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader167.Width = 180
        '
        'ColumnHeader165
        '
        Me.ColumnHeader165.Text = "Transhipment Type"
        Me.ColumnHeader165.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader165.Width = 180
        '
        'ColumnHeader166
        '
        Me.ColumnHeader166.Text = "Applicant Name"
        Me.ColumnHeader166.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader166.Width = 350
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txTSHIPNO)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.cbIndicator)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.txRef)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.cbTypeT)
        Me.GroupBox5.Controls.Add(Me.btTran)
        Me.GroupBox5.Controls.Add(Me.TextBox1)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(897, 43)
        Me.GroupBox5.TabIndex = 28
        Me.GroupBox5.TabStop = False
        '
        'cbIndicator
        '
        Me.cbIndicator.DropDownWidth = 250
        Me.cbIndicator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbIndicator.FormattingEnabled = True
        Me.cbIndicator.Items.AddRange(New Object() {"24 | Transit (ผ่านแดน)", "28 | Transhipment (ถ่ายลำ)"})
        Me.cbIndicator.Location = New System.Drawing.Point(757, 14)
        Me.cbIndicator.Name = "cbIndicator"
        Me.cbIndicator.Size = New System.Drawing.Size(79, 21)
        Me.cbIndicator.TabIndex = 44
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(652, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 45
        Me.Label17.Text = "Processing Indicator"
        '
        'txRef
        '
        Me.txRef.Location = New System.Drawing.Point(209, 16)
        Me.txRef.Name = "txRef"
        Me.txRef.Size = New System.Drawing.Size(169, 20)
        Me.txRef.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label11.Location = New System.Drawing.Point(133, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(74, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Reference No"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(1, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Doc Type"
        '
        'cbTypeT
        '
        Me.cbTypeT.FormattingEnabled = True
        Me.cbTypeT.Items.AddRange(New Object() {"TSHIP", "TGDS", "CANCEL"})
        Me.cbTypeT.Location = New System.Drawing.Point(56, 15)
        Me.cbTypeT.Name = "cbTypeT"
        Me.cbTypeT.Size = New System.Drawing.Size(72, 21)
        Me.cbTypeT.TabIndex = 17
        '
        'btTran
        '
        Me.btTran.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btTran.Location = New System.Drawing.Point(841, 10)
        Me.btTran.Name = "btTran"
        Me.btTran.Size = New System.Drawing.Size(51, 30)
        Me.btTran.TabIndex = 14
        Me.btTran.Text = "Search"
        Me.btTran.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btTran.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(852, 15)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(39, 20)
        Me.TextBox1.TabIndex = 8
        Me.TextBox1.Visible = False
        '
        'ColumnHeader204
        '
        Me.ColumnHeader204.Text = "TSHIP No./TGDS No."
        Me.ColumnHeader204.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader204.Width = 150
        '
        'txTSHIPNO
        '
        Me.txTSHIPNO.Location = New System.Drawing.Point(497, 15)
        Me.txTSHIPNO.Name = "txTSHIPNO"
        Me.txTSHIPNO.Size = New System.Drawing.Size(149, 20)
        Me.txTSHIPNO.TabIndex = 47
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label10.Location = New System.Drawing.Point(380, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 13)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "TSHIP No./TGDS No."
        '
        'mainscreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(932, 671)
        Me.Controls.Add(Me.TabControl2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "mainscreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "History Data Entry"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage12.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage13.ResumeLayout(False)
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage14.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
