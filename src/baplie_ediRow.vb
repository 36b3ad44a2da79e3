''' <summary>
''' Holds one record of nine text values, each behind a get/set property that stores and returns the
''' value unchanged with no validation. Every field is a String, including arrival_date, so no date
''' parsing or format check happens here, and callers must supply text in whatever form later
''' consumers expect. All fields start as Nothing until they are set. The class shares the
''' reference_no property name with baplie_bl_ediRow, but nothing in either class links instances of
''' the two.
''' </summary>
Public Class baplie_ediRow
	Private _reference_no As String
	Private _processing As String
	Private _voyage As String
	Private _callsign As String
	Private _arrival_date As String
	Private _shipagent_code As String
	Private _shipagent_name As String
	Private _vessel_name As String
	Private _shipagent_addr As String

	Public Property reference_no() As String
		Get
			Return _reference_no
		End Get
		Set(ByVal value As String)
			_reference_no = value
		End Set
	End Property

	Public Property processing() As String
		Get
			Return _processing
		End Get
		Set(ByVal value As String)
			_processing = value
		End Set
	End Property

	Public Property voyage() As String
		Get
			Return _voyage
		End Get
		Set(ByVal value As String)
			_voyage = value
		End Set
	End Property

	Public Property callsign() As String
		Get
			Return _callsign
		End Get
		Set(ByVal value As String)
			_callsign = value
		End Set
	End Property

	Public Property arrival_date() As String
		Get
			Return _arrival_date
		End Get
		Set(ByVal value As String)
			_arrival_date = value
		End Set
	End Property

	Public Property shipagent_code() As String
		Get
			Return _shipagent_code
		End Get
		Set(ByVal value As String)
			_shipagent_code = value
		End Set
	End Property

	Public Property shipagent_name() As String
		Get
			Return _shipagent_name
		End Get
		Set(ByVal value As String)
			_shipagent_name = value
		End Set
	End Property

	Public Property vessel_name() As String
		Get
			Return _vessel_name
		End Get
		Set(ByVal value As String)
			_vessel_name = value
		End Set
	End Property

	Public Property shipagent_addr() As String
		Get
			Return _shipagent_addr
		End Get
		Set(ByVal value As String)
			_shipagent_addr = value
		End Set
	End Property

End Class
