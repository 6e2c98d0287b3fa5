<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ExportForm
    Inherits MainForm2

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then

                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpSales As System.Windows.Forms.TabPage
    Friend WithEvents tpCustomer As System.Windows.Forms.TabPage
    Friend WithEvents tpProduct As System.Windows.Forms.TabPage
    Friend WithEvents tpSalesRep As System.Windows.Forms.TabPage
    Friend WithEvents tpAging As System.Windows.Forms.TabPage
    Friend WithEvents tpPayment As System.Windows.Forms.TabPage
    Friend WithEvents cmdGenerate As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSalesYearToDate As System.Windows.Forms.RadioButton
    Friend WithEvents chkSalesDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents chkSalesAnnual As System.Windows.Forms.RadioButton
    Friend WithEvents lblSalesAnnual2 As System.Windows.Forms.Label
    Friend WithEvents lblSalesDateTo As System.Windows.Forms.Label
    Friend WithEvents lblSalesDateFrom As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdCustClear As System.Windows.Forms.Button
    Friend WithEvents cmdCustSelect As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdProductClear As System.Windows.Forms.Button
    Friend WithEvents cmdProductSelect As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblSalesAnnual1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkProductExcludeEmptyDescription As System.Windows.Forms.CheckBox
    Friend WithEvents chkProductExcludeEmptyID As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmdSalesRepClear As System.Windows.Forms.Button
    Friend WithEvents cmdSalesRepSelect As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkAgShowPaymentDetail As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgPendingOnly As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAgCustClear As System.Windows.Forms.Button
    Friend WithEvents cmdAgCustSelect As System.Windows.Forms.Button
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmdPrPaymentTypeClear As System.Windows.Forms.Button
    Friend WithEvents cmdPrPaymentTypeSelect As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents chkPaymentExcludeCredit As System.Windows.Forms.CheckBox
    Friend WithEvents lstCustomer As System.Windows.Forms.ListBox
    Friend WithEvents txtAgFolder As System.Windows.Forms.TextBox
    Friend WithEvents lstAgCustomer As System.Windows.Forms.ListBox
    Friend WithEvents cmdAgSaveTo As System.Windows.Forms.Button
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents lstPayment As System.Windows.Forms.ListBox
    Friend WithEvents lstSalesRep As System.Windows.Forms.ListBox
    Friend WithEvents lblSalesDateRange1 As System.Windows.Forms.Label
    Friend WithEvents lblSalesYearToDate As System.Windows.Forms.Label
    Friend WithEvents lstProduct As System.Windows.Forms.ListBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblReports As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblAgMiscLabel As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents txtSalesDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSalesDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSalesYearEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtCustDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtCustDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtProductDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtProductDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSalesRepDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSalesRepDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtAgDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtAgDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtPaymentDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtPaymentDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents tpCustomerStatement As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents lstCsCustomer As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdCsCustClear As System.Windows.Forms.Button
    Friend WithEvents cmdCsCustSelect As System.Windows.Forms.Button
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents lblCsMiscLabel As System.Windows.Forms.Label
    Friend WithEvents txtCsFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdCsSaveTo As System.Windows.Forms.Button
    Friend WithEvents chkCsShowPaymentInternalID As System.Windows.Forms.CheckBox
    Friend WithEvents chkCsCalculateBalanceForward As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCsDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtCsDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents chkCsEmailReportToCustomer As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgEmailReportToCustomer As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgExtractAndSaveExcelReport As System.Windows.Forms.CheckBox
    Friend WithEvents chkCsExtractAndSaveExcelReport As System.Windows.Forms.CheckBox
    Friend WithEvents chkCsGenerateAndSavePdfReport As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgGenerateAndSavePdfReport As System.Windows.Forms.CheckBox

    Private _connectionKey As String
    Private _filterMode As Short
    Private _currentRow As TypedDataRow
    Private _customerFilter As TypedDataRow
    Private _currentItem As TypedDataRow
    Private _lastRow As TypedDataRow
    Private _draftRow As TypedDataRow
    Private _retryCounts() As Integer
    Private _ownerId As Integer
    Friend WithEvents mc As EventSource
End Class
