''' <summary>
''' Holds one record of six String values, each kept in a private field behind a get/set property
''' that stores and returns it unchanged. The reference_no and BLNo names match those on
''' hman_bl_ediRow, and reference_no also matches hman_ediRow, but nothing here enforces or checks
''' that match.
''' </summary>
Public Class hman_cont_ediRow
    Private _reference_no As [String]

    Public Property reference_no() As [String]
        Get
            Return _reference_no
        End Get
        Set(ByVal value As [String])
            _reference_no = Value
        End Set
    End Property

    Private _BLNo As [String]

    Public Property BLNo() As [String]
        Get
            Return _BLNo
        End Get
        Set(ByVal value As [String])
            _BLNo = Value
        End Set
    End Property

    Private _container_no As [String]

    Public Property container_no() As [String]
        Get
            Return _container_no
        End Get
        Set(ByVal value As [String])
            _container_no = Value
        End Set
    End Property

    Private _imo_class As [String]

    Public Property imo_class() As [String]
        Get
            Return _imo_class
        End Get
        Set(ByVal value As [String])
            _imo_class = Value
        End Set
    End Property

    Private _un_no As [String]

    Public Property un_no() As [String]
        Get
            Return _un_no
        End Get
        Set(ByVal value As [String])
            _un_no = Value
        End Set
    End Property

    ''' <summary>
    ''' size is free text; nothing here ties it to the c20feet or c40feet counts on hman_bl_ediRow.
    ''' </summary>
    Private _size As [String]

    Public Property size() As [String]
        Get
            Return _size
        End Get
        Set(ByVal value As [String])
            _size = Value
        End Set
    End Property

End Class
