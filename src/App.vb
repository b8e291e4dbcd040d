Imports System.Configuration
Imports FenvoVia.PackandShip
Imports Licensing

''' <summary>
''' The station's start: the licence that the form's gate asks, the settings of App.config, and
''' Sub Main, which runs the main form.
''' </summary>
Module App

    Friend ReadOnly Configuration As New AppConfiguration()

    Friend ReadOnly License As ActivationLicenseProvider.ActivationLicense = CType(New ActivationLicenseProvider().GetLicense(Nothing, GetType(frmMain), Nothing, False), ActivationLicenseProvider.ActivationLicense)

    ''' <summary>
    ''' The local folder for pack slips when the shared drive fails.
    ''' </summary>
    Friend ReadOnly Property CompanyRoot As String
        Get
            Return Configuration.CompanyRoot
        End Get
    End Property

    ''' <summary>
    ''' Skips saving and printing pack slips.
    ''' </summary>
    Friend ReadOnly Property DebugMode As Boolean
        Get
            Return Configuration.DebugMode
        End Get
    End Property

    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New frmMain())
    End Sub
End Module

''' <summary>
''' The settings of App.config. They are read from the program's own configuration file, so a
''' host that loads this assembly reads the same values.
''' </summary>
Friend Class AppConfiguration
    Private ReadOnly _settings As KeyValueConfigurationCollection = ConfigurationManager.OpenExeConfiguration(GetType(AppConfiguration).Assembly.Location).AppSettings.Settings

    Friend Property CoreEndPointName As String = _settings("CoreEndPointName")?.Value
    Friend Property WorkInstructionsPath As String = _settings("WorkInstructionsPath")?.Value
    Friend Property CompanyRoot As String = _settings("CompanyRoot")?.Value
    Friend Property DebugMode As Boolean = Boolean.Parse(If(_settings("DebugMode")?.Value, "False"))
    Friend Property ActivationServiceUrl As String = _settings("ActivationServiceUrl")?.Value
    Friend Property PinHashKey As String = _settings("PinHashKey")?.Value
End Class
