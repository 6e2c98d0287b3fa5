' A report export form that lets the user pick customers and output options. The constructor
' stores the owner id and connection key, then ApplyReport may seed one list box's Tag with the
' row passed in, chosen by the filter mode. Each customer list's Tag holds the TypedDataRow array
' behind it. The select buttons open a grid picker, merge the picked rows with that array, store
' the result back and rebuild the list text. The clear buttons empty both the list and its Tag.
' OrderDates puts a date pair in ascending order.
Partial Friend Class ExportForm
    Inherits MainForm2

#Region "Windows Form Designer generated code "
	Friend WithEvents CustomerGroup As System.Windows.Forms.GroupBox
	Friend WithEvents CustomerPanel As System.Windows.Forms.Panel
	Friend WithEvents CustomerList As System.Windows.Forms.ListBox
	Friend WithEvents CustomerLabel As System.Windows.Forms.Label
	Friend WithEvents ClearCustomerButton As System.Windows.Forms.Button
	Friend WithEvents SelectCustomerButton As System.Windows.Forms.Button
	Friend WithEvents OutputGroup As System.Windows.Forms.GroupBox
	Friend WithEvents OutputPanel As System.Windows.Forms.Panel
	Friend WithEvents MiscLabel As System.Windows.Forms.Label
	Friend WithEvents FolderTextBox As System.Windows.Forms.TextBox
	Friend WithEvents SaveToButton As System.Windows.Forms.Button
	Friend WithEvents ShowPaymentInternalIdCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents CalculateBalanceForwardCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents ReportOptionsGroup As System.Windows.Forms.GroupBox
	Friend WithEvents DateToPicker As System.Windows.Forms.DateTimePicker
	Friend WithEvents DateFromPicker As System.Windows.Forms.DateTimePicker
	Friend WithEvents DatePanel As System.Windows.Forms.Panel
	Friend WithEvents FilterLabelOne As System.Windows.Forms.Label
	Friend WithEvents FilterLabelTwo As System.Windows.Forms.Label
	Friend WithEvents FilterLabelThree As System.Windows.Forms.Label
	Friend WithEvents EmailCustomerCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents EmailAgentCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents ExcelAgentCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents ExcelCustomerCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents PdfCustomerCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents PdfAgentCheckBox As System.Windows.Forms.CheckBox

#End Region

	''' <summary>
	''' Gets a new instance every time ApplyReport runs.
	''' </summary>
	Private WithEvents Events As EventSource
	
	Public Sub New(ByVal ownerId As Integer, ByVal connectionKey As String, Optional ByVal filterMode As Short = -1, Optional ByVal currentItem As TypedDataRow = Nothing)
		
		MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
		
		' Kept for LoadReportData, which passes it to the grid picker.
		_ownerId = ownerId
        ApplyReport(ownerId, connectionKey, filterMode, currentItem)
		
	End Sub
	
	''' <summary>
	''' Modes 1, 3, 4, 5 and 6 seed lists; -1, a missing row or any other mode leaves every Tag
	''' alone. For example, mode 9 with a row puts a one-element array in LstAgCustomer.Tag. Only
	''' the Tag is set and no item text is added, so a later selection merges with that row.
	''' </summary>
	Private Sub ApplyReport(ByVal ownerId As Integer, ByVal connectionKey As String, Optional ByVal filterMode As Short = -1, Optional ByVal currentItem As TypedDataRow = Nothing)
		
		Dim mode As Short
		
		Events = New EventSource
		
		_connectionKey = connectionKey
		_filterMode = filterMode
		
		If _filterMode <> -1 Then
			If Not currentItem Is Nothing Then
				
				mode = _filterMode
				
				Select Case mode
					Case Is = 1
						CustomerList.Tag = New TypedDataRow() {currentItem}
						
					Case Is = 3
						LstCustomer.Tag = New TypedDataRow() {currentItem}
						
					Case Is = 4
						LstProduct.Tag = New TypedDataRow() {currentItem}
						
					Case Is = 5
						LstSalesRep.Tag = New TypedDataRow() {currentItem}
						
					Case Is = 6
						LstPayment.Tag = New TypedDataRow() {currentItem}
						
					Case Is = 9
						LstAgCustomer.Tag = New TypedDataRow() {currentItem}
						
				End Select
			End If
		End If
	End Sub
	
	Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim config As CaseInsensitiveMatchers
		
		If CBool(CallByName(sender, "", CallType.Get)) Then
			' Only the controls belonging to the radio that raised the event stay visible. The
			' year-end box follows the annual labels, and the from/to pickers follow the
			' date-range label.
			SalesAnnualLabel1.Visible = sender Is SalesAnnualRadio
			SalesAnnualLabel2.Visible = SalesAnnualLabel1.Visible
			TxtSalesYearEnd.Visible = SalesAnnualLabel1.Visible
			LblSalesYearToDate.Visible = sender Is SalesYearToDateRadio
			LblSalesDateRange1.Visible = sender Is SalesDateRangeRadio
			SalesDateFromLabel.Visible = LblSalesDateRange1.Visible
			SalesDateToLabel.Visible = LblSalesDateRange1.Visible
			TxtSalesDateFrom.Visible = LblSalesDateRange1.Visible
			TxtSalesDateTo.Visible = LblSalesDateRange1.Visible
		End If
		
		config = ExcelExportHelper.ReportConfigs(_connectionKey)
		
		' For any sender other than the date-range radio, both pickers are set to long format
		' first. ApplyPickerFormat then applies this connection's config to both pickers in every
		' case.
		If Not sender Is SalesDateRangeRadio Then
			TxtSalesDateFrom.Format = DateTimePickerFormat.Long
			TxtSalesDateTo.Format = DateTimePickerFormat.Long
		End If
		
		ApplyPickerFormat(TxtSalesDateFrom, config, 0)
		ApplyPickerFormat(TxtSalesDateTo, config, 0)
	End Sub
	
	''' <summary>
	''' Both clear buttons share this handler: the agent button empties LstAgCustomer, and any other
	''' sender empties CustomerList. Setting the Tag to Nothing means the next merge starts with no
	''' earlier rows. _currentItem is reset either way.
	''' </summary>
	Private Sub ClearCustomerSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCustomerButton.Click, CmdAgCustClear.Click
		_currentItem = Nothing
		
		If Not sender Is CmdAgCustClear Then
			CustomerList.Items.Clear()
			CustomerList.Tag = Nothing
		Else
			LstAgCustomer.Items.Clear()
			LstAgCustomer.Tag = Nothing
		End If
	End Sub
	
	Private Sub OnSelectCustomer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectCustomerButton.Click, CmdAgCustSelect.Click
		' Kind 9 and kind 1 match the ApplyReport modes that seed these same two lists.
		If sender Is CmdAgCustSelect Then
			LoadReportData(9)
		Else
			LoadReportData(1)
		End If
	End Sub
	
	''' <summary>
	''' Swaps only when neither value equals Nothing (DateTime.MinValue in VB) and the start is
	''' later than the end. For example, a day-10 start with a day-3 end becomes day 3 to day 10. If
	''' either value is unset, both are returned unchanged.
	''' </summary>
	Public Sub OrderDates(ByRef fromDate As DateTime, ByRef toDate As DateTime)
		Dim swap As DateTime
		
		If Not fromDate = Nothing Then
			If Not toDate = Nothing Then
				If fromDate > toDate Then
					swap = fromDate
					fromDate = toDate
					toDate = swap
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Kind 9 targets LstAgCustomer, kind 1 targets CustomerList, and any other value targets
	''' LstCustomer.
	''' </summary>
	Private Sub LoadReportData(ByVal listKind As Short)
		
		Dim rsTemp As DataView
		Dim dataGrid As DataGridForm
		
		Dim selectedRows() As TypedDataRow
		Dim row As TypedDataRow
		
		Dim i As Integer
		
		rsTemp = ExcelExportHelper.ReportConfigs(_connectionKey).Options.GetDataTable("" & 0 & "", "").DefaultView
		
		dataGrid = New DataGridForm(_ownerId, _connectionKey, "", rsTemp, Nothing)
		selectedRows = dataGrid.GetSelectedRecords(True)
		
		' When the picker returns Nothing, the target list and its Tag are left unchanged.
		If Not selectedRows Is Nothing Then
			If IsArray(selectedRows) Then
				
				Select Case listKind
					Case Is = 9
						' The merged array replaces the Tag, so the list items rebuilt below
						' always mirror the Tag.
						selectedRows = MergeRows(selectedRows, CType(LstAgCustomer.Tag, TypedDataRow()), "")
						LstAgCustomer.Tag = selectedRows
						LstAgCustomer.Items.Clear()
					Case Is = 1
						selectedRows = MergeRows(selectedRows, CType(CustomerList.Tag, TypedDataRow()), "")
						CustomerList.Tag = selectedRows
						CustomerList.Items.Clear()
					Case Else
						selectedRows = MergeRows(selectedRows, CType(LstCustomer.Tag, TypedDataRow()), "")
						LstCustomer.Tag = selectedRows
						LstCustomer.Items.Clear()
				End Select
				
				With ExcelExportHelper.ReportConfigs(_connectionKey).Options
					
					' Rebuilds the item text from the whole merged array, so rows chosen earlier
					' reappear after the Clear above.
					For i = 0 To UBound(selectedRows)
						row = selectedRows(i)
						
						Select Case listKind
							Case Is = 9
								' Each entry joins the DisplayAs and CustomerId column values.
								LstAgCustomer.Items.Add(row("DisplayAs") & "" & row("CustomerId"))
							Case Is = 1
								CustomerList.Items.Add(row("DisplayAs") & "" & row("CustomerId"))
							Case Else
								LstCustomer.Items.Add(row("") & "" & row(""))
						End Select
					Next
					
				End With
			End If
		End If
	End Sub
End Class
