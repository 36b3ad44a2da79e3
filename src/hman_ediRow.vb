''' <summary>
''' Holds one record of nine String values, each kept in a private field behind a get/set property
''' that returns exactly what was last assigned, or Nothing if never set. No property validates or
''' converts its input, so the values may be set in any order.
''' </summary>
Public Class hman_ediRow
    Private _reference_no As [String]

    Public Property reference_no() As [String]
        Get
            Return _reference_no
        End Get
        Set(ByVal value As [String])
            ' Value resolves to the setter's value parameter because VB names are
            ' case-insensitive; every setter below relies on the same rule.
            _reference_no = Value
        End Set
    End Property

    Private _voyage As [String]

    Public Property voyage() As [String]
        Get
            Return _voyage
        End Get
        Set(ByVal value As [String])
            _voyage = Value
        End Set
    End Property

    Private _callsign As [String]

    Public Property callsign() As [String]
        Get
            Return _callsign
        End Get
        Set(ByVal value As [String])
            _callsign = Value
        End Set
    End Property

    ''' <summary>
    ''' arrival_date is kept as a String and never parsed, so its format is whatever the caller
    ''' supplies and an invalid date is stored without error.
    ''' </summary>
    Private _arrival_date As [String]

    Public Property arrival_date() As [String]
        Get
            Return _arrival_date
        End Get
        Set(ByVal value As [String])
            _arrival_date = Value
        End Set
    End Property

    ''' <summary>
    ''' company_tax_no and company_tax_name, like agent_code and agent_name, are stored separately;
    ''' changing one never updates the other.
    ''' </summary>
    Private _company_tax_no As [String]

    Public Property company_tax_no() As [String]
        Get
            Return _company_tax_no
        End Get
        Set(ByVal value As [String])
            _company_tax_no = Value
        End Set
    End Property

    Private _company_tax_name As [String]

    Public Property company_tax_name() As [String]
        Get
            Return _company_tax_name
        End Get
        Set(ByVal value As [String])
            _company_tax_name = Value
        End Set
    End Property

    Private _agent_code As [String]

    Public Property agent_code() As [String]
        Get
            Return _agent_code
        End Get
        Set(ByVal value As [String])
            _agent_code = Value
        End Set
    End Property

    Private _agent_name As [String]

    Public Property agent_name() As [String]
        Get
            Return _agent_name
        End Get
        Set(ByVal value As [String])
            _agent_name = Value
        End Set
    End Property

    Private _vessel_name As [String]

    Public Property vessel_name() As [String]
        Get
            Return _vessel_name
        End Get
        Set(ByVal value As [String])
            _vessel_name = Value
        End Set
    End Property

End Class
