' Holds the backup options as an XmlSerializer data class, which
' cBackupSettings.LoadSettingsFromXmlFile deserializes from BackupSettings.xml and copies into its
' own string fields. Each of the five properties maps to an element of the same name and only
' wraps its private field.
Imports System.Reflection
Imports System.Xml.Serialization
''' <summary>
''' The XmlRoot name has to match the file's root element or deserialization throws; the implicit
''' public parameterless constructor is what XmlSerializer needs.
''' </summary>
<Obfuscation(Exclude:=True), XmlRoot("cBackupOptionsData")>
Public NotInheritable Class cBackupOptionsData
    Private _Enabled As Boolean
    ''' <summary>
    ''' An element missing from the file leaves its property at the default: False, 0 or Nothing.
    ''' </summary>
    <XmlElement("Enabled")>
    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal Value As Boolean)
            _Enabled = Value
        End Set
    End Property

    Private _DaysOfWeek As Short
    <XmlElement("DaysOfWeek")>
    Public Property DaysOfWeek() As Short
        Get
            Return _DaysOfWeek
        End Get
        Set(ByVal Value As Short)
            _DaysOfWeek = Value
        End Set
    End Property

    Private _FilesToBackup As String
    <XmlElement("FilesToBackup")>
    Public Property FilesToBackup() As String
        Get
            Return _FilesToBackup
        End Get
        Set(ByVal Value As String)
            _FilesToBackup = Value
        End Set
    End Property

    Private _DestinationFolder As String
    <XmlElement("DestinationFolder")>
    Public Property DestinationFolder() As String
        Get
            Return _DestinationFolder
        End Get
        Set(ByVal Value As String)
            _DestinationFolder = Value
        End Set
    End Property

    Private _LogFile As String
    <XmlElement("LogFile")>
    Public Property LogFile() As String
        Get
            Return _LogFile
        End Get
        Set(ByVal Value As String)
            _LogFile = Value
        End Set
    End Property

End Class
