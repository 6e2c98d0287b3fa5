<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cInvTaskPaneControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents InvoicePane As System.Windows.Forms.ListView
    Friend WithEvents PaneImages As System.Windows.Forms.ImageList
    Friend WithEvents ReportPane As System.Windows.Forms.ListView
    Friend WithEvents QuotePane As System.Windows.Forms.ListView
    Friend WithEvents PurchaseOrderPane As System.Windows.Forms.ListView
    Friend WithEvents MtdPane As System.Windows.Forms.ListView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("All Invoices", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Drafts", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Helpful Links", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Quick Links", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {""}, "", System.Drawing.Color.Empty, System.Drawing.Color.Transparent, Nothing)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(cInvTaskPaneControl))
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewGroup5 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("View + Status", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup6 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Drafts", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup7 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Helpful Links", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup8 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Quick Links", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem18 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {""}, "", System.Drawing.Color.Empty, System.Drawing.Color.Transparent, Nothing)
        Dim ListViewItem19 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem20 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem21 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem22 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem23 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem24 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem25 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem26 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem27 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem28 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 0)
        Dim ListViewGroup9 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Link to PO's", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup10 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup11 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Helpful Links", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup12 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Quick Links", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem29 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {""}, "", System.Drawing.Color.Empty, System.Drawing.Color.Transparent, Nothing)
        Dim ListViewItem30 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem31 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem32 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "Lost")
        Dim ListViewItem33 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem34 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem35 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem36 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem37 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem38 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem39 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem40 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Dim ListViewItem41 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", "")
        Me.InvoicePane = New System.Windows.Forms.ListView()
        Me.PaneImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ReportPane = New System.Windows.Forms.ListView()
        Me.QuotePane = New System.Windows.Forms.ListView()
        Me.PurchaseOrderPane = New System.Windows.Forms.ListView()
        Me.MtdPane = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'InvoicePane
        '
        Me.InvoicePane.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.InvoicePane.AutoArrange = False
        Me.InvoicePane.BackgroundImage = Resources2.ImageResource27
        Me.InvoicePane.BackgroundImageTiled = True
        Me.InvoicePane.BorderStyle = System.Windows.Forms.BorderStyle.None
        ListViewGroup1.Header = "All Invoices"
        ListViewGroup1.Name = "ListViewGroup1"
        ListViewGroup2.Header = "Drafts"
        ListViewGroup2.Name = "ListViewGroup2"
        ListViewGroup3.Header = "Helpful Links"
        ListViewGroup3.Name = "ListViewGroup3"
        ListViewGroup4.Header = "Quick Links"
        ListViewGroup4.Name = "ListViewGroup3"
        Me.InvoicePane.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3, ListViewGroup4})
        Me.InvoicePane.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        ListViewItem1.Group = ListViewGroup1
        ListViewItem1.StateImageIndex = 0
        ListViewItem1.Tag = ""
        ListViewItem2.Group = ListViewGroup1
        ListViewItem2.StateImageIndex = 0
        ListViewItem2.Tag = ""
        ListViewItem3.Group = ListViewGroup1
        ListViewItem3.StateImageIndex = 0
        ListViewItem3.Tag = ""
        ListViewItem4.Group = ListViewGroup1
        ListViewItem4.StateImageIndex = 0
        ListViewItem4.Tag = ""
        ListViewItem5.Group = ListViewGroup1
        ListViewItem5.StateImageIndex = 0
        ListViewItem5.Tag = ""
        ListViewItem6.Group = ListViewGroup1
        ListViewItem6.StateImageIndex = 0
        ListViewItem6.Tag = ""
        ListViewItem7.Group = ListViewGroup2
        ListViewItem7.StateImageIndex = 0
        ListViewItem7.Tag = ""
        ListViewItem8.Group = ListViewGroup2
        ListViewItem8.StateImageIndex = 0
        ListViewItem8.Tag = ""
        ListViewItem9.Group = ListViewGroup2
        ListViewItem9.StateImageIndex = 0
        ListViewItem9.Tag = ""
        ListViewItem10.Group = ListViewGroup3
        ListViewItem10.Tag = ""
        ListViewItem11.Group = ListViewGroup3
        ListViewItem11.Tag = ""
        ListViewItem12.Group = ListViewGroup4
        ListViewItem12.Tag = ""
        Me.InvoicePane.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12})
        Me.InvoicePane.LargeImageList = Me.PaneImages
        Me.InvoicePane.Location = New System.Drawing.Point(3, 3)
        Me.InvoicePane.MultiSelect = False
        Me.InvoicePane.Name = "lvInvoicePane"
        Me.InvoicePane.Size = New System.Drawing.Size(264, 570)
        Me.InvoicePane.TabIndex = 0
        Me.InvoicePane.TileSize = New System.Drawing.Size(250, 40)
        Me.InvoicePane.UseCompatibleStateImageBehavior = False
        '
        'ReportPane
        '
        Me.ReportPane.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ReportPane.BackgroundImage = Resources2.ImageResource27
        Me.ReportPane.BackgroundImageTiled = True
        Me.ReportPane.BorderStyle = System.Windows.Forms.BorderStyle.None
        ListViewItem13.Tag = ""
        ListViewItem14.Tag = ""
        ListViewItem15.Tag = ""
        ListViewItem16.Tag = ""
        ListViewItem17.Tag = ""
        Me.ReportPane.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem13, ListViewItem14, ListViewItem15, ListViewItem16, ListViewItem17})
        Me.ReportPane.LargeImageList = Me.PaneImages
        Me.ReportPane.Location = New System.Drawing.Point(3, 3)
        Me.ReportPane.MultiSelect = False
        Me.ReportPane.Name = "lvReportPane"
        Me.ReportPane.Size = New System.Drawing.Size(264, 570)
        Me.ReportPane.TabIndex = 2
        Me.ReportPane.TileSize = New System.Drawing.Size(250, 40)
        Me.ReportPane.UseCompatibleStateImageBehavior = False
        '
        'MtdPane
        '
        Me.MtdPane.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.MtdPane.BackgroundImage = Resources2.ImageResource27
        Me.MtdPane.BackgroundImageTiled = True
        Me.MtdPane.BorderStyle = System.Windows.Forms.BorderStyle.None
        ListViewItem38.Tag = ""
        ListViewItem39.Tag = ""
        ListViewItem40.Tag = ""
        ListViewItem41.Tag = ""
        Me.MtdPane.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem38, ListViewItem39, ListViewItem40, ListViewItem41})
        Me.MtdPane.LargeImageList = Me.PaneImages
        Me.MtdPane.Location = New System.Drawing.Point(3, 3)
        Me.MtdPane.MultiSelect = False
        Me.MtdPane.Name = "lvQuotePane"
        Me.MtdPane.Size = New System.Drawing.Size(264, 570)
        Me.MtdPane.TabIndex = 13
        Me.MtdPane.TileSize = New System.Drawing.Size(250, 40)
        Me.MtdPane.UseCompatibleStateImageBehavior = False
        '
        'PaneImages
        '
        Me.PaneImages.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.PaneImages.TransparentColor = System.Drawing.Color.Transparent
        Me.PaneImages.Images.SetKeyName(0, "Total")
        Me.PaneImages.Images.SetKeyName(1, "Result")
        Me.PaneImages.Images.SetKeyName(2, "Won")
        Me.PaneImages.Images.SetKeyName(3, "Sent")
        Me.PaneImages.Images.SetKeyName(4, "Lost")
        Me.PaneImages.Images.SetKeyName(5, "Follow Up")
        Me.PaneImages.Images.SetKeyName(6, "Review")
        Me.PaneImages.Images.SetKeyName(7, "Submitted")
        Me.PaneImages.Images.SetKeyName(8, "")
        Me.PaneImages.Images.SetKeyName(9, "")
        Me.PaneImages.Images.SetKeyName(10, "")
        Me.PaneImages.Images.SetKeyName(11, "")
        Me.PaneImages.Images.SetKeyName(12, "")
        Me.PaneImages.Images.SetKeyName(13, "")
        Me.PaneImages.Images.SetKeyName(14, "")
        Me.PaneImages.Images.SetKeyName(15, "")
        Me.PaneImages.Images.SetKeyName(16, "")
        Me.PaneImages.Images.SetKeyName(17, "")
        '
        'PurchaseOrderPane
        '
        Me.PurchaseOrderPane.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.PurchaseOrderPane.AutoArrange = False
        Me.PurchaseOrderPane.BackgroundImage = Resources2.ImageResource27
        Me.PurchaseOrderPane.BackgroundImageTiled = True
        Me.PurchaseOrderPane.BorderStyle = System.Windows.Forms.BorderStyle.None
        ListViewGroup9.Header = "Link to PO's"
        ListViewGroup9.Name = "ListViewGroup3"
        ListViewGroup10.Header = ""
        ListViewGroup10.Name = ""
        ListViewGroup11.Header = "Helpful Links"
        ListViewGroup11.Name = ""
        ListViewGroup12.Header = "Quick Links"
        ListViewGroup12.Name = "ListViewGroup3"
        Me.PurchaseOrderPane.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup9, ListViewGroup10, ListViewGroup11, ListViewGroup12})
        Me.PurchaseOrderPane.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        ListViewItem29.Group = ListViewGroup9
        ListViewItem29.StateImageIndex = 0
        ListViewItem29.Tag = ""
        ListViewItem30.Group = ListViewGroup9
        ListViewItem30.StateImageIndex = 0
        ListViewItem30.Tag = ""
        ListViewItem31.Group = ListViewGroup9
        ListViewItem31.StateImageIndex = 0
        ListViewItem31.Tag = ""
        ListViewItem32.Group = ListViewGroup9
        ListViewItem32.StateImageIndex = 0
        ListViewItem32.Tag = ""
        ListViewItem33.Group = ListViewGroup10
        ListViewItem33.StateImageIndex = 0
        ListViewItem33.Tag = ""
        ListViewItem34.Group = ListViewGroup10
        ListViewItem34.StateImageIndex = 0
        ListViewItem34.Tag = ""
        ListViewItem35.Group = ListViewGroup11
        ListViewItem35.Tag = ""
        ListViewItem36.Group = ListViewGroup11
        ListViewItem36.Tag = ""
        ListViewItem37.Group = ListViewGroup12
        ListViewItem37.Tag = ""
        Me.PurchaseOrderPane.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem29, ListViewItem30, ListViewItem31, ListViewItem32, ListViewItem33, ListViewItem34, ListViewItem35, ListViewItem36, ListViewItem37})
        Me.PurchaseOrderPane.LargeImageList = Me.PaneImages
        Me.PurchaseOrderPane.Location = New System.Drawing.Point(3, 3)
        Me.PurchaseOrderPane.MultiSelect = False
        Me.PurchaseOrderPane.Name = "lvPurchaseOrder"
        Me.PurchaseOrderPane.Size = New System.Drawing.Size(264, 570)
        Me.PurchaseOrderPane.TabIndex = 1
        Me.PurchaseOrderPane.TileSize = New System.Drawing.Size(250, 40)
        Me.PurchaseOrderPane.UseCompatibleStateImageBehavior = False
        '
        'QuotePane
        '
        Me.QuotePane.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.QuotePane.AutoArrange = False
        Me.QuotePane.BackgroundImage = Resources2.ImageResource27
        Me.QuotePane.BackgroundImageTiled = True
        Me.QuotePane.BorderStyle = System.Windows.Forms.BorderStyle.None
        ListViewGroup5.Header = "View + Status"
        ListViewGroup5.Name = "ListViewGroup2"
        ListViewGroup6.Header = "Drafts"
        ListViewGroup6.Name = "ListViewGroup5"
        ListViewGroup7.Header = "Helpful Links"
        ListViewGroup7.Name = "ListViewGroup4"
        ListViewGroup8.Header = "Quick Links"
        ListViewGroup8.Name = "ListViewGroup3"
        Me.QuotePane.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup5, ListViewGroup6, ListViewGroup7, ListViewGroup8})
        Me.QuotePane.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        ListViewItem18.Group = ListViewGroup5
        ListViewItem18.StateImageIndex = 0
        ListViewItem18.Tag = ""
        ListViewItem19.Group = ListViewGroup5
        ListViewItem19.StateImageIndex = 0
        ListViewItem19.Tag = ""
        ListViewItem20.Group = ListViewGroup5
        ListViewItem20.StateImageIndex = 0
        ListViewItem20.Tag = ""
        ListViewItem21.Group = ListViewGroup5
        ListViewItem21.StateImageIndex = 0
        ListViewItem21.Tag = ""
        ListViewItem22.Group = ListViewGroup6
        ListViewItem22.StateImageIndex = 0
        ListViewItem22.Tag = ""
        ListViewItem23.Group = ListViewGroup6
        ListViewItem23.StateImageIndex = 0
        ListViewItem23.Tag = ""
        ListViewItem24.Group = ListViewGroup6
        ListViewItem24.StateImageIndex = 0
        ListViewItem24.Tag = ""
        ListViewItem25.Group = ListViewGroup7
        ListViewItem25.Tag = ""
        ListViewItem26.Group = ListViewGroup7
        ListViewItem26.Tag = ""
        ListViewItem27.Group = ListViewGroup8
        ListViewItem27.Tag = ""
        ListViewItem28.Group = ListViewGroup5
        ListViewItem28.Tag = ""
        Me.QuotePane.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem18, ListViewItem19, ListViewItem20, ListViewItem21, ListViewItem22, ListViewItem23, ListViewItem24, ListViewItem25, ListViewItem26, ListViewItem27, ListViewItem28})
        Me.QuotePane.LargeImageList = Me.PaneImages
        Me.QuotePane.Location = New System.Drawing.Point(3, 3)
        Me.QuotePane.MultiSelect = False
        Me.QuotePane.Name = "lvMtd"
        Me.QuotePane.Size = New System.Drawing.Size(264, 570)
        Me.QuotePane.TabIndex = 11
        Me.QuotePane.TileSize = New System.Drawing.Size(250, 40)
        Me.QuotePane.UseCompatibleStateImageBehavior = False
        '
        'cInvTaskPaneControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(1, 1)
        Me.AutoScrollMinSize = New System.Drawing.Size(1, 1)
        Me.AutoSize = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.InvoicePane)
        Me.Controls.Add(Me.ReportPane)
        Me.Controls.Add(Me.QuotePane)
        Me.Controls.Add(Me.MtdPane)
        Me.Controls.Add(Me.PurchaseOrderPane)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "cInvTaskPaneControl"
        Me.Size = New System.Drawing.Size(343, 572)
        Me.ResumeLayout(False)

    End Sub

End Class
