' Binds a typed Crystal Reports report to the embedded SubDOManifestMCC.rpt layout. The class
' links ReportClass to the resource through fixed names and exposes report sections 0 to 4 as
' Section1 to Section5. Its setters ignore assigned values, so the names cannot be changed.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

Public Class SubDOManifestMCC
    Inherits ReportClass

Public Sub New()
    MyBase.New
End Sub

Public Overrides Property ResourceName() As String
    Get
        Return "SubDOManifestMCC.rpt"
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
''' The qualified name has to match the embedded resource's manifest name, or the layout cannot be
''' loaded.
''' </summary>
Public Overrides Property FullResourceName() As String
    Get
        Return "ZenneLin.SubDOManifestMCC.rpt"
    End Get
    Set(ByVal value As String)
        ' Do nothing
    End Set
End Property

''' <summary>
''' SectionN returns Sections(N - 1); these properties are hidden from property grids and designer
''' serialization.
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
