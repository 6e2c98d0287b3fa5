' Edit form for one invoice record, built on DataEditForm. The constructor passes the base form
' the record id, the configuration key, an option read from the matching report configuration, and
' the data row. It then creates the designer controls declared below: invoice id, status, dates,
' notes, customer details, item and payment areas, and a custom-field grid.
Partial Friend Class InvoiceEditForm
    Inherits DataEditForm

#Region " Designer "
    ''' <summary>
    ''' These fields are declared WithEvents, so handlers written with Handles clauses attach to the
    ''' control each field holds; assigning a different control to a field moves those handlers to
    ''' it.
    ''' </summary>
    Friend WithEvents DateCaptionLabel As Label
    Friend WithEvents NotesCaptionLabel As Label
    Friend WithEvents IdCaptionLabel As Label
    Friend WithEvents StatusCaptionLabel As Label
    Friend WithEvents IdTextBox As TextBox
    Friend WithEvents TitleLabel As Label
    Friend WithEvents NotesTabPage As TabPage
    Friend WithEvents NotesTextBox As TextBox
    Friend WithEvents MainLayoutPanel As TableLayoutPanel
    Friend WithEvents CustomFieldGrid As DataGridView
    Friend WithEvents CustomFieldHeaderLabel As Label
    Friend WithEvents CustomerLayoutPanel As TableLayoutPanel
    Friend WithEvents CustomerIdTextBox As TextBox
    Friend WithEvents CustomerIdLabel As Label
    Friend WithEvents CustomerCityStateTextBox As TextBox
    Friend WithEvents CustomerNameTextBox As TextBox
    Friend WithEvents CustomerCountryTextBox As TextBox
    Friend WithEvents CustomerNameLabel As Label
    Friend WithEvents CustomerCountryLabel As Label
    Friend WithEvents CustomerStateLabel As Label
    Friend WithEvents CustomerPhoneTextBox As TextBox
    Friend WithEvents CustomerCityLabel As Label
    Friend WithEvents CustomerZipLabel As Label
    Friend WithEvents CustomerEmailLabel As Label
    Friend WithEvents CustomerZipTextBox As TextBox
    Friend WithEvents CustomerEmailTextBox As TextBox
    Friend WithEvents CustomerAddressTextBox As TextBox
    Friend WithEvents CustomerAddressLabel As Label
    Friend WithEvents ItemsLayoutPanel As TableLayoutPanel
    Friend WithEvents ItemsSplitContainer As SplitContainer
    Friend WithEvents EmailBalanceLabel As Label
    Friend WithEvents EmailErrorLabel As Label
    Friend WithEvents EmailDateLabel As Label
    Friend WithEvents ItemsCountLabel As Label
    Friend WithEvents ItemsTotalLabel As Label
    Friend WithEvents ItemsHeadingLabel As Label
    Friend WithEvents DeleteItemButton As Button
    Friend WithEvents EditItemButton As Button
    Friend WithEvents ButtonsPanel As Panel
    Friend WithEvents BodyCommandsPanel As Panel
    Friend WithEvents PaymentCommandsPanel As Panel
    Friend WithEvents FixedHeightLabel As Label
    Friend WithEvents PaymentGrid As DataGridView
    Friend WithEvents InvoiceDatePicker As DateTimePicker
    Friend WithEvents ShipDatePicker As DateTimePicker

#End Region

    ''' <summary>
    ''' The base constructor runs with the row before InitializeComponent is called, so base-class
    ''' setup always comes before the designer controls are built.
    ''' </summary>
    Friend Sub New(recordId As Integer, configKey As String, row As TypedDataRow)
        ' MyBase.New has to be the first statement, so the option is looked up inline from
        ' ExcelExportHelper.ReportConfigs by configKey; that key must therefore have an entry
        ' there.
        MyBase.New(recordId, configKey, ExcelExportHelper.ReportConfigs(configKey).Options._q1, row)
        InitializeComponent()
    End Sub
End Class
