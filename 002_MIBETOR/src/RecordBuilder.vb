Imports System.Drawing
Imports System.Globalization
Imports System.Reflection

''' <summary>
''' The schema of the global settings (SettingsStore): one record per SettingKey with its slot,
''' registry name, VariantType, default value and Origin.
''' </summary>
Module RecordBuilder

    ''' <summary>
    ''' Builds a new list on every call, with the records in the order of the Add calls below. Each
    ''' record gets its registry name from KeyName, which scans the enum by reflection once per
    ''' entry.
    ''' </summary>
    Friend Function BuildRecords() As List(Of AppConstants.ItemRecord)
        Dim records As New List(Of AppConstants.ItemRecord)

        ' Mail
        Add(records, SettingKey.SendEmail, VariantType.Boolean, False)
        Add(records, SettingKey.EmailFormat, VariantType.String, "PDF")
        Add(records, SettingKey.SmtpServer, VariantType.String, "")
        ' The default 25 is boxed into the Object parameter as an Integer, which matches the
        ' VariantType.Integer passed beside it.
        Add(records, SettingKey.SmtpPort, VariantType.Integer, 25)
        Add(records, SettingKey.SmtpUserName, VariantType.String, "")
        Add(records, SettingKey.SmtpPassword, VariantType.String, "")
        Add(records, SettingKey.SmtpSsl, VariantType.Boolean, False)
        Add(records, SettingKey.EmailFrom, VariantType.String, "")
        Add(records, SettingKey.EmailBcc, VariantType.String, "")
        Add(records, SettingKey.RequestReceipt, VariantType.Boolean, False)
        Add(records, SettingKey.InvoiceSubject, VariantType.String, "")
        Add(records, SettingKey.QuoteSubject, VariantType.String, "")
        Add(records, SettingKey.PurchaseOrderSubject, VariantType.String, "")
        Add(records, SettingKey.AgingSubject, VariantType.String, "")
        Add(records, SettingKey.StatementSubject, VariantType.String, "")

        ' Printing
        Add(records, SettingKey.AutoPrint, VariantType.Boolean, False)
        Add(records, SettingKey.AutoPrintNewInvoices, VariantType.Boolean, False)
        Add(records, SettingKey.PrintShowDialog, VariantType.Boolean, False)
        ' One copy is the default, so a missing value still prints once.
        Add(records, SettingKey.PrintCopies, VariantType.Integer, 1)
        Add(records, SettingKey.PrinterName, VariantType.String, "")

        ' Export folders and formats
        Add(records, SettingKey.ExportFolder, VariantType.String, "")
        Add(records, SettingKey.AgingExportFolder, VariantType.String, "")
        ' The default is read from the current culture when BuildRecords runs, not fixed here;
        ' under en-US, for example, it is "M/d/yyyy".
        Add(records, SettingKey.DateFormat, VariantType.String, CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
        Add(records, SettingKey.Standard, VariantType.String, "")

        ' Sheet behaviour
        Add(records, SettingKey.AllowKeyLookup, VariantType.Boolean, True)
        Add(records, SettingKey.AllowIndexedLookup, VariantType.Boolean, True)
        Add(records, SettingKey.AllowColumnLookup, VariantType.Boolean, True)
        Add(records, SettingKey.LookupMode, VariantType.Integer, 0)
        ' LookupMode defaults to 0 on the line above, and LookupLevel defaults to 1.
        Add(records, SettingKey.LookupLevel, VariantType.Integer, 1)
        Add(records, SettingKey.LookupInvoiceId, VariantType.Boolean, False)
        Add(records, SettingKey.LookupCustomerId, VariantType.Boolean, False)
        Add(records, SettingKey.LookupProductId, VariantType.Boolean, False)
        Add(records, SettingKey.SheetPickerFields, VariantType.String, "")
        Add(records, SettingKey.PhaseFilter, VariantType.String, "")
        Add(records, SettingKey.HideSecondarySheet, VariantType.Boolean, False)
        Add(records, SettingKey.SkipNamePrompt, VariantType.Boolean, False)
        ' The enum member is converted to its Integer value, so the record holds a plain number
        ' like the other Integer settings.
        Add(records, SettingKey.WorkbookProtection, VariantType.Integer, CInt(AppConstants.CheckKeys._VN))
        Add(records, SettingKey.ZipInSeparateCell, VariantType.Boolean, False)
        Add(records, SettingKey.UpdateCustomer, VariantType.Boolean, False)
        Add(records, SettingKey.DefaultQuantity, VariantType.Boolean, False)
        Add(records, SettingKey.TaxRateCanBeZero, VariantType.Boolean, False)
        ' The default comes from a shared constant rather than a literal, so it follows whatever
        ' AppConstants.Constants.Blank holds.
        Add(records, SettingKey.Custom2, VariantType.String, AppConstants.Constants.Blank)

        ' Ribbon and task pane
        Add(records, SettingKey.ShowInvoiceRibbon, VariantType.Boolean, True)
        Add(records, SettingKey.RemoteEnabled, VariantType.Boolean, True)
        Add(records, SettingKey.Extended, VariantType.Boolean, True)

        ' Database
        Add(records, SettingKey.DatabaseType, VariantType.Integer, -1)
        ' DatabaseType defaults to -1 on the line above, and pooling defaults to 1.
        Add(records, SettingKey.ConnectionPooling, VariantType.Integer, 1)

        ' Status colours of the lists (row status 0, 1, 2)
        Add(records, SettingKey.CustomerActiveColor, VariantType.Integer, Color.Black.ToArgb())
        ' Colours are stored as signed ARGB integers. Black (FF000000) is -16777216, and Gray
        ' (FF808080) gives -8355712.
        Add(records, SettingKey.CustomerInactiveColor, VariantType.Integer, Color.Gray.ToArgb())
        Add(records, SettingKey.CustomerTerminatedColor, VariantType.Integer, Color.Red.ToArgb())
        Add(records, SettingKey.ProductActiveColor, VariantType.Integer, Color.Black.ToArgb())
        Add(records, SettingKey.ProductInactiveColor, VariantType.Integer, Color.Gray.ToArgb())
        Add(records, SettingKey.QuoteNewColor, VariantType.Integer, Color.Black.ToArgb())
        Add(records, SettingKey.QuoteConvertedColor, VariantType.Integer, Color.Gray.ToArgb())
        Add(records, SettingKey.InvoicePendingColor, VariantType.Integer, Color.Black.ToArgb())
        ' Green is 0,128,0, so ToArgb gives FF008000, which is -16744448.
        Add(records, SettingKey.InvoicePaidColor, VariantType.Integer, Color.Green.ToArgb())
        Add(records, SettingKey.InvoiceVoidColor, VariantType.Integer, Color.Red.ToArgb())

        ' Backup task
        Add(records, SettingKey.BackupScheduled, VariantType.Boolean, False)

        ' Licence name and key, and the days of the last key-list download and check: also kept in
        ' the data file, so a registry change made outside the add-in is undone.
        Add(records, SettingKey.Full, VariantType.String, "", AppConstants.Origin.Computed)
        Add(records, SettingKey.Legacy, VariantType.String, "", AppConstants.Origin.Computed)
        ' The default "0" is text, not a number, which matches the VariantType.String declared for
        ' it.
        Add(records, SettingKey.Minimal, VariantType.String, "0", AppConstants.Origin.Computed)
        Add(records, SettingKey.Basic, VariantType.String, "0", AppConstants.Origin.Computed)

        ' In memory only (FirstRuntimeOnly and up): a file to hand over, read through FileContent.
        Add(records, SettingKey.FilePath, VariantType.String, "")
        Add(records, SettingKey.FileName, VariantType.String, "")
        ' The default here is Nothing, with VariantType.Object, so readers of this slot must allow
        ' a null default.
        Add(records, SettingKey.FileContent, VariantType.Object, Nothing)

        Return records
    End Function

    ''' <summary>
    ''' Origin defaults to Registry, so only the four calls that pass Origin.Computed produce
    ''' records with another origin.
    ''' </summary>
    Private Sub Add(ByVal records As List(Of AppConstants.ItemRecord), ByVal key As AppConstants.SettingKey, ByVal type As VariantType, ByVal defaultValue As Object, Optional ByVal origin As AppConstants.Origin = AppConstants.Origin.Registry)
        ' KeyName runs for each record, so the registry name is always derived from the enum and
        ' never passed in by hand.
        records.Add(New AppConstants.ItemRecord(key, KeyName(key), type, defaultValue, origin))
    End Sub

    ''' <summary>
    ''' The registry name of a slot: the first name the enum declares for the value (its other
    ''' names are declared after it).
    ''' </summary>
    Private Function KeyName(ByVal key As AppConstants.SettingKey) As String
        ' BindingFlags.Public Or Static returns only the enum's named members; the instance field
        ' that holds an enum value's number is excluded.
        For Each field As FieldInfo In GetType(AppConstants.SettingKey).GetFields(BindingFlags.Public Or BindingFlags.Static)
            ' The loop returns at the first field whose value equals key. If two names share the
            ' value 5, for example, the one met first is returned.
            If CInt(field.GetValue(Nothing)) = key Then Return field.Name
        Next
        ' Reached only when no declared name has this value, such as a number cast to SettingKey;
        ' a key of 999 then yields the name "999".
        Return CStr(CInt(key))
    End Function

End Module
