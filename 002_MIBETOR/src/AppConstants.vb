Option Compare Text

''' <summary>
''' Enums, structures and constants shared by the add-in. A Module, so its types are also reached by
''' their simple names inside the MIBETOR namespace (ReportExporter uses SettingKey unqualified).
''' Where the code uses several names for one thing, the extra names are members equal to the first.
''' </summary>
Module AppConstants

    ''' <summary>
    ''' Excel application options pushed and popped by ExcelStateStack.
    ''' </summary>
    Public Enum ApplicationOption
        ScreenUpdating = 0
        Interactive = 1
        EnableEvents = 2
        DisplayAlerts = 3
        Calculation = 4
        CopyObjectsWithCells = 5
        Cursor = 6
    End Enum

    ''' <summary>
    ''' Where a global setting lives: 0 = the registry only, Computed = also mirrored in the data file
    ''' (SettingsStore reverts outside registry changes), Cached = a Computed slot kept without file.
    ''' </summary>
    Public Enum Origin
        Registry = 0
        Computed = 1
        Cached = 2
    End Enum

    ''' <summary>
    ''' One slot of the global settings schema (RecordBuilder.BuildRecords, SettingsStore.LoadItems).
    ''' </summary>
    Public Structure ItemRecord
        ''' <summary>Slot index (the SettingKey value).</summary>
        Public _sX As Integer
        ''' <summary>Name of the registry value.</summary>
        Public _Te As String
        ''' <summary>VariantType code of the value.</summary>
        Public _ut As Integer
        ''' <summary>Default value.</summary>
        Public _A7 As Object
        ''' <summary>Where the value is kept.</summary>
        Public _wH As Origin

        Public Sub New(ByVal slot As Integer, ByVal name As String, ByVal type As VariantType, ByVal defaultValue As Object, ByVal origin As Origin)
            _sX = slot
            _Te = name
            _ut = type
            _A7 = defaultValue
            _wH = origin
        End Sub
    End Structure

    ''' <summary>
    ''' Global settings (AppModule.ActiveConfig). The numbers 0 to 38 that OptionsForm.EmailSettings writes by
    ''' number are fixed here. Keys from FirstRuntimeOnly upward are kept in memory only.
    ''' </summary>
    Public Enum SettingKey
        QuoteSubject = 0
        PurchaseOrderSubject = 1
        SmtpUserName = 2
        SmtpSsl = 3
        EmailFrom = 4
        SmtpPassword = 5
        AgingSubject = 6
        AgingExportFolder = 7
        AllowColumnLookup = 8
        AllowIndexedLookup = 9
        AllowKeyLookup = 10
        AutoPrint = 11
        AutoPrintNewInvoices = 12
        BackupScheduled = 13
        Basic = 14
        ConnectionPooling = 15
        Custom2 = 16
        CustomerActiveColor = 17
        CustomerInactiveColor = 18
        SmtpServer = 19
        SmtpPort = 20
        CustomerTerminatedColor = 21
        DatabaseType = 22
        RequestReceipt = 23
        EmailBcc = 24
        DateFormat = 25
        DefaultQuantity = 26
        EmailFormat = 27
        ExportFolder = 28
        Extended = 29
        Full = 30
        HideSecondarySheet = 31
        Legacy = 32
        LookupCustomerId = 33
        StatementSubject = 34
        SendEmail = 35
        InvoiceSubject = 36
        ShowInvoiceRibbon = 37
        SheetPickerFields = 38
        InvoicePaidColor = 39
        InvoicePendingColor = 40
        InvoiceVoidColor = 41
        LookupInvoiceId = 42
        LookupLevel = 43
        LookupMode = 44
        LookupProductId = 45
        Minimal = 46
        PhaseFilter = 47
        PrintCopies = 48
        PrintShowDialog = 49
        PrinterName = 50
        ProductActiveColor = 51
        ProductInactiveColor = 52
        QuoteConvertedColor = 53
        QuoteNewColor = 54
        RemoteEnabled = 55
        SkipNamePrompt = 56
        Standard = 57
        TaxRateCanBeZero = 58
        UpdateCustomer = 59
        WorkbookProtection = 60
        ZipInSeparateCell = 61
        FilePath = 62
        FileName = 63
        FileContent = 64
        FirstRuntimeOnly = FilePath

        ' OptionsForm.SchemaSetup saves the print options under these names.
        UIS_PRINT_AUTO_PRINT = AutoPrint
        UIS_PRINT_AUTO_PRINT_NEW_INVOICES = AutoPrintNewInvoices
        UIS_PRINT_COPIES = PrintCopies
        UIS_PRINT_PRINTER = PrinterName
        UIS_PRINT_SHOW_DIALOG = PrintShowDialog
        ' DataGridForm.DataBinding reads the status colours under these names (same order as
        ' StatusColorSettingsForm: the row status 0, 1, 2).
        C1 = CustomerActiveColor
        ContputerName = CustomerInactiveColor
        maxDate = CustomerTerminatedColor
        USRSession = ProductActiveColor
        pgmId = ProductInactiveColor
        statusCode = InvoicePendingColor
        createDate = InvoicePaidColor
        System_Func_ID = InvoiceVoidColor
        Pgm = QuoteNewColor
        rootcauseCode1 = QuoteConvertedColor
        ' ReportExporter reads the mail settings under these names.
        MailHost = SmtpServer
        MailPort = SmtpPort
        MailUser = SmtpUserName
        MailPassword = SmtpPassword
        MailUseSsl = SmtpSsl
        MailFrom = EmailFrom
        MailCc = EmailBcc
        MailIsHtml = RequestReceipt
        OutputFormat = EmailFormat
        ReferenceOutputFormat = EmailFormat
        EvaluationOutputFormat = EmailFormat
        StandardSubject = InvoiceSubject
        ReferenceSubject = QuoteSubject
        EvaluationSubject = PurchaseOrderSubject
        InspectionSubject = PurchaseOrderSubject
        SampleSubject = AgingSubject
        FinalSubject = StatementSubject
    End Enum

    ''' <summary>
    ''' Per-workbook settings, read through CaseInsensitiveMatchers.LoadValue (the value indexes its
    ''' settings table). A flag written under one name and read under another is one key.
    ''' </summary>
    Public Enum SettingKey2
        AllowZeroLineTotal = 0
        ApiKey = 1
        CleanupMode = 2
        LabelConversionMode = 3
        ClearWorksheet = 4
        ClosingAction = 5
        CurrencyFormat = 6
        CustomDateFormat = 7
        RemoveInvoiceRowCol = 10
        ExtractProtect = 11
        DateStamp = 12
        DisallowNegativeStock = 13
        ErrorHandling = 14
        FormatCleanup = 16
        HyperlinkStatus = 17
        IncludeTime = 18
        InvoiceNumber = 19
        MacroMode = 20
        Password = 21
        PeriodMode = 22
        PeriodStart = 23
        PreventNegative = 24
        PromptPayment = 25
        PurchaseOrderNumber = 26
        QuoteNumber = 27
        RFOPTIONS3 = 28
        RunMode = 29
        SetupState = 30
        StartupMode = 32
        ViewMode = 34
        _9y = 35
        _FD = 36
        _S8 = 37
        _Uq = 38
        ExtractPassword = 39
        _cL = 40
        _cY = 41
        _qCA = 42
        _qM = 43
        _taA = 44
        _u3 = 45

        ' The label conversion writes "A" when done, the cleanup runs on "A" and writes "N".
        LabelConversionReset = LabelConversionMode
        LabelConversionState = LabelConversionMode
        CleanupState = LabelConversionMode
        CleanupDone = LabelConversionMode
        PeriodModeApplied = PeriodMode
        HyperlinkVersion = HyperlinkStatus
        MacroStatus = MacroMode
        IncludeTimeWithDate = IncludeTime
        ' The storage mode and the database file of the workbook (as the ExportJob stores them).
        DatabaseMode = _FD
        Storage = _FD
        FileName = _qCA
        ' The sheet password, and the fixed line-row counts of the document sheets.
        TemplatePassword = _S8
        StandardRowCount = InvoiceNumber
        ExtendedRowCount = QuoteNumber
        CustomRowCount = PurchaseOrderNumber
    End Enum

    ''' <summary>
    ''' Sheet kinds; the values are the slot indices of CaseInsensitiveMatchers.GetSlot (0 to 11):
    ''' 0 invoice, 1 statement, 2 to 6 the other reports, 7 aging, 8 quote, 9 purchase order.
    ''' </summary>
    Public Enum ExportKind
        Invoice = 0
        Codes = 1
        Inventory = 2
        Catalog = 3
        Pricing = 4
        Variants = 6
        Layout = 7
        Quote = 8
        PurchaseOrder = 9
        First = Invoice
        Last = 11

        Standard = Invoice
        Data = Invoice
        _aN = Invoice
        Final = Codes
        _nBA = Codes
        Detail = Catalog
        Sample = Layout
        _XJ = Layout
        Reference = Quote
        Summary = Quote
        _5i = Quote
        Details = PurchaseOrder
        Evaluation = PurchaseOrder
        Inspection = PurchaseOrder
    End Enum

    ''' <summary>
    ''' Where the data of a workbook is kept (also the number stored in SettingKey.DatabaseType).
    ''' </summary>
    Public Enum StorageMode
        LocalFile = 0
        Access = 1
        Sqlite = 2
        Server = 3
        Custom = 4

        _mCA = Access
        SeparateFile = Access
        _MF = Server
        Database = Server
    End Enum

    ''' <summary>
    ''' Column change passed to ColumnMetadataImporter.ApplyColumnChange / _qQ / SaveField.
    ''' </summary>
    Public Enum EditAction
        Add = 1
        Modify = 2
        Delete = 3
        Clear = 4

        _AI = Add
        NewColumn = Add
        Edit = Modify
        _LF = Modify
        EditColumn = Modify
        _TP = Delete
    End Enum

    ''' <summary>
    ''' Value kinds of a column: 0 text, 1 date, 2 and 3 numbers.
    ''' </summary>
    Public Enum ColumnKind
        _fS = 0
        _XI = 1
        _laA = 2
        _Lc = 3
        Formatted = 4
        Display = 5

        Text = _fS
    End Enum

    ''' <summary>
    ''' Stage numbers of the edit forms (DataEditForm.CanApplyStage / ProcessSaveStage, and the Tag
    ''' of a toolbar button). A form's apply stage saves through ProcessSaveStage with its save stage.
    ''' </summary>
    Public Enum ActionKind
        Cancel = 1
        Save = 2
        _W5 = 4
        Apply = 8
        Delete = 9
        _ui = 10
        cEnum_SaveWindow = 11
        cEnum_DeleteWindow = 12
        cEnum_CancelWindow = 13
        cEnum_BillWindow = 14
        _Mw = 99
        oCanCancel = 20040511

        _JR = Save
        _Xr = Apply
        _bA = Save
        cEnum_SaveAndDoNothing = cEnum_SaveWindow
    End Enum

    ''' <summary>
    ''' Stage numbers of PaymentForm.
    ''' </summary>
    Public Enum _pb
        _gQ = ActionKind.Save
        _4v = 4
        _cN = 7
        _ig = ActionKind.Apply
        _nA = ActionKind.Delete
    End Enum

    ''' <summary>
    ''' InvoiceEditForm stage that marks the invoice void (returns False when refused).
    ''' </summary>
    Public Enum _DT
        _x1 = 4
    End Enum

    ''' <summary>
    ''' Lowest Excel version (AppModule.TimeoutSeconds) with the Backup button.
    ''' </summary>
    Public Enum Timeouts
        Backup = 12
    End Enum

    ''' <summary>
    ''' Workbook protection handling (SettingKey.WorkbookProtection): warn, automatic, ignore.
    ''' </summary>
    Public Enum CheckKeys
        _VN = 0
        _DaA = 1
        _SQ = 2
    End Enum

    ''' <summary>
    ''' Status of a document row: 0 open, 1 paid, 2 void.
    ''' </summary>
    Public Enum MissingValues
        NotSet = 0
        Settled = 1
        _jW = 2

        _nf = NotSet
        Outstanding = NotSet
    End Enum

    ''' <summary>
    ''' Status of a quote row: 0 new, 1 exported (converted).
    ''' </summary>
    Public Enum RecordState
        [New] = 0
        Exported = 1
    End Enum

    ''' <summary>
    ''' Value a new document row starts with.
    ''' </summary>
    Public Enum _K0
        _r6 = 0
    End Enum

    Public NotInheritable Class Constants
        Public Const Blank As String = ""
    End Class

    ' Texts the code hides: no text is given.
    Public NotInheritable Class _6J
        Public Const _pA As String = ""
    End Class

    Public NotInheritable Class _7DA
        Public Const _kg As String = ""
    End Class

    Public NotInheritable Class _XQ
        Public Const _MO As String = ""
        Public Const _uR As String = ""
    End Class

    Public Const _bCA As Integer = 0
    Public Const _uu As Integer = 0

End Module
