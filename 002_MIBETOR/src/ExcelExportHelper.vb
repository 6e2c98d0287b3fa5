Option Compare Text

Imports System.IO
Imports NetOffice.ExcelApi

''' <summary>
''' The add-in's shared state: the Excel application, the registered workbooks and the state stack,
''' plus the helpers the forms share.
''' </summary>
Module ExcelExportHelper

    Friend ExcelApplication As NetOffice.ExcelApi.Application
    Friend ReportConfigs As WorkbookConfigs
    Friend ResourceStrings As ExcelStateStack
    Friend IsExporting As Boolean
    Friend IsInitialized As Boolean
    Friend EmptyString As String = ""

    Friend ColumnHeaders As String() = New String() {}
    Friend MessageTexts As String() = New String() {}
    Friend AlertLabels As String() = New String() {"", ""}
    Friend SummaryLabels As String() = New String() {"", "", ""}
    Friend SupportedFormats As Object() = New Object() {"PDF", "EXCEL", "IMAGE"}

    Friend Const ErrorLabel As String = "InvoiceMail.htm"
    Friend Const NullPlaceholder As String = "QuoteMail.htm"
    Friend Const DefaultSheetTitle As String = "PurchaseOrderMail.htm"
    Friend Const DateFormatPattern As String = "AgingMail.htm"
    Friend Const ExportFolder As String = "StatementMail.htm"

    Friend SheetName As String = ""
    Friend ProgramTitle As String = ""
    Friend WorksheetPrefix As String = ""
    Friend FileNamePattern As String = ""
    Friend FileExtension As String = ""

    Friend Function _gz(ByVal n As Integer) As String
        Return Nothing
    End Function

    Friend Function ReleaseWorkbook() As Boolean
        Return ExcelApplication IsNot Nothing AndAlso ExcelApplication.ActiveWorkbook IsNot Nothing
    End Function

    Friend Function OpenActiveWorkbook() As Workbook
        Return ExcelApplication.ActiveWorkbook
    End Function

    Friend Function GetPrintArea(ByVal sheet As Worksheet) As Range
        Return Nothing
    End Function

    Friend Sub ReportError(ByVal id As Integer, ByVal topic As String)
    End Sub

    Friend Sub CheckEnvironment()
    End Sub

    Friend Function FormatCellValue(ByVal value As Object, ByVal kind As Integer, ByVal serverSyntax As Boolean, ByVal flag As Boolean) As String
        Return ""
    End Function

    Friend Function FormatDecimal(ByVal value As Decimal) As String
        Return FormatNumber(value, 2)
    End Function

    Friend Sub AddToolbarButton(ByVal strip As ToolStrip, ByVal action As Integer)
    End Sub

    Friend Sub BindGridData(ByVal id As Integer, ByVal key As String, ByVal table As String, ByVal sortKey As String, ByVal source As BindingSource, ByVal grid As DataGridView)
    End Sub

    Friend Sub _scA(ByVal id As Integer, ByVal key As String, ByVal table As String, ByVal sortKey As String, ByVal grid As DataGridView, ByVal form As Form)
    End Sub

    Friend Function BuildUniqueFileName(ByVal path As String, ByVal extension As String) As String
        Return path & extension
    End Function

    Friend Sub CloseOpenWindows(ByVal id As Integer, ByVal key As String, ByVal flag As Boolean)
    End Sub

    Friend Function ColumnExists(ByVal connection As Object, ByVal table As String, ByVal column As String) As Boolean
        Return False
    End Function

    Friend Function EnsureExcelInteractive(ByVal id As Integer, ByVal flag1 As Boolean, ByVal flag2 As Boolean) As Boolean
        Return True
    End Function

    Friend Sub ExportToWorkbook(ByVal id As Integer, ByVal key As String)
    End Sub

    Friend Sub ExportViewToFile(ByVal id As Integer, ByVal grid As DataGridView, ByVal view As DataView)
    End Sub

    Friend Function OffsetRange(ByVal cell As Range, ByVal rowOffset As Integer, ByVal columnOffset As Integer, ByVal rows As Integer, ByVal columns As Integer) As Range
        Return cell.Offset(rowOffset, columnOffset)
    End Function

    Friend Sub _lN(ByVal flag As Boolean)
    End Sub

    Friend Function _McA(ByVal printer As String) As Boolean
        Return False
    End Function

End Module

''' <summary>
''' The registered workbooks: one CaseInsensitiveMatchers per workbook, keyed by
''' WorkbookPathHelper.GetWorkbookFileName(workbook).
''' </summary>
Friend Class WorkbookConfigs
    Private ReadOnly _items As New Dictionary(Of String, CaseInsensitiveMatchers)(StringComparer.OrdinalIgnoreCase)

    Default Friend ReadOnly Property Item(ByVal key As String) As CaseInsensitiveMatchers
        Get
            Return _items(key)
        End Get
    End Property

    Friend Function ContainsWorkbook(ByVal key As String) As Boolean
        Return _items.ContainsKey(key)
    End Function

    Friend Function ContainsKey(ByVal key As String) As Boolean
        Return _items.ContainsKey(key)
    End Function

    Friend Sub Register(ByVal key As String)
    End Sub
End Class
