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

    Private _connectionKey As String
    Private _filterMode As Short
    Private _currentRow As TypedDataRow
    Private _customerFilter As TypedDataRow
    Private _currentItem As TypedDataRow
    Private _lastRow As TypedDataRow
    Private _draftRow As TypedDataRow
    Private _retryCounts() As Integer
    Private _ownerId As Integer
End Class
