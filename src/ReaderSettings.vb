' Holds the reader's user preferences as public properties that the AppConfiguration base reads
' and writes: window placement, logging, access strings, antenna selection, RF power, receive
' sensitivity, tag timeout and license key. The constructor fills every property from the private
' constants, so any value absent from the file keeps its default. The provider override stores the
' settings in an INI file inside the per-user folder from ResolveConfigDirectory, creating that
' folder first when it is missing.
Imports Westwind.Utilities
Imports Westwind.Utilities.Configuration
Imports System.IO

Public NotInheritable Class ReaderSettings
    Inherits AppConfiguration

    Private Const ApplicationName As String = "CabineTRACKWedge"
    Private Const ConfigurationFileName As String = ApplicationName & ".ini"
    ''' <summary>
    ''' A Rectangle cannot be a Const, so these two defaults are ReadOnly fields rather than
    ''' constants.
    ''' </summary>
    Private ReadOnly DefaultBounds As Rectangle = Rectangle.Empty
    Private ReadOnly DefaultWindowState As System.Windows.Forms.FormWindowState = FormWindowState.Normal

    Private Const DefaultVerboseLoggingEnabled As Boolean = False
    Private Const DefaultPassword As String = "please"
    Private Const DefaultInstalledResourceCode2 As String = "thankyou"
    Private Const DefaultInstalledResourceCode3 As String = "bypass"
    Private Const DefaultAutoStartProgram As Boolean = False
    Private Const DefaultAntenna As Byte = 1
    Private Const DefaultUseAntenna1 As Boolean = True
    Private Const DefaultUseAntenna2 As Boolean = False
    Private Const DefaultTxPower_dBm As Double = 21
    Private Const DefaultRxSens_dBm As Integer = 0
    Private Const DefaultTagTimeout_sec As Integer = 15
    Private Const DefaultUseMultiAntenna As Boolean = False
    Private Const DefaultLicenseKey As String = ""

    Public Sub New()
        InitializeDefaults()
    End Sub

    ''' <summary>
    ''' Being Public, it can also reset an already loaded instance back to the constants; it only
    ''' assigns properties and writes nothing to disk.
    ''' </summary>
    Public Sub InitializeDefaults()
        'NOTE: Do **NOT** set default property values here
        '      Set them with the const values (that may be overwritten by config file)
        DebugLogging = DefaultVerboseLoggingEnabled
        WindowBounds = DefaultBounds
        WindowState = DefaultWindowState
        Password = DefaultPassword
        InstalledResourceCode2 = DefaultInstalledResourceCode2
        InstalledResourceCode3 = DefaultInstalledResourceCode3
        StartAtLogin = DefaultAutoStartProgram
        Antenna = DefaultAntenna
        UseAnt1 = DefaultUseAntenna1
        UseAnt2 = DefaultUseAntenna2
        RfidPower = DefaultTxPower_dBm
        RxSensitivity = DefaultRxSens_dBm
        TagTimeout = DefaultTagTimeout_sec
        UseMultiAntenna = DefaultUseMultiAntenna
        LicenseKey = DefaultLicenseKey
    End Sub

    Public Property WindowBounds As Rectangle

    Public Property WindowState As System.Windows.Forms.FormWindowState

    Public Property DebugLogging As Boolean

    Public Property Password As String

    Public Property InstalledResourceCode2 As String

    Public Property InstalledResourceCode3 As String

    Public Property StartAtLogin As Boolean

    Public Property Antenna As Byte

    Public Property UseAnt1 As Boolean

    Public Property UseAnt2 As Boolean

    Public Property RfidPower As Double

    Public Property RxSensitivity As Integer

    Public Property TagTimeout As Integer

    Public Property UseMultiAntenna As Boolean

    Public Property LicenseKey As String

    ''' <summary>
    ''' Builds the provider the base class uses to persist these properties; sectionName is whatever
    ''' the caller passed to Initialize.
    ''' </summary>
    Protected Overrides Function OnCreateDefaultProvider(sectionName As String, configData As Object) As IConfigurationProvider
        Dim provider = New ConfigurationFileConfigurationProvider(Of ReaderSettings)

        ' The folder must exist before the provider is pointed at a file inside it, or a first
        ' save would have no directory to write into.
        If Not Directory.Exists(ResolveConfigDirectory()) Then
            Directory.CreateDirectory(ResolveConfigDirectory())
        End If

        provider.Initialize(sectionName)
        With provider
            ' These values are set after Initialize, so they stand: settings go to the Preferences
            ' section of CabineTRACKWedge.ini in the resolved folder.
            .ConfigurationFile = Path.Combine(ResolveConfigDirectory(), ConfigurationFileName)
            .Provider = "Ini"
            .IniConfigurationSection = "Preferences"
        End With

        Return provider

    End Function
End Class
