''' <summary>
''' Carries values between other code as two mutable data holders with no behaviour of their own.
''' tship_bl_edi keeps one item line, keyed by reference_no and item_no, with a group of fields
''' ending in _im, a parallel group ending in _ex, and a few unsuffixed descriptive fields.
''' tship_ediRow keeps one header-level record with applicant details, a barcode byte array, and job
''' and amount values. Every property is a direct get and set over its private field, so nothing is
''' validated, converted or computed, and the order in which properties are assigned does not
''' matter. Both classes expose reference_no, but neither refers to the other, so pairing records
''' with lines is left to callers. Defaults follow the language: strings and the array start as
''' Nothing, and Integer and Decimal fields start at zero.
''' </summary>
Public Class tship_bl_edi
    ''' <summary>
    ''' Both key fields are free strings, and nothing here trims them or rejects empty, Nothing or
    ''' duplicate values.
    ''' </summary>
    Private _reference_no As String
    Private _item_no As String
    Private _bl_no_im As String
    Private _ModeofTransport_im As String
    Private _VesselName_im As String
    Private _POD_im As String
    Private _shedno_im As String
    ''' <summary>
    ''' The date is held as text rather than as a Date, so any format is stored unchanged; parsing
    ''' or comparing it as a date is up to the reading code.
    ''' </summary>
    Private _ArrivalDate_im As String
    ''' <summary>
    ''' An unset count reads as 0, the same as an explicit 0, and the setter also accepts negative
    ''' counts because it does no range check.
    ''' </summary>
    Private _pack_im As Integer
    Private _packU_im As String
    ''' <summary>
    ''' Decimal keeps a weight such as 12.5 exactly, while its unit lives separately in
    ''' _GrossWeightU_im; setting one leaves the other untouched, so moving 12.5 to a different unit
    ''' means updating both fields.
    ''' </summary>
    Private _GrossWeight_im As Decimal
    Private _GrossWeightU_im As String
    Private _ShippingMarks As String
    Private _GoodsDescEN As String
    Private _Remark As String
    Private _OriginCountry As String

    ''' <summary>
    ''' The _ex fields mirror the ten _im fields one for one, except that POL_ex and
    ''' DepartureDate_ex take the places of POD_im and ArrivalDate_im. The two groups are
    ''' independent, so filling one never fills the other.
    ''' </summary>
    Private _bl_no_ex As String
    Private _ModeofTransport_ex As String
    Private _VesselName_ex As String
    Private _POL_ex As String
    Private _shedno_ex As String
    ''' <summary>
    ''' Like ArrivalDate_im, this date is plain text with no format enforced.
    ''' </summary>
    Private _DepartureDate_ex As String
    ''' <summary>
    ''' Starts at 0 when never assigned, with the same lack of range check as pack_im.
    ''' </summary>
    Private _pack_ex As Integer
    Private _packU_ex As String
    ''' <summary>
    ''' The Decimal weight is paired with the unit string in _GrossWeightU_ex in the same way as the
    ''' _im weight and unit.
    ''' </summary>
    Private _GrossWeight_ex As Decimal
    Private _GrossWeightU_ex As String
    Private _DestinationCountry As String
    Private _Tariff As String
    Private _Statistic As String

    Public Property reference_no() As String
        Get
            Return _reference_no
        End Get
        Set(ByVal value As String)
            _reference_no = value
        End Set
    End Property
    Public Property item_no() As String
        Get
            Return _item_no
        End Get
        Set(ByVal value As String)
            _item_no = value
        End Set
    End Property
    Public Property bl_no_im() As String
        Get
            Return _bl_no_im
        End Get
        Set(ByVal value As String)
            _bl_no_im = value
        End Set
    End Property
    Public Property ModeofTransport_im() As String
        Get
            Return _ModeofTransport_im
        End Get
        Set(ByVal value As String)
            _ModeofTransport_im = value
        End Set
    End Property
    Public Property VesselName_im() As String
        Get
            Return _VesselName_im
        End Get
        Set(ByVal value As String)
            _VesselName_im = value
        End Set
    End Property
    Public Property POD_im() As String
        Get
            Return _POD_im
        End Get
        Set(ByVal value As String)
            _POD_im = value
        End Set
    End Property
    Public Property shedno_im() As String
        Get
            Return _shedno_im
        End Get
        Set(ByVal value As String)
            _shedno_im = value
        End Set
    End Property
    ''' <summary>
    ''' The property hands back exactly the string that was stored, so a value such as an empty
    ''' string is returned as it was set.
    ''' </summary>
    Public Property ArrivalDate_im() As String
        Get
            Return _ArrivalDate_im
        End Get
        Set(ByVal value As String)
            _ArrivalDate_im = value
        End Set
    End Property
    Public Property pack_im() As Integer
        Get
            Return _pack_im
        End Get
        Set(ByVal value As Integer)
            _pack_im = value
        End Set
    End Property
    Public Property packU_im() As String
        Get
            Return _packU_im
        End Get
        Set(ByVal value As String)
            _packU_im = value
        End Set
    End Property
    ''' <summary>
    ''' The getter and setter pass the Decimal straight through with no rounding, so the scale of
    ''' the stored value is kept as given.
    ''' </summary>
    Public Property GrossWeight_im() As Decimal
        Get
            Return _GrossWeight_im
        End Get
        Set(ByVal value As Decimal)
            _GrossWeight_im = value
        End Set
    End Property
    Public Property GrossWeightU_im() As String
        Get
            Return _GrossWeightU_im
        End Get
        Set(ByVal value As String)
            _GrossWeightU_im = value
        End Set
    End Property
    Public Property ShippingMarks() As String
        Get
            Return _ShippingMarks
        End Get
        Set(ByVal value As String)
            _ShippingMarks = value
        End Set
    End Property
    Public Property GoodsDescEN() As String
        Get
            Return _GoodsDescEN
        End Get
        Set(ByVal value As String)
            _GoodsDescEN = value
        End Set
    End Property
    Public Property Remark() As String
        Get
            Return _Remark
        End Get
        Set(ByVal value As String)
            _Remark = value
        End Set
    End Property
    Public Property OriginCountry() As String
        Get
            Return _OriginCountry
        End Get
        Set(ByVal value As String)
            _OriginCountry = value
        End Set
    End Property

    Public Property bl_no_ex() As String
        Get
            Return _bl_no_ex
        End Get
        Set(ByVal value As String)
            _bl_no_ex = value
        End Set
    End Property
    Public Property ModeofTransport_ex() As String
        Get
            Return _ModeofTransport_ex
        End Get
        Set(ByVal value As String)
            _ModeofTransport_ex = value
        End Set
    End Property
    Public Property VesselName_ex() As String
        Get
            Return _VesselName_ex
        End Get
        Set(ByVal value As String)
            _VesselName_ex = value
        End Set
    End Property
    Public Property POL_ex() As String
        Get
            Return _POL_ex
        End Get
        Set(ByVal value As String)
            _POL_ex = value
        End Set
    End Property
    Public Property shedno_ex() As String
        Get
            Return _shedno_ex
        End Get
        Set(ByVal value As String)
            _shedno_ex = value
        End Set
    End Property
    ''' <summary>
    ''' Like ArrivalDate_im, this is a plain string pass-through, so any date text is accepted
    ''' unchanged.
    ''' </summary>
    Public Property DepartureDate_ex() As String
        Get
            Return _DepartureDate_ex
        End Get
        Set(ByVal value As String)
            _DepartureDate_ex = value
        End Set
    End Property
    Public Property pack_ex() As Integer
        Get
            Return _pack_ex
        End Get
        Set(ByVal value As Integer)
            _pack_ex = value
        End Set
    End Property
    Public Property packU_ex() As String
        Get
            Return _packU_ex
        End Get
        Set(ByVal value As String)
            _packU_ex = value
        End Set
    End Property
    ''' <summary>
    ''' No unit conversion happens here; the value is returned exactly as it was set.
    ''' </summary>
    Public Property GrossWeight_ex() As Decimal
        Get
            Return _GrossWeight_ex
        End Get
        Set(ByVal value As Decimal)
            _GrossWeight_ex = value
        End Set
    End Property
    Public Property GrossWeightU_ex() As String
        Get
            Return _GrossWeightU_ex
        End Get
        Set(ByVal value As String)
            _GrossWeightU_ex = value
        End Set
    End Property
    Public Property DestinationCountry() As String
        Get
            Return _DestinationCountry
        End Get
        Set(ByVal value As String)
            _DestinationCountry = value
        End Set
    End Property
    Public Property Tariff() As String
        Get
            Return _Tariff
        End Get
        Set(ByVal value As String)
            _Tariff = value
        End Set
    End Property
    Public Property Statistic() As String
        Get
            Return _Statistic
        End Get
        Set(ByVal value As String)
            _Statistic = value
        End Set
    End Property
End Class
''' <summary>
''' Header-level record: it has reference_no but no item_no, and its other fields cover the
''' applicant, tship_dec_no, raw barcode bytes, Jobno and Amt, all as independent pass-through
''' properties.
''' </summary>
Public Class tship_ediRow
    Private _reference_no As String
    Private _ProcessingIndicator As String
    Private _TranshipmentType As String
    ''' <summary>
    ''' Tax number and branch are strings, so leading zeros survive; for example, a branch of
    ''' "00000" stays five characters instead of collapsing to 0.
    ''' </summary>
    Private _ApplicantTaxno As String
    Private _ApplicantBranch As String
    ''' <summary>
    ''' The EN and TH names are set independently, and neither falls back to the other when one is
    ''' Nothing.
    ''' </summary>
    Private _ApplicantNameEN As String
    Private _ApplicantNameTH As String
    ''' <summary>
    ''' Each address part has its own field, and nothing here joins them into one address line or
    ''' checks the postcode format.
    ''' </summary>
    Private _ApplicantAddress As String
    Private _ApplicantDistrict As String
    Private _ApplicantSubprovince As String
    Private _ApplicantProvince As String
    Private _ApplicantPostcode As String
    Private _ApplicantCountry As String
    Private _tship_dec_no As String
    ''' <summary>
    ''' A byte array is a reference type, so the getter hands out the stored array itself; changing
    ''' an element through the returned array changes what later reads see.
    ''' </summary>
    Private _barcode As Byte()
    Private _Jobno As String
    ''' <summary>
    ''' Amt is a String, so a value such as "1,250.00" is kept exactly as given; summing or
    ''' comparing amounts needs an explicit conversion by the caller.
    ''' </summary>
    Private _Amt As String

    Public Property reference_no() As String
        Get
            Return _reference_no
        End Get
        Set(ByVal value As String)
            _reference_no = value
        End Set
    End Property
    Public Property ProcessingIndicator() As String
        Get
            Return _ProcessingIndicator
        End Get
        Set(ByVal value As String)
            _ProcessingIndicator = value
        End Set
    End Property
    Public Property TranshipmentType() As String
        Get
            Return _TranshipmentType
        End Get
        Set(ByVal value As String)
            _TranshipmentType = value
        End Set
    End Property
    Public Property ApplicantTaxno() As String
        Get
            Return _ApplicantTaxno
        End Get
        Set(ByVal value As String)
            _ApplicantTaxno = value
        End Set
    End Property
    Public Property ApplicantBranch() As String
        Get
            Return _ApplicantBranch
        End Get
        Set(ByVal value As String)
            _ApplicantBranch = value
        End Set
    End Property
    Public Property ApplicantNameEN() As String
        Get
            Return _ApplicantNameEN
        End Get
        Set(ByVal value As String)
            _ApplicantNameEN = value
        End Set
    End Property
    Public Property ApplicantNameTH() As String
        Get
            Return _ApplicantNameTH
        End Get
        Set(ByVal value As String)
            _ApplicantNameTH = value
        End Set
    End Property
    Public Property ApplicantAddress() As String
        Get
            Return _ApplicantAddress
        End Get
        Set(ByVal value As String)
            _ApplicantAddress = value
        End Set
    End Property
    Public Property ApplicantDistrict() As String
        Get
            Return _ApplicantDistrict
        End Get
        Set(ByVal value As String)
            _ApplicantDistrict = value
        End Set
    End Property

    Public Property ApplicantSubprovince() As String
        Get
            Return _ApplicantSubprovince
        End Get
        Set(ByVal value As String)
            _ApplicantSubprovince = value
        End Set
    End Property
    Public Property ApplicantProvince() As String
        Get
            Return _ApplicantProvince
        End Get
        Set(ByVal value As String)
            _ApplicantProvince = value
        End Set
    End Property
    Public Property ApplicantPostcode() As String
        Get
            Return _ApplicantPostcode
        End Get
        Set(ByVal value As String)
            _ApplicantPostcode = value
        End Set
    End Property
    Public Property ApplicantCountry() As String
        Get
            Return _ApplicantCountry
        End Get
        Set(ByVal value As String)
            _ApplicantCountry = value
        End Set
    End Property
    Public Property tship_dec_no() As String
        Get
            Return _tship_dec_no
        End Get
        Set(ByVal value As String)
            _tship_dec_no = value
        End Set
    End Property
    Public Property barcode() As Byte()
        Get
            Return _barcode
        End Get
        Set(ByVal value As Byte())
            ' The setter stores the array reference without copying it, so later changes the
            ' caller makes to that array also show through this property.
            _barcode = value
        End Set
    End Property
    Public Property Jobno() As String
        Get
            Return _Jobno
        End Get
        Set(ByVal value As String)
            _Jobno = value
        End Set
    End Property
    Public Property Amt() As String
        Get
            Return _Amt
        End Get
        Set(ByVal value As String)
            ' Any text, including Nothing, is accepted, because no numeric check is made on set.
            _Amt = value
        End Set
    End Property
End Class
