Namespace My

    ''' <summary>
    ''' The program's settings: the applicationSettings of App.config, else the defaults here.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default]() As MySettings = CType(Synchronized(New MySettings()), MySettings)

        ''' <summary>
        ''' The address of the agency's web service (HandheldWebService.Service).
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8733/HandheldCitationWS/DataManager.asmx")>
        Public ReadOnly Property HandheldWebServiceUrl() As String
            Get
                Return CType(Me("HandheldWebServiceUrl"), String)
            End Get
        End Property

    End Class

End Namespace
