''' <summary>
''' Plain data holder for one transit declaration line that pairs an import leg (fields ending in
''' _im) with an export leg (fields ending in _ex). Each property only reads and writes its backing
''' field, with no validation, conversion or cross-field checks, so callers must supply consistent
''' values. String fields start as Nothing; the Integer pack counts and Decimal gross weights start
''' at zero, so an unset quantity cannot be told apart from a real zero.
''' </summary>
Public Class tgds_bl_ediRow

    ''' <summary>
    ''' Identifier for the row; the same property name appears on tgds_ediRow, though nothing in
    ''' either class links the two.
    ''' </summary>
    Private _reference_no As String
    Public Property reference_no() As String
        Get
            Return Me._reference_no
        End Get
        Set(ByVal Value As String)
            Me._reference_no = Value
        End Set
    End Property

    Private _Transit_Dec_no As String
    Public Property Transit_Dec_no() As String
        Get
            Return Me._Transit_Dec_no
        End Get
        Set(ByVal Value As String)
            Me._Transit_Dec_no = Value
        End Set
    End Property

    ''' <summary>
    ''' Start of the import-leg group; each _im field here has an _ex counterpart further down,
    ''' except POD_im, which pairs with POL_ex.
    ''' </summary>
    Private _bl_no_im As String
    Public Property bl_no_im() As String
        Get
            Return Me._bl_no_im
        End Get
        Set(ByVal Value As String)
            Me._bl_no_im = Value
        End Set
    End Property

    Private _ModeofTransport_im As String
    Public Property ModeofTransport_im() As String
        Get
            Return Me._ModeofTransport_im
        End Get
        Set(ByVal Value As String)
            Me._ModeofTransport_im = Value
        End Set
    End Property

    Private _VesselName_im As String
    Public Property VesselName_im() As String
        Get
            Return Me._VesselName_im
        End Get
        Set(ByVal Value As String)
            Me._VesselName_im = Value
        End Set
    End Property

    Private _POD_im As String
    Public Property POD_im() As String
        Get
            Return Me._POD_im
        End Get
        Set(ByVal Value As String)
            Me._POD_im = Value
        End Set
    End Property

    Private _shedno_im As String
    Public Property shedno_im() As String
        Get
            Return Me._shedno_im
        End Get
        Set(ByVal Value As String)
            Me._shedno_im = Value
        End Set
    End Property

    ''' <summary>
    ''' Held as text, so no parsing or format check happens here; whatever form the caller supplies
    ''' is kept as is.
    ''' </summary>
    Private _ArrivalDate_im As String
    Public Property ArrivalDate_im() As String
        Get
            Return Me._ArrivalDate_im
        End Get
        Set(ByVal Value As String)
            Me._ArrivalDate_im = Value
        End Set
    End Property

    ''' <summary>
    ''' Whole-number package count; the unit is kept separately in packU_im, so a count of 10 with
    ''' unit text forms one quantity only when read together.
    ''' </summary>
    Private _pack_im As Integer
    Public Property pack_im() As Integer
        Get
            Return Me._pack_im
        End Get
        Set(ByVal Value As Integer)
            Me._pack_im = Value
        End Set
    End Property

    Private _packU_im As String
    Public Property packU_im() As String
        Get
            Return Me._packU_im
        End Get
        Set(ByVal Value As String)
            Me._packU_im = Value
        End Set
    End Property

    ''' <summary>
    ''' Decimal keeps the weight exact; its unit lives in GrossWeightU_im, and nothing converts
    ''' between units, so import and export weights compare directly only when both units match.
    ''' </summary>
    Private _GrossWeight_im As Decimal
    Public Property GrossWeight_im() As Decimal
        Get
            Return Me._GrossWeight_im
        End Get
        Set(ByVal Value As Decimal)
            Me._GrossWeight_im = Value
        End Set
    End Property

    Private _GrossWeightU_im As String
    Public Property GrossWeightU_im() As String
        Get
            Return Me._GrossWeightU_im
        End Get
        Set(ByVal Value As String)
            Me._GrossWeightU_im = Value
        End Set
    End Property

    ''' <summary>
    ''' ShippingMarks, GoodsDescEN, Remark and OriginCountry carry no leg suffix and describe the
    ''' goods once for the whole row rather than per leg.
    ''' </summary>
    Private _ShippingMarks As String
    Public Property ShippingMarks() As String
        Get
            Return Me._ShippingMarks
        End Get
        Set(ByVal Value As String)
            Me._ShippingMarks = Value
        End Set
    End Property

    Private _GoodsDescEN As String
    Public Property GoodsDescEN() As String
        Get
            Return Me._GoodsDescEN
        End Get
        Set(ByVal Value As String)
            Me._GoodsDescEN = Value
        End Set
    End Property

    Private _Remark As String
    Public Property Remark() As String
        Get
            Return Me._Remark
        End Get
        Set(ByVal Value As String)
            Me._Remark = Value
        End Set
    End Property

    Private _OriginCountry As String
    Public Property OriginCountry() As String
        Get
            Return Me._OriginCountry
        End Get
        Set(ByVal Value As String)
            Me._OriginCountry = Value
        End Set
    End Property

    ''' <summary>
    ''' Start of the export-leg group, laid out in the same order as the import fields above.
    ''' </summary>
    Private _bl_no_ex As String
    Public Property bl_no_ex() As String
        Get
            Return Me._bl_no_ex
        End Get
        Set(ByVal Value As String)
            Me._bl_no_ex = Value
        End Set
    End Property

    Private _ModeofTransport_ex As String
    Public Property ModeofTransport_ex() As String
        Get
            Return Me._ModeofTransport_ex
        End Get
        Set(ByVal Value As String)
            Me._ModeofTransport_ex = Value
        End Set
    End Property

    Private _VesselName_ex As String
    Public Property VesselName_ex() As String
        Get
            Return Me._VesselName_ex
        End Get
        Set(ByVal Value As String)
            Me._VesselName_ex = Value
        End Set
    End Property

    ''' <summary>
    ''' Export counterpart of POD_im: the import leg stores a discharge port, the export leg a
    ''' loading port.
    ''' </summary>
    Private _POL_ex As String
    Public Property POL_ex() As String
        Get
            Return Me._POL_ex
        End Get
        Set(ByVal Value As String)
            Me._POL_ex = Value
        End Set
    End Property

    Private _shedno_ex As String
    Public Property shedno_ex() As String
        Get
            Return Me._shedno_ex
        End Get
        Set(ByVal Value As String)
            Me._shedno_ex = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text like ArrivalDate_im; no ordering between the arrival and departure values is
    ''' enforced.
    ''' </summary>
    Private _DepartureDate_ex As String
    Public Property DepartureDate_ex() As String
        Get
            Return Me._DepartureDate_ex
        End Get
        Set(ByVal Value As String)
            Me._DepartureDate_ex = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to zero like pack_im; a mismatch between the two counts is not detected here.
    ''' </summary>
    Private _pack_ex As Integer
    Public Property pack_ex() As Integer
        Get
            Return Me._pack_ex
        End Get
        Set(ByVal Value As Integer)
            Me._pack_ex = Value
        End Set
    End Property

    Private _packU_ex As String
    Public Property packU_ex() As String
        Get
            Return Me._packU_ex
        End Get
        Set(ByVal Value As String)
            Me._packU_ex = Value
        End Set
    End Property

    Private _GrossWeight_ex As Decimal
    Public Property GrossWeight_ex() As Decimal
        Get
            Return Me._GrossWeight_ex
        End Get
        Set(ByVal Value As Decimal)
            Me._GrossWeight_ex = Value
        End Set
    End Property

    Private _GrossWeightU_ex As String
    Public Property GrossWeightU_ex() As String
        Get
            Return Me._GrossWeightU_ex
        End Get
        Set(ByVal Value As String)
            Me._GrossWeightU_ex = Value
        End Set
    End Property

    ''' <summary>
    ''' Export-side counterpart of OriginCountry; both are free text with no code list enforced.
    ''' </summary>
    Private _DestinationCountry As String
    Public Property DestinationCountry() As String
        Get
            Return Me._DestinationCountry
        End Get
        Set(ByVal Value As String)
            Me._DestinationCountry = Value
        End Set
    End Property

    ''' <summary>
    ''' Tariff and Statistic are stored as strings, so leading zeros in a code survive, and no
    ''' format is checked.
    ''' </summary>
    Private _Tariff As String
    Public Property Tariff() As String
        Get
            Return Me._Tariff
        End Get
        Set(ByVal Value As String)
            Me._Tariff = Value
        End Set
    End Property

    Private _Statistic As String
    Public Property Statistic() As String
        Get
            Return Me._Statistic
        End Get
        Set(ByVal Value As String)
            Me._Statistic = Value
        End Set
    End Property


End Class
