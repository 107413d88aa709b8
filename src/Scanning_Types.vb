' Exposes a Crystal Reports layout that is compiled into the assembly, as a ReportClass subclass,
' so the report engine loads it by resource name and not from a file on disk. The three overridden
' properties return fixed values and ignore assignments, so the resource lookup cannot be
' redirected at runtime. The five read-only properties hand out the report definition's sections
' by position.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

''' <summary>
''' Typed wrapper over the report layout embedded as a resource. FullResourceName must equal the
''' root namespace plus ResourceName, here "Welmevo." and "Scanning Types.rpt", or the layout will
''' not be found.
''' </summary>
Public Class Scanning_Types
    Inherits ReportClass

    ''' <summary>
    ''' The setter is empty, so assigning another name has no effect and the getter keeps returning
    ''' the same file name.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "Scanning Types.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always true; like the other overrides, the setter discards whatever is assigned.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property
    ''' <summary>
    ''' Renaming the .rpt file or changing the root namespace means editing both this string and
    ''' ResourceName, or loading fails.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Welmevo.Scanning Types.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' These attributes keep the section accessors out of the property grid and out of
    ''' designer-generated code. Section1 reads index 0, Section2 reads index 1, and so on.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
     Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
     Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 4 means the layout needs at least five sections for this property to resolve.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

End Class
