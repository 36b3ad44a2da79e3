' Wraps the CargoManifest report as a component that a Crystal Reports cache can query through
' ICachedReport. The cache reads the three settings, calls CreateReport when it needs a report
' instance, and calls GetCustomizedCacheKey to learn whether the standard key applies. Every
' setter discards its value, so the settings can be changed only by overriding the properties.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.Drawing
Imports System.ComponentModel

<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")>  _
Public Class CachedCargoManifest
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New
    End Sub

    <Browsable(false)>  _
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
                ' Fixed at true. The empty setter means any assignment is ignored.
                Return true
        End Get
        Set
            'do nothing
        End Set
    End Property

    <Browsable(false)>  _
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
                ' Fixed at false, whatever a caller assigns.
                Return false
        End Get
        Set
            'do nothing
        End Set
    End Property

    <Browsable(false)>  _
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
                ' Always the library's default timeout. Setting a different span has no effect.
                Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
            'do nothing
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As CargoManifest = New CargoManifest()
        ' Gives the new report this component's Site so both sit in the same container. Each call
        ' builds a separate report instance.
        rpt.Site = Me.Site
        
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        
        '
        ' The default is to return Nothing, which means there are no customizations
        ' and the standard cache key is used (rpt filename + parameters + logon info.
        '

        Return key
    End Function

End Class
