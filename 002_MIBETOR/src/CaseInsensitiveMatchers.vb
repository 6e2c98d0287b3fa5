' Option Compare Text makes every InStr search below ignore case. The class derives a cleaned name
' string from a workbook's defined-name number format, with a configured value as the fallback. It
' also re-attaches to a reopened workbook by file name. The two flows share the workbook
' reference, _batchName and _activeIndex.
Option Compare Text

Partial Friend Class CaseInsensitiveMatchers

#Region "Workbook"
    Private WithEvents Workbook As NetOffice.ExcelApi.Workbook
#End Region

#Region "NormalizedWorkbookName"
    Friend ReadOnly Property NormalizedWorkbookName() As String
        Get
            ' The configured standard value is returned whenever cleanup is skipped, a marker pair
            ' is incomplete or any step throws.
            Dim vAksTemp As String = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.Standard))
            Dim vKMLengkap As String

            ' Cleanup only runs when the FormatCleanup setting is empty.
            If LoadValue(AppConstants.SettingKey2.FormatCleanup) = "" Then
                Try
                    vKMLengkap = CStr(_workbook.Names.Item("Sheet1", Nothing, Nothing).RefersToRange.NumberFormat)
                    ' Everything from the first "ekteks" onward is cut off before the markers are
                    ' scanned.
                    Dim vP As Integer = InStr(vKMLengkap, "ekteks")

                    If vP Then vKMLengkap = Left(vKMLengkap, vP - 1)

                    If InStr(vKMLengkap, "esah") = 0 AndAlso InStr(vKMLengkap, "") = 0 Then Return vAksTemp

                    Dim vJ() As String = {"YUKKT", "YUKT"}
                    Dim vK() As String = {"ekspertisekor", "ekspertisedkorporasi"}
                    Dim vL() As String = {"", ""}
                    Dim vJumJ, vJumL As Integer

                    ' Each start marker in vJ pairs with the end marker at the same index in vK.
                    ' Every span from a start marker through its end marker is removed. For
                    ' example, "abYUKTxxekspertisedkorporasicd" becomes "abcd".
                    For vJumJ = 0 To vJ.Length - 1

                        vP = InStr(vKMLengkap, vJ(vJumJ))
                        Do While vP <> 0

                            Dim vQ As Integer = InStr(vP + 1, vKMLengkap, vK(vJumJ))
                            ' A start marker with no later end marker aborts the cleanup and
                            ' returns the fallback.
                            If vQ = 0 Then Return vAksTemp

                            vKMLengkap = CStr(IIf(vP > 1, Left(vKMLengkap, vP - 1), "") & Mid(vKMLengkap, vQ + Len(vK(vJumJ))))
                            vP = InStr(vKMLengkap, vJ(vJumJ))
                        Loop

                    Next vJumJ

                    For vJumL = 0 To vL.Length - 1

                        vP = InStr(vKMLengkap, vL(vJumL))
                        Do While vP <> 0
                            ' At each match this removes two characters starting at the match
                            ' position, then searches again from the beginning of the shortened
                            ' text.
                            vKMLengkap = CStr(IIf(vP > 1, Left(vKMLengkap, vP - 1), "") & Mid(vKMLengkap, vP + 2))
                            vP = InStr(vKMLengkap, vL(vJumL))
                        Loop

                    Next vJumL

                    Format(1234.56D, vKMLengkap)
                    ' vAksTemp changes only here, so an exception earlier in the Try leaves the
                    ' configured fallback intact.
                    vAksTemp = Trim(vKMLengkap)
                Catch ex As Exception

                End Try
            End If

            Return vAksTemp

        End Get

    End Property
#End Region

#Region "RefreshWorkbookPanes"
    Private Sub RefreshWorkbookPanes()

        Dim vDokumen As NetOffice.ExcelApi.Workbook

        ' If the stored workbook still answers for its file name, nothing needs refreshing. Only a
        ' failure here leads to the search below.
        Try
            WorkbookPathHelper.GetWorkbookFileName(_workbook)
            Return
        Catch ex As Exception
        End Try

        For Each vDokumen In ExcelExportHelper.ExcelApplication.Workbooks

            ' Only the first open workbook whose file name equals _batchName is taken over, and
            ' the loop then returns.
            If WorkbookPathHelper.GetWorkbookFileName(vDokumen) = _batchName Then
                Try
                    ' The active pane is hidden during the switch and shown again only if it was
                    ' visible before.
                    Dim vMulaiDisetel As Boolean = ActivePaneVisible
                    If vMulaiDisetel Then ActivePaneVisible = False

                    TakeDocumentChange(_activeIndex, vDokumen)

                    If vMulaiDisetel Then
                        ActivePaneVisible = True
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(_activeIndex, ex, "qTakeDocumentChange", False)
                End Try

                Return
            End If
        Next vDokumen

    End Sub
#End Region

#Region "Fields"
    Private WithEvents EventSource As ColumnMetadataImporter
    Private WithEvents ViewEvents As EventSource

    ''' <summary>
    ''' This array has indexes 0 to 11, twelve slots, matching the twelve entries in each name array
    ''' below.
    ''' </summary>
    Private _commandItems(11) As ComInteropHelpers
    Private _commandButton As NetOffice.OfficeApi.CommandBarButton
    Private _config As XmlTableStore
    Private _activeIndex As Integer
    Private _batchName As String
    Private _taskPanes As Generic.Dictionary(Of String, ExcelDna.Integration.CustomUI.CustomTaskPane)
#End Region

    Private _toolbarLink As DataGridForm
    Private _menuLink As DataGridForm
    Private _ribbonLink As DataGridForm
    Private _statusLink As DataGridForm
    Private _popupLink As DataGridForm
    Private _dialogLink As DataGridForm
    Private _tooltipLink As DataGridForm

    Private _linkItems() As EntryRecord
    Private _excludedNames As Microsoft.VisualBasic.Collection

    Private _excludedNames2() As String = New String() {
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        ""
        }

    Private _excludedSheetNames() As String = New String() {
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        ""
    }

    Private _commandNames() As String = New String() {
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        "",
        ""
    }

End Class
