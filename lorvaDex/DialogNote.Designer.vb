<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogNote
    Inherits System.Windows.Forms.Form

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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogNote))
        Me.LabelX_LimitDate = New DevComponents.DotNetBar.LabelX()
        Me.DateTimeInput_LimitDate = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.TextBoxX_Title = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX_Auth = New DevComponents.DotNetBar.LabelX()
        Me.ButtonX_Title_Cancel = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX_Title_add = New DevComponents.DotNetBar.ButtonX()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.TextBoxX_Auth = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx_Doc = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx_Page = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.Button_Bold = New DevComponents.DotNetBar.ButtonItem()
        Me.Button_Italic = New DevComponents.DotNetBar.ButtonItem()
        Me.Button_Underline = New DevComponents.DotNetBar.ButtonItem()
        Me.Button_Style = New DevComponents.DotNetBar.ButtonItem()
        Me.Button_Strike = New DevComponents.DotNetBar.ButtonItem()
        Me.Button_Sup = New DevComponents.DotNetBar.ButtonItem()
        Me.Button_Sub = New DevComponents.DotNetBar.ButtonItem()
        Me.Button_ColorPicker = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.ComboBoxEx_Type = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        CType(Me.DateTimeInput_LimitDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelX_LimitDate
        '
        resources.ApplyResources(Me.LabelX_LimitDate, "LabelX_LimitDate")
        '
        '
        '
        Me.LabelX_LimitDate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX_LimitDate.Name = "LabelX_LimitDate"
        Me.LabelX_LimitDate.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'DateTimeInput_LimitDate
        '
        resources.ApplyResources(Me.DateTimeInput_LimitDate, "DateTimeInput_LimitDate")
        '
        '
        '
        Me.DateTimeInput_LimitDate.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.DateTimeInput_LimitDate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DateTimeInput_LimitDate.ButtonClear.DisplayPosition = CType(resources.GetObject("DateTimeInput_LimitDate.ButtonClear.DisplayPosition"), Integer)
        Me.DateTimeInput_LimitDate.ButtonClear.Image = CType(resources.GetObject("DateTimeInput_LimitDate.ButtonClear.Image"), System.Drawing.Image)
        Me.DateTimeInput_LimitDate.ButtonClear.Text = resources.GetString("DateTimeInput_LimitDate.ButtonClear.Text")
        Me.DateTimeInput_LimitDate.ButtonClear.Tooltip = resources.GetString("DateTimeInput_LimitDate.ButtonClear.Tooltip")
        '
        '
        '
        Me.DateTimeInput_LimitDate.ButtonCustom.DisplayPosition = CType(resources.GetObject("DateTimeInput_LimitDate.ButtonCustom.DisplayPosition"), Integer)
        Me.DateTimeInput_LimitDate.ButtonCustom.Image = CType(resources.GetObject("DateTimeInput_LimitDate.ButtonCustom.Image"), System.Drawing.Image)
        Me.DateTimeInput_LimitDate.ButtonCustom.Text = resources.GetString("DateTimeInput_LimitDate.ButtonCustom.Text")
        Me.DateTimeInput_LimitDate.ButtonCustom.Tooltip = resources.GetString("DateTimeInput_LimitDate.ButtonCustom.Tooltip")
        '
        '
        '
        Me.DateTimeInput_LimitDate.ButtonCustom2.DisplayPosition = CType(resources.GetObject("DateTimeInput_LimitDate.ButtonCustom2.DisplayPosition"), Integer)
        Me.DateTimeInput_LimitDate.ButtonCustom2.Image = CType(resources.GetObject("DateTimeInput_LimitDate.ButtonCustom2.Image"), System.Drawing.Image)
        Me.DateTimeInput_LimitDate.ButtonCustom2.Text = resources.GetString("DateTimeInput_LimitDate.ButtonCustom2.Text")
        Me.DateTimeInput_LimitDate.ButtonCustom2.Tooltip = resources.GetString("DateTimeInput_LimitDate.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.DateTimeInput_LimitDate.ButtonDropDown.DisplayPosition = CType(resources.GetObject("DateTimeInput_LimitDate.ButtonDropDown.DisplayPosition"), Integer)
        Me.DateTimeInput_LimitDate.ButtonDropDown.Image = CType(resources.GetObject("DateTimeInput_LimitDate.ButtonDropDown.Image"), System.Drawing.Image)
        Me.DateTimeInput_LimitDate.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.DateTimeInput_LimitDate.ButtonDropDown.Text = resources.GetString("DateTimeInput_LimitDate.ButtonDropDown.Text")
        Me.DateTimeInput_LimitDate.ButtonDropDown.Tooltip = resources.GetString("DateTimeInput_LimitDate.ButtonDropDown.Tooltip")
        Me.DateTimeInput_LimitDate.ButtonDropDown.Visible = True
        '
        '
        '
        Me.DateTimeInput_LimitDate.ButtonFreeText.DisplayPosition = CType(resources.GetObject("DateTimeInput_LimitDate.ButtonFreeText.DisplayPosition"), Integer)
        Me.DateTimeInput_LimitDate.ButtonFreeText.Image = CType(resources.GetObject("DateTimeInput_LimitDate.ButtonFreeText.Image"), System.Drawing.Image)
        Me.DateTimeInput_LimitDate.ButtonFreeText.Text = resources.GetString("DateTimeInput_LimitDate.ButtonFreeText.Text")
        Me.DateTimeInput_LimitDate.ButtonFreeText.Tooltip = resources.GetString("DateTimeInput_LimitDate.ButtonFreeText.Tooltip")
        Me.DateTimeInput_LimitDate.IsPopupCalendarOpen = False
        '
        '
        '
        Me.DateTimeInput_LimitDate.MonthCalendar.AnnuallyMarkedDates = CType(resources.GetObject("DateTimeInput_LimitDate.MonthCalendar.AnnuallyMarkedDates"), Date())
        '
        '
        '
        Me.DateTimeInput_LimitDate.MonthCalendar.BackgroundStyle.BackColor = System.Drawing.SystemColors.Window
        Me.DateTimeInput_LimitDate.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateTimeInput_LimitDate.MonthCalendar.Category = resources.GetString("DateTimeInput_LimitDate.MonthCalendar.Category")
        Me.DateTimeInput_LimitDate.MonthCalendar.ClearButtonVisible = True
        '
        '
        '
        Me.DateTimeInput_LimitDate.MonthCalendar.CommandParameter = resources.GetObject("DateTimeInput_LimitDate.MonthCalendar.CommandParameter")
        '
        '
        '
        Me.DateTimeInput_LimitDate.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.DateTimeInput_LimitDate.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.DateTimeInput_LimitDate.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.DateTimeInput_LimitDate.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DateTimeInput_LimitDate.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.DateTimeInput_LimitDate.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.DateTimeInput_LimitDate.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateTimeInput_LimitDate.MonthCalendar.DayNames = CType(resources.GetObject("DateTimeInput_LimitDate.MonthCalendar.DayNames"), String())
        Me.DateTimeInput_LimitDate.MonthCalendar.Description = resources.GetString("DateTimeInput_LimitDate.MonthCalendar.Description")
        Me.DateTimeInput_LimitDate.MonthCalendar.DisplayMonth = New Date(2011, 6, 1, 0, 0, 0, 0)
        Me.DateTimeInput_LimitDate.MonthCalendar.MarkedDates = CType(resources.GetObject("DateTimeInput_LimitDate.MonthCalendar.MarkedDates"), Date())
        Me.DateTimeInput_LimitDate.MonthCalendar.MonthlyMarkedDates = CType(resources.GetObject("DateTimeInput_LimitDate.MonthCalendar.MonthlyMarkedDates"), Date())
        '
        '
        '
        Me.DateTimeInput_LimitDate.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.DateTimeInput_LimitDate.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.DateTimeInput_LimitDate.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.DateTimeInput_LimitDate.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateTimeInput_LimitDate.MonthCalendar.Tag = resources.GetString("DateTimeInput_LimitDate.MonthCalendar.Tag")
        Me.DateTimeInput_LimitDate.MonthCalendar.Text = resources.GetString("DateTimeInput_LimitDate.MonthCalendar.Text")
        Me.DateTimeInput_LimitDate.MonthCalendar.TodayButtonVisible = True
        Me.DateTimeInput_LimitDate.MonthCalendar.Tooltip = resources.GetString("DateTimeInput_LimitDate.MonthCalendar.Tooltip")
        Me.DateTimeInput_LimitDate.MonthCalendar.WeeklyMarkedDays = CType(resources.GetObject("DateTimeInput_LimitDate.MonthCalendar.WeeklyMarkedDays"), System.DayOfWeek())
        Me.DateTimeInput_LimitDate.Name = "DateTimeInput_LimitDate"
        Me.DateTimeInput_LimitDate.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBoxX_Title
        '
        resources.ApplyResources(Me.TextBoxX_Title, "TextBoxX_Title")
        Me.TextBoxX_Title.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Title.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Title.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxX_Title.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_Title.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_Title.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_Title.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_Title.ButtonCustom.Text = resources.GetString("TextBoxX_Title.ButtonCustom.Text")
        Me.TextBoxX_Title.ButtonCustom.Tooltip = resources.GetString("TextBoxX_Title.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBoxX_Title.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_Title.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_Title.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_Title.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_Title.ButtonCustom2.Text = resources.GetString("TextBoxX_Title.ButtonCustom2.Text")
        Me.TextBoxX_Title.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_Title.ButtonCustom2.Tooltip")
        Me.TextBoxX_Title.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Title.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX_Title.Name = "TextBoxX_Title"
        '
        'LabelX_Auth
        '
        resources.ApplyResources(Me.LabelX_Auth, "LabelX_Auth")
        '
        '
        '
        Me.LabelX_Auth.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX_Auth.Name = "LabelX_Auth"
        Me.LabelX_Auth.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ButtonX_Title_Cancel
        '
        resources.ApplyResources(Me.ButtonX_Title_Cancel, "ButtonX_Title_Cancel")
        Me.ButtonX_Title_Cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX_Title_Cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonX_Title_Cancel.Name = "ButtonX_Title_Cancel"
        Me.ButtonX_Title_Cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ButtonX_Title_add
        '
        resources.ApplyResources(Me.ButtonX_Title_add, "ButtonX_Title_add")
        Me.ButtonX_Title_add.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX_Title_add.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonX_Title_add.Name = "ButtonX_Title_add"
        Me.ButtonX_Title_add.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'RichTextBox1
        '
        resources.ApplyResources(Me.RichTextBox1, "RichTextBox1")
        Me.RichTextBox1.Name = "RichTextBox1"
        '
        'TextBoxX_Auth
        '
        resources.ApplyResources(Me.TextBoxX_Auth, "TextBoxX_Auth")
        Me.TextBoxX_Auth.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Auth.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Auth.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxX_Auth.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_Auth.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_Auth.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_Auth.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_Auth.ButtonCustom.Text = resources.GetString("TextBoxX_Auth.ButtonCustom.Text")
        Me.TextBoxX_Auth.ButtonCustom.Tooltip = resources.GetString("TextBoxX_Auth.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBoxX_Auth.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_Auth.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_Auth.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_Auth.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_Auth.ButtonCustom2.Text = resources.GetString("TextBoxX_Auth.ButtonCustom2.Text")
        Me.TextBoxX_Auth.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_Auth.ButtonCustom2.Tooltip")
        Me.TextBoxX_Auth.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Auth.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX_Auth.Name = "TextBoxX_Auth"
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
        'ComboBoxEx_Doc
        '
        resources.ApplyResources(Me.ComboBoxEx_Doc, "ComboBoxEx_Doc")
        Me.ComboBoxEx_Doc.DisplayMember = "Text"
        Me.ComboBoxEx_Doc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx_Doc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx_Doc.FormattingEnabled = True
        Me.ComboBoxEx_Doc.Name = "ComboBoxEx_Doc"
        Me.ComboBoxEx_Doc.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ComboBoxEx_Page
        '
        resources.ApplyResources(Me.ComboBoxEx_Page, "ComboBoxEx_Page")
        Me.ComboBoxEx_Page.DisplayMember = "Text"
        Me.ComboBoxEx_Page.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx_Page.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx_Page.FormattingEnabled = True
        Me.ComboBoxEx_Page.Name = "ComboBoxEx_Page"
        Me.ComboBoxEx_Page.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Bar1
        '
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Button_Bold, Me.Button_Italic, Me.Button_Underline, Me.Button_Style, Me.Button_ColorPicker})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'Button_Bold
        '
        resources.ApplyResources(Me.Button_Bold, "Button_Bold")
        Me.Button_Bold.BeginGroup = True
        Me.Button_Bold.Image = CType(resources.GetObject("Button_Bold.Image"), System.Drawing.Image)
        Me.Button_Bold.Name = "Button_Bold"
        '
        'Button_Italic
        '
        resources.ApplyResources(Me.Button_Italic, "Button_Italic")
        Me.Button_Italic.Image = CType(resources.GetObject("Button_Italic.Image"), System.Drawing.Image)
        Me.Button_Italic.Name = "Button_Italic"
        '
        'Button_Underline
        '
        resources.ApplyResources(Me.Button_Underline, "Button_Underline")
        Me.Button_Underline.Image = CType(resources.GetObject("Button_Underline.Image"), System.Drawing.Image)
        Me.Button_Underline.Name = "Button_Underline"
        '
        'Button_Style
        '
        resources.ApplyResources(Me.Button_Style, "Button_Style")
        Me.Button_Style.Image = CType(resources.GetObject("Button_Style.Image"), System.Drawing.Image)
        Me.Button_Style.Name = "Button_Style"
        Me.Button_Style.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Button_Strike, Me.Button_Sup, Me.Button_Sub})
        '
        'Button_Strike
        '
        resources.ApplyResources(Me.Button_Strike, "Button_Strike")
        Me.Button_Strike.Image = CType(resources.GetObject("Button_Strike.Image"), System.Drawing.Image)
        Me.Button_Strike.Name = "Button_Strike"
        '
        'Button_Sup
        '
        resources.ApplyResources(Me.Button_Sup, "Button_Sup")
        Me.Button_Sup.Image = CType(resources.GetObject("Button_Sup.Image"), System.Drawing.Image)
        Me.Button_Sup.Name = "Button_Sup"
        '
        'Button_Sub
        '
        resources.ApplyResources(Me.Button_Sub, "Button_Sub")
        Me.Button_Sub.Image = CType(resources.GetObject("Button_Sub.Image"), System.Drawing.Image)
        Me.Button_Sub.Name = "Button_Sub"
        '
        'Button_ColorPicker
        '
        resources.ApplyResources(Me.Button_ColorPicker, "Button_ColorPicker")
        Me.Button_ColorPicker.Image = CType(resources.GetObject("Button_ColorPicker.Image"), System.Drawing.Image)
        Me.Button_ColorPicker.Name = "Button_ColorPicker"
        Me.Button_ColorPicker.SelectedColorImageRectangle = New System.Drawing.Rectangle(1, 14, 16, 3)
        '
        'ComboBoxEx_Type
        '
        resources.ApplyResources(Me.ComboBoxEx_Type, "ComboBoxEx_Type")
        Me.ComboBoxEx_Type.DisplayMember = "Text"
        Me.ComboBoxEx_Type.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx_Type.FormattingEnabled = True
        Me.ComboBoxEx_Type.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2, Me.ComboItem3, Me.ComboItem4})
        Me.ComboBoxEx_Type.Name = "ComboBoxEx_Type"
        Me.ComboBoxEx_Type.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'ComboItem3
        '
        resources.ApplyResources(Me.ComboItem3, "ComboItem3")
        '
        'ComboItem4
        '
        resources.ApplyResources(Me.ComboItem4, "ComboItem4")
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'DialogNote
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.ComboBoxEx_Type)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.ComboBoxEx_Page)
        Me.Controls.Add(Me.ComboBoxEx_Doc)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.TextBoxX_Auth)
        Me.Controls.Add(Me.LabelX_LimitDate)
        Me.Controls.Add(Me.DateTimeInput_LimitDate)
        Me.Controls.Add(Me.TextBoxX_Title)
        Me.Controls.Add(Me.LabelX_Auth)
        Me.Controls.Add(Me.ButtonX_Title_Cancel)
        Me.Controls.Add(Me.ButtonX_Title_add)
        Me.Controls.Add(Me.RichTextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogNote"
        Me.ShowInTaskbar = False
        CType(Me.DateTimeInput_LimitDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelX_LimitDate As DevComponents.DotNetBar.LabelX
    Friend WithEvents DateTimeInput_LimitDate As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents TextBoxX_Title As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX_Auth As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonX_Title_Cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX_Title_add As DevComponents.DotNetBar.ButtonX
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents TextBoxX_Auth As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx_Doc As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx_Page As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents Button_Bold As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Button_Italic As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Button_Underline As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Button_Style As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Button_Strike As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Button_Sup As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Button_Sub As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Button_ColorPicker As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents ComboBoxEx_Type As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
End Class
