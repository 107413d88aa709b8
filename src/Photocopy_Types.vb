' Wraps an embedded Crystal Reports layout as a typed ReportClass. The resource-name properties
' tell the report engine which embedded layout to load, and the Section properties return that
' layout's sections by position. Each property setter ignores what is assigned, so the names stay
' fixed.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

''' <summary>
''' Typed wrapper over the "Photocopy Types.rpt" layout embedded in this assembly; built by
''' CachedPhotocopy_Types (Photocopy.vb).
''' </summary>
Public Class Photocopy_Types
    Inherits ReportClass
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The name is fixed, and an assigned value is discarded.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "Photocopy Types.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    Public Overrides Property FullResourceName() As String
        Get
            ' This is the root namespace plus ResourceName: "Welmevo." & "Photocopy Types.rpt". Change
            ' both together.
            Return "Welmevo.Photocopy Types.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' The attributes keep each section out of the designer's property grid and out of
    ''' designer-generated code.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As Section
        Get
            ' Sections are read by position, so adding or reordering sections in the layout
            ' changes which section each property returns.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As Section
        Get
            ' Section5 assumes the layout has at least five sections, because it reads index 4.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
End Class
