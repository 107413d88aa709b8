Namespace My

    ''' <summary>
    ''' The program's settings. _dbcon is the connection string of the data file, read from
    ''' Welmevo.exe.config; a test may point it at another file.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Welmevo.db")> _
        Public Property _dbcon() As String
            Get
                Return CType(Me("_dbcon"), String)
            End Get
            Set(ByVal value As String)
                Me("_dbcon") = value
            End Set
        End Property

        ''' <summary>
        ''' The connection string of the cyber cafe program's data, whose sessions SyncCyberSales
        ''' copies into tbCYBER; here a stand-in made from stubs/CyberCafe.sql.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=CyberCafe.db")> _
        Public Property _ccpcon() As String
            Get
                Return CType(Me("_ccpcon"), String)
            End Get
            Set(ByVal value As String)
                Me("_ccpcon") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.Welmevo.My.MySettings
            Get
                Return Global.Welmevo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
