Partial Friend Class ColumnMetadataImporter

    ''' <summary>
    ''' Reports a changed data set.
    ''' </summary>
    Public Delegate Sub DatasetHandler(ByVal oDataset As DataSet)

    ''' <summary>
    ''' Progress and error callbacks pass only the table name.
    ''' </summary>
    Public Delegate Sub StatusHandler(ByVal sTableName As String)

    Public Delegate Sub ErrorHandler(ByVal sTableName As String)

End Class
