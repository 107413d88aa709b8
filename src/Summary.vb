' Strongly typed Crystal Reports wrapper for the Summary.rpt report. The name properties tell the
' ReportClass base which embedded report to load, and the section properties return the loaded
' definition's sections by position. Unlike the other report wrappers, it exposes six sections,
' with the numbered ones shifted by one. CachedSummary.CreateReport builds a new instance on each
' call and gives it its own Site.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel


Public Class Summary
    Inherits ReportClass
    
    Public Sub New()
		MyBase.New
	End Sub

    ''' <summary>
    ''' Must stay in step with FullResourceName, which adds the prefix.
    ''' </summary>
    Public Overrides Property ResourceName() As String
		Get
			Return "Summary.rpt"
		End Get
		Set
			'Do nothing
		End Set
	End Property
    
    ''' <summary>
    ''' Fixed at True; the setter ignores any assigned value.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
		Get
			Return true
		End Get
		Set
			'Do nothing
		End Set
	End Property
    
    ''' <summary>
    ''' Must match the embedded resource's name exactly.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
		Get
			Return "Welmevo.Summary.rpt"
		End Get
		Set
			'Do nothing
		End Set
	End Property
    
    ''' <summary>
    ''' Index 0 belongs to this extra header property, so here Section1 reads Sections(1) and
    ''' Section5 reads Sections(5).
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ReportHeaderSection1() As Section
		Get
			Return Me.ReportDefinition.Sections(0)
		End Get
	End Property
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property Section1() As Section
		Get
			Return Me.ReportDefinition.Sections(1)
		End Get
	End Property
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property Section2() As Section
		Get
			Return Me.ReportDefinition.Sections(2)
		End Get
	End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As Section
		Get
			Return Me.ReportDefinition.Sections(3)
		End Get
	End Property
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property Section4() As Section
		Get
			Return Me.ReportDefinition.Sections(4)
		End Get
	End Property
    
    ''' <summary>
    ''' Reads the sixth section, so the report must keep at least six sections in this order.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As Section
		Get
			Return Me.ReportDefinition.Sections(5)
		End Get
	End Property
End Class
