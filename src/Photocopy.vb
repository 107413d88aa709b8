' Supplies the Photocopy report as a typed class for the embedded Photocopy.rpt, plus two
' components that implement ICachedReport so the Crystal Reports cache can request report
' instances. CachedPhotocopy creates Photocopy objects, while CachedPhotocopy_Types creates
' Photocopy_Types objects, and both copy their own Site onto the new report. Every ICachedReport
' property on the two wrappers returns a constant and ignores assignment. Caching behavior can
' therefore only change by editing the getters or by overriding them in a subclass.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedPhotocopy_Types
    Inherits Component
    Implements ICachedReport
    
    ''' <summary>
    ''' Creates a Photocopy_Types instance, not a Photocopy; the Photocopy report is produced by
    ''' CachedPhotocopy further down.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As Photocopy_Types
        rpt = New Photocopy_Types
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    ''' <summary>
    ''' True lets the cache keep and reuse the instances this wrapper creates, and the empty setter
    ''' discards any assigned value.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
        End Set
    End Property
    
    ''' <summary>
    ''' False keeps database logon information from being shared between cached instances of this
    ''' report.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String
        key = Nothing
        Return key
    End Function
End Class

Public Class Photocopy
    Inherits ReportClass
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' ReportClass reads this name when it loads the report definition, and assigning to it does
    ''' nothing.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "Photocopy.rpt"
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
            ' This is the root namespace plus ResourceName: "Welmevo." & "Photocopy.rpt". Change
            ' both together.
            Return "Welmevo.Photocopy.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Section1 to Section5 map to the zero-based indexes 0 to 4 of ReportDefinition.Sections.
    ''' Reading Section5 on a definition with four sections therefore fails with an out-of-range
    ''' index. The attributes keep these properties out of the property grid and out of
    ''' designer-generated code.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As Section
        Get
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
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
End Class

<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedPhotocopy
    Inherits Component
    Implements ICachedReport
    
    ''' <summary>
    ''' Follows the same pattern as the wrapper above but for Photocopy: it creates one new report
    ''' per call and passes on this component's Site.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As Photocopy
        rpt = New Photocopy
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
    
    ''' <summary>
    ''' Nothing means no custom key is supplied, so the cache keys Photocopy entries by its default
    ''' rules.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String
        key = Nothing
        Return key
    End Function
End Class
