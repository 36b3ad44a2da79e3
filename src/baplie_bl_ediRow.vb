'--------------------------------------------------------------------------------------------------'
Public Class baplie_bl_ediRow
	''' <summary>
	''' Backing fields for the properties below. Strings start as Nothing and numeric fields start
	''' at zero until they are assigned.
	''' </summary>
	Private _reference_no As String
	Private _container_no As String
	Private _status As String
	Private _container_material As String
	Private _container_type As String
	''' <summary>
	''' Weight is the only Decimal field. The other measurements below are stored as text, so
	''' callers convert before setting this one.
	''' </summary>
	Private _gwt As Decimal
	Private _cnee_operator As String
	Private _imo_class As String
	Private _reefer_temperature As String
	Private _freetext_remark As String
	Private _pol As String
	Private _pod As String
	Private _container_height As String
	''' <summary>
	''' Kept as text and separate from gwt. Nothing in this class links the two values or checks one
	''' against the other.
	''' </summary>
	Private _container_weight As String
	Private _container_length As String
	Private _container_status_seq As String
	Private _delivery_place As String
	Private _un_number As String
	Private _bl_no As String

	''' <summary>
	''' A second group of fields, exposed through properties in the same way as the first group.
	''' </summary>
	Private _stowage_position As String
	Private _cnee_name As String
	Private _cnee_fg As String
	''' <summary>
	''' Integer counts default to 0, so a count that was never set reads as zero rather than as
	''' missing.
	''' </summary>
	Private _Con20_emtry As Integer
	Private _Con40_emtry As Integer
	Private _Con45_emtry As Integer
	Private _Con20 As Integer
	Private _Con40 As Integer
	Private _Con45 As Integer


	''' <summary>
	''' Every property is a plain get/set over its backing field, with no validation, trimming or
	''' conversion. Values come back exactly as they were stored, including Nothing.
	''' </summary>
	Public Property reference_no() As String
		Get
			Return _reference_no
		End Get
		Set(ByVal value As String)
			_reference_no = value
		End Set
	End Property

	Public Property container_no() As String
		Get
			Return _container_no
		End Get
		Set(ByVal value As String)
			_container_no = value
		End Set
	End Property

	Public Property status() As String
		Get
			Return _status
		End Get
		Set(ByVal value As String)
			_status = value
		End Set
	End Property

	Public Property container_material() As String
		Get
			Return _container_material
		End Get
		Set(ByVal value As String)
			_container_material = value
		End Set
	End Property

	Public Property container_type() As String
		Get
			Return _container_type
		End Get
		Set(ByVal value As String)
			_container_type = value
		End Set
	End Property

	''' <summary>
	''' Accepts any Decimal, including zero and negative values. No range is enforced here.
	''' </summary>
	Public Property gwt() As Decimal
		Get
			Return _gwt
		End Get
		Set(ByVal value As Decimal)
			_gwt = value
		End Set
	End Property

	Public Property cnee_operator() As String
		Get
			Return _cnee_operator
		End Get
		Set(ByVal value As String)
			_cnee_operator = value
		End Set
	End Property

	Public Property imo_class() As String
		Get
			Return _imo_class
		End Get
		Set(ByVal value As String)
			_imo_class = value
		End Set
	End Property

	Public Property reefer_temperature() As String
		Get
			Return _reefer_temperature
		End Get
		Set(ByVal value As String)
			_reefer_temperature = value
		End Set
	End Property

	Public Property freetext_remark() As String
		Get
			Return _freetext_remark
		End Get
		Set(ByVal value As String)
			_freetext_remark = value
		End Set
	End Property

	Public Property pol() As String
		Get
			Return _pol
		End Get
		Set(ByVal value As String)
			_pol = value
		End Set
	End Property

	Public Property pod() As String
		Get
			Return _pod
		End Get
		Set(ByVal value As String)
			_pod = value
		End Set
	End Property

	Public Property container_height() As String
		Get
			Return _container_height
		End Get
		Set(ByVal value As String)
			_container_height = value
		End Set
	End Property

	Public Property container_weight() As String
		Get
			Return _container_weight
		End Get
		Set(ByVal value As String)
			_container_weight = value
		End Set
	End Property

	Public Property container_length() As String
		Get
			Return _container_length
		End Get
		Set(ByVal value As String)
			_container_length = value
		End Set
	End Property

	Public Property container_status_seq() As String
		Get
			Return _container_status_seq
		End Get
		Set(ByVal value As String)
			_container_status_seq = value
		End Set
	End Property

	Public Property delivery_place() As String
		Get
			Return _delivery_place
		End Get
		Set(ByVal value As String)
			_delivery_place = value
		End Set
	End Property

	Public Property un_number() As String
		Get
			Return _un_number
		End Get
		Set(ByVal value As String)
			_un_number = value
		End Set
	End Property

	''' <summary>
	''' This class does not compare key fields such as reference_no and bl_no, so duplicate rows are
	''' not detected here.
	''' </summary>
	Public Property bl_no() As String
		Get
			Return _bl_no
		End Get
		Set(ByVal value As String)
			_bl_no = value
		End Set
	End Property

	Public Property stowage_position() As String
		Get
			Return _stowage_position
		End Get
		Set(ByVal value As String)
			_stowage_position = value
		End Set
	End Property

	Public Property cnee_name() As String
		Get
			Return _cnee_name
		End Get
		Set(ByVal value As String)
			_cnee_name = value
		End Set
	End Property

	Public Property cnee_fg() As String
		Get
			Return _cnee_fg
		End Get
		Set(ByVal value As String)
			_cnee_fg = value
		End Set
	End Property

	''' <summary>
	''' The _emtry counts and the plain Con counts are independent fields. Nothing here derives one
	''' from the other or keeps a total across the 20, 40 and 45 groups.
	''' </summary>
	Public Property Con20_emtry() As Integer
		Get
			Return _Con20_emtry
		End Get
		Set(ByVal value As Integer)
			_Con20_emtry = value
		End Set
	End Property

	Public Property Con40_emtry() As Integer
		Get
			Return _Con40_emtry
		End Get
		Set(ByVal value As Integer)
			_Con40_emtry = value
		End Set
	End Property

	Public Property Con45_emtry() As Integer
		Get
			Return _Con45_emtry
		End Get
		Set(ByVal value As Integer)
			_Con45_emtry = value
		End Set
	End Property

	Public Property Con20() As Integer
		Get
			Return _Con20
		End Get
		Set(ByVal value As Integer)
			_Con20 = value
		End Set
	End Property

	Public Property Con40() As Integer
		Get
			Return _Con40
		End Get
		Set(ByVal value As Integer)
			_Con40 = value
		End Set
	End Property

	Public Property Con45() As Integer
		Get
			Return _Con45
		End Get
		Set(ByVal value As Integer)
			_Con45 = value
		End Set
	End Property

End Class
'--------------------------------------------------------------------------------------------------'
