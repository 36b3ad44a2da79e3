''' <summary>
''' Holds one record of String, Decimal and Int32 values, each kept in a private field and read or
''' written only through a matching public property. No property validates, trims, converts or
''' derives anything, so a value read back is exactly the last one assigned, and any order of sets
''' gives the same state. Unset String properties read back as Nothing and unset numeric ones as
''' zero, so callers must tell an unset amount from a real zero themselves.
''' </summary>
Public Class hman_bl_ediRow
    Private _reference_no As [String]

    Public Property reference_no() As [String]
        Get
            Return _reference_no
        End Get
        Set(ByVal value As [String])
            ' VB identifiers are case-insensitive, so Value here names the setter's value
            ' parameter; the same holds for every setter in this class.
            _reference_no = Value
        End Set
    End Property

    ''' <summary>
    ''' The same BLNo name, together with reference_no, also appears on hman_cont_ediRow; nothing in
    ''' this class checks or links the two.
    ''' </summary>
    Private _BLNo As [String]

    Public Property BLNo() As [String]
        Get
            Return _BLNo
        End Get
        Set(ByVal value As [String])
            _BLNo = Value
        End Set
    End Property

    Private _marks_no As [String]

    Public Property marks_no() As [String]
        Get
            Return _marks_no
        End Get
        Set(ByVal value As [String])
            _marks_no = Value
        End Set
    End Property

    Private _goods_desc As [String]

    Public Property goods_desc() As [String]
        Get
            Return _goods_desc
        End Get
        Set(ByVal value As [String])
            _goods_desc = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from wt_unit with no conversion: setting gwt to 1500 while wt_unit stays Nothing
    ''' stores 1500 with no unit, and changing wt_unit later does not rescale gwt.
    ''' </summary>
    Private _gwt As [Decimal]

    Public Property gwt() As [Decimal]
        Get
            Return _gwt
        End Get
        Set(ByVal value As [Decimal])
            _gwt = Value
        End Set
    End Property

    Private _wt_unit As [String]

    Public Property wt_unit() As [String]
        Get
            Return _wt_unit
        End Get
        Set(ByVal value As [String])
            _wt_unit = Value
        End Set
    End Property

    ''' <summary>
    ''' no_of_pkg and no_of_pkg_TXT are independent fields; assigning 12 here leaves no_of_pkg_TXT
    ''' unchanged, so a caller that needs both must set both.
    ''' </summary>
    Private _no_of_pkg As [Int32]

    Public Property no_of_pkg() As [Int32]
        Get
            Return _no_of_pkg
        End Get
        Set(ByVal value As [Int32])
            _no_of_pkg = Value
        End Set
    End Property

    ''' <summary>
    ''' Being a String, no_of_pkg_TXT can hold text that is not a number at all; nothing parses it
    ''' into no_of_pkg.
    ''' </summary>
    Private _no_of_pkg_TXT As [String]

    Public Property no_of_pkg_TXT() As [String]
        Get
            Return _no_of_pkg_TXT
        End Get
        Set(ByVal value As [String])
            _no_of_pkg_TXT = Value
        End Set
    End Property

    Private _pkg_unit As [String]

    Public Property pkg_unit() As [String]
        Get
            Return _pkg_unit
        End Get
        Set(ByVal value As [String])
            _pkg_unit = Value
        End Set
    End Property

    ''' <summary>
    ''' Like gwt, measurement is a Decimal, so it keeps decimal fractions such as 12.345 exactly
    ''' without binary rounding; its unit lives only in measurement_unit.
    ''' </summary>
    Private _measurement As [Decimal]

    Public Property measurement() As [Decimal]
        Get
            Return _measurement
        End Get
        Set(ByVal value As [Decimal])
            _measurement = Value
        End Set
    End Property

    Private _measurement_unit As [String]

    Public Property measurement_unit() As [String]
        Get
            Return _measurement_unit
        End Get
        Set(ByVal value As [String])
            _measurement_unit = Value
        End Set
    End Property

    ''' <summary>
    ''' pol, port_of_discharge, delivery_place and receipt_place are free text with no format check;
    ''' an empty string and Nothing are both accepted and kept distinct.
    ''' </summary>
    Private _pol As [String]

    Public Property pol() As [String]
        Get
            Return _pol
        End Get
        Set(ByVal value As [String])
            _pol = Value
        End Set
    End Property

    Private _port_of_discharge As [String]

    Public Property port_of_discharge() As [String]
        Get
            Return _port_of_discharge
        End Get
        Set(ByVal value As [String])
            _port_of_discharge = Value
        End Set
    End Property

    Private _delivery_place As [String]

    Public Property delivery_place() As [String]
        Get
            Return _delivery_place
        End Get
        Set(ByVal value As [String])
            _delivery_place = Value
        End Set
    End Property

    Private _receipt_place As [String]

    Public Property receipt_place() As [String]
        Get
            Return _receipt_place
        End Get
        Set(ByVal value As [String])
            _receipt_place = Value
        End Set
    End Property

    ''' <summary>
    ''' Each of shipper, consignee, notify and applicant has an all_desc field and a Name field
    ''' stored separately; neither is derived from the other, so setting shipper_all_desc does not
    ''' fill shipper_Name.
    ''' </summary>
    Private _shipper_all_desc As [String]

    Public Property shipper_all_desc() As [String]
        Get
            Return _shipper_all_desc
        End Get
        Set(ByVal value As [String])
            _shipper_all_desc = Value
        End Set
    End Property

    Private _shipper_Name As [String]

    Public Property shipper_Name() As [String]
        Get
            Return _shipper_Name
        End Get
        Set(ByVal value As [String])
            _shipper_Name = Value
        End Set
    End Property

    Private _consignee_all_desc As [String]

    Public Property consignee_all_desc() As [String]
        Get
            Return _consignee_all_desc
        End Get
        Set(ByVal value As [String])
            _consignee_all_desc = Value
        End Set
    End Property

    Private _consignee_Name As [String]

    Public Property consignee_Name() As [String]
        Get
            Return _consignee_Name
        End Get
        Set(ByVal value As [String])
            _consignee_Name = Value
        End Set
    End Property

    Private _notify_all_desc As [String]

    Public Property notify_all_desc() As [String]
        Get
            Return _notify_all_desc
        End Get
        Set(ByVal value As [String])
            _notify_all_desc = Value
        End Set
    End Property

    Private _notify_Name As [String]

    Public Property notify_Name() As [String]
        Get
            Return _notify_Name
        End Get
        Set(ByVal value As [String])
            _notify_Name = Value
        End Set
    End Property

    Private _applicant_all_desc As [String]

    Public Property applicant_all_desc() As [String]
        Get
            Return _applicant_all_desc
        End Get
        Set(ByVal value As [String])
            _applicant_all_desc = Value
        End Set
    End Property

    Private _applicant_Name As [String]

    Public Property applicant_Name() As [String]
        Get
            Return _applicant_Name
        End Get
        Set(ByVal value As [String])
            _applicant_Name = Value
        End Set
    End Property

    Private _Shed As [String]

    Public Property Shed() As [String]
        Get
            Return _Shed
        End Get
        Set(ByVal value As [String])
            _Shed = Value
        End Set
    End Property

    ''' <summary>
    ''' cnt_pack, c20feet and c40feet are plain Int32 counters with no relation enforced to
    ''' no_of_pkg or to each other; they start at zero and accept negative values.
    ''' </summary>
    Private _cnt_pack As [Int32]

    Public Property cnt_pack() As [Int32]
        Get
            Return _cnt_pack
        End Get
        Set(ByVal value As [Int32])
            _cnt_pack = Value
        End Set
    End Property

    Private _c20feet As [Int32]

    Public Property c20feet() As [Int32]
        Get
            Return _c20feet
        End Get
        Set(ByVal value As [Int32])
            _c20feet = Value
        End Set
    End Property

    ''' <summary>
    ''' c40feet is set independently of c20feet; nothing sums them or compares the total with
    ''' cnt_pack.
    ''' </summary>
    Private _c40feet As [Int32]

    Public Property c40feet() As [Int32]
        Get
            Return _c40feet
        End Get
        Set(ByVal value As [Int32])
            _c40feet = Value
        End Set
    End Property

End Class
