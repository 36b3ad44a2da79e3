' Binds a typed Crystal Reports report to the embedded SubDOManifest.rpt layout and provides a
' cache component for it. SubDOManifest links ReportClass to the resource through fixed names and
' exposes report sections 0 to 4 as Section1 to Section5. CachedSubDOManifest implements
' ICachedReport, so a report source asks it to build the report and caches the result under the
' default key. All setters here drop the assigned value, so the report's names and the cache
' settings stay fixed.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

Public Class SubDOManifest
    Inherits ReportClass

Public Sub New()
    MyBase.New
End Sub

''' <summary>
''' Assignments are discarded, so this report always loads its own layout file.
''' </summary>
Public Overrides Property ResourceName() As String
    Get
        Return "SubDOManifest.rpt"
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
''' This namespace-qualified name has to match the manifest name of the embedded .rpt for the layout
''' to be found.
''' </summary>
Public Overrides Property FullResourceName() As String
    Get
        Return "ZenneLin.SubDOManifest.rpt"
    End Get
    Set(ByVal value As String)
        ' Do nothing
    End Set
End Property

''' <summary>
''' The section properties are hidden from designers and serialization; SectionN returns Sections(N
''' - 1), so Section1 is index 0.
''' </summary>
<Browsable(False), _
 DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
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
Public Class CachedSubDOManifest
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Caching is always on, database logon details are not shared, and the timeout is always the
    ''' library default.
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
    ''' Every call returns a new SubDOManifest that carries this component's Site, so the report
    ''' belongs to the same container as its cache component.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As ReportDocument
        rpt = New SubDOManifest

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
