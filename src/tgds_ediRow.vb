''' <summary>
''' Plain data holder for one transshipment declaration record: applicant identity and address,
''' vehicle and trailer details, one container with its seal, import and export shed and port
''' values, vessel, a barcode image and a job number. Every property is a direct pass-through to its
''' private field, with no validation or defaulting, so all string fields stay Nothing until set.
''' The fields are not grouped strictly by subject in source order (for example, CarProvince sits
''' apart from Cartype and Carlicense), so consumers should bind by name rather than rely on
''' position.
''' </summary>
Public Class tgds_ediRow

    ''' <summary>
    ''' Same name as the key on tgds_bl_ediRow; neither class checks that the two values correspond.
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

    ''' <summary>
    ''' ProcessingIndicator and TranshipmentType accept any string; no set of allowed codes is
    ''' enforced here.
    ''' </summary>
    Private _ProcessingIndicator As String
    Public Property ProcessingIndicator() As String
        Get
            Return Me._ProcessingIndicator
        End Get
        Set(ByVal Value As String)
            Me._ProcessingIndicator = Value
        End Set
    End Property

    Private _TranshipmentType As String
    Public Property TranshipmentType() As String
        Get
            Return Me._TranshipmentType
        End Get
        Set(ByVal Value As String)
            Me._TranshipmentType = Value
        End Set
    End Property


    ''' <summary>
    ''' The applicant block keeps tax number and branch apart from the names, which come in two
    ''' language variants (EN and TH), and splits the address into district, subprovince, province,
    ''' postcode and country, all as text so a postcode keeps any leading zeros.
    ''' </summary>
    Private _ApplicantTaxno As String
    Public Property ApplicantTaxno() As String
        Get
            Return Me._ApplicantTaxno
        End Get
        Set(ByVal Value As String)
            Me._ApplicantTaxno = Value
        End Set
    End Property

    Private _ApplicantBranch As String
    Public Property ApplicantBranch() As String
        Get
            Return Me._ApplicantBranch
        End Get
        Set(ByVal Value As String)
            Me._ApplicantBranch = Value
        End Set
    End Property

    Private _ApplicantNameEN As String
    Public Property ApplicantNameEN() As String
        Get
            Return Me._ApplicantNameEN
        End Get
        Set(ByVal Value As String)
            Me._ApplicantNameEN = Value
        End Set
    End Property

    Private _ApplicantNameTH As String
    Public Property ApplicantNameTH() As String
        Get
            Return Me._ApplicantNameTH
        End Get
        Set(ByVal Value As String)
            Me._ApplicantNameTH = Value
        End Set
    End Property

    Private _ApplicantAddress As String
    Public Property ApplicantAddress() As String
        Get
            Return Me._ApplicantAddress
        End Get
        Set(ByVal Value As String)
            Me._ApplicantAddress = Value
        End Set
    End Property

    Private _ApplicantDistrict As String
    Public Property ApplicantDistrict() As String
        Get
            Return Me._ApplicantDistrict
        End Get
        Set(ByVal Value As String)
            Me._ApplicantDistrict = Value
        End Set
    End Property

    Private _ApplicantSubprovince As String
    Public Property ApplicantSubprovince() As String
        Get
            Return Me._ApplicantSubprovince
        End Get
        Set(ByVal Value As String)
            Me._ApplicantSubprovince = Value
        End Set
    End Property

    Private _ApplicantProvince As String
    Public Property ApplicantProvince() As String
        Get
            Return Me._ApplicantProvince
        End Get
        Set(ByVal Value As String)
            Me._ApplicantProvince = Value
        End Set
    End Property

    Private _ApplicantPostcode As String
    Public Property ApplicantPostcode() As String
        Get
            Return Me._ApplicantPostcode
        End Get
        Set(ByVal Value As String)
            Me._ApplicantPostcode = Value
        End Set
    End Property

    Private _ApplicantCountry As String
    Public Property ApplicantCountry() As String
        Get
            Return Me._ApplicantCountry
        End Get
        Set(ByVal Value As String)
            Me._ApplicantCountry = Value
        End Set
    End Property

    ''' <summary>
    ''' Declaration number for this record, distinct from reference_no; nothing here ties their
    ''' formats together.
    ''' </summary>
    Private _tgds_dec_no As String
    Public Property tgds_dec_no() As String
        Get
            Return Me._tgds_dec_no
        End Get
        Set(ByVal Value As String)
            Me._tgds_dec_no = Value
        End Set
    End Property


    ''' <summary>
    ''' Vehicle details are spread over Cartype, Carlicense and CarProvince, with GPSID and the
    ''' trailer fields declared in between.
    ''' </summary>
    Private _Cartype As String
    Public Property Cartype() As String
        Get
            Return Me._Cartype
        End Get
        Set(ByVal Value As String)
            Me._Cartype = Value
        End Set
    End Property

    Private _Carlicense As String
    Public Property Carlicense() As String
        Get
            Return Me._Carlicense
        End Get
        Set(ByVal Value As String)
            Me._Carlicense = Value
        End Set
    End Property

    Private _GPSID As String
    Public Property GPSID() As String
        Get
            Return Me._GPSID
        End Get
        Set(ByVal Value As String)
            Me._GPSID = Value
        End Set
    End Property

    ''' <summary>
    ''' Trailer license and its province are stored separately, mirroring the car's license and
    ''' province pair.
    ''' </summary>
    Private _TrailerLicense As String
    Public Property TrailerLicense() As String
        Get
            Return Me._TrailerLicense
        End Get
        Set(ByVal Value As String)
            Me._TrailerLicense = Value
        End Set
    End Property

    Private _TrailerProvince As String
    Public Property TrailerProvince() As String
        Get
            Return Me._TrailerProvince
        End Get
        Set(ByVal Value As String)
            Me._TrailerProvince = Value
        End Set
    End Property

    Private _CarProvince As String
    Public Property CarProvince() As String
        Get
            Return Me._CarProvince
        End Get
        Set(ByVal Value As String)
            Me._CarProvince = Value
        End Set
    End Property

    ''' <summary>
    ''' A single container number, size-type and seal per record, so several containers need several
    ''' instances.
    ''' </summary>
    Private _ContainerNo As String
    Public Property ContainerNo() As String
        Get
            Return Me._ContainerNo
        End Get
        Set(ByVal Value As String)
            Me._ContainerNo = Value
        End Set
    End Property

    Private _Contsizetype As String
    Public Property Contsizetype() As String
        Get
            Return Me._Contsizetype
        End Get
        Set(ByVal Value As String)
            Me._Contsizetype = Value
        End Set
    End Property

    Private _SealNo As String
    Public Property SealNo() As String
        Get
            Return Me._SealNo
        End Get
        Set(ByVal Value As String)
            Me._SealNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Import-side shed paired with the discharge port; the property keeps its existing spelling
    ''' DichargePort, which callers must use exactly.
    ''' </summary>
    Private _ShedNoImp As String
    Public Property ShedNoImp() As String
        Get
            Return Me._ShedNoImp
        End Get
        Set(ByVal Value As String)
            Me._ShedNoImp = Value
        End Set
    End Property

    Private _DichargePort As String
    Public Property DichargePort() As String
        Get
            Return Me._DichargePort
        End Get
        Set(ByVal Value As String)
            Me._DichargePort = Value
        End Set
    End Property

    ''' <summary>
    ''' Export-side shed paired with the loading port.
    ''' </summary>
    Private _ShedNoExp As String
    Public Property ShedNoExp() As String
        Get
            Return Me._ShedNoExp
        End Get
        Set(ByVal Value As String)
            Me._ShedNoExp = Value
        End Set
    End Property

    Private _LoadPort As String
    Public Property LoadPort() As String
        Get
            Return Me._LoadPort
        End Get
        Set(ByVal Value As String)
            Me._LoadPort = Value
        End Set
    End Property

    ''' <summary>
    ''' One vessel name for the record, unlike tgds_bl_ediRow, which holds separate import and
    ''' export vessel names.
    ''' </summary>
    Private _VesselName As String
    Public Property VesselName() As String
        Get
            Return Me._VesselName
        End Get
        Set(ByVal Value As String)
            Me._VesselName = Value
        End Set
    End Property

    ''' <summary>
    ''' Arrays are reference types, so the getter and setter pass the same array object around
    ''' without copying; a caller that changes the returned bytes changes this record's barcode too.
    ''' </summary>
    Private _barcode As Byte()
    Public Property barcode() As Byte()
        Get
            Return Me._barcode
        End Get
        Set(ByVal Value As Byte())
            Me._barcode = Value
        End Set
    End Property

    ''' <summary>
    ''' Job number kept as free text with no format check.
    ''' </summary>
    Private _Jobno As String
    Public Property Jobno() As String
        Get
            Return Me._Jobno
        End Get
        Set(ByVal Value As String)
            Me._Jobno = Value
        End Set
    End Property

End Class
