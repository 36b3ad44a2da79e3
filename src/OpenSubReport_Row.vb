''' <summary>
''' Plain property bag for one container under a bill on the open-container and tranship
''' sub-reports. It shares reference_no and bl_no with OpenReport_Row.
''' </summary>
Public Class OpenSubReport_Row

    ''' <summary>
    ''' Every backing field starts as Nothing and each setter stores its value unchanged, so an
    ''' unset property reads back as Nothing.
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

    Private _seq_no As String
    ''' <summary>
    ''' seq_no is text, so if rows are ordered on it the comparison is by character: "10" comes
    ''' before "2".
    ''' </summary>
    Public Property seq_no() As String
        Get
            Return Me._seq_no
        End Get
        Set(ByVal Value As String)
            Me._seq_no = Value
        End Set
    End Property

    Private _bl_no As String
    ''' <summary>
    ''' Nothing here links this value to bl_no on OpenReport_Row, so a difference such as a trailing
    ''' space is kept as given and the two will not compare equal.
    ''' </summary>
    Public Property bl_no() As String
        Get
            Return Me._bl_no
        End Get
        Set(ByVal Value As String)
            Me._bl_no = Value
        End Set
    End Property

    Private _container_no As String
    Public Property container_no() As String
        Get
            Return Me._container_no
        End Get
        Set(ByVal Value As String)
            Me._container_no = Value
        End Set
    End Property

    Private _container_rack As String
    Public Property container_rack() As String
        Get
            Return Me._container_rack
        End Get
        Set(ByVal Value As String)
            Me._container_rack = Value
        End Set
    End Property

    Private _container_size As String
    Public Property container_size() As String
        Get
            Return Me._container_size
        End Get
        Set(ByVal Value As String)
            Me._container_size = Value
        End Set
    End Property

    Private _container_type As String
    Public Property container_type() As String
        Get
            Return Me._container_type
        End Get
        Set(ByVal Value As String)
            Me._container_type = Value
        End Set
    End Property

End Class
