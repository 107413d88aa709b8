' Stand-in for Crystal Reports, a report renderer that cannot be had here. It holds only the types
' and members the project's files use; the viewer renders nothing but the name of the report it was
' given.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.CrystalDecisions.CrystalReports.Engine

    ''' <summary>A report: a Component (the Cached* wrappers set its Site).</summary>
    Public Class ReportDocument
        Inherits Component
    End Class

    ''' <summary>Base of the typed report classes (Stock, Summary, ...).</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Private _resourceName As String = ""
        Private _newGenerator As Boolean
        Private _fullResourceName As String = ""
        Private ReadOnly _definition As New ReportDefinition()

        Public Sub New()
        End Sub

        Public Overridable Property ResourceName() As String
            Get
                Return _resourceName
            End Get
            Set(ByVal value As String)
                _resourceName = value
            End Set
        End Property

        Public Overridable Property NewGenerator() As Boolean
            Get
                Return _newGenerator
            End Get
            Set(ByVal value As Boolean)
                _newGenerator = value
            End Set
        End Property

        Public Overridable Property FullResourceName() As String
            Get
                Return _fullResourceName
            End Get
            Set(ByVal value As String)
                _fullResourceName = value
            End Set
        End Property

        Public ReadOnly Property ReportDefinition() As ReportDefinition
            Get
                Return _definition
            End Get
        End Property
    End Class

    Public Class ReportDefinition
        Private ReadOnly _sections As New SectionObjects()

        Public ReadOnly Property Sections() As SectionObjects
            Get
                Return _sections
            End Get
        End Property
    End Class

    ''' <summary>The report's sections by position; any index from 0 up hands out a Section.</summary>
    Public Class SectionObjects
        Private ReadOnly _items As New List(Of Section)()

        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                If index < 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                While _items.Count <= index
                    _items.Add(New Section())
                End While
                Return _items(index)
            End Get
        End Property
    End Class

    Public Class Section
    End Class

End Namespace

Namespace Global.CrystalDecisions.ReportSource

    Public Interface ICachedReport
        Property IsCacheable() As Boolean
        Property ShareDBLogonInfo() As Boolean
        Property CacheTimeOut() As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(ByVal request As RequestContext) As String
    End Interface

    Public Class RequestContext
    End Class

    Public NotInheritable Class CachedReportConstants
        Private Sub New()
        End Sub

        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(10)
    End Class

End Namespace

Namespace Global.CrystalDecisions.Shared

    ''' <summary>Only named by the Cached* wrappers' ToolboxBitmap attributes.</summary>
    Public Class ExportOptions
    End Class

End Namespace

Namespace Global.CrystalDecisions.Windows.Forms

    ''' <summary>
    ''' Report viewer: shows the name of the report it was given (the file name of a path, or a typed
    ''' report's ResourceName) in a docked Label, and nothing when ReportSource is Nothing.
    ''' </summary>
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly _label As New Label()
        Private _reportSource As Object

        Public Sub New()
            _label.Dock = DockStyle.Fill
            _label.TextAlign = Drawing.ContentAlignment.MiddleCenter
            _label.Text = ""
            Controls.Add(_label)
        End Sub

        Public Property ActiveViewIndex As Integer = -1
        Public Property DisplayGroupTree As Boolean
        Public Property ShowGroupTreeButton As Boolean
        Public Property SelectionFormula As String = ""
        Public Property ViewTimeSelectionFormula As String = ""

        ''' <summary>A report file path (String), a typed report (ReportClass), or Nothing.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ReportSource() As Object
            Get
                Return _reportSource
            End Get
            Set(ByVal value As Object)
                _reportSource = value
                _label.Text = ReportName(value)
            End Set
        End Property

        ''' <summary>The viewer shows no page, so there is nothing to zoom.</summary>
        Public Sub Zoom(ByVal zoomLevel As Integer)
        End Sub

        Public Overrides Sub Refresh()
            _label.Text = ReportName(_reportSource)
            MyBase.Refresh()
        End Sub

        Private Shared Function ReportName(ByVal source As Object) As String
            If source Is Nothing Then Return ""
            Dim path As String = TryCast(source, String)
            If path IsNot Nothing Then
                ' The files give Windows paths (backslashes); take the last part whichever separator.
                Dim cut As Integer = path.LastIndexOfAny(New Char() {"\"c, "/"c})
                Return path.Substring(cut + 1)
            End If
            Return DirectCast(source, CrystalDecisions.CrystalReports.Engine.ReportClass).ResourceName
        End Function
    End Class

End Namespace
