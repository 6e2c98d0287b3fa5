''' <summary>
''' Holds backup settings for XmlSerializer; the explicit root and element names fix the XML format,
''' so renaming a class or property keeps existing files readable.
''' </summary>
<Xml.Serialization.XmlRoot("cBackupOptionsData")>
Public NotInheritable Class cBackupOptionsData
    <Xml.Serialization.XmlElement("Enabled")>
    Public Property Enabled As Boolean
    <Xml.Serialization.XmlElement("DaysOfWeek")>
    Public Property DaysOfWeek As Short
    <Xml.Serialization.XmlElement("FilesToBackup")>
    Public Property FilesToBackup As String
    <Xml.Serialization.XmlElement("DestinationFolder")>
    Public Property DestinationFolder As String
    <Xml.Serialization.XmlElement("LogFile")>
    Public Property LogFile As String

End Class
