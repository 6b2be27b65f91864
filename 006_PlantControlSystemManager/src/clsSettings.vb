' Holds the application's settings as public fields that XmlSerializer writes to an XML file,
' saving to a main file and then copying it to a backup, and loading from the main file with a
' fallback to the backup. The folder comes from a registry value under the local machine hive: the
' executable's folder, the shared application data folder or the per-user local application data
' folder. Fields start with their declared defaults and deserialization replaces those found in
' the file.
Imports Valtatia.PlantControlSystem.DataBase.DatabaseManaged
Imports System.ComponentModel
Imports System.IO
Imports System.Xml.Serialization
Imports Microsoft.Win32

''' <summary>
''' XmlSerializer creates instances through the implicit parameterless constructor and writes only
''' public fields and read/write properties, so the shared path members and the constant are not
''' stored.
''' </summary>
<Serializable()> Public Class clsSettings
    'public variables
    Public ConnectionProfiles As New clsConnectionProfileCollection 'Connection Profiles that detail where we connect to
    '*Grid layouts
    '*Common for various forms
    Public TerminalName As String = My.Computer.Name
    Public LoginProfile As String = ""
    Public LoginRememberUser As Boolean = False
    Public LoginOperatorCode As String = ""
    Public LoginOperatorPassword As String = ""
    Public DelvieryEmployeePosition As String = "Driver"

    Public AutoUpdateBasePath As String = "http://www.valtatia.com.au/SoftwareUpdates/Plant_Control_System/Manager"
    Public AutoUpdateEnableBeta As Boolean = False
    '*Reporting grid settings
    Public DeliveryReportColumns As New clsGridDisplaySettings
    Public DeliveryTimingReportColumns As New clsGridDisplaySettings
    Public DeliveryPhotosColumns As New clsGridDisplaySettings
    Public EmployeesColumns As New clsGridDisplaySettings
    Public ReturnReportColumns As New clsGridDisplaySettings
    Public PodReturnPhotosColumns As New clsGridDisplaySettings
    Public PodAllPhotosColumns As New clsGridDisplaySettings
    Public ReturnTemplateColumns As New clsGridDisplaySettings
    Public PaymentTypesColumns As New clsGridDisplaySettings
    Public HardwareLoanReportColumns As New clsGridDisplaySettings
    '** POS Grid Settings
    Public PosAdvertsColumns As New clsGridDisplaySettings
    Public PosReceiptsColumns As New clsGridDisplaySettings
    Public PosHotCashierColumns As New clsGridDisplaySettings
    Public PosGiftCardColumns As New clsGridDisplaySettings
    Public PosGiftCardTransactionsColumns As New clsGridDisplaySettings
    Public PosSaleNotesColumns As New clsGridDisplaySettings
    Public OnlineOrderCustomerSiteColumns As New clsGridDisplaySettings
    Public PosSpecialsSiteColumns As New clsGridDisplaySettings
    Public PosMarkdownTemplateColumns As New clsGridDisplaySettings
    Public PosPriceBreakColumns As New clsGridDisplaySettings

    ''' <summary>
    ''' Contains a backslash, so Path.Combine produces two nested folder levels under the chosen
    ''' application data folder.
    ''' </summary>
    Public Const APPDATA_FOLDER_NAME As String = "Valtatia\Plant Control System Manager"

    Public Sub SaveSettings()
        'Save as backup & restore-point
        Dim SettingsLocation As FileInfo = New IO.FileInfo(SettingsFile)
        ' Creating the folder first lets FileMode.Create open the file on a first run; Create also
        ' truncates an existing file.
        If SettingsLocation.Directory.Exists = False Then SettingsLocation.Directory.Create()
        Using fsSettings As FileStream = New FileStream(SettingsLocation.FullName, FileMode.Create)
            'Write out this settings file
            Dim XmlSerializerObj As New XmlSerializer(GetType(clsSettings))
            XmlSerializerObj.Serialize(fsSettings, Me)
            fsSettings.Flush()
            fsSettings.Close()
        End Using
        ' Runs only after serialization finished without throwing, so a failure while writing
        ' leaves the previous backup in place for LoadSettings to fall back on.
        File.Copy(SettingsFile, SettingsBackupFile, True)
    End Sub
    Public Shared Function LoadSettings() As clsSettings
        Try
            Return LoadSettings(SettingsFile)
        Catch ex As Exception
            ' Any failure on the main file, whether it is missing or holds unreadable XML, tries
            ' the backup; if that fails too, its exception reaches the caller and no default
            ' instance is returned.
            Return LoadSettings(SettingsBackupFile)
        End Try
    End Function
    Private Shared Function LoadSettings(ByVal strPath As String) As clsSettings
        Dim SettingsLocation As FileInfo = New IO.FileInfo(strPath)
        ' The folder is created even when only reading, so loading also prepares it for a later
        ' SaveSettings.
        If SettingsLocation.Directory.Exists = False Then SettingsLocation.Directory.Create()
        If SettingsLocation.Exists = True Then
            Using fsSettings As FileStream = New FileStream(SettingsLocation.FullName, FileMode.Open, FileAccess.Read, FileShare.Read)
                'Read in this settings file
                Dim ser As New XmlSerializer(GetType(clsSettings))
                LoadSettings = CType(ser.Deserialize(fsSettings), clsSettings)
                fsSettings.Close()
            End Using
        Else
            Throw New System.IO.FileNotFoundException("Settings file not found.", strPath)
        End If
    End Function

    Private Shared ReadOnly Property SettingsPath() As String
        Get
            ' Re-evaluated, registry read included, on every access to SettingsFile or
            ' SettingsBackupFile.
            Select Case GetSettingsLocation()
                Case "WithApp"
                    'Keep With The App Directory
                    Return New System.IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).DirectoryName
                Case "AppDataMachine"
                    'Create App Data Directory - Shared
                    Return Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), APPDATA_FOLDER_NAME)
                Case "AppDataUser"
                    'Create App Data Directory - Personal
                    Return Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), APPDATA_FOLDER_NAME)
                ' A registry value other than the three names, e.g. "Roaming", falls back to the
                ' executable's folder, unlike a missing key or value, which selects the per-user
                ' folder.
                Case Else
                    Return New System.IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).DirectoryName
            End Select
        End Get
    End Property
    Private Shared Function GetSettingsLocation() As String
        ' Opened read-only under the local machine hive, so the choice applies per machine and
        ' needs no write access.
        Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Valtatia Pty Ltd\Plant Control System Manager", False)
            If regKey Is Nothing Then
                'Doesn't exist - use default value
                Return "AppDataUser"
            Else
                GetSettingsLocation = CStr(regKey.GetValue("Settings Location", "AppDataUser"))
                regKey.Close()
            End If
        End Using
    End Function

    ''' <summary>
    ''' Both file names sit in the same folder, so the backup moves with the main file when the
    ''' registry value changes.
    ''' </summary>
    Public Shared ReadOnly Property SettingsFile() As String
        Get
            Return Path.Combine(SettingsPath, "settings.xml")
        End Get
    End Property
    Public Shared ReadOnly Property SettingsBackupFile() As String
        Get
            Return Path.Combine(SettingsPath, "settings_backup.xml")
        End Get
    End Property

End Class
