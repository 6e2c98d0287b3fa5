' Partial form derived from MainForm2 that only holds a connection key, importer settings, form id
' and config sections.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class OptionsForm
    Inherits MainForm2

    'Required by the Windows Form Designer


    Private _connectionKey As String
    Private _settings As ColumnMetadataImporter
    Private _formId As Integer
    ''' <summary>
    ''' As a reference-type field, this array is Nothing until something assigns it.
    ''' </summary>
    Private _pageEntries As ConfigSection()
End Class
