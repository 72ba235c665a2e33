Partial Class FormDocument
    Inherits DevComponents.DotNetBar.Office2007Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDocument))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New DevComponents.DotNetBar.TabControl()
        Me.TabControlPanel1 = New DevComponents.DotNetBar.TabControlPanel()
        Me.PdfBookmarksView1 = New O2S.Components.PDFView4NET.PDFBookmarksView()
        Me.PdfDocument1 = New O2S.Components.PDFView4NET.PDFDocument(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PdfPageView1 = New O2S.Components.PDFView4NET.PDFPageView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_SendTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_Property = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Edit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_EditCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Preview = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabItem1 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel4 = New DevComponents.DotNetBar.TabControlPanel()
        Me.TextBox_Text = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Button_Find = New System.Windows.Forms.Button()
        Me.AdvTree1 = New DevComponents.AdvTree.AdvTree()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.TabItem4 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel3 = New DevComponents.DotNetBar.TabControlPanel()
        Me.PdfFileAttachmentsView1 = New O2S.Components.PDFView4NET.PDFFileAttachmentsView()
        Me.colFileName = New System.Windows.Forms.ColumnHeader()
        Me.colDescription = New System.Windows.Forms.ColumnHeader()
        Me.colModDate = New System.Windows.Forms.ColumnHeader()
        Me.colSize = New System.Windows.Forms.ColumnHeader()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_DeleteFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_EditFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabItem3 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel6 = New DevComponents.DotNetBar.TabControlPanel()
        Me.AdvTree2 = New DevComponents.AdvTree.AdvTree()
        Me.Node3 = New DevComponents.AdvTree.Node()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.TabItem6 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel2 = New DevComponents.DotNetBar.TabControlPanel()
        Me.Panel_Fillter = New System.Windows.Forms.Panel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX_Fillter = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ListViewEx_Annotation = New DevComponents.DotNetBar.Controls.ListViewEx()
        Me.ColumnHeader_Icon = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_Subject = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_PageNo = New System.Windows.Forms.ColumnHeader()
        Me.TabItem2 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel5 = New DevComponents.DotNetBar.TabControlPanel()
        Me.PdfPageThumbnailView1 = New O2S.Components.PDFView4NET.PDFPageThumbnailView()
        Me.TabItem5 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_NoteSendTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_Cut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Past = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBox_PageText = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.Node2 = New DevComponents.AdvTree.Node()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_TextCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabControlPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TabControlPanel4.SuspendLayout()
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlPanel3.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.TabControlPanel6.SuspendLayout()
        CType(Me.AdvTree2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlPanel2.SuspendLayout()
        Me.Panel_Fillter.SuspendLayout()
        Me.TabControlPanel5.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.Controls.Add(Me.RichTextBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBox_PageText)
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        resources.ApplyResources(Me.SplitContainer2.Panel1, "SplitContainer2.Panel1")
        Me.SplitContainer2.Panel1.Controls.Add(Me.TabControl1)
        '
        'SplitContainer2.Panel2
        '
        resources.ApplyResources(Me.SplitContainer2.Panel2, "SplitContainer2.Panel2")
        Me.SplitContainer2.Panel2.Controls.Add(Me.PdfPageView1)
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabControl1.CanReorderTabs = True
        Me.TabControl1.Controls.Add(Me.TabControlPanel1)
        Me.TabControl1.Controls.Add(Me.TabControlPanel4)
        Me.TabControl1.Controls.Add(Me.TabControlPanel3)
        Me.TabControl1.Controls.Add(Me.TabControlPanel6)
        Me.TabControl1.Controls.Add(Me.TabControlPanel2)
        Me.TabControl1.Controls.Add(Me.TabControlPanel5)
        Me.TabControl1.ForeColor = System.Drawing.Color.Black
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TabControl1.SelectedTabIndex = 0
        Me.TabControl1.Style = DevComponents.DotNetBar.eTabStripStyle.Metro
        Me.TabControl1.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Right
        Me.TabControl1.TabLayoutType = DevComponents.DotNetBar.eTabLayoutType.FixedWithNavigationBox
        Me.TabControl1.Tabs.Add(Me.TabItem1)
        Me.TabControl1.Tabs.Add(Me.TabItem5)
        Me.TabControl1.Tabs.Add(Me.TabItem2)
        Me.TabControl1.Tabs.Add(Me.TabItem6)
        Me.TabControl1.Tabs.Add(Me.TabItem3)
        Me.TabControl1.Tabs.Add(Me.TabItem4)
        '
        'TabControlPanel1
        '
        resources.ApplyResources(Me.TabControlPanel1, "TabControlPanel1")
        Me.TabControlPanel1.CanvasColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabControlPanel1.Controls.Add(Me.PdfBookmarksView1)
        Me.TabControlPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel1.Name = "TabControlPanel1"
        Me.TabControlPanel1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TabControlPanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.TabControlPanel1.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Top) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel1.Style.GradientAngle = -90
        Me.TabControlPanel1.TabItem = Me.TabItem1
        '
        'PdfBookmarksView1
        '
        resources.ApplyResources(Me.PdfBookmarksView1, "PdfBookmarksView1")
        Me.PdfBookmarksView1.BackColor = System.Drawing.Color.White
        Me.PdfBookmarksView1.Document = Me.PdfDocument1
        Me.PdfBookmarksView1.ImageList = Me.ImageList1
        Me.PdfBookmarksView1.Name = "PdfBookmarksView1"
        Me.PdfBookmarksView1.PageView = Me.PdfPageView1
        '
        'PdfDocument1
        '
        Me.PdfDocument1.Metadata = Nothing
        Me.PdfDocument1.PageLayout = O2S.Components.PDFView4NET.PDFPageLayout.SinglePage
        Me.PdfDocument1.PageMode = O2S.Components.PDFView4NET.PDFPageMode.UseNone
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "node_icon0.png")
        Me.ImageList1.Images.SetKeyName(1, "node_icon0x.png")
        Me.ImageList1.Images.SetKeyName(2, "node_icon1.png")
        Me.ImageList1.Images.SetKeyName(3, "node_icon1x.png")
        Me.ImageList1.Images.SetKeyName(4, "node_icon2.png")
        Me.ImageList1.Images.SetKeyName(5, "node_icon2x.png")
        Me.ImageList1.Images.SetKeyName(6, "node_icon3.png")
        Me.ImageList1.Images.SetKeyName(7, "node_icon3x.png")
        '
        'PdfPageView1
        '
        resources.ApplyResources(Me.PdfPageView1, "PdfPageView1")
        Me.PdfPageView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.PdfPageView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.PdfPageView1.DefaultEllipseAnnotationBorderWidth = 1.0R
        Me.PdfPageView1.DefaultInkAnnotationWidth = 1.0R
        Me.PdfPageView1.DefaultRectangleAnnotationBorderWidth = 1.0R
        Me.PdfPageView1.Document = Me.PdfDocument1
        Me.PdfPageView1.DownscaleLargeImages = False
        Me.PdfPageView1.EnableRepeatedKeys = False
        Me.PdfPageView1.Name = "PdfPageView1"
        Me.PdfPageView1.PageNumber = 0
        Me.PdfPageView1.RenderingProgressColor = System.Drawing.Color.Empty
        Me.PdfPageView1.RequiredFormFieldHighlightColor = System.Drawing.Color.Empty
        Me.PdfPageView1.ScrollPosition = New System.Drawing.Point(0, 0)
        Me.PdfPageView1.SubstituteFonts = Nothing
        Me.PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.Annotation
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_SendTo, Me.ToolStripMenuItem1, Me.ToolStripMenuItem_Property, Me.ToolStripMenuItem_Edit, Me.ToolStripMenuItem_Delete, Me.ToolStripMenuItem_EditCopy, Me.ToolStripMenuItem_Preview})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'ToolStripMenuItem_SendTo
        '
        resources.ApplyResources(Me.ToolStripMenuItem_SendTo, "ToolStripMenuItem_SendTo")
        Me.ToolStripMenuItem_SendTo.Name = "ToolStripMenuItem_SendTo"
        '
        'ToolStripMenuItem1
        '
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'ToolStripMenuItem_Property
        '
        resources.ApplyResources(Me.ToolStripMenuItem_Property, "ToolStripMenuItem_Property")
        Me.ToolStripMenuItem_Property.Name = "ToolStripMenuItem_Property"
        '
        'ToolStripMenuItem_Edit
        '
        resources.ApplyResources(Me.ToolStripMenuItem_Edit, "ToolStripMenuItem_Edit")
        Me.ToolStripMenuItem_Edit.Name = "ToolStripMenuItem_Edit"
        '
        'ToolStripMenuItem_Delete
        '
        resources.ApplyResources(Me.ToolStripMenuItem_Delete, "ToolStripMenuItem_Delete")
        Me.ToolStripMenuItem_Delete.Name = "ToolStripMenuItem_Delete"
        '
        'ToolStripMenuItem_EditCopy
        '
        resources.ApplyResources(Me.ToolStripMenuItem_EditCopy, "ToolStripMenuItem_EditCopy")
        Me.ToolStripMenuItem_EditCopy.Name = "ToolStripMenuItem_EditCopy"
        '
        'ToolStripMenuItem_Preview
        '
        resources.ApplyResources(Me.ToolStripMenuItem_Preview, "ToolStripMenuItem_Preview")
        Me.ToolStripMenuItem_Preview.Name = "ToolStripMenuItem_Preview"
        '
        'TabItem1
        '
        Me.TabItem1.AttachedControl = Me.TabControlPanel1
        Me.TabItem1.Name = "TabItem1"
        resources.ApplyResources(Me.TabItem1, "TabItem1")
        '
        'TabControlPanel4
        '
        resources.ApplyResources(Me.TabControlPanel4, "TabControlPanel4")
        Me.TabControlPanel4.Controls.Add(Me.TextBox_Text)
        Me.TabControlPanel4.Controls.Add(Me.Button_Find)
        Me.TabControlPanel4.Controls.Add(Me.AdvTree1)
        Me.TabControlPanel4.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel4.Name = "TabControlPanel4"
        Me.TabControlPanel4.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TabControlPanel4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel4.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.TabControlPanel4.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Top) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel4.Style.GradientAngle = -90
        Me.TabControlPanel4.TabItem = Me.TabItem4
        '
        'TextBox_Text
        '
        resources.ApplyResources(Me.TextBox_Text, "TextBox_Text")
        Me.TextBox_Text.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBox_Text.Border.Class = "TextBoxBorder"
        Me.TextBox_Text.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBox_Text.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_Text.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_Text.ButtonCustom.Image = CType(resources.GetObject("TextBox_Text.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_Text.ButtonCustom.Text = resources.GetString("TextBox_Text.ButtonCustom.Text")
        Me.TextBox_Text.ButtonCustom.Tooltip = resources.GetString("TextBox_Text.ButtonCustom.Tooltip")
        Me.TextBox_Text.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_Text.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_Text.ButtonCustom2.Image = CType(resources.GetObject("TextBox_Text.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_Text.ButtonCustom2.Text = resources.GetString("TextBox_Text.ButtonCustom2.Text")
        Me.TextBox_Text.ButtonCustom2.Tooltip = resources.GetString("TextBox_Text.ButtonCustom2.Tooltip")
        Me.TextBox_Text.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_Text.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Text.Name = "TextBox_Text"
        '
        'Button_Find
        '
        resources.ApplyResources(Me.Button_Find, "Button_Find")
        Me.Button_Find.Name = "Button_Find"
        Me.Button_Find.UseVisualStyleBackColor = True
        '
        'AdvTree1
        '
        resources.ApplyResources(Me.AdvTree1, "AdvTree1")
        Me.AdvTree1.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.AdvTree1.AllowDrop = True
        Me.AdvTree1.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.AdvTree1.BackgroundStyle.Class = "TreeBorderKey"
        Me.AdvTree1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AdvTree1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.AdvTree1.Name = "AdvTree1"
        Me.AdvTree1.NodesConnector = Me.NodeConnector1
        Me.AdvTree1.NodeStyle = Me.ElementStyle1
        Me.AdvTree1.PathSeparator = ";"
        Me.AdvTree1.Styles.Add(Me.ElementStyle1)
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'TabItem4
        '
        Me.TabItem4.AttachedControl = Me.TabControlPanel4
        Me.TabItem4.Name = "TabItem4"
        resources.ApplyResources(Me.TabItem4, "TabItem4")
        '
        'TabControlPanel3
        '
        resources.ApplyResources(Me.TabControlPanel3, "TabControlPanel3")
        Me.TabControlPanel3.CanvasColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabControlPanel3.Controls.Add(Me.PdfFileAttachmentsView1)
        Me.TabControlPanel3.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel3.Name = "TabControlPanel3"
        Me.TabControlPanel3.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TabControlPanel3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel3.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.TabControlPanel3.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Top) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel3.Style.GradientAngle = -90
        Me.TabControlPanel3.TabItem = Me.TabItem3
        '
        'PdfFileAttachmentsView1
        '
        resources.ApplyResources(Me.PdfFileAttachmentsView1, "PdfFileAttachmentsView1")
        Me.PdfFileAttachmentsView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colDescription, Me.colModDate, Me.colSize})
        Me.PdfFileAttachmentsView1.ContextMenuStrip = Me.ContextMenuStrip3
        Me.PdfFileAttachmentsView1.Document = Me.PdfDocument1
        Me.PdfFileAttachmentsView1.FullRowSelect = True
        Me.PdfFileAttachmentsView1.Name = "PdfFileAttachmentsView1"
        Me.PdfFileAttachmentsView1.SelectedFileAttachment = Nothing
        Me.PdfFileAttachmentsView1.UseCompatibleStateImageBehavior = False
        Me.PdfFileAttachmentsView1.View = System.Windows.Forms.View.Details
        '
        'colFileName
        '
        Me.colFileName.Tag = "filename"
        resources.ApplyResources(Me.colFileName, "colFileName")
        '
        'colDescription
        '
        Me.colDescription.Tag = "description"
        resources.ApplyResources(Me.colDescription, "colDescription")
        '
        'colModDate
        '
        Me.colModDate.Tag = "moddate"
        resources.ApplyResources(Me.colModDate, "colModDate")
        '
        'colSize
        '
        Me.colSize.Tag = "size"
        resources.ApplyResources(Me.colSize, "colSize")
        '
        'ContextMenuStrip3
        '
        resources.ApplyResources(Me.ContextMenuStrip3, "ContextMenuStrip3")
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_DeleteFile, Me.ToolStripMenuItem_EditFile})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        '
        'ToolStripMenuItem_DeleteFile
        '
        resources.ApplyResources(Me.ToolStripMenuItem_DeleteFile, "ToolStripMenuItem_DeleteFile")
        Me.ToolStripMenuItem_DeleteFile.Name = "ToolStripMenuItem_DeleteFile"
        '
        'ToolStripMenuItem_EditFile
        '
        resources.ApplyResources(Me.ToolStripMenuItem_EditFile, "ToolStripMenuItem_EditFile")
        Me.ToolStripMenuItem_EditFile.Name = "ToolStripMenuItem_EditFile"
        '
        'TabItem3
        '
        Me.TabItem3.AttachedControl = Me.TabControlPanel3
        Me.TabItem3.Name = "TabItem3"
        resources.ApplyResources(Me.TabItem3, "TabItem3")
        '
        'TabControlPanel6
        '
        resources.ApplyResources(Me.TabControlPanel6, "TabControlPanel6")
        Me.TabControlPanel6.Controls.Add(Me.AdvTree2)
        Me.TabControlPanel6.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel6.Name = "TabControlPanel6"
        Me.TabControlPanel6.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TabControlPanel6.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel6.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.TabControlPanel6.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Top) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel6.Style.GradientAngle = -90
        Me.TabControlPanel6.TabItem = Me.TabItem6
        '
        'AdvTree2
        '
        resources.ApplyResources(Me.AdvTree2, "AdvTree2")
        Me.AdvTree2.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.AdvTree2.AllowDrop = True
        Me.AdvTree2.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.AdvTree2.BackgroundStyle.Class = "TreeBorderKey"
        Me.AdvTree2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AdvTree2.ContextMenuStrip = Me.ContextMenuStrip3
        Me.AdvTree2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.AdvTree2.Name = "AdvTree2"
        Me.AdvTree2.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node3})
        Me.AdvTree2.NodesConnector = Me.NodeConnector2
        Me.AdvTree2.NodeStyle = Me.ElementStyle2
        Me.AdvTree2.PathSeparator = ";"
        Me.AdvTree2.Styles.Add(Me.ElementStyle2)
        '
        'Node3
        '
        Me.Node3.Expanded = True
        Me.Node3.Name = "Node3"
        resources.ApplyResources(Me.Node3, "Node3")
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.ControlText
        '
        'TabItem6
        '
        Me.TabItem6.AttachedControl = Me.TabControlPanel6
        Me.TabItem6.Name = "TabItem6"
        resources.ApplyResources(Me.TabItem6, "TabItem6")
        '
        'TabControlPanel2
        '
        resources.ApplyResources(Me.TabControlPanel2, "TabControlPanel2")
        Me.TabControlPanel2.CanvasColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabControlPanel2.Controls.Add(Me.Panel_Fillter)
        Me.TabControlPanel2.Controls.Add(Me.ListViewEx_Annotation)
        Me.TabControlPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel2.Name = "TabControlPanel2"
        Me.TabControlPanel2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TabControlPanel2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.TabControlPanel2.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Top) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel2.Style.GradientAngle = -90
        Me.TabControlPanel2.TabItem = Me.TabItem2
        '
        'Panel_Fillter
        '
        resources.ApplyResources(Me.Panel_Fillter, "Panel_Fillter")
        Me.Panel_Fillter.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Panel_Fillter.Controls.Add(Me.LabelX1)
        Me.Panel_Fillter.Controls.Add(Me.TextBoxX_Fillter)
        Me.Panel_Fillter.Name = "Panel_Fillter"
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBoxX_Fillter
        '
        resources.ApplyResources(Me.TextBoxX_Fillter, "TextBoxX_Fillter")
        Me.TextBoxX_Fillter.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Fillter.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Fillter.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_Fillter.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_Fillter.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_Fillter.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_Fillter.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_Fillter.ButtonCustom.Text = resources.GetString("TextBoxX_Fillter.ButtonCustom.Text")
        Me.TextBoxX_Fillter.ButtonCustom.Tooltip = resources.GetString("TextBoxX_Fillter.ButtonCustom.Tooltip")
        Me.TextBoxX_Fillter.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_Fillter.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_Fillter.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_Fillter.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_Fillter.ButtonCustom2.Text = resources.GetString("TextBoxX_Fillter.ButtonCustom2.Text")
        Me.TextBoxX_Fillter.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_Fillter.ButtonCustom2.Tooltip")
        Me.TextBoxX_Fillter.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Fillter.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX_Fillter.Name = "TextBoxX_Fillter"
        '
        'ListViewEx_Annotation
        '
        resources.ApplyResources(Me.ListViewEx_Annotation, "ListViewEx_Annotation")
        Me.ListViewEx_Annotation.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ListViewEx_Annotation.Border.Class = "ListViewBorder"
        Me.ListViewEx_Annotation.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ListViewEx_Annotation.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_Icon, Me.ColumnHeader_Subject, Me.ColumnHeader_PageNo})
        Me.ListViewEx_Annotation.DisabledBackColor = System.Drawing.Color.Empty
        Me.ListViewEx_Annotation.ForeColor = System.Drawing.Color.Black
        Me.ListViewEx_Annotation.FullRowSelect = True
        Me.ListViewEx_Annotation.MultiSelect = False
        Me.ListViewEx_Annotation.Name = "ListViewEx_Annotation"
        Me.ListViewEx_Annotation.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewEx_Annotation.UseCompatibleStateImageBehavior = False
        Me.ListViewEx_Annotation.View = System.Windows.Forms.View.Details
        Me.ListViewEx_Annotation.VirtualListSize = 10
        Me.ListViewEx_Annotation.VirtualMode = True
        '
        'ColumnHeader_Icon
        '
        resources.ApplyResources(Me.ColumnHeader_Icon, "ColumnHeader_Icon")
        '
        'ColumnHeader_Subject
        '
        resources.ApplyResources(Me.ColumnHeader_Subject, "ColumnHeader_Subject")
        '
        'ColumnHeader_PageNo
        '
        resources.ApplyResources(Me.ColumnHeader_PageNo, "ColumnHeader_PageNo")
        '
        'TabItem2
        '
        Me.TabItem2.AttachedControl = Me.TabControlPanel2
        Me.TabItem2.Name = "TabItem2"
        resources.ApplyResources(Me.TabItem2, "TabItem2")
        '
        'TabControlPanel5
        '
        resources.ApplyResources(Me.TabControlPanel5, "TabControlPanel5")
        Me.TabControlPanel5.Controls.Add(Me.PdfPageThumbnailView1)
        Me.TabControlPanel5.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel5.Name = "TabControlPanel5"
        Me.TabControlPanel5.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TabControlPanel5.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel5.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.TabControlPanel5.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Top) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel5.Style.GradientAngle = -90
        Me.TabControlPanel5.TabItem = Me.TabItem5
        '
        'PdfPageThumbnailView1
        '
        resources.ApplyResources(Me.PdfPageThumbnailView1, "PdfPageThumbnailView1")
        Me.PdfPageThumbnailView1.BackColor = System.Drawing.Color.White
        Me.PdfPageThumbnailView1.Name = "PdfPageThumbnailView1"
        Me.PdfPageThumbnailView1.SelectedPages = New Integer(-1) {}
        Me.PdfPageThumbnailView1.ShowPageNumbers = False
        '
        'TabItem5
        '
        Me.TabItem5.AttachedControl = Me.TabControlPanel5
        Me.TabItem5.Name = "TabItem5"
        resources.ApplyResources(Me.TabItem5, "TabItem5")
        '
        'RichTextBox1
        '
        resources.ApplyResources(Me.RichTextBox1, "RichTextBox1")
        Me.RichTextBox1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.RichTextBox1.Name = "RichTextBox1"
        '
        'ContextMenuStrip2
        '
        resources.ApplyResources(Me.ContextMenuStrip2, "ContextMenuStrip2")
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_NoteSendTo, Me.ToolStripMenuItem2, Me.ToolStripMenuItem_Cut, Me.ToolStripMenuItem_Copy, Me.ToolStripMenuItem_Past})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        '
        'ToolStripMenuItem_NoteSendTo
        '
        resources.ApplyResources(Me.ToolStripMenuItem_NoteSendTo, "ToolStripMenuItem_NoteSendTo")
        Me.ToolStripMenuItem_NoteSendTo.Name = "ToolStripMenuItem_NoteSendTo"
        '
        'ToolStripMenuItem2
        '
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        'ToolStripMenuItem_Cut
        '
        resources.ApplyResources(Me.ToolStripMenuItem_Cut, "ToolStripMenuItem_Cut")
        Me.ToolStripMenuItem_Cut.Name = "ToolStripMenuItem_Cut"
        '
        'ToolStripMenuItem_Copy
        '
        resources.ApplyResources(Me.ToolStripMenuItem_Copy, "ToolStripMenuItem_Copy")
        Me.ToolStripMenuItem_Copy.Name = "ToolStripMenuItem_Copy"
        '
        'ToolStripMenuItem_Past
        '
        resources.ApplyResources(Me.ToolStripMenuItem_Past, "ToolStripMenuItem_Past")
        Me.ToolStripMenuItem_Past.Name = "ToolStripMenuItem_Past"
        '
        'TextBox_PageText
        '
        resources.ApplyResources(Me.TextBox_PageText, "TextBox_PageText")
        Me.TextBox_PageText.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBox_PageText.Border.Class = "TextBoxBorder"
        Me.TextBox_PageText.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBox_PageText.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_PageText.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_PageText.ButtonCustom.Image = CType(resources.GetObject("TextBox_PageText.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_PageText.ButtonCustom.Text = resources.GetString("TextBox_PageText.ButtonCustom.Text")
        Me.TextBox_PageText.ButtonCustom.Tooltip = resources.GetString("TextBox_PageText.ButtonCustom.Tooltip")
        Me.TextBox_PageText.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_PageText.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_PageText.ButtonCustom2.Image = CType(resources.GetObject("TextBox_PageText.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_PageText.ButtonCustom2.Text = resources.GetString("TextBox_PageText.ButtonCustom2.Text")
        Me.TextBox_PageText.ButtonCustom2.Tooltip = resources.GetString("TextBox_PageText.ButtonCustom2.Tooltip")
        Me.TextBox_PageText.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_PageText.ForeColor = System.Drawing.Color.Black
        Me.TextBox_PageText.Name = "TextBox_PageText"
        '
        'Node1
        '
        Me.Node1.Name = "Node1"
        resources.ApplyResources(Me.Node1, "Node1")
        '
        'Node2
        '
        Me.Node2.Name = "Node2"
        resources.ApplyResources(Me.Node2, "Node2")
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        '
        'ContextMenuStrip4
        '
        resources.ApplyResources(Me.ContextMenuStrip4, "ContextMenuStrip4")
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_TextCopy})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip4"
        '
        'ToolStripMenuItem_TextCopy
        '
        resources.ApplyResources(Me.ToolStripMenuItem_TextCopy, "ToolStripMenuItem_TextCopy")
        Me.ToolStripMenuItem_TextCopy.Name = "ToolStripMenuItem_TextCopy"
        '
        'Timer2
        '
        Me.Timer2.Interval = 300
        '
        'FormDocument
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.SplitContainer1)
        Me.DoubleBuffered = True
        Me.Name = "FormDocument"
        Me.ShowIcon = False
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabControlPanel1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TabControlPanel4.ResumeLayout(False)
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlPanel3.ResumeLayout(False)
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.TabControlPanel6.ResumeLayout(False)
        CType(Me.AdvTree2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlPanel2.ResumeLayout(False)
        Me.Panel_Fillter.ResumeLayout(False)
        Me.TabControlPanel5.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
