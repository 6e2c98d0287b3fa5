Partial Friend Class ColumnMetadataImporter

    ''' <summary>
    ''' Reports a changed data set.
    ''' </summary>
    Public Delegate Sub DatasetHandler(ByVal oDataset As DataSet)

    ''' <summary>
    ''' Progress and error callbacks pass only the table name.
    ''' </summary>
    Public Delegate Sub StatusHandler(ByVal sTableName As String)

    ''' <summary>
    ''' ApplyColumnChange invokes this handler with the table name after a successful change, right
    ''' after the status handler.
    ''' </summary>
    Public Delegate Sub ErrorHandler(ByVal sTableName As String)

    ''' <summary>
    ''' The events below are kept in the handler fields that the loading code invokes.
    ''' </summary>
    Public Custom Event _Oj As DatasetHandler
        AddHandler(value As DatasetHandler)
            ' Combining with a Nothing field yields just value, and adding the same handler twice
            ' makes it run twice per raise.
            _loadHandler = CType([Delegate].Combine(_loadHandler, value), DatasetHandler)
        End AddHandler
        RemoveHandler(value As DatasetHandler)
            ' Remove takes out the last matching entry, and removing the only handler sets the
            ' field back to Nothing.
            _loadHandler = CType([Delegate].Remove(_loadHandler, value), DatasetHandler)
        End RemoveHandler
        RaiseEvent(oDataset As DataSet)
            ' With no handlers attached the field is Nothing, so raising does nothing.
            _loadHandler?.Invoke(oDataset)
        End RaiseEvent
    End Event

    Public Custom Event _HK As StatusHandler
        AddHandler(value As StatusHandler)
            ' ApplyColumnChange reads this field into a local before invoking it.
            _statusHandler = CType([Delegate].Combine(_statusHandler, value), StatusHandler)
        End AddHandler
        RemoveHandler(value As StatusHandler)
            _statusHandler = CType([Delegate].Remove(_statusHandler, value), StatusHandler)
        End RemoveHandler
        RaiseEvent(sTableName As String)
            _statusHandler?.Invoke(sTableName)
        End RaiseEvent
    End Event

    Public Custom Event _afA As ErrorHandler
        AddHandler(value As ErrorHandler)
            ' Combined the same way as the status handler, so a handler added twice also runs
            ' twice.
            _errorHandler = CType([Delegate].Combine(_errorHandler, value), ErrorHandler)
        End AddHandler
        RemoveHandler(value As ErrorHandler)
            _errorHandler = CType([Delegate].Remove(_errorHandler, value), ErrorHandler)
        End RemoveHandler
        RaiseEvent(sTableName As String)
            _errorHandler?.Invoke(sTableName)
        End RaiseEvent
    End Event

End Class
