Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Atomic_Cleaner_2.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _33() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_33", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ac3_tools() As String
            Get
                Return ResourceManager.GetString("ac3_tools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ac3_welcome() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ac3_welcome", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ac3keys() As String
            Get
                Return ResourceManager.GetString("ac3keys", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddNew() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddNew", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AddNewclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddNewclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AddNewhover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddNewhover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property back() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("back", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property backclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("backclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property backhover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("backhover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bigbutton() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bigbutton", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bigbuttonclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bigbuttonclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bigbuttonhover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bigbuttonhover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cleanbutton() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cleanbutton", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cleanbuttonhover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cleanbuttonhover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cog_settings() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cog_settings", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cog_settingshover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cog_settingshover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fbLogo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fbLogo", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property files() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("files", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property filesclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("filesclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fileshover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fileshover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("folder", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property fullanalyze() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fullanalyze", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fullanalyzeclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fullanalyzeclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fullanalyzehover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fullanalyzehover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fullcleanclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fullcleanclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fullcleanhover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fullcleanhover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fullcleannormal() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fullcleannormal", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property goback() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("goback", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gobackclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gobackclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gobackhover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gobackhover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property header() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("header", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property headerPRO() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("headerPRO", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help_AfterRun() As String
            Get
                Return ResourceManager.GetString("Help_AfterRun", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Help_Agreement() As String
            Get
                Return ResourceManager.GetString("Help_Agreement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Help_ButtonAnalyse() As String
            Get
                Return ResourceManager.GetString("Help_ButtonAnalyse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Help_ButtonClean() As String
            Get
                Return ResourceManager.GetString("Help_ButtonClean", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Help_ButtonMag() As String
            Get
                Return ResourceManager.GetString("Help_ButtonMag", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Help_ButtonSettings() As String
            Get
                Return ResourceManager.GetString("Help_ButtonSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Help_DuringRun() As String
            Get
                Return ResourceManager.GetString("Help_DuringRun", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Help_HowTo_1() As String
            Get
                Return ResourceManager.GetString("Help_HowTo_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Help_image1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help_image1", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help_image3() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help_image3", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help_image4() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help_image4", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help_SettingMain() As String
            Get
                Return ResourceManager.GetString("Help_SettingMain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Help_Welcome() As String
            Get
                Return ResourceManager.GetString("Help_Welcome", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property lannovan() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("lannovan", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo_transparent() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo_transparent", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mag() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mag", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property maghover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("maghover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nextclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nextclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nexthover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nexthover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nextnormal() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nextnormal", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property okay() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("okay", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property okayclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("okayclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property okayhover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("okayhover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Oxygen_Icons_org_Oxygen_Actions_go_previous() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Oxygen_Icons_org_Oxygen_Actions_go_previous", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property registry() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("registry", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property registryclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("registryclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property registryhover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("registryhover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Remove() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Remove", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Removeclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Removeclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Removehover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Removehover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RestorePoint() As String
            Get
                Return ResourceManager.GetString("RestorePoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property settingsclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("settingsclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property settingshover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("settingshover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property settingsnormal() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("settingsnormal", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property twLogo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("twLogo", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property win() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("win", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property winclick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("winclick", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property winhover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("winhover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
