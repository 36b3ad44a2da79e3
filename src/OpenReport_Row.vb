''' <summary>
''' Plain property bag for one bill of lading on the open-container and tranship reports (Crystal
''' table ZenneLin_OpenReport_Row). Every member is a String, as in the other row classes; numbers
''' such as gwt and no_of_pkg are stored as their text.
''' </summary>
Public Class OpenReport_Row

    ''' <summary>
    ''' Each backing field starts as Nothing and nothing in this class sets a default, so a property
    ''' that is never assigned reads back as Nothing rather than as an empty string.
    ''' </summary>
    Private _reference_no As String
    ''' <summary>
    ''' The getter and setter pass the text through unchanged, with no trimming, padding or case
    ''' change, so any comparison with reference_no on OpenSubReport_Row sees exactly what was
    ''' stored.
    ''' </summary>
    Public Property reference_no() As String
        Get
            Return Me._reference_no
        End Get
        Set(ByVal Value As String)
            Me._reference_no = Value
        End Set
    End Property

    Private _voyage As String
    Public Property voyage() As String
        Get
            Return Me._voyage
        End Get
        Set(ByVal Value As String)
            Me._voyage = Value
        End Set
    End Property

    Private _callsign As String
    Public Property callsign() As String
        Get
            Return Me._callsign
        End Get
        Set(ByVal Value As String)
            Me._callsign = Value
        End Set
    End Property

    Private _vessel_name As String
    Public Property vessel_name() As String
        Get
            Return Me._vessel_name
        End Get
        Set(ByVal Value As String)
            Me._vessel_name = Value
        End Set
    End Property

    Private _arrival_date As String
    ''' <summary>
    ''' The date is kept as text, so whatever format the caller writes is what the report receives;
    ''' no parsing or validation happens here.
    ''' </summary>
    Public Property arrival_date() As String
        Get
            Return Me._arrival_date
        End Get
        Set(ByVal Value As String)
            Me._arrival_date = Value
        End Set
    End Property

    Private _bl_no As String
    Public Property bl_no() As String
        Get
            Return Me._bl_no
        End Get
        Set(ByVal Value As String)
            Me._bl_no = Value
        End Set
    End Property

    Private _gwt As String
    ''' <summary>
    ''' Because the value is text, the setter accepts an empty string, Nothing or a non-numeric
    ''' entry alike; any arithmetic on it must convert it first and handle those cases.
    ''' </summary>
    Public Property gwt() As String
        Get
            Return Me._gwt
        End Get
        Set(ByVal Value As String)
            Me._gwt = Value
        End Set
    End Property

    Private _wt_unit As String
    Public Property wt_unit() As String
        Get
            Return Me._wt_unit
        End Get
        Set(ByVal Value As String)
            Me._wt_unit = Value
        End Set
    End Property

    Private _no_of_pkg As String
    ''' <summary>
    ''' Like gwt, the package figure is text, so "007" and "7" are stored and shown as different
    ''' values.
    ''' </summary>
    Public Property no_of_pkg() As String
        Get
            Return Me._no_of_pkg
        End Get
        Set(ByVal Value As String)
            Me._no_of_pkg = Value
        End Set
    End Property

    Private _pkg_unit As String
    Public Property pkg_unit() As String
        Get
            Return Me._pkg_unit
        End Get
        Set(ByVal Value As String)
            Me._pkg_unit = Value
        End Set
    End Property

    Private _ShedName As String
    Public Property ShedName() As String
        Get
            Return Me._ShedName
        End Get
        Set(ByVal Value As String)
            Me._ShedName = Value
        End Set
    End Property

    Private _Consignee_name As String
    Public Property Consignee_name() As String
        Get
            Return Me._Consignee_name
        End Get
        Set(ByVal Value As String)
            Me._Consignee_name = Value
        End Set
    End Property

    Private _Cont_cnt As String
    ''' <summary>
    ''' Stored as text with no conversion, like gwt; the setter accepts any string, Nothing
    ''' included.
    ''' </summary>
    Public Property Cont_cnt() As String
        Get
            Return Me._Cont_cnt
        End Get
        Set(ByVal Value As String)
            Me._Cont_cnt = Value
        End Set
    End Property

    Private _Rack_cnt As String
    Public Property Rack_cnt() As String
        Get
            Return Me._Rack_cnt
        End Get
        Set(ByVal Value As String)
            Me._Rack_cnt = Value
        End Set
    End Property

End Class
