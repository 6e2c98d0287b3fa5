' Edit form for one invoice line item, built around a bound row and the parent InvoiceEditForm
' that opened it. On load it restores the saved window bounds, sets the product box's maximum
' length and calls IsRecordValid to fill the controls from both rows. CanClose checks the product,
' writes it into the bound row and then calls LoadRows. CanApplyStage with stage -1 runs that save
' and then refreshes the list windows. Closing drops the parent reference and saves the window
' bounds.
Option Compare Text

Partial Friend Class InvoiceItemForm
    Inherits DataEditForm

    ''' <summary>
    ''' Parent form whose BoundRecord supplies the invoice and customer labels; it is set in the
    ''' constructor and cleared on closing, and when Nothing, IsRecordValid leaves those labels as
    ''' they are.
    ''' </summary>
    Private oInvoiceItemForm As InvoiceEditForm

#Region "Constructor"
    ''' <summary> Constructor. </summary>
    Friend Sub New(ByVal DesktopFunctionID As Integer, ByVal DesktopFunctionName As String, ByVal oInvoiceItem As TypedDataRow, ByVal oInvoiceItemForm As InvoiceEditForm)
        ' The entry kind is looked up in ReportConfigs by DesktopFunctionName, so that name must
        ' already be a key there.
        MyBase.New(DesktopFunctionID, DesktopFunctionName, ExcelExportHelper.ReportConfigs(DesktopFunctionName).Options.EntryKind, oInvoiceItem)

        Me.oInvoiceItemForm = oInvoiceItemForm
        InitializeComponent()

    End Sub
#End Region

#Region "Overrides Methods"
    ''' <summary> Saves the entry and refreshes the data for the given stage. </summary>
    Friend Overrides Function CanApplyStage(ByVal RowNum As Integer) As Boolean

        Dim RowState = ExcelExportHelper.ReportConfigs(TableName).Options
        ' Only stage -1 does any work; every other RowNum falls through and still returns True.
        Select Case RowNum
            Case -1
                Try
                    ' List windows refresh only when CanClose returns True; errors are reported,
                    ' not rethrown, and the function still returns True.
                    If CanClose() Then
                        ExcelExportHelper.RefreshListWindows(True)
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
        End Select
        Return True
    End Function

    ''' <summary>
    '''  Save the entry.
    ''' </summary>
    Friend Overrides Function CanClose() As Boolean

        ' Trimming means a box holding only spaces becomes "" and is rejected below.
        Dim vProductID As String = Trim(ProductNameBox.Text)
        With ExcelExportHelper.ReportConfigs(TableName).Options

            Try
                If vProductID = "" Then
                    AppModule.ShowMessage("Product must be entered.", MsgBoxStyle.Critical, AppModule.DefaultCaption)
                    ProductNameBox.Focus()
                    Return False
                End If
            Catch ex As Exception
                AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                Return False
            End Try

            Try
                With BoundRecord
                    ' The product is written inside a BeginEdit/EndEdit pair before LoadRows runs,
                    ' so CanClose returns LoadRows' result; an exception in either step is
                    ' reported and gives False.
                    .BeginEdit()
                    .Item("Product_ID") = vProductID
                    .EndEdit()

                    If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                        Return True
                    Else
                        Return False
                    End If

                End With
            Catch ex As Exception
                AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                Return False
            End Try
        End With


    End Function

#End Region

#Region "Events"
    ''' <summary> Closing the window. </summary>
    Private Sub CustomFrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        oInvoiceItemForm = Nothing

        ' Saves the window's bounds for its next opening.
        ExcelExportHelper.ReportConfigs(TableName).Config.SaveWindowBounds("FormClosing", Me)
    End Sub


    ''' <summary> Loading the window/screen.</summary>
    Private Sub CustomFrmLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ProductNameBox.Select()
        ExcelExportHelper.AddToolbarButton(CommToolStrip, -1)
        ' Right-aligns the button with MainTabs and centres it vertically in BottomPanel; for
        ' example, a panel height of 40 and a button height of 24 give a top of (40-24)/2 = 8.
        CloseButton.Location = New Point(MainTabs.Left + MainTabs.Width - CloseButton.Width, CInt((BottomPanel.Height - CloseButton.Height) / 2))

        Try
            ' A failure restoring the bounds is swallowed so that the form still opens.
            ExcelExportHelper.ReportConfigs(TableName).Config.RestoreWindowBounds("FormLoad", Me)
        Catch ex As Exception
        End Try

        Try
            With ExcelExportHelper.ReportConfigs(TableName).Options
                ProductNameBox.MaxLength = .GetMaxLength(.EntryKind, "ID")
            End With
            ' Fills the controls from the rows; an exception here or in the MaxLength lookup is
            ' swallowed.
            IsRecordValid()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary> Clears the error text of the row of the edited cell.</summary>
    Private Sub CustomerDataGridClick(sender As Object, e As DataGridViewCellEventArgs) Handles ItemsGrid.CellEndEdit
        ' Runs on CellEndEdit, so finishing an edit clears that row's error text.
        ItemsGrid.Rows(e.RowIndex).ErrorText = String.Empty
    End Sub
#End Region

    ''' <summary>
    ''' Shows the line's product and amount, the invoice it belongs to, and the custom fields.
    ''' </summary>
    Friend Overrides Function IsRecordValid() As Boolean
        ' Reads the bound row on every call, so it overwrites any text typed into these boxes but
        ' not yet saved.
        ProductNameBox.Text = CStr(BoundRecord("Product_ID"))
        LineTotalBox.Text = CStr(BoundRecord("Amount"))
        If oInvoiceItemForm IsNot Nothing Then
            With oInvoiceItemForm.BoundRecord
                InvoiceIdLabel.Text = "Invoice Id: " & CStr(.Item("InvoiceId"))
                DescriptionLabel.Text = CStr(.Item("CustomerId"))
                CustomerNameLabel.Text = CStr(.Item("CustomerName"))
            End With
        End If
        ' Fills ItemsGrid from the bound row with column widths 150 and 100.
        GridPopulator.PopulateGrid(EntryKind, TableName, BoundRecord, ItemsGrid, True, New Integer() {150, 100})
        Return True
    End Function

End Class
