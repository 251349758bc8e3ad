Namespace My
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property SettingPermissFolder() As String
            Get
                Return CType(Me("SettingPermissFolder"), String)
            End Get
            Set(ByVal value As String)
                Me("SettingPermissFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Last_Lat() As Single
            Get
                Return CType(Me("Last_Lat"), Single)
            End Get
            Set(ByVal value As Single)
                Me("Last_Lat") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Last_Lon() As Single
            Get
                Return CType(Me("Last_Lon"), Single)
            End Get
            Set(ByVal value As Single)
                Me("Last_Lon") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("5")>
        Public Property Last_Zoom() As Double
            Get
                Return CType(Me("Last_Zoom"), Double)
            End Get
            Set(ByVal value As Double)
                Me("Last_Zoom") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("ROAD")>
        Public Property Setting_last_Map() As String
            Get
                Return CType(Me("Setting_last_Map"), String)
            End Get
            Set(ByVal value As String)
                Me("Setting_last_Map") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Setting_Latest_BD() As String
            Get
                Return CType(Me("Setting_Latest_BD"), String)
            End Get
            Set(ByVal value As String)
                Me("Setting_Latest_BD") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Setting_Active_Region_String() As String
            Get
                Return CType(Me("Setting_Active_Region_String"), String)
            End Get
            Set(ByVal value As String)
                Me("Setting_Active_Region_String") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("English")>
        Public Property Setting_Language() As String
            Get
                Return CType(Me("Setting_Language"), String)
            End Get
            Set(ByVal value As String)
                Me("Setting_Language") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("12")>
        Public Property Setting_cluster_Zoom() As Integer
            Get
                Return CType(Me("Setting_cluster_Zoom"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Setting_cluster_Zoom") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("14")>
        Public Property Setting_Label_Zoom() As Integer
            Get
                Return CType(Me("Setting_Label_Zoom"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Setting_Label_Zoom") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Setting_Find_Address() As String
            Get
                Return CType(Me("Setting_Find_Address"), String)
            End Get
            Set(ByVal value As String)
                Me("Setting_Find_Address") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property TA_Distancia() As Single
            Get
                Return CType(Me("TA_Distancia"), Single)
            End Get
            Set(ByVal value As Single)
                Me("TA_Distancia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Blue")>
        Public Property TA_Color() As String
            Get
                Return CType(Me("TA_Color"), String)
            End Get
            Set(ByVal value As String)
                Me("TA_Color") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("KM")>
        Public Property TA_Unit() As String
            Get
                Return CType(Me("TA_Unit"), String)
            End Get
            Set(ByVal value As String)
                Me("TA_Unit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property TA_Format() As String
            Get
                Return CType(Me("TA_Format"), String)
            End Get
            Set(ByVal value As String)
                Me("TA_Format") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0.25")>
        Public Property TA_Transparency() As String
            Get
                Return CType(Me("TA_Transparency"), String)
            End Get
            Set(ByVal value As String)
                Me("TA_Transparency") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property TA_Source() As String
            Get
                Return CType(Me("TA_Source"), String)
            End Get
            Set(ByVal value As String)
                Me("TA_Source") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("203.0.113.10")>
        Public Property Catalogue_Host() As String
            Get
                Return CType(Me("Catalogue_Host"), String)
            End Get
            Set(ByVal value As String)
                Me("Catalogue_Host") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("ftp://files.example/")>
        Public Property FTP_Host() As String
            Get
                Return CType(Me("FTP_Host"), String)
            End Get
            Set(ByVal value As String)
                Me("FTP_Host") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://maps.example/boundaries/Colombia_Boundary.kml")>
        Public Property Boundaries_KML() As String
            Get
                Return CType(Me("Boundaries_KML"), String)
            End Get
            Set(ByVal value As String)
                Me("Boundaries_KML") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.DrareDor.My.MySettings
            Get
                Return Global.DrareDor.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
