' Stand-in for CrystalDecisions.ReportSource (Crystal Reports runtime), written for this project.
' Only the cache interface that the generated Cached* report wrappers implement, and its default
' time-out constant. Nothing here caches anything: the program never hands these wrappers to a cache,
' so DEFAULT_TIMEOUT's value (6 hours) is this stand-in's own choice.

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.ReportSource

    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As ReportDocument
        Function GetCustomizedCacheKey(ByVal request As RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(6)
    End Class

End Namespace
