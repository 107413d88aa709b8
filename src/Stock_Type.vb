' Strongly typed Crystal Reports wrapper for the "Stock Type.rpt" report. The name properties tell
' the ReportClass base which embedded report to load, and the Section properties return the loaded
' definition's sections by position. CachedStock_Type.CreateReport builds a new instance on each
' call and gives it its own Site.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel


Public Class Stock_Type
    Inherits ReportClass
    
    Public Sub New()
		MyBase.New
	End Sub

    ''' <summary>
    ''' The space in the file name is part of the name and must stay in step with FullResourceName.
    ''' </summary>
    Public Overrides Property ResourceName() As String
		Get
			Return "Stock Type.rpt"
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
    ''' Must match the embedded resource's name exactly, space included.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
		Get
			Return "Welmevo.Stock Type.rpt"
		End Get
		Set
			'Do nothing
		End Set
	End Property
    
    ''' <summary>
    ''' Section1 to Section5 read zero-based indexes 0 to 4, so the report must keep at least five
    ''' sections in this order; the attributes keep these out of the Properties window and generated
    ''' code.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property Section1() As Section
		Get
			Return Me.ReportDefinition.Sections(0)
		End Get
	End Property
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property Section2() As Section
		Get
			Return Me.ReportDefinition.Sections(1)
		End Get
	End Property
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property Section3() As Section
		Get
			Return Me.ReportDefinition.Sections(2)
		End Get
	End Property
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property Section4() As Section
		Get
			Return Me.ReportDefinition.Sections(3)
		End Get
	End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As Section
		Get
			Return Me.ReportDefinition.Sections(4)
		End Get
	End Property
End Class
