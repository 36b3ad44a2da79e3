Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel

''' <summary>
''' This is a strongly typed wrapper around the TransshipmentReport.rpt report definition.
''' </summary>
Public Class TransshipmentReport
    Inherits ReportClass

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Name of the embedded report definition, fixed by the class: the setter discards any value,
    ''' so reads always return this string.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "TransshipmentReport.rpt"
        End Get
        Set(ByVal value As String)
            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always returns True; assignments are ignored like the other overridden properties here.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set(ByVal value As Boolean)
            'do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            ' Qualified form of ResourceName with a namespace prefix; the file name part must stay
            ' identical to the value returned by ResourceName.
            Return "ZenneLin.TransshipmentReport.rpt"
        End Get
        Set(ByVal value As String)
            'do nothing
        End Set
    End Property
End Class
