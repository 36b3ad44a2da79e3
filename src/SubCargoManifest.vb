' Binds a typed Crystal Reports report to the embedded SubCargoManifest.rpt layout and provides a
' component that serves cached instances of it. SubCargoManifest links ReportClass to its resource
' through fixed names and exposes the first five report sections as properties.
' CachedSubCargoManifest implements ICachedReport so that a report source can create the report on
' demand and keep it in its cache. Every property setter in both classes ignores the assigned
' value, so these settings cannot be changed at run time.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel


Public Class SubCargoManifest
    Inherits ReportClass

Public Sub New()
    MyBase.New
End Sub

''' <summary>
''' The getter returns a fixed name and the setter discards assignments, so the report always loads
''' this one layout.
''' </summary>
Public Overrides Property ResourceName() As String
    Get
        Return "SubCargoManifest.rpt"
    End Get
    Set(ByVal value As String)
        ' Do nothing
    End Set
End Property

Public Overrides Property NewGenerator() As Boolean
    Get
        Return true
    End Get
    Set(ByVal value As Boolean)
        ' Do nothing
    End Set
End Property


''' <summary>
''' The qualified form carries the namespace prefix and has to match the embedded resource's
''' manifest name for the layout to load.
''' </summary>
Public Overrides Property FullResourceName() As String
    Get
        Return "ZenneLin.SubCargoManifest.rpt"
    End Get
    Set(ByVal value As String)
        ' Do nothing
    End Set
End Property

<Browsable(False), _
 DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
        ' Section1 to Section5 index ReportDefinition.Sections from 0 to 4, so each property's
        ' number is one above its index.
        Return Me.ReportDefinition.Sections(0)
    End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
    Get
        Return Me.ReportDefinition.Sections(1)
    End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
    Get
        Return Me.ReportDefinition.Sections(2)
    End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
    Get
        Return Me.ReportDefinition.Sections(3)
    End Get
End Property

<Browsable(False), _
 DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
    Get
        Return Me.ReportDefinition.Sections(4)
    End Get
End Property


End Class

<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedSubCargoManifest
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Caching is always allowed, logon details are never shared between cached reports, and the
    ''' timeout is always the library default.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Each call builds a fresh SubCargoManifest and gives it this component's Site, so the report
    ''' sits in the same container as the cache component.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As ReportDocument
        rpt = New SubCargoManifest

        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String
        ' The default key is the name of the report, which is appropriate
        ' unless the report is dependent on parameters, logon credentials,
        ' to name just a few conditions.
        key = Nothing

        Return key
    End Function
End Class
