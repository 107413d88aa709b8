Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System

''' <summary>
''' Component that lets a report viewer create Summary and cache it. Every setter here ignores
''' writes, so the caching settings cannot be changed from outside.
''' </summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedSummary
    Inherits Component
    Implements ICachedReport
    
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
		Get
			Return true
		End Get
		Set
			'Do nothing
		End Set
	End Property
    
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
		Get
			Return false
		End Get
		Set
			'Do nothing
		End Set
	End Property
    
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements ICachedReport.CacheTimeOut
		Get
			Return CachedReportConstants.DEFAULT_TIMEOUT
		End Get
		Set
			'Do nothing
		End Set
	End Property
    
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
		Dim rpt As Summary = New Summary
		' This gives the new report the same site as this component.
		rpt.Site = Me.Site
		Return rpt
	End Function
    
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
		' Returning Nothing leaves the cache key to Crystal Reports' default.
		Dim key As String = Nothing
		
		'The default cache key is produced internally by CR.
		'To get the cache key for non-shared thread scenario, 
		'simply return null (or don't override this method).
		
		Return key
	End Function
End Class
