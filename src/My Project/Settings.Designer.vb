Namespace My
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default] As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0"),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl)>
        Public ReadOnly Property VelteNo_in_gov_incometaxindiaefiling_itrvstatusService() As String
            Get
                Return CType(Me("VelteNo_in_gov_incometaxindiaefiling_itrvstatusService"), String)
            End Get
        End Property

        ' The vendor site's addresses: the product-version API (CheckUpdate) and the chromedriver download.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("https://products.vendor.example/api/productversion?productname=TaxPro%20TDS%20Default%20Notifier&type=AutoUpdate")>
        Public ReadOnly Property ProductVersionUrl() As String
            Get
                Return CType(Me("ProductVersionUrl"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("https://products.vendor.example/Temp/chromedriver.exe")>
        Public ReadOnly Property ChromeDriverUrl() As String
            Get
                Return CType(Me("ChromeDriverUrl"), String)
            End Get
        End Property

        ' The TRACES portal's address (frmMain.LoginAndUploadUsingChrome.vb,
        ' frmMain.LoginWithTabOption.vb): the pages are named below it.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("https://traces.tdscpc.gov.in")>
        Public ReadOnly Property TracesPortalUrl() As String
            Get
                Return CType(Me("TracesPortalUrl"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.VelteNo.My.MySettings
            Get
                Return Global.VelteNo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
