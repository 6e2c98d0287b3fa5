Option Compare Text

''' <summary>
''' Enums, structures and constants shared by the add-in. A Module, so its types are also reached by
''' their simple names inside the MIBETOR namespace (ReportExporter uses SettingKey unqualified).
''' </summary>
Module AppConstants

    ''' <summary>
    ''' Excel application options pushed and popped by ExcelStateStack.
    ''' </summary>
    Public Enum ApplicationOption
        ScreenUpdating
        Interactive
        EnableEvents
        StatusBarVisible
        Calculation
        DisplayAlerts
        Cursor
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
    ''' Global settings (AppModule.ActiveConfig). Keys from FirstRuntimeOnly upward are not persisted.
    ''' </summary>
    Public Enum SettingKey
        QuoteSubject = 0
        PurchaseOrderSubject
        SmtpUserName
        SmtpSsl
        EmailFrom
        SmtpPassword
        AgingSubject
        AgingExportFolder
        AllowColumnLookup
        AllowIndexedLookup
        AllowKeyLookup
        AutoPrint
        AutoPrintNewInvoices
        BackupScheduled
        Basic
        ConnectionPooling
        Custom2
        CustomerActiveColor
        CustomerInactiveColor
        SmtpServer
        SmtpPort
        CustomerTerminatedColor
        DatabaseType
        RequestReceipt
        EmailBcc
        DateFormat
        DefaultQuantity
        EmailFormat
        ExportFolder
        Extended
        FileName
        FilePath
        Full
        HideSecondarySheet
        StatementSubject
        SendEmail
        InvoiceSubject
        ShowInvoiceRibbon
        SheetPickerFields
        InvoicePaidColor
        InvoicePendingColor
        InvoiceVoidColor
        Legacy
        LookupCustomerId
        LookupInvoiceId
        LookupLevel
        LookupMode
        LookupProductId
        Minimal
        PhaseFilter
        PrintCopies
        PrintShowDialog
        PrinterName
        ProductActiveColor
        ProductInactiveColor
        QuoteConvertedColor
        QuoteNewColor
        RemoteEnabled
        SkipNamePrompt
        Standard
        TaxRateCanBeZero
        UpdateCustomer
        WorkbookProtection
        ZipInSeparateCell
        FirstRuntimeOnly
        FileContent

        UIS_PRINT_AUTO_PRINT = AutoPrint
        UIS_PRINT_AUTO_PRINT_NEW_INVOICES = AutoPrintNewInvoices
        UIS_PRINT_COPIES = PrintCopies
        UIS_PRINT_PRINTER = PrinterName
        UIS_PRINT_SHOW_DIALOG = PrintShowDialog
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
    ''' Per-workbook settings, read through CaseInsensitiveMatchers.LoadValue.
    ''' </summary>
    Public Enum SettingKey2
        AllowZeroLineTotal
        ApiKey
        CleanupDone
        CleanupMode
        CleanupState
        ClearWorksheet
        ClosingAction
        CurrencyFormat
        CustomDateFormat
        CustomRowCount
        RemoveInvoiceRowCol
        ExtractProtect
        DatabaseMode
        DateStamp
        DisallowNegativeStock
        ErrorHandling
        ExtendedRowCount
        FileName
        FormatCleanup
        HyperlinkStatus
        HyperlinkVersion
        IncludeTime
        InvoiceNumber
        LabelConversionMode
        LabelConversionReset
        LabelConversionState
        MacroMode
        MacroStatus
        Password
        PeriodMode
        PeriodModeApplied
        PeriodStart
        PreventNegative
        PromptPayment
        PurchaseOrderNumber
        QuoteNumber
        RFOPTIONS3
        RunMode
        SetupState
        ExtractPassword
        StandardRowCount
        StartupMode
        Storage
        TemplatePassword
        ViewMode
        _9y
        _FD
        _S8
        _Uq
        _cL
        _cY
        _qCA
        _qM
        _taA
        _u3
        IncludeTimeWithDate = IncludeTime
    End Enum

    ''' <summary>
    ''' Document / sheet kinds; the values are the slot indices of CaseInsensitiveMatchers.GetSlot.
    ''' </summary>
    Public Enum ExportKind
        Invoice = 0
        Standard = 0
        First = 0
        Evaluation = 1
        Reference = 2
        Inspection = 3
        Final = 4
        Sample = 5
        Codes = 1
        Inventory = 2
        Catalog = 3
        Pricing = 4
        Variants = 5
        Layout = 6
        Detail = 7
        Summary = 7
        Quote = 8
        PurchaseOrder = 9
        Details = 9
        Data = 10
        _5i = 10
        _XJ = 11
        _aN = 11
        _nBA = 6
        Last = 11
    End Enum

    ''' <summary>
    ''' Where the data of a workbook is stored.
    ''' </summary>
    Public Enum StorageMode
        LocalFile = 0
        SeparateFile = 0
        Access = 1
        _mCA = 1
        Database = 2
        Server = 2
        _MF = 2
        Sqlite = 3
        Custom = 4
    End Enum

    ''' <summary>
    ''' Column change passed to ColumnMetadataImporter.ApplyColumnChange / _qQ.
    ''' </summary>
    Public Enum EditAction
        Add = 1
        _AI = Add
        NewColumn = Add
        Modify = 2
        Edit = Modify
        _LF = Modify
        EditColumn = Modify
        Delete = 3
        _TP = Delete
        Clear = 4
    End Enum

    ''' <summary>
    ''' Column kinds: how a value is written or compared.
    ''' </summary>
    Public Enum ColumnKind
        _Lc = 0
        _fS = 0
        Text = 0
        _XI = 1
        Formatted = 1
        _laA = 2
        Display = 3
    End Enum

    ''' <summary>
    ''' Toolbar actions and save stages of the edit forms (the Tag of a toolbar button).
    ''' </summary>
    Public Enum ActionKind
        Save = 1
        Apply = 2
        Delete = 3
        Cancel = 4
        _JR = 5
        _Xr = 6
        _Mw = 7
        _W5 = 8
        _bA = 9
        _ui = 10
        cEnum_SaveWindow = 11
        cEnum_DeleteWindow = 12
        cEnum_CancelWindow = 13
        cEnum_BillWindow = 14
        cEnum_SaveAndDoNothing = 15
        oCanCancel = 16
    End Enum

    Public Enum Timeouts
        Backup = 12
    End Enum

    Public Enum CheckKeys
        _VN = 0
        _DaA = 1
        _SQ = 2
    End Enum

    Public Enum MissingValues
        NotSet = 0
        _nf = 0
        Outstanding = 1
        Settled = 2
        _jW = 3
    End Enum

    Public Enum RecordState
        Exported = 1
    End Enum

    Public Class Constants
        Public Const Blank As String = ""
    End Class

    Public Class _6J
        Public Shared ReadOnly _pA As String = Nothing
    End Class

    Public Class _7DA
        Public Shared ReadOnly _kg As String = Nothing
    End Class

    Public Enum _DT
        _x1 = 1
    End Enum

    Public Enum _K0
        _r6 = 0
    End Enum

    Public Class _XQ
        Public Shared ReadOnly _MO As String = Nothing
        Public Shared ReadOnly _uR As String = Nothing
    End Class

    Public Enum _pb
        _cN = 1
        _ig = 2
        _4v = 3
        _nA = 4
        _gQ = 5
    End Enum

    Public Const _bCA As Integer = 0
    Public Const _uu As Integer = 0

End Module
