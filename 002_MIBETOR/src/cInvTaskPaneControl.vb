' Hosts five list panes in an Excel custom task pane and shows only the pane that matches the kind
' of worksheet that is active. The constructor binds to the workbook behind Excel's active window,
' looks up that workbook's configuration object by file name, and sets pane visibility for the
' current sheet. The same visibility logic runs again each time a sheet in that workbook is
' activated. Clicking an item in a pane passes the item's Tag path to the configuration object's
' ExportSheet. Option Compare Text makes every StrComp here case-insensitive, so sheet names match
' regardless of case.
Option Compare Text

Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums
Imports System.Runtime.InteropServices
Imports ExcelDna.Integration.CustomUI

<ComVisible(True)>
<ClassInterface(ClassInterfaceType.AutoDual)>
<ProgId("MIBETOR.cInvTaskPaneControl")>
<Guid("E93EC666-441A-46CC-BA31-7796558F962C")>
Public Class cInvTaskPaneControl

    Implements ExcelDna.Integration.CustomUI.CustomTaskPane

    ''' <summary>
    ''' Configuration object for the bound workbook, taken from ExcelExportHelper.ReportConfigs; the
    ''' click handler sends exports through it.
    ''' </summary>
    Private _oWizard As CaseInsensitiveMatchers
    ''' <summary>
    ''' Declared WithEvents so that moExcelBook_SheetActivateEvent runs while a workbook is
    ''' assigned; assigning Nothing detaches that handler.
    ''' </summary>
    Private WithEvents moExcelBook As NetOffice.ExcelApi.Workbook

#Region "Build Task Pane Internal"
    Public Sub New()

        InitializeComponent()

        ' On any failure the error is reported and construction simply ends, so the fields stay as
        ' far as the code got and the panes keep their designer visibility.
        Try

            ControlStyler.SetPropertyValue(Me.InvoicePane, True)
            ControlStyler.SetPropertyValue(Me.ReportPane, True)
            ControlStyler.SetPropertyValue(Me.QuotePane, True)
            ControlStyler.SetPropertyValue(Me.PurchaseOrderPane, True)
            ControlStyler.SetPropertyValue(Me.MtdPane, True)
            InvoicePane.Dock = DockStyle.Fill
            ReportPane.Dock = DockStyle.Fill
            QuotePane.Dock = DockStyle.Fill
            PurchaseOrderPane.Dock = DockStyle.Fill
            MtdPane.Dock = DockStyle.Fill
            Dim oWindow As NetOffice.ExcelApi.Window = ExcelExportHelper.ExcelApplication.ActiveWindow
            ' The active window's Parent is its workbook, and that workbook is the one whose sheet
            ' activations drive the panes from here on.
            moExcelBook = CType(oWindow.Parent, Workbook)
            _oWizard = ExcelExportHelper.ReportConfigs(WorkbookPathHelper.GetWorkbookFileName(moExcelBook))
            BuildWiz(CType(moExcelBook.ActiveSheet, NetOffice.COMObject))

        Catch ex As System.Exception

            AppModule.FormatErrorMessage(0, ex, "New", False)
            Exit Sub

        End Try

    End Sub

#End Region

    ''' <summary>This proc sets the visibility of the lists based on the nature of the worksheet</summary>
    Private Sub BuildWiz(ByVal wSht As NetOffice.COMObject)

        ' A sheet whose name equals any of these, ignoring case, shows ReportPane.
        Dim aCrStrings As String() = {"commitments", "ofr", "qtr", "correct", "rfi", "submittals", "rr"}
        Dim oSheet As Worksheet = TryCast(wSht, Worksheet)

        ' Non-worksheet sheets, such as chart sheets, fail the TryCast and leave every pane's
        ' visibility unchanged.
        If oSheet IsNot Nothing Then

            Dim sSheetName As String = oSheet.Name
            ' Each flag is an exact name match, not a prefix match. For example, "IR" sets bIr
            ' True, while "ir2" matches nothing here or in aCrStrings, so all five panes end up
            ' hidden.
            Dim bIr As Boolean = StrComp(sSheetName, "ir") = 0
            Dim bQ As Boolean = StrComp(sSheetName, "qr") = 0
            Dim bPo As Boolean = StrComp(sSheetName, "sir") = 0
            Dim bMtd As Boolean = StrComp(sSheetName, "rfq") = 0
            Dim bR As Boolean = False

            For i As Integer = 0 To aCrStrings.Length - 1

                If StrComp(aCrStrings(i), sSheetName) = 0 Then
                    bR = True
                End If

            Next

            ' Visible is written only when it differs, so activating a sheet of the same kind
            ' causes no redundant layout changes.
            If InvoicePane.Visible <> bIr Then InvoicePane.Visible = bIr
            If QuotePane.Visible <> bQ Then QuotePane.Visible = bQ
            If PurchaseOrderPane.Visible <> bPo Then PurchaseOrderPane.Visible = bPo
            If MtdPane.Visible <> bMtd Then MtdPane.Visible = bMtd
            If ReportPane.Visible <> bR Then ReportPane.Visible = bR

        End If
    End Sub

#Region "Events Internal"
#Region "Task Pane Controls"
#Region "Controls (Internal)"
#Region "Online"
    ''' <summary>
    ''' The pane to read is chosen by visibility in a fixed order, with ReportPane as the fallback,
    ''' and not by sender; this relies on BuildWiz leaving at most one pane visible.
    ''' </summary>
    Private Sub PaneListView_MouseClick(sender As Object, e As MouseEventArgs) Handles InvoicePane.MouseClick, ReportPane.MouseClick, QuotePane.MouseClick, PurchaseOrderPane.MouseClick, MtdPane.MouseClick
        Dim clickedTask As ListView

        If InvoicePane.Visible Then
            clickedTask = InvoicePane
        ElseIf QuotePane.Visible Then
            clickedTask = QuotePane
        ElseIf PurchaseOrderPane.Visible Then
            clickedTask = PurchaseOrderPane
        ElseIf MtdPane.Visible Then
            clickedTask = MtdPane
        Else
            clickedTask = ReportPane
        End If

        If clickedTask.SelectedItems.Count > 0 Then
            Dim selectedItem As ListViewItem = clickedTask.SelectedItems(0)
            ' Clearing the selection lets a second click on the same item export again instead of
            ' leaving it highlighted.
            clickedTask.SelectedItems.Clear()
            Dim selectedItemPath As String = CStr(selectedItem.Tag)
            ' Export errors are reported and swallowed, so one failed export leaves the pane
            ' usable.
            Try
                _oWizard.ExportSheet(selectedItemPath, 0, 0)
            Catch ex As Exception
                AppModule.FormatErrorMessage(0, ex, "", False)
            End Try
        End If

    End Sub
#End Region

    Private Sub PaneListView_MouseMove(sender As Object, e As MouseEventArgs) Handles InvoicePane.MouseMove, ReportPane.MouseMove, QuotePane.MouseMove, PurchaseOrderPane.MouseMove, MtdPane.MouseMove
        Dim oSender As ListView = DirectCast(sender, ListView)

        If oSender Is Nothing Then Exit Sub

        ' The mouse position is shifted by the list view's Left and Top before hit testing; the
        ' cursor becomes a hand only over an item.
        If oSender.GetItemAt(e.X - oSender.Left, e.Y - oSender.Top) IsNot Nothing Then

            ' Cursor is assigned only on change, which avoids redundant assignments on every mouse
            ' move.
            If oSender.Cursor <> Cursors.Hand Then
                oSender.Cursor = Cursors.Hand
            End If

        Else

            If oSender.Cursor <> Cursors.Default Then
                oSender.Cursor = Cursors.Default
            End If

        End If

    End Sub
#End Region

#Region "Band Strip Elements"
    Public Sub Delete() Implements ICustomTaskPane.Delete
    End Sub
#End Region
#End Region


    ''' <summary>
    ''' Releasing both references detaches the WithEvents sheet handler, so a destroyed pane no
    ''' longer reacts to the workbook.
    ''' </summary>
    Private Sub cInvTaskPaneControl_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        moExcelBook = Nothing
        _oWizard = Nothing
    End Sub

    ''' <summary>
    ''' Re-runs the visibility rules whenever the user switches sheets in the bound workbook.
    ''' </summary>
    Private Sub moExcelBook_SheetActivateEvent(sh As NetOffice.ICOMObject) Handles moExcelBook.SheetActivateEvent
        BuildWiz(CType(sh, NetOffice.COMObject))
    End Sub

#End Region

#Region "Interface Control"
#Region "TaskPanes Public"
#Region "Interaction"
    Public ReadOnly Property Title() As String Implements ICustomTaskPane.Title
        Get
            Throw New NotImplementedException
        End Get
    End Property

    Public ReadOnly Property Application() As Object Implements ICustomTaskPane.Application
        Get
            Throw New NotImplementedException
        End Get
    End Property

    Public ReadOnly Property Window() As Object Implements ICustomTaskPane.Window
        Get
            Throw New NotImplementedException
        End Get
    End Property

    Private Property ICustomTaskPane_Visible() As Boolean Implements ICustomTaskPane.Visible
        Get
            Throw New NotImplementedException
        End Get
        Set(value As Boolean)
            Throw New NotImplementedException
        End Set
    End Property

    Public ReadOnly Property ContentControl() As Object Implements ICustomTaskPane.ContentControl
        Get
            Throw New NotImplementedException
        End Get
    End Property

    Private Property ICustomTaskPane_Height() As Integer Implements ICustomTaskPane.Height
        Get
            Throw New NotImplementedException
        End Get
        Set(value As Integer)
            Throw New NotImplementedException
        End Set
    End Property

    Private Property ICustomTaskPane_Width() As Integer Implements ICustomTaskPane.Width
        Get
            Throw New NotImplementedException
        End Get
        Set(value As Integer)
            Throw New NotImplementedException
        End Set
    End Property

    ''' <summary>
    ''' Always reports a left dock, and assigned values are discarded.
    ''' </summary>
    Public Property DockPosition() As MsoCTPDockPosition Implements ICustomTaskPane.DockPosition
        Get
            Return MsoCTPDockPosition.msoCTPDockPositionLeft
        End Get
        Set(value As MsoCTPDockPosition)
        End Set
    End Property

    ''' <summary>
    ''' Always reports no docking restriction, and assigned values are discarded.
    ''' </summary>
    Public Property DockPositionRestrict() As MsoCTPDockPositionRestrict Implements ICustomTaskPane.DockPositionRestrict
        Get
            Return MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNone
        End Get
        Set(value As MsoCTPDockPositionRestrict)
        End Set
    End Property

    Public Event DockPositionStateChange As CustomTaskPaneEvents_DockPositionStateChangeEventHandler Implements CustomTaskPaneEvents_Event.DockPositionStateChange

    Public Event VisibleStateChange As CustomTaskPaneEvents_VisibleStateChangeEventHandler Implements CustomTaskPaneEvents_Event.VisibleStateChange
#End Region
#End Region
#End Region

End Class
