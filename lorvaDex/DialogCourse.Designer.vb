<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogCourse
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogCourse))
        Me.ListViewEx1 = New DevComponents.DotNetBar.Controls.ListViewEx()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx_Room = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.DateTimeInput_Start = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        CType(Me.DateTimeInput_Start, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListViewEx1
        '
        resources.ApplyResources(Me.ListViewEx1, "ListViewEx1")
        Me.ListViewEx1.BackColor = System.Drawing.Color.White
        Me.ListViewEx1.Border.Class = "ListViewBorder"
        Me.ListViewEx1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ListViewEx1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ListViewEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.ListViewEx1.ForeColor = System.Drawing.Color.Black
        Me.ListViewEx1.FullRowSelect = True
        Me.ListViewEx1.MultiSelect = False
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
        'ButtonX1
        '
        resources.ApplyResources(Me.ButtonX1, "ButtonX1")
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'ComboBoxEx_Room
        '
        resources.ApplyResources(Me.ComboBoxEx_Room, "ComboBoxEx_Room")
        Me.ComboBoxEx_Room.DisplayMember = "Text"
        Me.ComboBoxEx_Room.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx_Room.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx_Room.FormattingEnabled = True
        Me.ComboBoxEx_Room.Name = "ComboBoxEx_Room"
        Me.ComboBoxEx_Room.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'DateTimeInput_Start
        '
        resources.ApplyResources(Me.DateTimeInput_Start, "DateTimeInput_Start")
        '
        '
        '
        Me.DateTimeInput_Start.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.DateTimeInput_Start.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DateTimeInput_Start.ButtonClear.DisplayPosition = CType(resources.GetObject("DateTimeInput_Start.ButtonClear.DisplayPosition"), Integer)
        Me.DateTimeInput_Start.ButtonClear.Image = CType(resources.GetObject("DateTimeInput_Start.ButtonClear.Image"), System.Drawing.Image)
        Me.DateTimeInput_Start.ButtonClear.Text = resources.GetString("DateTimeInput_Start.ButtonClear.Text")
        Me.DateTimeInput_Start.ButtonClear.Tooltip = resources.GetString("DateTimeInput_Start.ButtonClear.Tooltip")
        '
        '
        '
        Me.DateTimeInput_Start.ButtonCustom.DisplayPosition = CType(resources.GetObject("DateTimeInput_Start.ButtonCustom.DisplayPosition"), Integer)
        Me.DateTimeInput_Start.ButtonCustom.Image = CType(resources.GetObject("DateTimeInput_Start.ButtonCustom.Image"), System.Drawing.Image)
        Me.DateTimeInput_Start.ButtonCustom.Text = resources.GetString("DateTimeInput_Start.ButtonCustom.Text")
        Me.DateTimeInput_Start.ButtonCustom.Tooltip = resources.GetString("DateTimeInput_Start.ButtonCustom.Tooltip")
        '
        '
        '
        Me.DateTimeInput_Start.ButtonCustom2.DisplayPosition = CType(resources.GetObject("DateTimeInput_Start.ButtonCustom2.DisplayPosition"), Integer)
        Me.DateTimeInput_Start.ButtonCustom2.Image = CType(resources.GetObject("DateTimeInput_Start.ButtonCustom2.Image"), System.Drawing.Image)
        Me.DateTimeInput_Start.ButtonCustom2.Text = resources.GetString("DateTimeInput_Start.ButtonCustom2.Text")
        Me.DateTimeInput_Start.ButtonCustom2.Tooltip = resources.GetString("DateTimeInput_Start.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.DateTimeInput_Start.ButtonDropDown.DisplayPosition = CType(resources.GetObject("DateTimeInput_Start.ButtonDropDown.DisplayPosition"), Integer)
        Me.DateTimeInput_Start.ButtonDropDown.Image = CType(resources.GetObject("DateTimeInput_Start.ButtonDropDown.Image"), System.Drawing.Image)
        Me.DateTimeInput_Start.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.DateTimeInput_Start.ButtonDropDown.Text = resources.GetString("DateTimeInput_Start.ButtonDropDown.Text")
        Me.DateTimeInput_Start.ButtonDropDown.Tooltip = resources.GetString("DateTimeInput_Start.ButtonDropDown.Tooltip")
        Me.DateTimeInput_Start.ButtonDropDown.Visible = True
        '
        '
        '
        Me.DateTimeInput_Start.ButtonFreeText.DisplayPosition = CType(resources.GetObject("DateTimeInput_Start.ButtonFreeText.DisplayPosition"), Integer)
        Me.DateTimeInput_Start.ButtonFreeText.Image = CType(resources.GetObject("DateTimeInput_Start.ButtonFreeText.Image"), System.Drawing.Image)
        Me.DateTimeInput_Start.ButtonFreeText.Text = resources.GetString("DateTimeInput_Start.ButtonFreeText.Text")
        Me.DateTimeInput_Start.ButtonFreeText.Tooltip = resources.GetString("DateTimeInput_Start.ButtonFreeText.Tooltip")
        Me.DateTimeInput_Start.IsPopupCalendarOpen = False
        '
        '
        '
        Me.DateTimeInput_Start.MonthCalendar.AnnuallyMarkedDates = CType(resources.GetObject("DateTimeInput_Start.MonthCalendar.AnnuallyMarkedDates"), Date())
        '
        '
        '
        Me.DateTimeInput_Start.MonthCalendar.BackgroundStyle.BackColor = System.Drawing.SystemColors.Window
        Me.DateTimeInput_Start.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DateTimeInput_Start.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.DateTimeInput_Start.MonthCalendar.Category = resources.GetString("DateTimeInput_Start.MonthCalendar.Category")
        Me.DateTimeInput_Start.MonthCalendar.ClearButtonVisible = True
        '
        '
        '
        Me.DateTimeInput_Start.MonthCalendar.CommandParameter = resources.GetObject("DateTimeInput_Start.MonthCalendar.CommandParameter")
        Me.DateTimeInput_Start.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.DateTimeInput_Start.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.DateTimeInput_Start.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.DateTimeInput_Start.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DateTimeInput_Start.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.DateTimeInput_Start.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.DateTimeInput_Start.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateTimeInput_Start.MonthCalendar.DayNames = CType(resources.GetObject("DateTimeInput_Start.MonthCalendar.DayNames"), String())
        Me.DateTimeInput_Start.MonthCalendar.Description = resources.GetString("DateTimeInput_Start.MonthCalendar.Description")
        Me.DateTimeInput_Start.MonthCalendar.DisplayMonth = New Date(2011, 6, 1, 0, 0, 0, 0)
        Me.DateTimeInput_Start.MonthCalendar.MarkedDates = CType(resources.GetObject("DateTimeInput_Start.MonthCalendar.MarkedDates"), Date())
        Me.DateTimeInput_Start.MonthCalendar.MonthlyMarkedDates = CType(resources.GetObject("DateTimeInput_Start.MonthCalendar.MonthlyMarkedDates"), Date())
        '
        '
        '
        Me.DateTimeInput_Start.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.DateTimeInput_Start.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.DateTimeInput_Start.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.DateTimeInput_Start.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DateTimeInput_Start.MonthCalendar.Tag = resources.GetString("DateTimeInput_Start.MonthCalendar.Tag")
        Me.DateTimeInput_Start.MonthCalendar.Text = resources.GetString("DateTimeInput_Start.MonthCalendar.Text")
        Me.DateTimeInput_Start.MonthCalendar.TodayButtonVisible = True
        Me.DateTimeInput_Start.MonthCalendar.Tooltip = resources.GetString("DateTimeInput_Start.MonthCalendar.Tooltip")
        Me.DateTimeInput_Start.MonthCalendar.WeeklyMarkedDays = CType(resources.GetObject("DateTimeInput_Start.MonthCalendar.WeeklyMarkedDays"), System.DayOfWeek())
        Me.DateTimeInput_Start.Name = "DateTimeInput_Start"
        Me.DateTimeInput_Start.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'DialogCourse
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.ButtonX1
        Me.CaptionFont = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.DateTimeInput_Start)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.ComboBoxEx_Room)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.ButtonX1)
        Me.Controls.Add(Me.ListViewEx1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogCourse"
        Me.ShowInTaskbar = False
        CType(Me.DateTimeInput_Start, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListViewEx1 As DevComponents.DotNetBar.Controls.ListViewEx
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx_Room As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DateTimeInput_Start As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
End Class
