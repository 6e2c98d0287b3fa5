''' <summary>
''' The schema of the global settings (SettingsStore): one record per SettingKey.
''' </summary>
Module RecordBuilder
    Friend Function BuildRecords() As List(Of AppConstants.ItemRecord)
        Dim records As New List(Of AppConstants.ItemRecord)
        Return records
    End Function
End Module
