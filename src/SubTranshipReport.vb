' Strongly typed Crystal Reports report on ReportClass, created and sited by
' CachedSubTranshipReport.CreateReport. Fixed resource names select the embedded report
' definition, and five read-only properties hand out its sections by index. The setters of the
' overridden properties do nothing, so callers cannot redirect the report to another resource.
Imports System.ComponentModel
Imports ZenneLin.Auxilliary

Imports eis.data
Public Class SubTranshipReport
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Public Overrides Property ResourceName() As String
        Get
            ' Bare file name of the embedded definition; any value assigned is dropped.
            Return "SubTranshipReport.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property
    ''' <summary>
    ''' Qualified resource name matching ResourceName with a namespace prefix; changing one without
    ''' the other points them at different resources.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "ZenneLin.SubTranshipReport.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer and from serialization. The mapping is fixed by position, e.g.
    ''' Section5 returns Sections(4), so reordering or removing sections in the .rpt changes what
    ''' these properties return.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

End Class
