Namespace My.Resources

    ''' <summary>
    ''' The program's images (Resources.resx), read by the report screen.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Welmevo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property report_7a() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("report_7a"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property report_7b() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("report_7b"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rptGo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rptGo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rptCome() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rptCome"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
