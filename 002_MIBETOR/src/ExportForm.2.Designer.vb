Partial Class ExportForm
    Inherits MainForm2

    'NOTE: নিম্নলিখিত প্রক্রিয়াটি Windows Form Designer-এর জন্য প্রয়োজনীয়।
    ''দ্রষ্টব্য: Windows Form ডিজাইনার ব্যবহার করে এটি সংশোধন করা যেতে পারে। এটি কোড এডিটরের সাহায্যে সংশোধন করবেন না।
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportForm))
        Me.GenerateButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LblReports = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.SalesTab = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SalesDateRangeRadio = New System.Windows.Forms.RadioButton()
        Me.SalesAnnualRadio = New System.Windows.Forms.RadioButton()
        Me.SalesYearToDateRadio = New System.Windows.Forms.RadioButton()
        Me.SalesPeriodGroup = New System.Windows.Forms.GroupBox()
        Me.TxtSalesDateTo = New System.Windows.Forms.DateTimePicker()
        Me.TxtSalesDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.TxtSalesYearEnd = New System.Windows.Forms.DateTimePicker()
        Me.LblSalesDateRange1 = New System.Windows.Forms.Label()
        Me.SalesDateToLabel = New System.Windows.Forms.Label()
        Me.SalesDateFromLabel = New System.Windows.Forms.Label()
        Me.LblSalesYearToDate = New System.Windows.Forms.Label()
        Me.SalesAnnualLabel2 = New System.Windows.Forms.Label()
        Me.SalesAnnualLabel1 = New System.Windows.Forms.Label()
        Me.CustomerTab = New System.Windows.Forms.TabPage()
        Me.DetailGroup = New System.Windows.Forms.GroupBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LstCustomer = New System.Windows.Forms.ListBox()
        Me.CustomerClearButton = New System.Windows.Forms.Button()
        Me.CustomerPhoneLabel = New System.Windows.Forms.Label()
        Me.CustomerSelectButton = New System.Windows.Forms.Button()
        Me.CustomerGroup2 = New System.Windows.Forms.GroupBox()
        Me.TxtCustDateTo = New System.Windows.Forms.DateTimePicker()
        Me.TxtCustDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.CustomerCodeLabel = New System.Windows.Forms.Label()
        Me.CustomerNameLabel = New System.Windows.Forms.Label()
        Me.CustomerAddressLabel = New System.Windows.Forms.Label()
        Me.ProductTab = New System.Windows.Forms.TabPage()
        Me.ProductGroup = New System.Windows.Forms.GroupBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.LstProduct = New System.Windows.Forms.ListBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ExcludeEmptyDescriptionCheck = New System.Windows.Forms.CheckBox()
        Me.ExcludeEmptyIdCheck = New System.Windows.Forms.CheckBox()
        Me.ProductClearButton = New System.Windows.Forms.Button()
        Me.ProductSelectButton = New System.Windows.Forms.Button()
        Me.CustomerSearchGroup = New System.Windows.Forms.GroupBox()
        Me.TxtProductDateTo = New System.Windows.Forms.DateTimePicker()
        Me.TxtProductDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.ProductCodeLabel = New System.Windows.Forms.Label()
        Me.ProductNameLabel = New System.Windows.Forms.Label()
        Me.CustomerFilterLabel = New System.Windows.Forms.Label()
        Me.SalesRepTab = New System.Windows.Forms.TabPage()
        Me.SalesRepFilterGroup = New System.Windows.Forms.GroupBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.LstSalesRep = New System.Windows.Forms.ListBox()
        Me.SalesRepClearButton = New System.Windows.Forms.Button()
        Me.SalesRepSelectButton = New System.Windows.Forms.Button()
        Me.SalesRepIdLabel = New System.Windows.Forms.Label()
        Me.SalesRepGroup = New System.Windows.Forms.GroupBox()
        Me.TxtSalesRepDateTo = New System.Windows.Forms.DateTimePicker()
        Me.TxtSalesRepDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.ProductDescriptionLabel = New System.Windows.Forms.Label()
        Me.ProductIdLabel = New System.Windows.Forms.Label()
        Me.SalesRepNameLabel = New System.Windows.Forms.Label()
        Me.TpCustomerStatement = New System.Windows.Forms.TabPage()
        Me.CustomerGroup = New System.Windows.Forms.GroupBox()
        Me.CustomerPanel = New System.Windows.Forms.Panel()
        Me.CustomerList = New System.Windows.Forms.ListBox()
        Me.CustomerLabel = New System.Windows.Forms.Label()
        Me.ClearCustomerButton = New System.Windows.Forms.Button()
        Me.SelectCustomerButton = New System.Windows.Forms.Button()
        Me.OutputGroup = New System.Windows.Forms.GroupBox()
        Me.CalculateBalanceForwardCheckBox = New System.Windows.Forms.CheckBox()
        Me.PdfCustomerCheckBox = New System.Windows.Forms.CheckBox()
        Me.ExcelCustomerCheckBox = New System.Windows.Forms.CheckBox()
        Me.EmailCustomerCheckBox = New System.Windows.Forms.CheckBox()
        Me.OutputPanel = New System.Windows.Forms.Panel()
        Me.MiscLabel = New System.Windows.Forms.Label()
        Me.FolderTextBox = New System.Windows.Forms.TextBox()
        Me.SaveToButton = New System.Windows.Forms.Button()
        Me.ShowPaymentInternalIdCheckBox = New System.Windows.Forms.CheckBox()
        Me.ReportOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.DateToPicker = New System.Windows.Forms.DateTimePicker()
        Me.DateFromPicker = New System.Windows.Forms.DateTimePicker()
        Me.DatePanel = New System.Windows.Forms.Panel()
        Me.FilterLabelOne = New System.Windows.Forms.Label()
        Me.FilterLabelTwo = New System.Windows.Forms.Label()
        Me.FilterLabelThree = New System.Windows.Forms.Label()
        Me.AgingTab = New System.Windows.Forms.TabPage()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.LstAgCustomer = New System.Windows.Forms.ListBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CmdAgCustClear = New System.Windows.Forms.Button()
        Me.CmdAgCustSelect = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.PdfAgentCheckBox = New System.Windows.Forms.CheckBox()
        Me.ExcelAgentCheckBox = New System.Windows.Forms.CheckBox()
        Me.EmailAgentCheckBox = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LblAgMiscLabel = New System.Windows.Forms.Label()
        Me.TxtAgFolder = New System.Windows.Forms.TextBox()
        Me.CmdAgSaveTo = New System.Windows.Forms.Button()
        Me.ChkAgShowPaymentDetail = New System.Windows.Forms.CheckBox()
        Me.ChkAgPendingOnly = New System.Windows.Forms.CheckBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.TxtAgDateTo = New System.Windows.Forms.DateTimePicker()
        Me.TxtAgDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.PaymentTab = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChkPaymentExcludeCredit = New System.Windows.Forms.CheckBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.LstPayment = New System.Windows.Forms.ListBox()
        Me.CmdPrPaymentTypeSelect = New System.Windows.Forms.Button()
        Me.CmdPrPaymentTypeClear = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.TxtPaymentDateTo = New System.Windows.Forms.DateTimePicker()
        Me.TxtPaymentDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabControl.SuspendLayout()
        Me.SalesTab.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SalesPeriodGroup.SuspendLayout()
        Me.CustomerTab.SuspendLayout()
        Me.DetailGroup.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.CustomerGroup2.SuspendLayout()
        Me.ProductTab.SuspendLayout()
        Me.ProductGroup.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.CustomerSearchGroup.SuspendLayout()
        Me.SalesRepTab.SuspendLayout()
        Me.SalesRepFilterGroup.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.SalesRepGroup.SuspendLayout()
        Me.TpCustomerStatement.SuspendLayout()
        Me.CustomerGroup.SuspendLayout()
        Me.CustomerPanel.SuspendLayout()
        Me.OutputGroup.SuspendLayout()
        Me.OutputPanel.SuspendLayout()
        Me.ReportOptionsGroup.SuspendLayout()
        Me.DatePanel.SuspendLayout()
        Me.AgingTab.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PaymentTab.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GenerateButton
        '
        Me.GenerateButton.Location = New System.Drawing.Point([Module].u(Of Integer)(-1387598519), [Module].w(Of Integer)(-266940201))
        Me.GenerateButton.Name = [Module].u(Of String)(106815086)
        Me.GenerateButton.Size = New System.Drawing.Size([Module].r(Of Integer)(106507232), [Module].u(Of Integer)(-1514853109))
        Me.GenerateButton.TabIndex = 1
        Me.GenerateButton.Text = [Module].v(Of String)(335631329)
        Me.GenerateButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point([Module].y(Of Integer)(-1315420045), [Module].x(Of Integer)(219094971))
        Me.CloseButton.Name = [Module].w(Of String)(-723806206)
        Me.CloseButton.Size = New System.Drawing.Size([Module].t(Of Integer)(286459299), [Module].v(Of Integer)(1919737016))
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = [Module].v(Of String)(-2052290080)
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject([Module].y(Of String)(197205888)), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.LblReports)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = [Module].s(Of String)(2027020912)
        Me.Panel1.Size = New System.Drawing.Size([Module].s(Of Integer)(1828613603), [Module].s(Of Integer)(-824123279))
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = Resources2.ImageResource37
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = [Module].s(Of String)(-1544131481)
        Me.PictureBox1.Size = New System.Drawing.Size([Module].t(Of Integer)(759730234), [Module].w(Of Integer)(1992617807))
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'LblReports
        '
        Me.LblReports.AutoSize = True
        Me.LblReports.BackColor = System.Drawing.Color.Transparent
        Me.LblReports.Location = New System.Drawing.Point([Module].v(Of Integer)(-1200308309), [Module].v(Of Integer)(170389963))
        Me.LblReports.Name = [Module].w(Of String)(-550788946)
        Me.LblReports.Size = New System.Drawing.Size([Module].u(Of Integer)(-67656925), [Module].r(Of Integer)(152410736))
        Me.LblReports.TabIndex = 0
        Me.LblReports.Text = [Module].v(Of String)(-682630857)
        Me.LblReports.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'HelpButton
        '
        Me.HelpButton.Location = New System.Drawing.Point([Module].s(Of Integer)(1604229797), [Module].y(Of Integer)(-971145185))
        Me.HelpButton.Name = [Module].x(Of String)(1110577630)
        Me.HelpButton.Size = New System.Drawing.Size([Module].r(Of Integer)(1426232972), [Module].v(Of Integer)(1919737016))
        Me.HelpButton.TabIndex = 3
        Me.HelpButton.Text = [Module].t(Of String)(1709724674)
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.SalesTab)
        Me.MainTabControl.Controls.Add(Me.CustomerTab)
        Me.MainTabControl.Controls.Add(Me.ProductTab)
        Me.MainTabControl.Controls.Add(Me.SalesRepTab)
        Me.MainTabControl.Controls.Add(Me.TpCustomerStatement)
        Me.MainTabControl.Controls.Add(Me.AgingTab)
        Me.MainTabControl.Controls.Add(Me.PaymentTab)
        Me.MainTabControl.Location = New System.Drawing.Point([Module].s(Of Integer)(1195997179), [Module].t(Of Integer)(-1562216153))
        Me.MainTabControl.Name = [Module].u(Of String)(1237305591)
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size([Module].u(Of Integer)(-1134624608), [Module].x(Of Integer)(484910568))
        Me.MainTabControl.TabIndex = 0
        '
        'SalesTab
        '
        Me.SalesTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SalesTab.Controls.Add(Me.GroupBox2)
        Me.SalesTab.Controls.Add(Me.SalesPeriodGroup)
        Me.SalesTab.Location = New System.Drawing.Point(4, [Module].v(Of Integer)(-1853072089))
        Me.SalesTab.Name = [Module].u(Of String)(359788997)
        Me.SalesTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SalesTab.Size = New System.Drawing.Size([Module].r(Of Integer)(-637400660), [Module].s(Of Integer)(103639279))
        Me.SalesTab.TabIndex = 0
        Me.SalesTab.Text = [Module].r(Of String)(-471650373)
        Me.SalesTab.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SalesDateRangeRadio)
        Me.GroupBox2.Controls.Add(Me.SalesAnnualRadio)
        Me.GroupBox2.Controls.Add(Me.SalesYearToDateRadio)
        Me.GroupBox2.Location = New System.Drawing.Point([Module].y(Of Integer)(2115334853), [Module].u(Of Integer)(85292953))
        Me.GroupBox2.Name = [Module].s(Of String)(311564392)
        Me.GroupBox2.Size = New System.Drawing.Size([Module].u(Of Integer)(2011310875), [Module].x(Of Integer)(1025254234))
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = [Module].u(Of String)(1366467909)
        '
        'SalesDateRangeRadio
        '
        Me.SalesDateRangeRadio.AutoSize = True
        Me.SalesDateRangeRadio.BackColor = System.Drawing.Color.Transparent
        Me.SalesDateRangeRadio.Location = New System.Drawing.Point([Module].u(Of Integer)(-1687670618), [Module].s(Of Integer)(-1495481329))
        Me.SalesDateRangeRadio.Name = [Module].v(Of String)(-1727000072)
        Me.SalesDateRangeRadio.Size = New System.Drawing.Size([Module].w(Of Integer)(-2140568817), [Module].s(Of Integer)(-1907578268))
        Me.SalesDateRangeRadio.TabIndex = 2
        Me.SalesDateRangeRadio.TabStop = True
        Me.SalesDateRangeRadio.Text = [Module].x(Of String)(1130473909)
        Me.SalesDateRangeRadio.UseVisualStyleBackColor = False
        '
        'SalesAnnualRadio
        '
        Me.SalesAnnualRadio.AutoSize = True
        Me.SalesAnnualRadio.Location = New System.Drawing.Point([Module].t(Of Integer)(-435502550), [Module].t(Of Integer)(-1370626432))
        Me.SalesAnnualRadio.Name = [Module].u(Of String)(1489430111)
        Me.SalesAnnualRadio.Size = New System.Drawing.Size([Module].w(Of Integer)(1811255404), [Module].s(Of Integer)(-1907578268))
        Me.SalesAnnualRadio.TabIndex = 0
        Me.SalesAnnualRadio.TabStop = True
        Me.SalesAnnualRadio.Text = [Module].s(Of String)(-129141476)
        Me.SalesAnnualRadio.UseVisualStyleBackColor = True
        '
        'SalesYearToDateRadio
        '
        Me.SalesYearToDateRadio.AutoSize = True
        Me.SalesYearToDateRadio.Location = New System.Drawing.Point([Module].u(Of Integer)(1735875727), [Module].x(Of Integer)(1836644509))
        Me.SalesYearToDateRadio.Name = [Module].r(Of String)(1581807213)
        Me.SalesYearToDateRadio.Size = New System.Drawing.Size([Module].x(Of Integer)(1893709018), [Module].t(Of Integer)(1183515719))
        Me.SalesYearToDateRadio.TabIndex = 1
        Me.SalesYearToDateRadio.TabStop = True
        Me.SalesYearToDateRadio.Text = [Module].t(Of String)(-114896150)
        Me.SalesYearToDateRadio.UseVisualStyleBackColor = True
        '
        'SalesPeriodGroup
        '
        Me.SalesPeriodGroup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SalesPeriodGroup.Controls.Add(Me.TxtSalesDateTo)
        Me.SalesPeriodGroup.Controls.Add(Me.TxtSalesDateFrom)
        Me.SalesPeriodGroup.Controls.Add(Me.TxtSalesYearEnd)
        Me.SalesPeriodGroup.Controls.Add(Me.LblSalesDateRange1)
        Me.SalesPeriodGroup.Controls.Add(Me.SalesDateToLabel)
        Me.SalesPeriodGroup.Controls.Add(Me.SalesDateFromLabel)
        Me.SalesPeriodGroup.Controls.Add(Me.LblSalesYearToDate)
        Me.SalesPeriodGroup.Controls.Add(Me.SalesAnnualLabel2)
        Me.SalesPeriodGroup.Controls.Add(Me.SalesAnnualLabel1)
        Me.SalesPeriodGroup.Location = New System.Drawing.Point([Module].s(Of Integer)(1195997179), [Module].s(Of Integer)(-903340176))
        Me.SalesPeriodGroup.Name = [Module].v(Of String)(1198308001)
        Me.SalesPeriodGroup.Size = New System.Drawing.Size([Module].r(Of Integer)(933949431), [Module].u(Of Integer)(-30306323))
        Me.SalesPeriodGroup.TabIndex = 1
        Me.SalesPeriodGroup.TabStop = False
        Me.SalesPeriodGroup.Text = [Module].u(Of String)(-2019966300)
        '
        'TxtSalesDateTo
        '
        Me.TxtSalesDateTo.Location = New System.Drawing.Point([Module].u(Of Integer)(1001084493), [Module].x(Of Integer)(-1623279200))
        Me.TxtSalesDateTo.Name = [Module].v(Of String)(-865397671)
        Me.TxtSalesDateTo.ShowCheckBox = True
        Me.TxtSalesDateTo.Size = New System.Drawing.Size([Module].w(Of Integer)(1618535284), [Module].y(Of Integer)(1573997361))
        Me.TxtSalesDateTo.TabIndex = 2
        '
        'TxtSalesDateFrom
        '
        Me.TxtSalesDateFrom.Location = New System.Drawing.Point([Module].t(Of Integer)(-1841358786), [Module].w(Of Integer)(-1634993640))
        Me.TxtSalesDateFrom.Name = [Module].y(Of String)(1329698251)
        Me.TxtSalesDateFrom.ShowCheckBox = True
        Me.TxtSalesDateFrom.Size = New System.Drawing.Size([Module].y(Of Integer)(-1526782338), [Module].u(Of Integer)(1944479049))
        Me.TxtSalesDateFrom.TabIndex = 1
        '
        'TxtSalesYearEnd
        '
        Me.TxtSalesYearEnd.Location = New System.Drawing.Point([Module].s(Of Integer)(1765968536), [Module].s(Of Integer)(-47851523))
        Me.TxtSalesYearEnd.Name = [Module].r(Of String)(1647793500)
        Me.TxtSalesYearEnd.ShowCheckBox = True
        Me.TxtSalesYearEnd.Size = New System.Drawing.Size([Module].t(Of Integer)(-1379505839), [Module].w(Of Integer)(2072979001))
        Me.TxtSalesYearEnd.TabIndex = 0
        '
        'LblSalesDateRange1
        '
        Me.LblSalesDateRange1.AutoSize = True
        Me.LblSalesDateRange1.Location = New System.Drawing.Point(6, [Module].t(Of Integer)(1350972041))
        Me.LblSalesDateRange1.Name = [Module].r(Of String)(1639186593)
        Me.LblSalesDateRange1.Size = New System.Drawing.Size([Module].w(Of Integer)(1155949851), [Module].y(Of Integer)(-499239600))
        Me.LblSalesDateRange1.TabIndex = 7
        Me.LblSalesDateRange1.Text = [Module].t(Of String)(-1905206745)
        '
        'SalesDateToLabel
        '
        Me.SalesDateToLabel.AutoSize = True
        Me.SalesDateToLabel.Location = New System.Drawing.Point([Module].w(Of Integer)(-2015508165), [Module].s(Of Integer)(1419484301))
        Me.SalesDateToLabel.Name = [Module].r(Of String)(1742469477)
        Me.SalesDateToLabel.Size = New System.Drawing.Size([Module].v(Of Integer)(170389963), [Module].u(Of Integer)(-238328240))
        Me.SalesDateToLabel.TabIndex = [Module].u(Of Integer)(-1150199851)
        Me.SalesDateToLabel.Text = [Module].s(Of String)(-1631747430)
        '
        'SalesDateFromLabel
        '
        Me.SalesDateFromLabel.AutoSize = True
        Me.SalesDateFromLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SalesDateFromLabel.Location = New System.Drawing.Point(6, [Module].x(Of Integer)(-1727108009))
        Me.SalesDateFromLabel.Name = [Module].r(Of String)(1762552260)
        Me.SalesDateFromLabel.Size = New System.Drawing.Size([Module].t(Of Integer)(-1370626432), [Module].w(Of Integer)(-1588991322))
        Me.SalesDateFromLabel.TabIndex = 8
        Me.SalesDateFromLabel.Text = [Module].t(Of String)(-330596764)
        '
        'LblSalesYearToDate
        '
        Me.LblSalesYearToDate.AutoSize = True
        Me.LblSalesYearToDate.Location = New System.Drawing.Point(6, [Module].x(Of Integer)(-1621044203))
        Me.LblSalesYearToDate.Name = [Module].s(Of String)(2042303233)
        Me.LblSalesYearToDate.Size = New System.Drawing.Size([Module].u(Of Integer)(483481357), [Module].y(Of Integer)(-499239600))
        Me.LblSalesYearToDate.TabIndex = 5
        Me.LblSalesYearToDate.Text = [Module].w(Of String)(1988933808)
        '
        'SalesAnnualLabel2
        '
        Me.SalesAnnualLabel2.AutoSize = True
        Me.SalesAnnualLabel2.Location = New System.Drawing.Point(6, [Module].w(Of Integer)(-128974396))
        Me.SalesAnnualLabel2.Name = [Module].w(Of String)(-769522799)
        Me.SalesAnnualLabel2.Size = New System.Drawing.Size([Module].x(Of Integer)(-1316424582), [Module].s(Of Integer)(-717697996))
        Me.SalesAnnualLabel2.TabIndex = 2
        Me.SalesAnnualLabel2.Text = [Module].x(Of String)(-1045242392)
        '
        'SalesAnnualLabel1
        '
        Me.SalesAnnualLabel1.AutoSize = True
        Me.SalesAnnualLabel1.Location = New System.Drawing.Point(6, [Module].y(Of Integer)(-754253103))
        Me.SalesAnnualLabel1.Name = [Module].t(Of String)(-1033524882)
        Me.SalesAnnualLabel1.Size = New System.Drawing.Size([Module].r(Of Integer)(-224269124), [Module].y(Of Integer)(-499239600))
        Me.SalesAnnualLabel1.TabIndex = 1
        Me.SalesAnnualLabel1.Text = [Module].x(Of String)(-557274547)
        '
        'CustomerTab
        '
        Me.CustomerTab.Controls.Add(Me.DetailGroup)
        Me.CustomerTab.Controls.Add(Me.CustomerGroup2)
        Me.CustomerTab.Location = New System.Drawing.Point(4, [Module].u(Of Integer)(-1120823100))
        Me.CustomerTab.Name = [Module].x(Of String)(484989270)
        Me.CustomerTab.Padding = New System.Windows.Forms.Padding(3)
        Me.CustomerTab.Size = New System.Drawing.Size([Module].x(Of Integer)(-951687558), [Module].t(Of Integer)(1661773792))
        Me.CustomerTab.TabIndex = 1
        Me.CustomerTab.Text = [Module].r(Of String)(-440091714)
        Me.CustomerTab.UseVisualStyleBackColor = True
        '
        'DetailGroup
        '
        Me.DetailGroup.Controls.Add(Me.Panel6)
        Me.DetailGroup.Controls.Add(Me.CustomerClearButton)
        Me.DetailGroup.Controls.Add(Me.CustomerPhoneLabel)
        Me.DetailGroup.Controls.Add(Me.CustomerSelectButton)
        Me.DetailGroup.Location = New System.Drawing.Point([Module].t(Of Integer)(-496405988), [Module].x(Of Integer)(1893709018))
        Me.DetailGroup.Name = [Module].v(Of String)(-838128316)
        Me.DetailGroup.Size = New System.Drawing.Size([Module].v(Of Integer)(-130483672), [Module].r(Of Integer)(1222053361))
        Me.DetailGroup.TabIndex = 1
        Me.DetailGroup.TabStop = False
        Me.DetailGroup.Text = [Module].r(Of String)(-440091714)
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.LstCustomer)
        Me.Panel6.Location = New System.Drawing.Point([Module].w(Of Integer)(1762281661), [Module].u(Of Integer)(-1085380226))
        Me.Panel6.Name = [Module].x(Of String)(418661143)
        Me.Panel6.Size = New System.Drawing.Size([Module].x(Of Integer)(-622596728), [Module].w(Of Integer)(-899285744))
        Me.Panel6.TabIndex = 3
        '
        'LstCustomer
        '
        Me.LstCustomer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstCustomer.FormattingEnabled = True
        Me.LstCustomer.ItemHeight = [Module].r(Of Integer)(152410736)
        Me.LstCustomer.Location = New System.Drawing.Point(0, 0)
        Me.LstCustomer.Name = [Module].t(Of String)(-1155331758)
        Me.LstCustomer.Size = New System.Drawing.Size([Module].r(Of Integer)(-184103558), [Module].r(Of Integer)(-475531366))
        Me.LstCustomer.TabIndex = 0
        '
        'CustomerClearButton
        '
        Me.CustomerClearButton.Location = New System.Drawing.Point([Module].w(Of Integer)(-1924806389), [Module].r(Of Integer)(1305615571))
        Me.CustomerClearButton.Name = [Module].y(Of String)(1790833616)
        Me.CustomerClearButton.Size = New System.Drawing.Size([Module].w(Of Integer)(-447406598), [Module].r(Of Integer)(1343032871))
        Me.CustomerClearButton.TabIndex = 2
        Me.CustomerClearButton.Text = [Module].r(Of String)(457171365)
        Me.CustomerClearButton.UseVisualStyleBackColor = True
        '
        'CustomerPhoneLabel
        '
        Me.CustomerPhoneLabel.AutoSize = True
        Me.CustomerPhoneLabel.Location = New System.Drawing.Point(6, [Module].r(Of Integer)(1322950088))
        Me.CustomerPhoneLabel.Name = [Module].y(Of String)(402079629)
        Me.CustomerPhoneLabel.Size = New System.Drawing.Size([Module].r(Of Integer)(1664598805), [Module].t(Of Integer)(740696503))
        Me.CustomerPhoneLabel.TabIndex = 0
        Me.CustomerPhoneLabel.Text = [Module].x(Of String)(-1631370646)
        '
        'CustomerSelectButton
        '
        Me.CustomerSelectButton.Location = New System.Drawing.Point([Module].u(Of Integer)(-1222754861), [Module].t(Of Integer)(829513079))
        Me.CustomerSelectButton.Name = [Module].r(Of String)(2055187098)
        Me.CustomerSelectButton.Size = New System.Drawing.Size([Module].s(Of Integer)(107503600), [Module].y(Of Integer)(-2054960829))
        Me.CustomerSelectButton.TabIndex = 1
        Me.CustomerSelectButton.Text = [Module].v(Of String)(1406125184)
        Me.CustomerSelectButton.UseVisualStyleBackColor = True
        '
        'CustomerGroup2
        '
        Me.CustomerGroup2.Controls.Add(Me.TxtCustDateTo)
        Me.CustomerGroup2.Controls.Add(Me.TxtCustDateFrom)
        Me.CustomerGroup2.Controls.Add(Me.CustomerCodeLabel)
        Me.CustomerGroup2.Controls.Add(Me.CustomerNameLabel)
        Me.CustomerGroup2.Controls.Add(Me.CustomerAddressLabel)
        Me.CustomerGroup2.Location = New System.Drawing.Point(6, [Module].w(Of Integer)(1762281661))
        Me.CustomerGroup2.Name = [Module].r(Of String)(-1194509858)
        Me.CustomerGroup2.Size = New System.Drawing.Size([Module].y(Of Integer)(-1829191414), [Module].t(Of Integer)(-294661943))
        Me.CustomerGroup2.TabIndex = 0
        Me.CustomerGroup2.TabStop = False
        Me.CustomerGroup2.Text = [Module].v(Of String)(-67574713)
        '
        'TxtCustDateTo
        '
        Me.TxtCustDateTo.Location = New System.Drawing.Point([Module].x(Of Integer)(-722174237), [Module].w(Of Integer)(1476295194))
        Me.TxtCustDateTo.Name = [Module].r(Of String)(2106828540)
        Me.TxtCustDateTo.ShowCheckBox = True
        Me.TxtCustDateTo.Size = New System.Drawing.Size([Module].s(Of Integer)(257875650), [Module].s(Of Integer)(-1752223145))
        Me.TxtCustDateTo.TabIndex = 1
        '
        'TxtCustDateFrom
        '
        Me.TxtCustDateFrom.Location = New System.Drawing.Point([Module].u(Of Integer)(32367108), [Module].r(Of Integer)(783583916))
        Me.TxtCustDateFrom.Name = [Module].w(Of String)(-932606331)
        Me.TxtCustDateFrom.ShowCheckBox = True
        Me.TxtCustDateFrom.Size = New System.Drawing.Size([Module].v(Of Integer)(2076115025), [Module].u(Of Integer)(1944479049))
        Me.TxtCustDateFrom.TabIndex = 0
        '
        'CustomerCodeLabel
        '
        Me.CustomerCodeLabel.AutoSize = True
        Me.CustomerCodeLabel.Location = New System.Drawing.Point(7, [Module].t(Of Integer)(-781889447))
        Me.CustomerCodeLabel.Name = [Module].w(Of String)(956450860)
        Me.CustomerCodeLabel.Size = New System.Drawing.Size([Module].r(Of Integer)(1963788599), [Module].r(Of Integer)(152410736))
        Me.CustomerCodeLabel.TabIndex = 0
        Me.CustomerCodeLabel.Text = [Module].v(Of String)(-238758531)
        '
        'CustomerNameLabel
        '
        Me.CustomerNameLabel.AutoSize = True
        Me.CustomerNameLabel.Location = New System.Drawing.Point([Module].s(Of Integer)(-1088760288), [Module].s(Of Integer)(-306608775))
        Me.CustomerNameLabel.Name = [Module].y(Of String)(2033010501)
        Me.CustomerNameLabel.Size = New System.Drawing.Size([Module].r(Of Integer)(-77106784), [Module].t(Of Integer)(740696503))
        Me.CustomerNameLabel.TabIndex = 2
        Me.CustomerNameLabel.Text = [Module].y(Of String)(-999800334)
        '
        'CustomerAddressLabel
        '
        Me.CustomerAddressLabel.AutoSize = True
        Me.CustomerAddressLabel.Location = New System.Drawing.Point(7, [Module].u(Of Integer)(-761759033))
        Me.CustomerAddressLabel.Name = [Module].t(Of String)(-628716863)
        Me.CustomerAddressLabel.Size = New System.Drawing.Size([Module].t(Of Integer)(-1370626432), [Module].x(Of Integer)(1540746182))
        Me.CustomerAddressLabel.TabIndex = 0
        Me.CustomerAddressLabel.Text = [Module].y(Of String)(-471621843)
        '
        'ProductTab
        '
        Me.ProductTab.Controls.Add(Me.ProductGroup)
        Me.ProductTab.Controls.Add(Me.CustomerSearchGroup)
        Me.ProductTab.Location = New System.Drawing.Point(4, [Module].s(Of Integer)(1611117272))
        Me.ProductTab.Name = [Module].v(Of String)(1771975810)
        Me.ProductTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ProductTab.Size = New System.Drawing.Size([Module].w(Of Integer)(-113911526), [Module].w(Of Integer)(1370816273))
        Me.ProductTab.TabIndex = 2
        Me.ProductTab.Text = [Module].w(Of String)(1814654837)
        Me.ProductTab.UseVisualStyleBackColor = True
        '
        'ProductGroup
        '
        Me.ProductGroup.Controls.Add(Me.Panel7)
        Me.ProductGroup.Controls.Add(Me.Label18)
        Me.ProductGroup.Controls.Add(Me.ExcludeEmptyDescriptionCheck)
        Me.ProductGroup.Controls.Add(Me.ExcludeEmptyIdCheck)
        Me.ProductGroup.Controls.Add(Me.ProductClearButton)
        Me.ProductGroup.Controls.Add(Me.ProductSelectButton)
        Me.ProductGroup.Location = New System.Drawing.Point([Module].v(Of Integer)(627306998), [Module].t(Of Integer)(-330202077))
        Me.ProductGroup.Name = [Module].t(Of String)(-1867128030)
        Me.ProductGroup.Size = New System.Drawing.Size([Module].w(Of Integer)(-1631939917), [Module].v(Of Integer)(1672010822))
        Me.ProductGroup.TabIndex = 1
        Me.ProductGroup.TabStop = False
        Me.ProductGroup.Text = [Module].r(Of String)(-454436559)
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.LstProduct)
        Me.Panel7.Location = New System.Drawing.Point([Module].t(Of Integer)(-1979660812), [Module].t(Of Integer)(829513079))
        Me.Panel7.Name = [Module].r(Of String)(-2099200717)
        Me.Panel7.Size = New System.Drawing.Size([Module].u(Of Integer)(-1322778894), [Module].y(Of Integer)(-6330880))
        Me.Panel7.TabIndex = 5
        '
        'LstProduct
        '
        Me.LstProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstProduct.FormattingEnabled = True
        Me.LstProduct.ItemHeight = [Module].u(Of Integer)(-238328240)
        Me.LstProduct.Location = New System.Drawing.Point(0, 0)
        Me.LstProduct.Name = [Module].v(Of String)(1667213085)
        Me.LstProduct.Size = New System.Drawing.Size([Module].v(Of Integer)(-1188478759), [Module].v(Of Integer)(235419787))
        Me.LstProduct.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, [Module].y(Of Integer)(-971037724))
        Me.Label18.Name = [Module].s(Of String)(-1644958798)
        Me.Label18.Size = New System.Drawing.Size([Module].s(Of Integer)(-1837934692), [Module].t(Of Integer)(740696503))
        Me.Label18.TabIndex = 0
        Me.Label18.Text = [Module].s(Of String)(955825090)
        '
        'ExcludeEmptyDescriptionCheck
        '
        Me.ExcludeEmptyDescriptionCheck.AutoSize = True
        Me.ExcludeEmptyDescriptionCheck.Location = New System.Drawing.Point([Module].u(Of Integer)(-683748825), [Module].y(Of Integer)(-1942985347))
        Me.ExcludeEmptyDescriptionCheck.Name = [Module].w(Of String)(1344334542)
        Me.ExcludeEmptyDescriptionCheck.Size = New System.Drawing.Size([Module].w(Of Integer)(8543406), [Module].y(Of Integer)(1316487616))
        Me.ExcludeEmptyDescriptionCheck.TabIndex = 4
        Me.ExcludeEmptyDescriptionCheck.Text = [Module].y(Of String)(734476634)
        Me.ExcludeEmptyDescriptionCheck.UseVisualStyleBackColor = True
        '
        'ExcludeEmptyIdCheck
        '
        Me.ExcludeEmptyIdCheck.AutoSize = True
        Me.ExcludeEmptyIdCheck.Location = New System.Drawing.Point([Module].s(Of Integer)(-718201855), [Module].u(Of Integer)(-546955595))
        Me.ExcludeEmptyIdCheck.Name = [Module].w(Of String)(-1254905964)
        Me.ExcludeEmptyIdCheck.Size = New System.Drawing.Size([Module].s(Of Integer)(381487656), [Module].r(Of Integer)(-77106784))
        Me.ExcludeEmptyIdCheck.TabIndex = 3
        Me.ExcludeEmptyIdCheck.Text = [Module].x(Of String)(482211949)
        Me.ExcludeEmptyIdCheck.UseVisualStyleBackColor = True
        '
        'ProductClearButton
        '
        Me.ProductClearButton.Location = New System.Drawing.Point([Module].w(Of Integer)(-1924806389), [Module].y(Of Integer)(-1013010969))
        Me.ProductClearButton.Name = [Module].x(Of String)(1592334751)
        Me.ProductClearButton.Size = New System.Drawing.Size([Module].v(Of Integer)(-1095880193), [Module].t(Of Integer)(-1288150682))
        Me.ProductClearButton.TabIndex = 2
        Me.ProductClearButton.Text = [Module].y(Of String)(-663336583)
        Me.ProductClearButton.UseVisualStyleBackColor = True
        '
        'ProductSelectButton
        '
        Me.ProductSelectButton.Location = New System.Drawing.Point([Module].y(Of Integer)(-2060383157), [Module].v(Of Integer)(1149500411))
        Me.ProductSelectButton.Name = [Module].y(Of String)(-77529604)
        Me.ProductSelectButton.Size = New System.Drawing.Size([Module].t(Of Integer)(286459299), [Module].x(Of Integer)(1253350455))
        Me.ProductSelectButton.TabIndex = 1
        Me.ProductSelectButton.Text = [Module].x(Of String)(-103916305)
        Me.ProductSelectButton.UseVisualStyleBackColor = True
        '
        'CustomerSearchGroup
        '
        Me.CustomerSearchGroup.Controls.Add(Me.TxtProductDateTo)
        Me.CustomerSearchGroup.Controls.Add(Me.TxtProductDateFrom)
        Me.CustomerSearchGroup.Controls.Add(Me.ProductCodeLabel)
        Me.CustomerSearchGroup.Controls.Add(Me.ProductNameLabel)
        Me.CustomerSearchGroup.Controls.Add(Me.CustomerFilterLabel)
        Me.CustomerSearchGroup.Location = New System.Drawing.Point(6, [Module].w(Of Integer)(1762281661))
        Me.CustomerSearchGroup.Name = [Module].x(Of String)(705457667)
        Me.CustomerSearchGroup.Size = New System.Drawing.Size([Module].v(Of Integer)(1435497793), [Module].y(Of Integer)(2023221846))
        Me.CustomerSearchGroup.TabIndex = 0
        Me.CustomerSearchGroup.TabStop = False
        Me.CustomerSearchGroup.Text = [Module].y(Of String)(209902020)
        '
        'TxtProductDateTo
        '
        Me.TxtProductDateTo.Location = New System.Drawing.Point([Module].u(Of Integer)(58539328), [Module].t(Of Integer)(1349730883))
        Me.TxtProductDateTo.Name = [Module].r(Of String)(-1875421135)
        Me.TxtProductDateTo.ShowCheckBox = True
        Me.TxtProductDateTo.Size = New System.Drawing.Size([Module].v(Of Integer)(-220898474), [Module].r(Of Integer)(-16858435))
        Me.TxtProductDateTo.TabIndex = 1
        '
        'TxtProductDateFrom
        '
        Me.TxtProductDateFrom.Location = New System.Drawing.Point([Module].t(Of Integer)(-559848007), [Module].x(Of Integer)(2064740730))
        Me.TxtProductDateFrom.Name = [Module].w(Of String)(-1578711884)
        Me.TxtProductDateFrom.ShowCheckBox = True
        Me.TxtProductDateFrom.Size = New System.Drawing.Size([Module].t(Of Integer)(-1288173188), [Module].v(Of Integer)(261773370))
        Me.TxtProductDateFrom.TabIndex = 0
        '
        'ProductCodeLabel
        '
        Me.ProductCodeLabel.AutoSize = True
        Me.ProductCodeLabel.Location = New System.Drawing.Point([Module].w(Of Integer)(-823402262), [Module].u(Of Integer)(-761759033))
        Me.ProductCodeLabel.Name = [Module].w(Of String)(-1628174779)
        Me.ProductCodeLabel.Size = New System.Drawing.Size([Module].t(Of Integer)(1183515719), [Module].r(Of Integer)(152410736))
        Me.ProductCodeLabel.TabIndex = 2
        Me.ProductCodeLabel.Text = [Module].v(Of String)(-343186647)
        '
        'ProductNameLabel
        '
        Me.ProductNameLabel.AutoSize = True
        Me.ProductNameLabel.Location = New System.Drawing.Point(7, [Module].u(Of Integer)(-761759033))
        Me.ProductNameLabel.Name = [Module].y(Of String)(-1374170584)
        Me.ProductNameLabel.Size = New System.Drawing.Size([Module].v(Of Integer)(992840626), [Module].s(Of Integer)(-717697996))
        Me.ProductNameLabel.TabIndex = 0
        Me.ProductNameLabel.Text = [Module].s(Of String)(24198211)
        '
        'CustomerFilterLabel
        '
        Me.CustomerFilterLabel.AutoSize = True
        Me.CustomerFilterLabel.Location = New System.Drawing.Point(7, [Module].w(Of Integer)(-869404580))
        Me.CustomerFilterLabel.Name = [Module].u(Of String)(-939912507)
        Me.CustomerFilterLabel.Size = New System.Drawing.Size([Module].s(Of Integer)(-1762637633), [Module].x(Of Integer)(1540746182))
        Me.CustomerFilterLabel.TabIndex = 0
        Me.CustomerFilterLabel.Text = [Module].v(Of String)(-1870562315)
        '
        'SalesRepTab
        '
        Me.SalesRepTab.Controls.Add(Me.SalesRepFilterGroup)
        Me.SalesRepTab.Controls.Add(Me.SalesRepGroup)
        Me.SalesRepTab.Location = New System.Drawing.Point(4, [Module].y(Of Integer)(-295613980))
        Me.SalesRepTab.Name = [Module].t(Of String)(-109818988)
        Me.SalesRepTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SalesRepTab.Size = New System.Drawing.Size([Module].v(Of Integer)(-1279879777), [Module].x(Of Integer)(-528687619))
        Me.SalesRepTab.TabIndex = 3
        Me.SalesRepTab.Text = [Module].y(Of String)(2081331812)
        Me.SalesRepTab.UseVisualStyleBackColor = True
        '
        'SalesRepFilterGroup
        '
        Me.SalesRepFilterGroup.Controls.Add(Me.Panel8)
        Me.SalesRepFilterGroup.Controls.Add(Me.SalesRepClearButton)
        Me.SalesRepFilterGroup.Controls.Add(Me.SalesRepSelectButton)
        Me.SalesRepFilterGroup.Controls.Add(Me.SalesRepIdLabel)
        Me.SalesRepFilterGroup.Location = New System.Drawing.Point([Module].s(Of Integer)(1195997179), [Module].t(Of Integer)(-330202077))
        Me.SalesRepFilterGroup.Name = [Module].v(Of String)(2007291291)
        Me.SalesRepFilterGroup.Size = New System.Drawing.Size([Module].r(Of Integer)(933949431), [Module].t(Of Integer)(881514604))
        Me.SalesRepFilterGroup.TabIndex = 1
        Me.SalesRepFilterGroup.TabStop = False
        Me.SalesRepFilterGroup.Text = [Module].x(Of String)(-1596761043)
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.LstSalesRep)
        Me.Panel8.Location = New System.Drawing.Point([Module].y(Of Integer)(1370371741), [Module].v(Of Integer)(1149500411))
        Me.Panel8.Name = [Module].u(Of String)(2052939105)
        Me.Panel8.Size = New System.Drawing.Size([Module].x(Of Integer)(-622596728), [Module].x(Of Integer)(1796147812))
        Me.Panel8.TabIndex = 3
        '
        'LstSalesRep
        '
        Me.LstSalesRep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstSalesRep.FormattingEnabled = True
        Me.LstSalesRep.ItemHeight = [Module].s(Of Integer)(-717697996)
        Me.LstSalesRep.Location = New System.Drawing.Point(0, 0)
        Me.LstSalesRep.Name = [Module].v(Of String)(-800086071)
        Me.LstSalesRep.Size = New System.Drawing.Size([Module].u(Of Integer)(-1322778894), [Module].w(Of Integer)(-1269500836))
        Me.LstSalesRep.TabIndex = 0
        '
        'SalesRepClearButton
        '
        Me.SalesRepClearButton.Location = New System.Drawing.Point([Module].v(Of Integer)(573895392), [Module].t(Of Integer)(1380182602))
        Me.SalesRepClearButton.Name = [Module].u(Of String)(36406270)
        Me.SalesRepClearButton.Size = New System.Drawing.Size([Module].u(Of Integer)(-132238084), [Module].w(Of Integer)(-1665485085))
        Me.SalesRepClearButton.TabIndex = 2
        Me.SalesRepClearButton.Text = [Module].u(Of String)(-1300064431)
        Me.SalesRepClearButton.UseVisualStyleBackColor = True
        '
        'SalesRepSelectButton
        '
        Me.SalesRepSelectButton.Location = New System.Drawing.Point([Module].y(Of Integer)(-2060383157), [Module].u(Of Integer)(1232655504))
        Me.SalesRepSelectButton.Name = [Module].y(Of String)(1277062247)
        Me.SalesRepSelectButton.Size = New System.Drawing.Size([Module].t(Of Integer)(286459299), [Module].x(Of Integer)(1253350455))
        Me.SalesRepSelectButton.TabIndex = 1
        Me.SalesRepSelectButton.Text = [Module].x(Of String)(-103916305)
        Me.SalesRepSelectButton.UseVisualStyleBackColor = True
        '
        'SalesRepIdLabel
        '
        Me.SalesRepIdLabel.AutoSize = True
        Me.SalesRepIdLabel.Location = New System.Drawing.Point(6, [Module].u(Of Integer)(-485236028))
        Me.SalesRepIdLabel.Name = [Module].y(Of String)(1141942796)
        Me.SalesRepIdLabel.Size = New System.Drawing.Size([Module].r(Of Integer)(455676529), [Module].t(Of Integer)(740696503))
        Me.SalesRepIdLabel.TabIndex = 0
        Me.SalesRepIdLabel.Text = [Module].t(Of String)(-1225114603)
        '
        'SalesRepGroup
        '
        Me.SalesRepGroup.Controls.Add(Me.TxtSalesRepDateTo)
        Me.SalesRepGroup.Controls.Add(Me.TxtSalesRepDateFrom)
        Me.SalesRepGroup.Controls.Add(Me.ProductDescriptionLabel)
        Me.SalesRepGroup.Controls.Add(Me.ProductIdLabel)
        Me.SalesRepGroup.Controls.Add(Me.SalesRepNameLabel)
        Me.SalesRepGroup.Location = New System.Drawing.Point(6, [Module].r(Of Integer)(-487369351))
        Me.SalesRepGroup.Name = [Module].x(Of String)(1320527124)
        Me.SalesRepGroup.Size = New System.Drawing.Size([Module].x(Of Integer)(-1145174176), [Module].y(Of Integer)(2023221846))
        Me.SalesRepGroup.TabIndex = 0
        Me.SalesRepGroup.TabStop = False
        Me.SalesRepGroup.Text = [Module].r(Of String)(-730219692)
        '
        'TxtSalesRepDateTo
        '
        Me.TxtSalesRepDateTo.Location = New System.Drawing.Point([Module].v(Of Integer)(992417962), [Module].y(Of Integer)(938050620))
        Me.TxtSalesRepDateTo.Name = [Module].w(Of String)(-416283718)
        Me.TxtSalesRepDateTo.ShowCheckBox = True
        Me.TxtSalesRepDateTo.Size = New System.Drawing.Size([Module].y(Of Integer)(753039354), [Module].x(Of Integer)(-1941413739))
        Me.TxtSalesRepDateTo.TabIndex = 1
        '
        'TxtSalesRepDateFrom
        '
        Me.TxtSalesRepDateFrom.Location = New System.Drawing.Point([Module].u(Of Integer)(-1085380226), [Module].v(Of Integer)(-1122004833))
        Me.TxtSalesRepDateFrom.Name = [Module].x(Of String)(-782536568)
        Me.TxtSalesRepDateFrom.ShowCheckBox = True
        Me.TxtSalesRepDateFrom.Size = New System.Drawing.Size([Module].s(Of Integer)(257875650), [Module].x(Of Integer)(-1941413739))
        Me.TxtSalesRepDateFrom.TabIndex = 0
        '
        'ProductDescriptionLabel
        '
        Me.ProductDescriptionLabel.AutoSize = True
        Me.ProductDescriptionLabel.Location = New System.Drawing.Point([Module].t(Of Integer)(-1496325577), [Module].x(Of Integer)(1383286267))
        Me.ProductDescriptionLabel.Name = [Module].t(Of String)(1042291678)
        Me.ProductDescriptionLabel.Size = New System.Drawing.Size([Module].s(Of Integer)(-1907578268), [Module].v(Of Integer)(-1265619909))
        Me.ProductDescriptionLabel.TabIndex = 3
        Me.ProductDescriptionLabel.Text = [Module].v(Of String)(-343186647)
        '
        'ProductIdLabel
        '
        Me.ProductIdLabel.AutoSize = True
        Me.ProductIdLabel.Location = New System.Drawing.Point(7, [Module].x(Of Integer)(1383286267))
        Me.ProductIdLabel.Name = [Module].r(Of String)(1175258536)
        Me.ProductIdLabel.Size = New System.Drawing.Size([Module].w(Of Integer)(-1600593615), [Module].x(Of Integer)(1540746182))
        Me.ProductIdLabel.TabIndex = 1
        Me.ProductIdLabel.Text = [Module].y(Of String)(-471621843)
        '
        'SalesRepNameLabel
        '
        Me.SalesRepNameLabel.AutoSize = True
        Me.SalesRepNameLabel.Location = New System.Drawing.Point(7, [Module].w(Of Integer)(-869404580))
        Me.SalesRepNameLabel.Name = [Module].s(Of String)(2065873572)
        Me.SalesRepNameLabel.Size = New System.Drawing.Size([Module].u(Of Integer)(-948720989), [Module].r(Of Integer)(152410736))
        Me.SalesRepNameLabel.TabIndex = 0
        Me.SalesRepNameLabel.Text = [Module].s(Of String)(1833483539)
        '
        'TpCustomerStatement
        '
        Me.TpCustomerStatement.Controls.Add(Me.CustomerGroup)
        Me.TpCustomerStatement.Controls.Add(Me.OutputGroup)
        Me.TpCustomerStatement.Controls.Add(Me.ReportOptionsGroup)
        Me.TpCustomerStatement.Location = New System.Drawing.Point(4, [Module].t(Of Integer)(1947347275))
        Me.TpCustomerStatement.Name = [Module].t(Of String)(255601640)
        Me.TpCustomerStatement.Size = New System.Drawing.Size([Module].w(Of Integer)(-113911526), [Module].s(Of Integer)(103639279))
        Me.TpCustomerStatement.TabIndex = 6
        Me.TpCustomerStatement.Text = [Module].v(Of String)(-1216636209)
        Me.TpCustomerStatement.UseVisualStyleBackColor = True
        '
        'CustomerGroup
        '
        Me.CustomerGroup.Controls.Add(Me.CustomerPanel)
        Me.CustomerGroup.Controls.Add(Me.CustomerLabel)
        Me.CustomerGroup.Controls.Add(Me.ClearCustomerButton)
        Me.CustomerGroup.Controls.Add(Me.SelectCustomerButton)
        Me.CustomerGroup.Location = New System.Drawing.Point([Module].x(Of Integer)(598002995), [Module].r(Of Integer)(302079936))
        Me.CustomerGroup.Name = [Module].x(Of String)(-882114077)
        Me.CustomerGroup.Size = New System.Drawing.Size([Module].v(Of Integer)(-1553994776), [Module].x(Of Integer)(-161772477))
        Me.CustomerGroup.TabIndex = 5
        Me.CustomerGroup.TabStop = False
        Me.CustomerGroup.Text = [Module].u(Of String)(-385092762)
        '
        'CustomerPanel
        '
        Me.CustomerPanel.Controls.Add(Me.CustomerList)
        Me.CustomerPanel.Location = New System.Drawing.Point([Module].y(Of Integer)(1370371741), [Module].s(Of Integer)(937743786))
        Me.CustomerPanel.Name = [Module].r(Of String)(-1465158568)
        Me.CustomerPanel.Size = New System.Drawing.Size([Module].r(Of Integer)(-184103558), [Module].y(Of Integer)(-1530063832))
        Me.CustomerPanel.TabIndex = 3
        '
        'CustomerList
        '
        Me.CustomerList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerList.FormattingEnabled = True
        Me.CustomerList.ItemHeight = [Module].w(Of Integer)(-1588991322)
        Me.CustomerList.Location = New System.Drawing.Point(0, 0)
        Me.CustomerList.Name = [Module].w(Of String)(-1797445737)
        Me.CustomerList.Size = New System.Drawing.Size([Module].x(Of Integer)(-622596728), [Module].w(Of Integer)(-443987170))
        Me.CustomerList.TabIndex = 0
        '
        'CustomerLabel
        '
        Me.CustomerLabel.AutoSize = True
        Me.CustomerLabel.Location = New System.Drawing.Point(7, [Module].s(Of Integer)(1611117272))
        Me.CustomerLabel.Name = [Module].s(Of String)(-405196485)
        Me.CustomerLabel.Size = New System.Drawing.Size([Module].w(Of Integer)(1768103382), [Module].r(Of Integer)(152410736))
        Me.CustomerLabel.TabIndex = 0
        Me.CustomerLabel.Text = [Module].r(Of String)(-1439337847)
        '
        'ClearCustomerButton
        '
        Me.ClearCustomerButton.Location = New System.Drawing.Point([Module].s(Of Integer)(1343457109), [Module].w(Of Integer)(-1385727193))
        Me.ClearCustomerButton.Name = [Module].r(Of String)(-1333185994)
        Me.ClearCustomerButton.Size = New System.Drawing.Size([Module].r(Of Integer)(1426232972), [Module].x(Of Integer)(1253350455))
        Me.ClearCustomerButton.TabIndex = 1
        Me.ClearCustomerButton.Text = [Module].w(Of String)(1044588065)
        Me.ClearCustomerButton.UseVisualStyleBackColor = True
        '
        'SelectCustomerButton
        '
        Me.SelectCustomerButton.Location = New System.Drawing.Point([Module].w(Of Integer)(-1924806389), [Module].s(Of Integer)(937743786))
        Me.SelectCustomerButton.Name = [Module].x(Of String)(-1401857325)
        Me.SelectCustomerButton.Size = New System.Drawing.Size([Module].w(Of Integer)(-447406598), [Module].s(Of Integer)(-1082880531))
        Me.SelectCustomerButton.TabIndex = 0
        Me.SelectCustomerButton.Text = [Module].r(Of String)(2092483695)
        Me.SelectCustomerButton.UseVisualStyleBackColor = True
        '
        'OutputGroup
        '
        Me.OutputGroup.Controls.Add(Me.CalculateBalanceForwardCheckBox)
        Me.OutputGroup.Controls.Add(Me.PdfCustomerCheckBox)
        Me.OutputGroup.Controls.Add(Me.ExcelCustomerCheckBox)
        Me.OutputGroup.Controls.Add(Me.EmailCustomerCheckBox)
        Me.OutputGroup.Controls.Add(Me.OutputPanel)
        Me.OutputGroup.Controls.Add(Me.FolderTextBox)
        Me.OutputGroup.Controls.Add(Me.SaveToButton)
        Me.OutputGroup.Controls.Add(Me.ShowPaymentInternalIdCheckBox)
        Me.OutputGroup.Location = New System.Drawing.Point([Module].u(Of Integer)(-1023526666), [Module].u(Of Integer)(-1150199851))
        Me.OutputGroup.Name = [Module].r(Of String)(-1327448056)
        Me.OutputGroup.Size = New System.Drawing.Size([Module].v(Of Integer)(-1853952639), [Module].r(Of Integer)(-412414048))
        Me.OutputGroup.TabIndex = 0
        Me.OutputGroup.TabStop = False
        Me.OutputGroup.Text = [Module].s(Of String)(850911384)
        '
        'CalculateBalanceForwardCheckBox
        '
        Me.CalculateBalanceForwardCheckBox.AutoSize = True
        Me.CalculateBalanceForwardCheckBox.Location = New System.Drawing.Point(8, [Module].w(Of Integer)(-1136053892))
        Me.CalculateBalanceForwardCheckBox.Name = [Module].s(Of String)(-546277005)
        Me.CalculateBalanceForwardCheckBox.Size = New System.Drawing.Size([Module].y(Of Integer)(-1823198756), [Module].v(Of Integer)(170389963))
        Me.CalculateBalanceForwardCheckBox.TabIndex = 0
        Me.CalculateBalanceForwardCheckBox.Text = [Module].t(Of String)(1417844124)
        Me.CalculateBalanceForwardCheckBox.UseVisualStyleBackColor = True
        '
        'PdfCustomerCheckBox
        '
        Me.PdfCustomerCheckBox.AutoSize = True
        Me.PdfCustomerCheckBox.Location = New System.Drawing.Point([Module].r(Of Integer)(-435727909), [Module].r(Of Integer)(-670621258))
        Me.PdfCustomerCheckBox.Name = [Module].y(Of String)(179980141)
        Me.PdfCustomerCheckBox.Size = New System.Drawing.Size([Module].y(Of Integer)(1727946088), [Module].v(Of Integer)(170389963))
        Me.PdfCustomerCheckBox.TabIndex = 3
        Me.PdfCustomerCheckBox.Text = [Module].t(Of String)(-339476171)
        Me.PdfCustomerCheckBox.UseVisualStyleBackColor = True
        '
        'ExcelCustomerCheckBox
        '
        Me.ExcelCustomerCheckBox.AutoSize = True
        Me.ExcelCustomerCheckBox.Location = New System.Drawing.Point([Module].t(Of Integer)(-435502550), [Module].x(Of Integer)(-570002213))
        Me.ExcelCustomerCheckBox.Name = [Module].u(Of String)(-2093475174)
        Me.ExcelCustomerCheckBox.Size = New System.Drawing.Size([Module].w(Of Integer)(1170523569), [Module].v(Of Integer)(170389963))
        Me.ExcelCustomerCheckBox.TabIndex = 2
        Me.ExcelCustomerCheckBox.Text = [Module].t(Of String)(1677953026)
        Me.ExcelCustomerCheckBox.UseVisualStyleBackColor = True
        '
        'EmailCustomerCheckBox
        '
        Me.EmailCustomerCheckBox.AutoSize = True
        Me.EmailCustomerCheckBox.Location = New System.Drawing.Point([Module].s(Of Integer)(-718201855), [Module].r(Of Integer)(1825381772))
        Me.EmailCustomerCheckBox.Name = [Module].w(Of String)(-1749530278)
        Me.EmailCustomerCheckBox.Size = New System.Drawing.Size([Module].s(Of Integer)(1137045676), [Module].u(Of Integer)(-1520919232))
        Me.EmailCustomerCheckBox.TabIndex = 4
        Me.EmailCustomerCheckBox.Text = [Module].v(Of String)(1314776999)
        Me.EmailCustomerCheckBox.UseVisualStyleBackColor = True
        '
        'OutputPanel
        '
        Me.OutputPanel.Controls.Add(Me.MiscLabel)
        Me.OutputPanel.Location = New System.Drawing.Point(6, [Module].t(Of Integer)(-1288150682))
        Me.OutputPanel.Name = [Module].x(Of String)(-454862838)
        Me.OutputPanel.Size = New System.Drawing.Size([Module].v(Of Integer)(1344149608), [Module].s(Of Integer)(-1445039912))
        Me.OutputPanel.TabIndex = 4
        '
        'MiscLabel
        '
        Me.MiscLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MiscLabel.Location = New System.Drawing.Point(0, 0)
        Me.MiscLabel.Name = [Module].y(Of String)(-2108793320)
        Me.MiscLabel.Size = New System.Drawing.Size([Module].x(Of Integer)(195879047), [Module].t(Of Integer)(87253835))
        Me.MiscLabel.TabIndex = 0
        Me.MiscLabel.Text = [Module].v(Of String)(87640970)
        '
        'FolderTextBox
        '
        Me.FolderTextBox.Location = New System.Drawing.Point([Module].v(Of Integer)(91822322), [Module].s(Of Integer)(1419484301))
        Me.FolderTextBox.Name = [Module].s(Of String)(744989960)
        Me.FolderTextBox.ReadOnly = True
        Me.FolderTextBox.Size = New System.Drawing.Size([Module].v(Of Integer)(2022985195), [Module].w(Of Integer)(2072979001))
        Me.FolderTextBox.TabIndex = 6
        '
        'SaveToButton
        '
        Me.SaveToButton.Location = New System.Drawing.Point(6, [Module].v(Of Integer)(535677037))
        Me.SaveToButton.Name = [Module].r(Of String)(-980302807)
        Me.SaveToButton.Size = New System.Drawing.Size([Module].w(Of Integer)(902815973), [Module].y(Of Integer)(-2054960829))
        Me.SaveToButton.TabIndex = 5
        Me.SaveToButton.Text = [Module].x(Of String)(-551606147)
        Me.SaveToButton.UseVisualStyleBackColor = True
        '
        'ShowPaymentInternalIdCheckBox
        '
        Me.ShowPaymentInternalIdCheckBox.AutoSize = True
        Me.ShowPaymentInternalIdCheckBox.Location = New System.Drawing.Point([Module].x(Of Integer)(598002995), [Module].x(Of Integer)(860708819))
        Me.ShowPaymentInternalIdCheckBox.Name = [Module].x(Of String)(2051361393)
        Me.ShowPaymentInternalIdCheckBox.Size = New System.Drawing.Size([Module].x(Of Integer)(-1066691352), [Module].u(Of Integer)(-1520919232))
        Me.ShowPaymentInternalIdCheckBox.TabIndex = 1
        Me.ShowPaymentInternalIdCheckBox.Text = [Module].x(Of String)(489297449)
        Me.ShowPaymentInternalIdCheckBox.UseVisualStyleBackColor = True
        '
        'ReportOptionsGroup
        '
        Me.ReportOptionsGroup.Controls.Add(Me.DateToPicker)
        Me.ReportOptionsGroup.Controls.Add(Me.DateFromPicker)
        Me.ReportOptionsGroup.Controls.Add(Me.DatePanel)
        Me.ReportOptionsGroup.Controls.Add(Me.FilterLabelTwo)
        Me.ReportOptionsGroup.Controls.Add(Me.FilterLabelThree)
        Me.ReportOptionsGroup.Location = New System.Drawing.Point(6, [Module].t(Of Integer)(-1979660812))
        Me.ReportOptionsGroup.Name = [Module].w(Of String)(-1912613810)
        Me.ReportOptionsGroup.Size = New System.Drawing.Size([Module].t(Of Integer)(-652500587), [Module].v(Of Integer)(-247604277))
        Me.ReportOptionsGroup.TabIndex = 3
        Me.ReportOptionsGroup.TabStop = False
        Me.ReportOptionsGroup.Text = [Module].r(Of String)(-730219692)
        '
        'DateToPicker
        '
        Me.DateToPicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateToPicker.Location = New System.Drawing.Point([Module].r(Of Integer)(1483612352), [Module].x(Of Integer)(1536276188))
        Me.DateToPicker.Name = [Module].s(Of String)(-1479919320)
        Me.DateToPicker.ShowCheckBox = True
        Me.DateToPicker.Size = New System.Drawing.Size([Module].w(Of Integer)(-154988129), [Module].y(Of Integer)(1573997361))
        Me.DateToPicker.TabIndex = 1
        '
        'DateFromPicker
        '
        Me.DateFromPicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateFromPicker.Location = New System.Drawing.Point([Module].y(Of Integer)(-2001076704), [Module].v(Of Integer)(340112068))
        Me.DateFromPicker.Name = [Module].u(Of String)(-598942336)
        Me.DateFromPicker.ShowCheckBox = True
        Me.DateFromPicker.Size = New System.Drawing.Size([Module].t(Of Integer)(1962545002), [Module].y(Of Integer)(1573997361))
        Me.DateFromPicker.TabIndex = 0
        '
        'DatePanel
        '
        Me.DatePanel.Controls.Add(Me.FilterLabelOne)
        Me.DatePanel.Location = New System.Drawing.Point(7, [Module].r(Of Integer)(1343032871))
        Me.DatePanel.Name = [Module].t(Of String)(-386423040)
        Me.DatePanel.Size = New System.Drawing.Size([Module].y(Of Integer)(-543031296), [Module].y(Of Integer)(1031411748))
        Me.DatePanel.TabIndex = 4
        '
        'FilterLabelOne
        '
        Me.FilterLabelOne.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterLabelOne.Location = New System.Drawing.Point(0, 0)
        Me.FilterLabelOne.Name = [Module].t(Of String)(1736340389)
        Me.FilterLabelOne.Size = New System.Drawing.Size([Module].s(Of Integer)(1531396516), [Module].x(Of Integer)(-2101707854))
        Me.FilterLabelOne.TabIndex = 0
        Me.FilterLabelOne.Text = [Module].r(Of String)(-868413016)
        '
        'FilterLabelTwo
        '
        Me.FilterLabelTwo.AutoSize = True
        Me.FilterLabelTwo.Location = New System.Drawing.Point([Module].y(Of Integer)(1370371741), [Module].r(Of Integer)(-530041777))
        Me.FilterLabelTwo.Name = [Module].y(Of String)(-2134896400)
        Me.FilterLabelTwo.Size = New System.Drawing.Size([Module].x(Of Integer)(-1583381706), [Module].r(Of Integer)(152410736))
        Me.FilterLabelTwo.TabIndex = 3
        Me.FilterLabelTwo.Text = [Module].v(Of String)(-343186647)
        '
        'FilterLabelThree
        '
        Me.FilterLabelThree.AutoSize = True
        Me.FilterLabelThree.Location = New System.Drawing.Point(7, [Module].t(Of Integer)(-1921295955))
        Me.FilterLabelThree.Name = [Module].r(Of String)(978358099)
        Me.FilterLabelThree.Size = New System.Drawing.Size([Module].s(Of Integer)(-1495481329), [Module].w(Of Integer)(-1588991322))
        Me.FilterLabelThree.TabIndex = 1
        Me.FilterLabelThree.Text = [Module].s(Of String)(24198211)
        '
        'AgingTab
        '
        Me.AgingTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.AgingTab.Controls.Add(Me.GroupBox11)
        Me.AgingTab.Controls.Add(Me.GroupBox10)
        Me.AgingTab.Controls.Add(Me.GroupBox9)
        Me.AgingTab.Location = New System.Drawing.Point(4, [Module].u(Of Integer)(-1120823100))
        Me.AgingTab.Name = [Module].u(Of String)(507149684)
        Me.AgingTab.Padding = New System.Windows.Forms.Padding(3)
        Me.AgingTab.Size = New System.Drawing.Size([Module].u(Of Integer)(-381530532), [Module].r(Of Integer)(-634531691))
        Me.AgingTab.TabIndex = 4
        Me.AgingTab.Text = [Module].s(Of String)(1160110053)
        Me.AgingTab.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Panel9)
        Me.GroupBox11.Controls.Add(Me.Label23)
        Me.GroupBox11.Controls.Add(Me.CmdAgCustClear)
        Me.GroupBox11.Controls.Add(Me.CmdAgCustSelect)
        Me.GroupBox11.Location = New System.Drawing.Point([Module].x(Of Integer)(598002995), [Module].r(Of Integer)(302079936))
        Me.GroupBox11.Name = [Module].s(Of String)(1390540167)
        Me.GroupBox11.Size = New System.Drawing.Size([Module].v(Of Integer)(-1553994776), [Module].r(Of Integer)(1741698859))
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = [Module].y(Of String)(780624086)
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.LstAgCustomer)
        Me.Panel9.Location = New System.Drawing.Point([Module].y(Of Integer)(1370371741), [Module].x(Of Integer)(-735964728))
        Me.Panel9.Name = [Module].r(Of String)(-1552193262)
        Me.Panel9.Size = New System.Drawing.Size([Module].v(Of Integer)(-1188478759), [Module].t(Of Integer)(1166998063))
        Me.Panel9.TabIndex = 3
        '
        'LstAgCustomer
        '
        Me.LstAgCustomer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstAgCustomer.FormattingEnabled = True
        Me.LstAgCustomer.ItemHeight = [Module].u(Of Integer)(-238328240)
        Me.LstAgCustomer.Location = New System.Drawing.Point(0, 0)
        Me.LstAgCustomer.Name = [Module].x(Of String)(-1790247661)
        Me.LstAgCustomer.Size = New System.Drawing.Size([Module].r(Of Integer)(-184103558), [Module].u(Of Integer)(-1188847256))
        Me.LstAgCustomer.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(7, [Module].s(Of Integer)(1611117272))
        Me.Label23.Name = [Module].u(Of String)(86947455)
        Me.Label23.Size = New System.Drawing.Size([Module].x(Of Integer)(-1858404042), [Module].x(Of Integer)(1540746182))
        Me.Label23.TabIndex = 0
        Me.Label23.Text = [Module].v(Of String)(648968510)
        '
        'CmdAgCustClear
        '
        Me.CmdAgCustClear.Location = New System.Drawing.Point([Module].t(Of Integer)(-1686651634), [Module].u(Of Integer)(203038423))
        Me.CmdAgCustClear.Name = [Module].x(Of String)(2016751790)
        Me.CmdAgCustClear.Size = New System.Drawing.Size([Module].r(Of Integer)(1426232972), [Module].x(Of Integer)(1253350455))
        Me.CmdAgCustClear.TabIndex = 1
        Me.CmdAgCustClear.Text = [Module].s(Of String)(-1978791041)
        Me.CmdAgCustClear.UseVisualStyleBackColor = True
        '
        'CmdAgCustSelect
        '
        Me.CmdAgCustSelect.Location = New System.Drawing.Point([Module].w(Of Integer)(-1924806389), [Module].w(Of Integer)(329336752))
        Me.CmdAgCustSelect.Name = [Module].v(Of String)(557602714)
        Me.CmdAgCustSelect.Size = New System.Drawing.Size([Module].w(Of Integer)(-447406598), [Module].y(Of Integer)(-2054960829))
        Me.CmdAgCustSelect.TabIndex = 0
        Me.CmdAgCustSelect.Text = [Module].v(Of String)(1406125184)
        Me.CmdAgCustSelect.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.PdfAgentCheckBox)
        Me.GroupBox10.Controls.Add(Me.ExcelAgentCheckBox)
        Me.GroupBox10.Controls.Add(Me.EmailAgentCheckBox)
        Me.GroupBox10.Controls.Add(Me.Panel3)
        Me.GroupBox10.Controls.Add(Me.TxtAgFolder)
        Me.GroupBox10.Controls.Add(Me.CmdAgSaveTo)
        Me.GroupBox10.Controls.Add(Me.ChkAgShowPaymentDetail)
        Me.GroupBox10.Controls.Add(Me.ChkAgPendingOnly)
        Me.GroupBox10.Location = New System.Drawing.Point([Module].y(Of Integer)(-1766925850), [Module].v(Of Integer)(-1513645490))
        Me.GroupBox10.Name = [Module].v(Of String)(1315375773)
        Me.GroupBox10.Size = New System.Drawing.Size([Module].u(Of Integer)(168176954), [Module].r(Of Integer)(-412414048))
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = [Module].w(Of String)(-209152158)
        '
        'PdfAgentCheckBox
        '
        Me.PdfAgentCheckBox.AutoSize = True
        Me.PdfAgentCheckBox.Location = New System.Drawing.Point([Module].y(Of Integer)(-11786233), [Module].r(Of Integer)(-670621258))
        Me.PdfAgentCheckBox.Name = [Module].y(Of String)(-1430873334)
        Me.PdfAgentCheckBox.Size = New System.Drawing.Size([Module].t(Of Integer)(1611080943), [Module].u(Of Integer)(-1520919232))
        Me.PdfAgentCheckBox.TabIndex = 3
        Me.PdfAgentCheckBox.Text = [Module].u(Of String)(-1163882126)
        Me.PdfAgentCheckBox.UseVisualStyleBackColor = True
        '
        'ExcelAgentCheckBox
        '
        Me.ExcelAgentCheckBox.AutoSize = True
        Me.ExcelAgentCheckBox.Location = New System.Drawing.Point([Module].w(Of Integer)(806985055), [Module].v(Of Integer)(588155260))
        Me.ExcelAgentCheckBox.Name = [Module].x(Of String)(-879279877)
        Me.ExcelAgentCheckBox.Size = New System.Drawing.Size([Module].x(Of Integer)(1243212061), [Module].t(Of Integer)(1183515719))
        Me.ExcelAgentCheckBox.TabIndex = 2
        Me.ExcelAgentCheckBox.Text = [Module].u(Of String)(618829031)
        Me.ExcelAgentCheckBox.UseVisualStyleBackColor = True
        '
        'EmailAgentCheckBox
        '
        Me.EmailAgentCheckBox.AutoSize = True
        Me.EmailAgentCheckBox.Location = New System.Drawing.Point([Module].x(Of Integer)(598002995), [Module].s(Of Integer)(808644848))
        Me.EmailAgentCheckBox.Name = [Module].s(Of String)(-1426958608)
        Me.EmailAgentCheckBox.Size = New System.Drawing.Size([Module].w(Of Integer)(-1958148130), [Module].v(Of Integer)(170389963))
        Me.EmailAgentCheckBox.TabIndex = 4
        Me.EmailAgentCheckBox.Text = [Module].s(Of String)(1625167704)
        Me.EmailAgentCheckBox.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LblAgMiscLabel)
        Me.Panel3.Location = New System.Drawing.Point(6, [Module].s(Of Integer)(-1082880531))
        Me.Panel3.Name = [Module].x(Of String)(688994791)
        Me.Panel3.Size = New System.Drawing.Size([Module].x(Of Integer)(-1731359309), [Module].s(Of Integer)(-1445039912))
        Me.Panel3.TabIndex = 4
        '
        'LblAgMiscLabel
        '
        Me.LblAgMiscLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblAgMiscLabel.Location = New System.Drawing.Point(0, 0)
        Me.LblAgMiscLabel.Name = [Module].x(Of String)(1495591442)
        Me.LblAgMiscLabel.Size = New System.Drawing.Size([Module].v(Of Integer)(1227786276), [Module].u(Of Integer)(-485236028))
        Me.LblAgMiscLabel.TabIndex = 0
        Me.LblAgMiscLabel.Text = [Module].t(Of String)(-862232556)
        '
        'TxtAgFolder
        '
        Me.TxtAgFolder.Location = New System.Drawing.Point([Module].u(Of Integer)(76737697), [Module].s(Of Integer)(1419484301))
        Me.TxtAgFolder.Name = [Module].s(Of String)(694044684)
        Me.TxtAgFolder.ReadOnly = True
        Me.TxtAgFolder.Size = New System.Drawing.Size([Module].x(Of Integer)(-681896234), [Module].x(Of Integer)(-1941413739))
        Me.TxtAgFolder.TabIndex = 6
        '
        'CmdAgSaveTo
        '
        Me.CmdAgSaveTo.Location = New System.Drawing.Point(6, [Module].r(Of Integer)(-532910746))
        Me.CmdAgSaveTo.Name = [Module].y(Of String)(-1986617948)
        Me.CmdAgSaveTo.Size = New System.Drawing.Size([Module].x(Of Integer)(1052778337), [Module].u(Of Integer)(-1514853109))
        Me.CmdAgSaveTo.TabIndex = 5
        Me.CmdAgSaveTo.Text = [Module].v(Of String)(322621842)
        Me.CmdAgSaveTo.UseVisualStyleBackColor = True
        '
        'ChkAgShowPaymentDetail
        '
        Me.ChkAgShowPaymentDetail.AutoSize = True
        Me.ChkAgShowPaymentDetail.Location = New System.Drawing.Point([Module].w(Of Integer)(806985055), [Module].s(Of Integer)(1971261217))
        Me.ChkAgShowPaymentDetail.Name = [Module].t(Of String)(-1595612393)
        Me.ChkAgShowPaymentDetail.Size = New System.Drawing.Size([Module].u(Of Integer)(-223334402), [Module].w(Of Integer)(1225115606))
        Me.ChkAgShowPaymentDetail.TabIndex = 1
        Me.ChkAgShowPaymentDetail.Text = [Module].r(Of String)(-527005705)
        Me.ChkAgShowPaymentDetail.UseVisualStyleBackColor = True
        '
        'ChkAgPendingOnly
        '
        Me.ChkAgPendingOnly.AutoSize = True
        Me.ChkAgPendingOnly.Location = New System.Drawing.Point(8, [Module].y(Of Integer)(1196808486))
        Me.ChkAgPendingOnly.Name = [Module].x(Of String)(1398848133)
        Me.ChkAgPendingOnly.Size = New System.Drawing.Size([Module].w(Of Integer)(-109230387), [Module].y(Of Integer)(1316487616))
        Me.ChkAgPendingOnly.TabIndex = 0
        Me.ChkAgPendingOnly.Text = [Module].v(Of String)(-1988052751)
        Me.ChkAgPendingOnly.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.TxtAgDateTo)
        Me.GroupBox9.Controls.Add(Me.TxtAgDateFrom)
        Me.GroupBox9.Controls.Add(Me.Panel2)
        Me.GroupBox9.Controls.Add(Me.Label17)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Location = New System.Drawing.Point(6, [Module].s(Of Integer)(523631411))
        Me.GroupBox9.Name = [Module].v(Of String)(793182360)
        Me.GroupBox9.Size = New System.Drawing.Size([Module].u(Of Integer)(-847027694), [Module].v(Of Integer)(-247604277))
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = [Module].s(Of String)(-1954772360)
        '
        'TxtAgDateTo
        '
        Me.TxtAgDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.TxtAgDateTo.Location = New System.Drawing.Point([Module].t(Of Integer)(1891520999), [Module].t(Of Integer)(708947361))
        Me.TxtAgDateTo.Name = [Module].w(Of String)(519675733)
        Me.TxtAgDateTo.ShowCheckBox = True
        Me.TxtAgDateTo.Size = New System.Drawing.Size([Module].s(Of Integer)(1499205057), [Module].w(Of Integer)(2072979001))
        Me.TxtAgDateTo.TabIndex = 1
        '
        'TxtAgDateFrom
        '
        Me.TxtAgDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.TxtAgDateFrom.Location = New System.Drawing.Point([Module].s(Of Integer)(1710992388), [Module].y(Of Integer)(-1013010969))
        Me.TxtAgDateFrom.Name = [Module].w(Of String)(-1124268167)
        Me.TxtAgDateFrom.ShowCheckBox = True
        Me.TxtAgDateFrom.Size = New System.Drawing.Size([Module].y(Of Integer)(644022983), [Module].u(Of Integer)(1944479049))
        Me.TxtAgDateFrom.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Location = New System.Drawing.Point(7, [Module].u(Of Integer)(-1514853109))
        Me.Panel2.Name = [Module].s(Of String)(-661938301)
        Me.Panel2.Size = New System.Drawing.Size([Module].x(Of Integer)(587265398), [Module].t(Of Integer)(176070411))
        Me.Panel2.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = [Module].s(Of String)(268736377)
        Me.Label15.Size = New System.Drawing.Size([Module].v(Of Integer)(1502183051), [Module].v(Of Integer)(-1370048025))
        Me.Label15.TabIndex = 0
        Me.Label15.Text = [Module].y(Of String)(-618867096)
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point([Module].u(Of Integer)(-1150199851), [Module].r(Of Integer)(-530041777))
        Me.Label17.Name = [Module].x(Of String)(-2043033785)
        Me.Label17.Size = New System.Drawing.Size([Module].u(Of Integer)(-1520919232), [Module].x(Of Integer)(1540746182))
        Me.Label17.TabIndex = 3
        Me.Label17.Text = [Module].t(Of String)(-560253947)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, [Module].r(Of Integer)(754894226))
        Me.Label16.Name = [Module].v(Of String)(-1778668189)
        Me.Label16.Size = New System.Drawing.Size([Module].t(Of Integer)(-1370626432), [Module].s(Of Integer)(-717697996))
        Me.Label16.TabIndex = 1
        Me.Label16.Text = [Module].t(Of String)(-330596764)
        '
        'PaymentTab
        '
        Me.PaymentTab.Controls.Add(Me.GroupBox14)
        Me.PaymentTab.Controls.Add(Me.GroupBox13)
        Me.PaymentTab.Controls.Add(Me.GroupBox12)
        Me.PaymentTab.Location = New System.Drawing.Point(4, [Module].y(Of Integer)(-295613980))
        Me.PaymentTab.Name = [Module].s(Of String)(1004754930)
        Me.PaymentTab.Padding = New System.Windows.Forms.Padding(3)
        Me.PaymentTab.Size = New System.Drawing.Size([Module].y(Of Integer)(513466172), [Module].x(Of Integer)(-528687619))
        Me.PaymentTab.TabIndex = 5
        Me.PaymentTab.Text = [Module].t(Of String)(1305006679)
        Me.PaymentTab.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Panel5)
        Me.GroupBox14.Controls.Add(Me.ChkPaymentExcludeCredit)
        Me.GroupBox14.Location = New System.Drawing.Point([Module].v(Of Integer)(1592175189), [Module].v(Of Integer)(-1513645490))
        Me.GroupBox14.Name = [Module].y(Of String)(2050839603)
        Me.GroupBox14.Size = New System.Drawing.Size([Module].x(Of Integer)(-322447101), [Module].u(Of Integer)(-758897441))
        Me.GroupBox14.TabIndex = 0
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = [Module].x(Of String)(-1759889358)
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Location = New System.Drawing.Point(6, [Module].u(Of Integer)(-79312239))
        Me.Panel5.Name = [Module].t(Of String)(400266998)
        Me.Panel5.Size = New System.Drawing.Size([Module].s(Of Integer)(-1763645351), [Module].u(Of Integer)(-432310183))
        Me.Panel5.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = [Module].w(Of String)(1871566869)
        Me.Label1.Size = New System.Drawing.Size([Module].t(Of Integer)(-613225726), [Module].r(Of Integer)(1497957197))
        Me.Label1.TabIndex = 0
        Me.Label1.Text = [Module].r(Of String)(-420853852)
        '
        'ChkPaymentExcludeCredit
        '
        Me.ChkPaymentExcludeCredit.AutoSize = True
        Me.ChkPaymentExcludeCredit.Location = New System.Drawing.Point([Module].r(Of Integer)(-435727909), [Module].v(Of Integer)(-1095880193))
        Me.ChkPaymentExcludeCredit.Name = [Module].y(Of String)(114185136)
        Me.ChkPaymentExcludeCredit.Size = New System.Drawing.Size([Module].w(Of Integer)(-1146556752), [Module].t(Of Integer)(1183515719))
        Me.ChkPaymentExcludeCredit.TabIndex = 0
        Me.ChkPaymentExcludeCredit.Text = [Module].x(Of String)(1315457927)
        Me.ChkPaymentExcludeCredit.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Panel10)
        Me.GroupBox13.Controls.Add(Me.CmdPrPaymentTypeSelect)
        Me.GroupBox13.Controls.Add(Me.CmdPrPaymentTypeClear)
        Me.GroupBox13.Controls.Add(Me.Label22)
        Me.GroupBox13.Location = New System.Drawing.Point(6, [Module].r(Of Integer)(-587421157))
        Me.GroupBox13.Name = [Module].w(Of String)(406868804)
        Me.GroupBox13.Size = New System.Drawing.Size([Module].t(Of Integer)(-926622323), [Module].y(Of Integer)(-1861535099))
        Me.GroupBox13.TabIndex = 2
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = [Module].y(Of String)(-1051188217)
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.LstPayment)
        Me.Panel10.Location = New System.Drawing.Point([Module].y(Of Integer)(-11786233), [Module].w(Of Integer)(1992617807))
        Me.Panel10.Name = [Module].v(Of String)(766494168)
        Me.Panel10.Size = New System.Drawing.Size([Module].s(Of Integer)(-1546260054), [Module].r(Of Integer)(2057406152))
        Me.Panel10.TabIndex = 2
        '
        'LstPayment
        '
        Me.LstPayment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstPayment.FormattingEnabled = True
        Me.LstPayment.ItemHeight = [Module].x(Of Integer)(1540746182)
        Me.LstPayment.Location = New System.Drawing.Point(0, 0)
        Me.LstPayment.Name = [Module].v(Of String)(-69001204)
        Me.LstPayment.Size = New System.Drawing.Size([Module].u(Of Integer)(-1758556366), [Module].u(Of Integer)(-920536568))
        Me.LstPayment.TabIndex = 0
        '
        'CmdPrPaymentTypeSelect
        '
        Me.CmdPrPaymentTypeSelect.Location = New System.Drawing.Point([Module].x(Of Integer)(252344353), [Module].r(Of Integer)(703252784))
        Me.CmdPrPaymentTypeSelect.Name = [Module].u(Of String)(488951315)
        Me.CmdPrPaymentTypeSelect.Size = New System.Drawing.Size([Module].w(Of Integer)(-447406598), [Module].x(Of Integer)(1253350455))
        Me.CmdPrPaymentTypeSelect.TabIndex = 0
        Me.CmdPrPaymentTypeSelect.Text = [Module].t(Of String)(737751982)
        Me.CmdPrPaymentTypeSelect.UseVisualStyleBackColor = True
        '
        'CmdPrPaymentTypeClear
        '
        Me.CmdPrPaymentTypeClear.Location = New System.Drawing.Point([Module].x(Of Integer)(252344353), [Module].t(Of Integer)(341010658))
        Me.CmdPrPaymentTypeClear.Name = [Module].t(Of String)(1973590809)
        Me.CmdPrPaymentTypeClear.Size = New System.Drawing.Size([Module].s(Of Integer)(107503600), [Module].u(Of Integer)(-1514853109))
        Me.CmdPrPaymentTypeClear.TabIndex = 1
        Me.CmdPrPaymentTypeClear.Text = [Module].u(Of String)(-1300064431)
        Me.CmdPrPaymentTypeClear.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, [Module].u(Of Integer)(-79312239))
        Me.Label22.Name = [Module].x(Of String)(-59387002)
        Me.Label22.Size = New System.Drawing.Size([Module].s(Of Integer)(-1267963335), [Module].w(Of Integer)(-1588991322))
        Me.Label22.TabIndex = 0
        Me.Label22.Text = [Module].x(Of String)(-1742284955)
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.TxtPaymentDateTo)
        Me.GroupBox12.Controls.Add(Me.TxtPaymentDateFrom)
        Me.GroupBox12.Controls.Add(Me.Panel4)
        Me.GroupBox12.Controls.Add(Me.Label21)
        Me.GroupBox12.Controls.Add(Me.Label20)
        Me.GroupBox12.Location = New System.Drawing.Point(6, [Module].r(Of Integer)(-487369351))
        Me.GroupBox12.Name = [Module].v(Of String)(1301732290)
        Me.GroupBox12.Size = New System.Drawing.Size([Module].r(Of Integer)(-1427332759), [Module].u(Of Integer)(-223334402))
        Me.GroupBox12.TabIndex = 0
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = [Module].r(Of String)(-730219692)
        '
        'TxtPaymentDateTo
        '
        Me.TxtPaymentDateTo.Location = New System.Drawing.Point([Module].t(Of Integer)(-559848007), [Module].t(Of Integer)(-78961329))
        Me.TxtPaymentDateTo.Name = [Module].s(Of String)(859476987)
        Me.TxtPaymentDateTo.ShowCheckBox = True
        Me.TxtPaymentDateTo.Size = New System.Drawing.Size([Module].u(Of Integer)(1765252478), [Module].r(Of Integer)(-16858435))
        Me.TxtPaymentDateTo.TabIndex = 1
        '
        'TxtPaymentDateFrom
        '
        Me.TxtPaymentDateFrom.Location = New System.Drawing.Point([Module].x(Of Integer)(1350093764), [Module].x(Of Integer)(-178777677))
        Me.TxtPaymentDateFrom.Name = [Module].r(Of String)(-139694890)
        Me.TxtPaymentDateFrom.ShowCheckBox = True
        Me.TxtPaymentDateFrom.Size = New System.Drawing.Size([Module].x(Of Integer)(-1068108452), [Module].v(Of Integer)(261773370))
        Me.TxtPaymentDateFrom.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label19)
        Me.Panel4.Location = New System.Drawing.Point([Module].u(Of Integer)(-1173748945), [Module].x(Of Integer)(1316901261))
        Me.Panel4.Name = [Module].x(Of String)(2064115293)
        Me.Panel4.Size = New System.Drawing.Size([Module].t(Of Integer)(-1109332637), [Module].u(Of Integer)(-138065741))
        Me.Panel4.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = [Module].w(Of String)(-1134364173)
        Me.Label19.Size = New System.Drawing.Size([Module].w(Of Integer)(628879802), [Module].y(Of Integer)(1995655723))
        Me.Label19.TabIndex = 1
        Me.Label19.Text = [Module].s(Of String)(-2141704049)
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, [Module].r(Of Integer)(1205322359))
        Me.Label21.Name = [Module].r(Of String)(-154884656)
        Me.Label21.Size = New System.Drawing.Size([Module].x(Of Integer)(-1583381706), [Module].w(Of Integer)(-1588991322))
        Me.Label21.TabIndex = 3
        Me.Label21.Text = [Module].w(Of String)(-25225184)
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point([Module].r(Of Integer)(-435727909), [Module].v(Of Integer)(810091423))
        Me.Label20.Name = [Module].v(Of String)(-760335559)
        Me.Label20.Size = New System.Drawing.Size([Module].t(Of Integer)(-1370626432), [Module].r(Of Integer)(152410736))
        Me.Label20.TabIndex = 1
        Me.Label20.Text = [Module].s(Of String)(24198211)
        '
        'ExportForm
        '
        Me.AcceptButton = Me.GenerateButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF([Module].s(Of Single)(1710488529), [Module].y(Of Single)(-551875604))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size([Module].u(Of Integer)(682337093), [Module].x(Of Integer)(-1126152673))
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.GenerateButton)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.MainTabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = [Module].u(Of String)(894875104)
        Me.Text = [Module].u(Of String)(-1599421132)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabControl.ResumeLayout(False)
        Me.SalesTab.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.SalesPeriodGroup.ResumeLayout(False)
        Me.SalesPeriodGroup.PerformLayout()
        Me.CustomerTab.ResumeLayout(False)
        Me.DetailGroup.ResumeLayout(False)
        Me.DetailGroup.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.CustomerGroup2.ResumeLayout(False)
        Me.CustomerGroup2.PerformLayout()
        Me.ProductTab.ResumeLayout(False)
        Me.ProductGroup.ResumeLayout(False)
        Me.ProductGroup.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.CustomerSearchGroup.ResumeLayout(False)
        Me.CustomerSearchGroup.PerformLayout()
        Me.SalesRepTab.ResumeLayout(False)
        Me.SalesRepFilterGroup.ResumeLayout(False)
        Me.SalesRepFilterGroup.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.SalesRepGroup.ResumeLayout(False)
        Me.SalesRepGroup.PerformLayout()
        Me.TpCustomerStatement.ResumeLayout(False)
        Me.CustomerGroup.ResumeLayout(False)
        Me.CustomerGroup.PerformLayout()
        Me.CustomerPanel.ResumeLayout(False)
        Me.OutputGroup.ResumeLayout(False)
        Me.OutputGroup.PerformLayout()
        Me.OutputPanel.ResumeLayout(False)
        Me.ReportOptionsGroup.ResumeLayout(False)
        Me.ReportOptionsGroup.PerformLayout()
        Me.DatePanel.ResumeLayout(False)
        Me.AgingTab.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.PaymentTab.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
