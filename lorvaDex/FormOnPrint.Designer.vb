<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOnPrint
    Inherits DevComponents.DotNetBar.Office2007Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOnPrint))
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX2 = New DevComponents.DotNetBar.ButtonX()
        Me.TextBoxX_Zip = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX_Mode1 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX_Mode2 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX_Mode3 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBoxX_Addr1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX_Addr2 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX_Name = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX_Tel = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX_EMAIL = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.LabelX_Msg = New DevComponents.DotNetBar.LabelX()
        Me.ListViewEx1 = New DevComponents.DotNetBar.Controls.ListViewEx()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DateTimeInput_Deliver = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX_TotalPage = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX_TotalAmount = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ProgressBarX1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.CheckBoxX_Color = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX_Mono = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Page1 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBox_Page2 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBoxX_Company = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        CType(Me.DateTimeInput_Deliver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        resources.ApplyResources(Me.ButtonX1, "ButtonX1")
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'ButtonX2
        '
        Me.ButtonX2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX2.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        resources.ApplyResources(Me.ButtonX2, "ButtonX2")
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'TextBoxX_Zip
        '
        Me.TextBoxX_Zip.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Zip.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Zip.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_Zip.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Zip.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TextBoxX_Zip, "TextBoxX_Zip")
        Me.TextBoxX_Zip.Name = "TextBoxX_Zip"
        '
        'CheckBoxX_Mode1
        '
        resources.ApplyResources(Me.CheckBoxX_Mode1, "CheckBoxX_Mode1")
        Me.CheckBoxX_Mode1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_Mode1.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxX_Mode1.Name = "CheckBoxX_Mode1"
        Me.CheckBoxX_Mode1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'CheckBoxX_Mode2
        '
        resources.ApplyResources(Me.CheckBoxX_Mode2, "CheckBoxX_Mode2")
        Me.CheckBoxX_Mode2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_Mode2.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxX_Mode2.Name = "CheckBoxX_Mode2"
        Me.CheckBoxX_Mode2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'CheckBoxX_Mode3
        '
        resources.ApplyResources(Me.CheckBoxX_Mode3, "CheckBoxX_Mode3")
        Me.CheckBoxX_Mode3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_Mode3.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxX_Mode3.Name = "CheckBoxX_Mode3"
        Me.CheckBoxX_Mode3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'TextBoxX_Addr1
        '
        Me.TextBoxX_Addr1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Addr1.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Addr1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_Addr1.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Addr1.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TextBoxX_Addr1, "TextBoxX_Addr1")
        Me.TextBoxX_Addr1.Name = "TextBoxX_Addr1"
        '
        'TextBoxX_Addr2
        '
        Me.TextBoxX_Addr2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Addr2.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Addr2.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_Addr2.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Addr2.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TextBoxX_Addr2, "TextBoxX_Addr2")
        Me.TextBoxX_Addr2.Name = "TextBoxX_Addr2"
        '
        'TextBoxX_Name
        '
        Me.TextBoxX_Name.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Name.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_Name.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Name.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TextBoxX_Name, "TextBoxX_Name")
        Me.TextBoxX_Name.Name = "TextBoxX_Name"
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'TextBoxX_Tel
        '
        Me.TextBoxX_Tel.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Tel.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Tel.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_Tel.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Tel.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TextBoxX_Tel, "TextBoxX_Tel")
        Me.TextBoxX_Tel.Name = "TextBoxX_Tel"
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'TextBoxX_EMAIL
        '
        Me.TextBoxX_EMAIL.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.TextBoxX_EMAIL.Border.Class = "TextBoxBorder"
        Me.TextBoxX_EMAIL.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_EMAIL.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_EMAIL.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TextBoxX_EMAIL, "TextBoxX_EMAIL")
        Me.TextBoxX_EMAIL.Name = "TextBoxX_EMAIL"
        Me.TextBoxX_EMAIL.ReadOnly = True
        Me.TextBoxX_EMAIL.WatermarkColor = System.Drawing.Color.White
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX8
        '
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.BackColor = System.Drawing.Color.Transparent
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.Color.White
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.RichTextBox1, "RichTextBox1")
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        '
        'LabelX_Msg
        '
        resources.ApplyResources(Me.LabelX_Msg, "LabelX_Msg")
        Me.LabelX_Msg.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX_Msg.Name = "LabelX_Msg"
        Me.LabelX_Msg.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'ListViewEx1
        '
        Me.ListViewEx1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ListViewEx1.Border.Class = "ListViewBorder"
        Me.ListViewEx1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ListViewEx1.CheckBoxes = True
        Me.ListViewEx1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ListViewEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.ListViewEx1.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.ListViewEx1, "ListViewEx1")
        Me.ListViewEx1.Name = "ListViewEx1"
        Me.ListViewEx1.UseCompatibleStateImageBehavior = False
        Me.ListViewEx1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'DateTimeInput_Deliver
        '
        '
        '
        '
        Me.DateTimeInput_Deliver.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.DateTimeInput_Deliver.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateTimeInput_Deliver.ButtonClear.Visible = True
        Me.DateTimeInput_Deliver.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.DateTimeInput_Deliver.ButtonDropDown.Visible = True
        Me.DateTimeInput_Deliver.IsPopupCalendarOpen = False
        resources.ApplyResources(Me.DateTimeInput_Deliver, "DateTimeInput_Deliver")
        '
        '
        '
        Me.DateTimeInput_Deliver.MonthCalendar.AnnuallyMarkedDates = CType(resources.GetObject("DateTimeInput_Deliver.MonthCalendar.AnnuallyMarkedDates"), Date())
        '
        '
        '
        Me.DateTimeInput_Deliver.MonthCalendar.BackgroundStyle.BackColor = System.Drawing.SystemColors.Window
        Me.DateTimeInput_Deliver.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateTimeInput_Deliver.MonthCalendar.ClearButtonVisible = True
        '
        '
        '
        Me.DateTimeInput_Deliver.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.DateTimeInput_Deliver.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.DateTimeInput_Deliver.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.DateTimeInput_Deliver.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DateTimeInput_Deliver.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.DateTimeInput_Deliver.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.DateTimeInput_Deliver.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateTimeInput_Deliver.MonthCalendar.DisplayMonth = New Date(2009, 12, 1, 0, 0, 0, 0)
        Me.DateTimeInput_Deliver.MonthCalendar.MarkedDates = CType(resources.GetObject("DateTimeInput_Deliver.MonthCalendar.MarkedDates"), Date())
        Me.DateTimeInput_Deliver.MonthCalendar.MonthlyMarkedDates = CType(resources.GetObject("DateTimeInput_Deliver.MonthCalendar.MonthlyMarkedDates"), Date())
        '
        '
        '
        Me.DateTimeInput_Deliver.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.DateTimeInput_Deliver.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.DateTimeInput_Deliver.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.DateTimeInput_Deliver.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateTimeInput_Deliver.MonthCalendar.TodayButtonVisible = True
        Me.DateTimeInput_Deliver.MonthCalendar.WeeklyMarkedDays = CType(resources.GetObject("DateTimeInput_Deliver.MonthCalendar.WeeklyMarkedDays"), System.DayOfWeek())
        Me.DateTimeInput_Deliver.Name = "DateTimeInput_Deliver"
        Me.DateTimeInput_Deliver.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'LabelX10
        '
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'TextBoxX_TotalPage
        '
        Me.TextBoxX_TotalPage.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_TotalPage.Border.Class = "TextBoxBorder"
        Me.TextBoxX_TotalPage.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_TotalPage.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_TotalPage.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TextBoxX_TotalPage, "TextBoxX_TotalPage")
        Me.TextBoxX_TotalPage.Name = "TextBoxX_TotalPage"
        Me.TextBoxX_TotalPage.ReadOnly = True
        '
        'TextBoxX_TotalAmount
        '
        Me.TextBoxX_TotalAmount.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_TotalAmount.Border.Class = "TextBoxBorder"
        Me.TextBoxX_TotalAmount.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_TotalAmount.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_TotalAmount.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TextBoxX_TotalAmount, "TextBoxX_TotalAmount")
        Me.TextBoxX_TotalAmount.Name = "TextBoxX_TotalAmount"
        Me.TextBoxX_TotalAmount.ReadOnly = True
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX12
        '
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxX_Mode1)
        Me.GroupBox2.Controls.Add(Me.CheckBoxX_Mode2)
        Me.GroupBox2.Controls.Add(Me.CheckBoxX_Mode3)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "img_print_normal.png")
        Me.ImageList1.Images.SetKeyName(1, "img_print_comment.png")
        Me.ImageList1.Images.SetKeyName(2, "img_print_yoko.png")
        Me.ImageList1.Images.SetKeyName(3, "img_print_normal_color.png")
        Me.ImageList1.Images.SetKeyName(4, "img_print_comment_color.png")
        Me.ImageList1.Images.SetKeyName(5, "img_print_yoko_color.png")
        '
        'ProgressBarX1
        '
        Me.ProgressBarX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.ProgressBarX1, "ProgressBarX1")
        Me.ProgressBarX1.Name = "ProgressBarX1"
        Me.ProgressBarX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ProgressBarX1.TextVisible = True
        '
        'CheckBoxX_Color
        '
        resources.ApplyResources(Me.CheckBoxX_Color, "CheckBoxX_Color")
        Me.CheckBoxX_Color.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_Color.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxX_Color.Name = "CheckBoxX_Color"
        Me.CheckBoxX_Color.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'CheckBoxX_Mono
        '
        resources.ApplyResources(Me.CheckBoxX_Mono, "CheckBoxX_Mono")
        Me.CheckBoxX_Mono.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_Mono.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxX_Mono.Name = "CheckBoxX_Mono"
        Me.CheckBoxX_Mono.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBoxX_Mono)
        Me.GroupBox1.Controls.Add(Me.CheckBoxX_Color)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox_Page1)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Page2)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'CheckBox_Page1
        '
        resources.ApplyResources(Me.CheckBox_Page1, "CheckBox_Page1")
        Me.CheckBox_Page1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_Page1.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBox_Page1.Name = "CheckBox_Page1"
        Me.CheckBox_Page1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'CheckBox_Page2
        '
        resources.ApplyResources(Me.CheckBox_Page2, "CheckBox_Page2")
        Me.CheckBox_Page2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_Page2.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBox_Page2.Name = "CheckBox_Page2"
        Me.CheckBox_Page2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'TextBoxX_Company
        '
        Me.TextBoxX_Company.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Company.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Company.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_Company.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Company.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TextBoxX_Company, "TextBoxX_Company")
        Me.TextBoxX_Company.Name = "TextBoxX_Company"
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX13
        '
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX14
        '
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'FormOnPrint
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelX14)
        Me.Controls.Add(Me.LabelX13)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.TextBoxX_Company)
        Me.Controls.Add(Me.ProgressBarX1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LabelX12)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.TextBoxX_TotalAmount)
        Me.Controls.Add(Me.TextBoxX_TotalPage)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.DateTimeInput_Deliver)
        Me.Controls.Add(Me.ListViewEx1)
        Me.Controls.Add(Me.LabelX_Msg)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.TextBoxX_EMAIL)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.TextBoxX_Tel)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.TextBoxX_Name)
        Me.Controls.Add(Me.TextBoxX_Addr2)
        Me.Controls.Add(Me.TextBoxX_Addr1)
        Me.Controls.Add(Me.TextBoxX_Zip)
        Me.Controls.Add(Me.ButtonX2)
        Me.Controls.Add(Me.ButtonX1)
        Me.Controls.Add(Me.GroupBox3)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOnPrint"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.DateTimeInput_Deliver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TextBoxX_Zip As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CheckBoxX_Mode1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX_Mode2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX_Mode3 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TextBoxX_Addr1 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX_Addr2 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX_Name As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX_Tel As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX_EMAIL As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents LabelX_Msg As DevComponents.DotNetBar.LabelX
    Friend WithEvents ListViewEx1 As DevComponents.DotNetBar.Controls.ListViewEx
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateTimeInput_Deliver As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX_TotalPage As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX_TotalAmount As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ProgressBarX1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents CheckBoxX_Color As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX_Mono As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_Page1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBox_Page2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TextBoxX_Company As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
End Class
