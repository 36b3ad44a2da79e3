Imports System.ComponentModel
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

''' <summary>
''' Cache wrapper for SubDOManifestMCC. Each getter returns a fixed value and every setter discards
''' its value, so these properties cannot reconfigure caching.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedSubDOManifestMCC
    Inherits Component
    Implements ICachedReport


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Whether the report is cacheble or not. Always return true, since the object encapsulates this knowledge.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' The time the cached instance will expire in the cache.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property

    ''' <summary>
    ''' Builds a new SubDOManifestMCC on every call and gives it this component's Site, so the
    ''' report shares its wrapper's container and services.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As SubDOManifestMCC
        rpt = New SubDOManifestMCC()
        rpt.Site = Site
        Return rpt
    End Function


    ''' <summary>
    ''' Returns a customized string, as a key, which will then be used to
    ''' get the cached report from the cache. (In-Memory or Persistent)
    ''' The string is used at 2 places - one to generate the report and put it
    ''' into the cache (in-memory / persisent), the other to retrieve it.
    ''' So most important is that the string should return the 
    ''' same value for a given condition every time.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' The request is never read and the key is always Nothing, so every request gets the same
        ' key.
        Dim key As String
        key = Nothing

        Return key
    End Function

    ''' <summary>
    ''' Whether to force the viewer to refresh or not from the application in case of ASP.NET. For Winforms this is always false.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
End Class
