<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class InvoiceEditForm
    Inherits DataEditForm

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents _mainTabs As System.Windows.Forms.TabControl
    Friend WithEvents _generalTab As System.Windows.Forms.TabPage
    Friend WithEvents _cboShipVia As System.Windows.Forms.ComboBox
    Friend WithEvents _cboPaymentTerm As System.Windows.Forms.ComboBox
    Friend WithEvents _cboSalesRepName As System.Windows.Forms.ComboBox
    Friend WithEvents _calculatedGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _lblStatus2 As System.Windows.Forms.Label
    Friend WithEvents _lblTotal As System.Windows.Forms.Label
    Friend WithEvents _lblTax2 As System.Windows.Forms.Label
    Friend WithEvents _cboStatus2 As System.Windows.Forms.ComboBox
    Friend WithEvents _lblTax2Name As System.Windows.Forms.Label
    Friend WithEvents _lblTax1 As System.Windows.Forms.Label
    Friend WithEvents _lblTax1Name As System.Windows.Forms.Label
    Friend WithEvents _lblStatus As System.Windows.Forms.Label
    Friend WithEvents _label9 As System.Windows.Forms.Label
    Friend WithEvents _balanceDueLabel As System.Windows.Forms.Label
    Friend WithEvents _lblPayments As System.Windows.Forms.Label
    Friend WithEvents _lblShippingCost As System.Windows.Forms.Label
    Friend WithEvents _lblSubTotal As System.Windows.Forms.Label
    Friend WithEvents _label14 As System.Windows.Forms.Label
    Friend WithEvents _label13 As System.Windows.Forms.Label
    Friend WithEvents _label12 As System.Windows.Forms.Label
    Friend WithEvents _label11 As System.Windows.Forms.Label
    Friend WithEvents _label10 As System.Windows.Forms.Label
    Friend WithEvents _itemsPaymentsTabs As System.Windows.Forms.TabControl
    Friend WithEvents _itemsTab As System.Windows.Forms.TabPage
    Friend WithEvents _invoiceBodyGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _paymentsTab As System.Windows.Forms.TabPage
    Friend WithEvents _cmdPaymentVoid As System.Windows.Forms.Button
    Friend WithEvents _cmdPaymentEdit As System.Windows.Forms.Button
    Friend WithEvents _cmdPaymentDelete As System.Windows.Forms.Button
    Friend WithEvents _applyCreditButton As System.Windows.Forms.Button
    Friend WithEvents _addPaymentButton As System.Windows.Forms.Button
    Friend WithEvents _customerShipToTabs As System.Windows.Forms.TabControl
    Friend WithEvents _customerTab As System.Windows.Forms.TabPage
    Friend WithEvents _shipToTab As System.Windows.Forms.TabPage
    Friend WithEvents _label20 As System.Windows.Forms.Label
    Friend WithEvents _label17 As System.Windows.Forms.Label
    Friend WithEvents _label18 As System.Windows.Forms.Label
    Friend WithEvents _label19 As System.Windows.Forms.Label
    Friend WithEvents _label15 As System.Windows.Forms.Label
    Friend WithEvents _cmdShipAddressSelect As System.Windows.Forms.Button
    Friend WithEvents _shipContactTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _shipCountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _shipZipTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _shipCityStateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _shipAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _shipNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label27 As System.Windows.Forms.Label
    Friend WithEvents _label8 As System.Windows.Forms.Label
    Friend WithEvents _orderIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _dueDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label7 As System.Windows.Forms.Label
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _dateCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents _label6 As System.Windows.Forms.Label
    Friend WithEvents _idCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents _label4 As System.Windows.Forms.Label
    Friend WithEvents _idTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _notesTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _notesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _mainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _customFieldGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _customFieldHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents _customerLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _customerIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _customerIdLabel As System.Windows.Forms.Label
    Friend WithEvents _customerCityStateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _customerNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _customerCountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _customerNameLabel As System.Windows.Forms.Label
    Friend WithEvents _customerCountryLabel As System.Windows.Forms.Label
    Friend WithEvents _customerStateLabel As System.Windows.Forms.Label
    Friend WithEvents _customerPhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _customerCityLabel As System.Windows.Forms.Label
    Friend WithEvents _customerZipLabel As System.Windows.Forms.Label
    Friend WithEvents _customerEmailLabel As System.Windows.Forms.Label
    Friend WithEvents _customerZipTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _customerEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _customerAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _customerAddressLabel As System.Windows.Forms.Label
    Friend WithEvents _itemsLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _itemsSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents _emailBalanceLabel As System.Windows.Forms.Label
    Friend WithEvents _emailErrorLabel As System.Windows.Forms.Label
    Friend WithEvents _emailDateLabel As System.Windows.Forms.Label
    Friend WithEvents _itemsCountLabel As System.Windows.Forms.Label
    Friend WithEvents _itemsTotalLabel As System.Windows.Forms.Label
    Friend WithEvents _itemsHeadingLabel As System.Windows.Forms.Label
    Friend WithEvents _cmdItemDelete As System.Windows.Forms.Button
    Friend WithEvents _cmdItemEdit As System.Windows.Forms.Button
    Friend WithEvents _buttonsPanel As System.Windows.Forms.Panel
    Friend WithEvents _bodyCommandsPanel As System.Windows.Forms.Panel
    Friend WithEvents _paymentCommandsPanel As System.Windows.Forms.Panel
    Friend WithEvents _fixedHeightLabel As System.Windows.Forms.Label
    Friend WithEvents _oDataInvPayment As System.Windows.Forms.DataGridView
    Friend WithEvents _invoiceDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _shipDatePicker As System.Windows.Forms.DateTimePicker
End Class
