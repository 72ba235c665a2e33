Partial Class FormOption
    Inherits DevComponents.DotNetBar.Office2007Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOption))
        Me.Button1 = New DevComponents.DotNetBar.ButtonX()
        Me.Button2 = New DevComponents.DotNetBar.ButtonX()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.CheckBox_sync_saved = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBox_sybc_new = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxDropDown_WorkPath = New DevComponents.DotNetBar.Controls.TextBoxDropDown()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBox_pdf_saved = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx2 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.TextBoxX1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label_ServerURL = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_ServerURL = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxDropDown_ImgToolPath = New DevComponents.DotNetBar.Controls.TextBoxDropDown()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.LabelX_Ver = New DevComponents.DotNetBar.LabelX()
        Me.TabControl1 = New DevComponents.DotNetBar.TabControl()
        Me.TabControlPanel1 = New DevComponents.DotNetBar.TabControlPanel()
        Me.CheckBox_WindowStart = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBoxDropDown_SavePath = New DevComponents.DotNetBar.Controls.TextBoxDropDown()
        Me.CheckBox_Save_Confirm = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBox_Thumbnail = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TabItem1 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel5 = New DevComponents.DotNetBar.TabControlPanel()
        Me.TextBoxDropDown_ImgPath = New DevComponents.DotNetBar.Controls.TextBoxDropDown()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_area = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBox_active = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBox_second = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBox_primary = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx_ScreenCaptureKey = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem_0 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_ALT_F12 = New DevComponents.Editors.ComboItem()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBoxX_recaction = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBoxX_Recfile = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX36 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBoxX_rec = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX_nonename = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX_Ins = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX_OABoard = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX_SyncScroll = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBoxX_GroupName = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX33 = New DevComponents.DotNetBar.LabelX()
        Me.TabItem5 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel4 = New DevComponents.DotNetBar.TabControlPanel()
        Me.TextBoxX_voicemeetingurl = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX37 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX_WindowsDomain = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX35 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX34 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBoxX_WindowsAuth = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBoxX_configserver = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX28 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX32 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBoxX_autoconfig = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TabItem4 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel3 = New DevComponents.DotNetBar.TabControlPanel()
        Me.ColorPickerButton_Highlight = New DevComponents.DotNetBar.ColorPickerButton()
        Me.LabelX27 = New DevComponents.DotNetBar.LabelX()
        Me.DoubleInput_Ellipse = New DevComponents.Editors.DoubleInput()
        Me.DoubleInput_Rectangle = New DevComponents.Editors.DoubleInput()
        Me.DoubleInput_FreeLine = New DevComponents.Editors.DoubleInput()
        Me.DoubleInput_Line = New DevComponents.Editors.DoubleInput()
        Me.LabelX31 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX30 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX29 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX26 = New DevComponents.DotNetBar.LabelX()
        Me.ColorPickerButton_FreeLine = New DevComponents.DotNetBar.ColorPickerButton()
        Me.LabelX25 = New DevComponents.DotNetBar.LabelX()
        Me.ColorPickerButton_Ellipse_BackColor = New DevComponents.DotNetBar.ColorPickerButton()
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX()
        Me.ColorPickerButton_Ellipse_Line = New DevComponents.DotNetBar.ColorPickerButton()
        Me.LabelX24 = New DevComponents.DotNetBar.LabelX()
        Me.ColorPickerButton_Rect_BackColor = New DevComponents.DotNetBar.ColorPickerButton()
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX()
        Me.ColorPickerButton_Rect_Line = New DevComponents.DotNetBar.ColorPickerButton()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.ColorPickerButton_StrikeOut = New DevComponents.DotNetBar.ColorPickerButton()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.ColorPickerButton_UnderLine = New DevComponents.DotNetBar.ColorPickerButton()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.ColorPickerButton_Line = New DevComponents.DotNetBar.ColorPickerButton()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBox_Comment = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.TabItem3 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel2 = New DevComponents.DotNetBar.TabControlPanel()
        Me.CheckBoxX_ProxyDomain = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBox_VLab_Pass = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_LocalPort = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBox_tunnel = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Button4 = New DevComponents.DotNetBar.ButtonX()
        Me.CheckBox_intopt = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_Proxy_Pass = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_Proxy_User = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_Proxy_Port = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_Proxy_Addr = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TabItem2 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabControlPanel1.SuspendLayout()
        Me.TabControlPanel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControlPanel4.SuspendLayout()
        Me.TabControlPanel3.SuspendLayout()
        CType(Me.DoubleInput_Ellipse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DoubleInput_Rectangle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DoubleInput_FreeLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DoubleInput_Line, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button1.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.Button1.Name = "Button1"
        Me.Button1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button2.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Name = "Button2"
        Me.Button2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'FolderBrowserDialog1
        '
        resources.ApplyResources(Me.FolderBrowserDialog1, "FolderBrowserDialog1")
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'CheckBox_sync_saved
        '
        resources.ApplyResources(Me.CheckBox_sync_saved, "CheckBox_sync_saved")
        Me.CheckBox_sync_saved.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_sync_saved.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_sync_saved.Name = "CheckBox_sync_saved"
        Me.CheckBox_sync_saved.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBox_sybc_new
        '
        resources.ApplyResources(Me.CheckBox_sybc_new, "CheckBox_sybc_new")
        Me.CheckBox_sybc_new.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_sybc_new.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_sybc_new.Name = "CheckBox_sybc_new"
        Me.CheckBox_sybc_new.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBoxDropDown_WorkPath
        '
        resources.ApplyResources(Me.TextBoxDropDown_WorkPath, "TextBoxDropDown_WorkPath")
        '
        '
        '
        Me.TextBoxDropDown_WorkPath.BackgroundStyle.Class = "TextBoxBorder"
        Me.TextBoxDropDown_WorkPath.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxDropDown_WorkPath.ButtonClear.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_WorkPath.ButtonClear.DisplayPosition"), Integer)
        Me.TextBoxDropDown_WorkPath.ButtonClear.Image = CType(resources.GetObject("TextBoxDropDown_WorkPath.ButtonClear.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_WorkPath.ButtonClear.Text = resources.GetString("TextBoxDropDown_WorkPath.ButtonClear.Text")
        Me.TextBoxDropDown_WorkPath.ButtonClear.Tooltip = resources.GetString("TextBoxDropDown_WorkPath.ButtonClear.Tooltip")
        '
        '
        '
        Me.TextBoxDropDown_WorkPath.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_WorkPath.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxDropDown_WorkPath.ButtonCustom.Image = CType(resources.GetObject("TextBoxDropDown_WorkPath.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_WorkPath.ButtonCustom.Text = resources.GetString("TextBoxDropDown_WorkPath.ButtonCustom.Text")
        Me.TextBoxDropDown_WorkPath.ButtonCustom.Tooltip = resources.GetString("TextBoxDropDown_WorkPath.ButtonCustom.Tooltip")
        Me.TextBoxDropDown_WorkPath.ButtonCustom.Visible = True
        '
        '
        '
        Me.TextBoxDropDown_WorkPath.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_WorkPath.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxDropDown_WorkPath.ButtonCustom2.Image = CType(resources.GetObject("TextBoxDropDown_WorkPath.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_WorkPath.ButtonCustom2.Text = resources.GetString("TextBoxDropDown_WorkPath.ButtonCustom2.Text")
        Me.TextBoxDropDown_WorkPath.ButtonCustom2.Tooltip = resources.GetString("TextBoxDropDown_WorkPath.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.TextBoxDropDown_WorkPath.ButtonDropDown.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_WorkPath.ButtonDropDown.DisplayPosition"), Integer)
        Me.TextBoxDropDown_WorkPath.ButtonDropDown.Image = CType(resources.GetObject("TextBoxDropDown_WorkPath.ButtonDropDown.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_WorkPath.ButtonDropDown.Text = resources.GetString("TextBoxDropDown_WorkPath.ButtonDropDown.Text")
        Me.TextBoxDropDown_WorkPath.ButtonDropDown.Tooltip = resources.GetString("TextBoxDropDown_WorkPath.ButtonDropDown.Tooltip")
        Me.TextBoxDropDown_WorkPath.Name = "TextBoxDropDown_WorkPath"
        Me.TextBoxDropDown_WorkPath.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBox_pdf_saved
        '
        resources.ApplyResources(Me.CheckBox_pdf_saved, "CheckBox_pdf_saved")
        Me.CheckBox_pdf_saved.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_pdf_saved.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_pdf_saved.Name = "CheckBox_pdf_saved"
        Me.CheckBox_pdf_saved.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ComboBoxEx2
        '
        resources.ApplyResources(Me.ComboBoxEx2, "ComboBoxEx2")
        Me.ComboBoxEx2.DisplayMember = "Text"
        Me.ComboBoxEx2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx2.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx2.FormattingEnabled = True
        Me.ComboBoxEx2.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2, Me.ComboItem3})
        Me.ComboBoxEx2.Name = "ComboBoxEx2"
        Me.ComboBoxEx2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx2.ValueMember = "F12"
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
        'FontDialog1
        '
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        '
        'TextBoxX1
        '
        resources.ApplyResources(Me.TextBoxX1, "TextBoxX1")
        Me.TextBoxX1.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBoxX1.Border.Class = "TextBoxBorder"
        Me.TextBoxX1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxX1.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX1.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX1.ButtonCustom.Image = CType(resources.GetObject("TextBoxX1.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX1.ButtonCustom.Text = resources.GetString("TextBoxX1.ButtonCustom.Text")
        Me.TextBoxX1.ButtonCustom.Tooltip = resources.GetString("TextBoxX1.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBoxX1.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX1.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX1.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX1.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX1.ButtonCustom2.Text = resources.GetString("TextBoxX1.ButtonCustom2.Text")
        Me.TextBoxX1.ButtonCustom2.Tooltip = resources.GetString("TextBoxX1.ButtonCustom2.Tooltip")
        Me.TextBoxX1.ButtonCustom2.Visible = True
        Me.TextBoxX1.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBoxX1.Name = "TextBoxX1"
        Me.TextBoxX1.ReadOnly = True
        '
        'Label_ServerURL
        '
        resources.ApplyResources(Me.Label_ServerURL, "Label_ServerURL")
        Me.Label_ServerURL.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.Label_ServerURL.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label_ServerURL.Name = "Label_ServerURL"
        Me.Label_ServerURL.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBox_ServerURL
        '
        resources.ApplyResources(Me.TextBox_ServerURL, "TextBox_ServerURL")
        Me.TextBox_ServerURL.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBox_ServerURL.Border.Class = "TextBoxBorder"
        Me.TextBox_ServerURL.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_ServerURL.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_ServerURL.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_ServerURL.ButtonCustom.Image = CType(resources.GetObject("TextBox_ServerURL.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_ServerURL.ButtonCustom.Text = resources.GetString("TextBox_ServerURL.ButtonCustom.Text")
        Me.TextBox_ServerURL.ButtonCustom.Tooltip = resources.GetString("TextBox_ServerURL.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_ServerURL.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_ServerURL.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_ServerURL.ButtonCustom2.Image = CType(resources.GetObject("TextBox_ServerURL.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_ServerURL.ButtonCustom2.Text = resources.GetString("TextBox_ServerURL.ButtonCustom2.Text")
        Me.TextBox_ServerURL.ButtonCustom2.Tooltip = resources.GetString("TextBox_ServerURL.ButtonCustom2.Tooltip")
        Me.TextBox_ServerURL.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_ServerURL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBox_ServerURL.Name = "TextBox_ServerURL"
        '
        'LabelX14
        '
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        Me.LabelX14.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBoxDropDown_ImgToolPath
        '
        resources.ApplyResources(Me.TextBoxDropDown_ImgToolPath, "TextBoxDropDown_ImgToolPath")
        '
        '
        '
        Me.TextBoxDropDown_ImgToolPath.BackgroundStyle.Class = "TextBoxBorder"
        Me.TextBoxDropDown_ImgToolPath.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxDropDown_ImgToolPath.ButtonClear.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_ImgToolPath.ButtonClear.DisplayPosition"), Integer)
        Me.TextBoxDropDown_ImgToolPath.ButtonClear.Image = CType(resources.GetObject("TextBoxDropDown_ImgToolPath.ButtonClear.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_ImgToolPath.ButtonClear.Text = resources.GetString("TextBoxDropDown_ImgToolPath.ButtonClear.Text")
        Me.TextBoxDropDown_ImgToolPath.ButtonClear.Tooltip = resources.GetString("TextBoxDropDown_ImgToolPath.ButtonClear.Tooltip")
        '
        '
        '
        Me.TextBoxDropDown_ImgToolPath.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_ImgToolPath.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxDropDown_ImgToolPath.ButtonCustom.Image = CType(resources.GetObject("TextBoxDropDown_ImgToolPath.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_ImgToolPath.ButtonCustom.Text = resources.GetString("TextBoxDropDown_ImgToolPath.ButtonCustom.Text")
        Me.TextBoxDropDown_ImgToolPath.ButtonCustom.Tooltip = resources.GetString("TextBoxDropDown_ImgToolPath.ButtonCustom.Tooltip")
        Me.TextBoxDropDown_ImgToolPath.ButtonCustom.Visible = True
        '
        '
        '
        Me.TextBoxDropDown_ImgToolPath.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_ImgToolPath.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxDropDown_ImgToolPath.ButtonCustom2.Image = CType(resources.GetObject("TextBoxDropDown_ImgToolPath.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_ImgToolPath.ButtonCustom2.Text = resources.GetString("TextBoxDropDown_ImgToolPath.ButtonCustom2.Text")
        Me.TextBoxDropDown_ImgToolPath.ButtonCustom2.Tooltip = resources.GetString("TextBoxDropDown_ImgToolPath.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.TextBoxDropDown_ImgToolPath.ButtonDropDown.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_ImgToolPath.ButtonDropDown.DisplayPosition"), Integer)
        Me.TextBoxDropDown_ImgToolPath.ButtonDropDown.Image = CType(resources.GetObject("TextBoxDropDown_ImgToolPath.ButtonDropDown.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_ImgToolPath.ButtonDropDown.Text = resources.GetString("TextBoxDropDown_ImgToolPath.ButtonDropDown.Text")
        Me.TextBoxDropDown_ImgToolPath.ButtonDropDown.Tooltip = resources.GetString("TextBoxDropDown_ImgToolPath.ButtonDropDown.Tooltip")
        Me.TextBoxDropDown_ImgToolPath.Name = "TextBoxDropDown_ImgToolPath"
        Me.TextBoxDropDown_ImgToolPath.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'OpenFileDialog1
        '
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'LabelX_Ver
        '
        resources.ApplyResources(Me.LabelX_Ver, "LabelX_Ver")
        Me.LabelX_Ver.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX_Ver.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX_Ver.Name = "LabelX_Ver"
        Me.LabelX_Ver.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabControl1.CanReorderTabs = True
        Me.TabControl1.Controls.Add(Me.TabControlPanel1)
        Me.TabControl1.Controls.Add(Me.TabControlPanel4)
        Me.TabControl1.Controls.Add(Me.TabControlPanel3)
        Me.TabControl1.Controls.Add(Me.TabControlPanel2)
        Me.TabControl1.Controls.Add(Me.TabControlPanel5)
        Me.TabControl1.FixedTabSize = New System.Drawing.Size(60, 0)
        Me.TabControl1.ForeColor = System.Drawing.Color.Black
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TabControl1.SelectedTabIndex = 1
        Me.TabControl1.Style = DevComponents.DotNetBar.eTabStripStyle.Metro
        Me.TabControl1.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Left
        Me.TabControl1.TabLayoutType = DevComponents.DotNetBar.eTabLayoutType.FixedWithNavigationBox
        Me.TabControl1.Tabs.Add(Me.TabItem1)
        Me.TabControl1.Tabs.Add(Me.TabItem2)
        Me.TabControl1.Tabs.Add(Me.TabItem3)
        Me.TabControl1.Tabs.Add(Me.TabItem4)
        Me.TabControl1.Tabs.Add(Me.TabItem5)
        '
        'TabControlPanel1
        '
        resources.ApplyResources(Me.TabControlPanel1, "TabControlPanel1")
        Me.TabControlPanel1.Controls.Add(Me.CheckBox_WindowStart)
        Me.TabControlPanel1.Controls.Add(Me.TextBoxDropDown_SavePath)
        Me.TabControlPanel1.Controls.Add(Me.CheckBox_Save_Confirm)
        Me.TabControlPanel1.Controls.Add(Me.LabelX9)
        Me.TabControlPanel1.Controls.Add(Me.CheckBox_Thumbnail)
        Me.TabControlPanel1.Controls.Add(Me.TextBoxDropDown_WorkPath)
        Me.TabControlPanel1.Controls.Add(Me.LabelX5)
        Me.TabControlPanel1.Controls.Add(Me.TextBox_ServerURL)
        Me.TabControlPanel1.Controls.Add(Me.TextBoxDropDown_ImgToolPath)
        Me.TabControlPanel1.Controls.Add(Me.Label_ServerURL)
        Me.TabControlPanel1.Controls.Add(Me.LabelX14)
        Me.TabControlPanel1.Controls.Add(Me.TextBoxX1)
        Me.TabControlPanel1.Controls.Add(Me.ComboBoxEx2)
        Me.TabControlPanel1.Controls.Add(Me.LabelX7)
        Me.TabControlPanel1.Controls.Add(Me.LabelX4)
        Me.TabControlPanel1.Controls.Add(Me.CheckBox_pdf_saved)
        Me.TabControlPanel1.Controls.Add(Me.CheckBox_sync_saved)
        Me.TabControlPanel1.Controls.Add(Me.LabelX6)
        Me.TabControlPanel1.Controls.Add(Me.CheckBox_sybc_new)
        Me.TabControlPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel1.Name = "TabControlPanel1"
        Me.TabControlPanel1.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel1.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabControlPanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabControlPanel1.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel1.TabItem = Me.TabItem1
        '
        'CheckBox_WindowStart
        '
        resources.ApplyResources(Me.CheckBox_WindowStart, "CheckBox_WindowStart")
        Me.CheckBox_WindowStart.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_WindowStart.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_WindowStart.Name = "CheckBox_WindowStart"
        Me.CheckBox_WindowStart.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBoxDropDown_SavePath
        '
        resources.ApplyResources(Me.TextBoxDropDown_SavePath, "TextBoxDropDown_SavePath")
        '
        '
        '
        Me.TextBoxDropDown_SavePath.BackgroundStyle.Class = "TextBoxBorder"
        Me.TextBoxDropDown_SavePath.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxDropDown_SavePath.ButtonClear.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_SavePath.ButtonClear.DisplayPosition"), Integer)
        Me.TextBoxDropDown_SavePath.ButtonClear.Image = CType(resources.GetObject("TextBoxDropDown_SavePath.ButtonClear.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_SavePath.ButtonClear.Text = resources.GetString("TextBoxDropDown_SavePath.ButtonClear.Text")
        Me.TextBoxDropDown_SavePath.ButtonClear.Tooltip = resources.GetString("TextBoxDropDown_SavePath.ButtonClear.Tooltip")
        '
        '
        '
        Me.TextBoxDropDown_SavePath.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_SavePath.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxDropDown_SavePath.ButtonCustom.Image = CType(resources.GetObject("TextBoxDropDown_SavePath.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_SavePath.ButtonCustom.Text = resources.GetString("TextBoxDropDown_SavePath.ButtonCustom.Text")
        Me.TextBoxDropDown_SavePath.ButtonCustom.Tooltip = resources.GetString("TextBoxDropDown_SavePath.ButtonCustom.Tooltip")
        Me.TextBoxDropDown_SavePath.ButtonCustom.Visible = True
        '
        '
        '
        Me.TextBoxDropDown_SavePath.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_SavePath.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxDropDown_SavePath.ButtonCustom2.Image = CType(resources.GetObject("TextBoxDropDown_SavePath.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_SavePath.ButtonCustom2.Text = resources.GetString("TextBoxDropDown_SavePath.ButtonCustom2.Text")
        Me.TextBoxDropDown_SavePath.ButtonCustom2.Tooltip = resources.GetString("TextBoxDropDown_SavePath.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.TextBoxDropDown_SavePath.ButtonDropDown.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_SavePath.ButtonDropDown.DisplayPosition"), Integer)
        Me.TextBoxDropDown_SavePath.ButtonDropDown.Image = CType(resources.GetObject("TextBoxDropDown_SavePath.ButtonDropDown.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_SavePath.ButtonDropDown.Text = resources.GetString("TextBoxDropDown_SavePath.ButtonDropDown.Text")
        Me.TextBoxDropDown_SavePath.ButtonDropDown.Tooltip = resources.GetString("TextBoxDropDown_SavePath.ButtonDropDown.Tooltip")
        Me.TextBoxDropDown_SavePath.Name = "TextBoxDropDown_SavePath"
        Me.TextBoxDropDown_SavePath.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBox_Save_Confirm
        '
        resources.ApplyResources(Me.CheckBox_Save_Confirm, "CheckBox_Save_Confirm")
        Me.CheckBox_Save_Confirm.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_Save_Confirm.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_Save_Confirm.Name = "CheckBox_Save_Confirm"
        Me.CheckBox_Save_Confirm.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBox_Thumbnail
        '
        resources.ApplyResources(Me.CheckBox_Thumbnail, "CheckBox_Thumbnail")
        Me.CheckBox_Thumbnail.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_Thumbnail.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_Thumbnail.Name = "CheckBox_Thumbnail"
        Me.CheckBox_Thumbnail.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TabItem1
        '
        Me.TabItem1.AttachedControl = Me.TabControlPanel1
        Me.TabItem1.Name = "TabItem1"
        resources.ApplyResources(Me.TabItem1, "TabItem1")
        '
        'TabControlPanel5
        '
        resources.ApplyResources(Me.TabControlPanel5, "TabControlPanel5")
        Me.TabControlPanel5.Controls.Add(Me.TextBoxDropDown_ImgPath)
        Me.TabControlPanel5.Controls.Add(Me.LabelX1)
        Me.TabControlPanel5.Controls.Add(Me.GroupBox1)
        Me.TabControlPanel5.Controls.Add(Me.LabelX2)
        Me.TabControlPanel5.Controls.Add(Me.ComboBoxEx_ScreenCaptureKey)
        Me.TabControlPanel5.Controls.Add(Me.LabelX3)
        Me.TabControlPanel5.Controls.Add(Me.CheckBoxX_recaction)
        Me.TabControlPanel5.Controls.Add(Me.TextBoxX_Recfile)
        Me.TabControlPanel5.Controls.Add(Me.LabelX36)
        Me.TabControlPanel5.Controls.Add(Me.CheckBoxX_rec)
        Me.TabControlPanel5.Controls.Add(Me.CheckBoxX_nonename)
        Me.TabControlPanel5.Controls.Add(Me.CheckBoxX_Ins)
        Me.TabControlPanel5.Controls.Add(Me.CheckBoxX_OABoard)
        Me.TabControlPanel5.Controls.Add(Me.CheckBoxX_SyncScroll)
        Me.TabControlPanel5.Controls.Add(Me.TextBoxX_GroupName)
        Me.TabControlPanel5.Controls.Add(Me.LabelX33)
        Me.TabControlPanel5.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel5.Name = "TabControlPanel5"
        Me.TabControlPanel5.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel5.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabControlPanel5.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel5.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabControlPanel5.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel5.TabItem = Me.TabItem5
        '
        'TextBoxDropDown_ImgPath
        '
        resources.ApplyResources(Me.TextBoxDropDown_ImgPath, "TextBoxDropDown_ImgPath")
        '
        '
        '
        Me.TextBoxDropDown_ImgPath.BackgroundStyle.Class = "TextBoxBorder"
        Me.TextBoxDropDown_ImgPath.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxDropDown_ImgPath.ButtonClear.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_ImgPath.ButtonClear.DisplayPosition"), Integer)
        Me.TextBoxDropDown_ImgPath.ButtonClear.Image = CType(resources.GetObject("TextBoxDropDown_ImgPath.ButtonClear.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_ImgPath.ButtonClear.Text = resources.GetString("TextBoxDropDown_ImgPath.ButtonClear.Text")
        Me.TextBoxDropDown_ImgPath.ButtonClear.Tooltip = resources.GetString("TextBoxDropDown_ImgPath.ButtonClear.Tooltip")
        '
        '
        '
        Me.TextBoxDropDown_ImgPath.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_ImgPath.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxDropDown_ImgPath.ButtonCustom.Image = CType(resources.GetObject("TextBoxDropDown_ImgPath.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_ImgPath.ButtonCustom.Text = resources.GetString("TextBoxDropDown_ImgPath.ButtonCustom.Text")
        Me.TextBoxDropDown_ImgPath.ButtonCustom.Tooltip = resources.GetString("TextBoxDropDown_ImgPath.ButtonCustom.Tooltip")
        Me.TextBoxDropDown_ImgPath.ButtonCustom.Visible = True
        '
        '
        '
        Me.TextBoxDropDown_ImgPath.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_ImgPath.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxDropDown_ImgPath.ButtonCustom2.Image = CType(resources.GetObject("TextBoxDropDown_ImgPath.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_ImgPath.ButtonCustom2.Text = resources.GetString("TextBoxDropDown_ImgPath.ButtonCustom2.Text")
        Me.TextBoxDropDown_ImgPath.ButtonCustom2.Tooltip = resources.GetString("TextBoxDropDown_ImgPath.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.TextBoxDropDown_ImgPath.ButtonDropDown.DisplayPosition = CType(resources.GetObject("TextBoxDropDown_ImgPath.ButtonDropDown.DisplayPosition"), Integer)
        Me.TextBoxDropDown_ImgPath.ButtonDropDown.Image = CType(resources.GetObject("TextBoxDropDown_ImgPath.ButtonDropDown.Image"), System.Drawing.Image)
        Me.TextBoxDropDown_ImgPath.ButtonDropDown.Text = resources.GetString("TextBoxDropDown_ImgPath.ButtonDropDown.Text")
        Me.TextBoxDropDown_ImgPath.ButtonDropDown.Tooltip = resources.GetString("TextBoxDropDown_ImgPath.ButtonDropDown.Tooltip")
        Me.TextBoxDropDown_ImgPath.Name = "TextBoxDropDown_ImgPath"
        Me.TextBoxDropDown_ImgPath.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.CheckBox_area)
        Me.GroupBox1.Controls.Add(Me.CheckBox_active)
        Me.GroupBox1.Controls.Add(Me.CheckBox_second)
        Me.GroupBox1.Controls.Add(Me.CheckBox_primary)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'CheckBox_area
        '
        resources.ApplyResources(Me.CheckBox_area, "CheckBox_area")
        Me.CheckBox_area.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_area.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_area.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBox_area.Name = "CheckBox_area"
        Me.CheckBox_area.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBox_active
        '
        resources.ApplyResources(Me.CheckBox_active, "CheckBox_active")
        Me.CheckBox_active.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_active.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_active.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBox_active.Name = "CheckBox_active"
        Me.CheckBox_active.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBox_second
        '
        resources.ApplyResources(Me.CheckBox_second, "CheckBox_second")
        Me.CheckBox_second.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_second.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_second.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBox_second.Name = "CheckBox_second"
        Me.CheckBox_second.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBox_primary
        '
        resources.ApplyResources(Me.CheckBox_primary, "CheckBox_primary")
        Me.CheckBox_primary.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_primary.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_primary.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBox_primary.Name = "CheckBox_primary"
        Me.CheckBox_primary.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ComboBoxEx_ScreenCaptureKey
        '
        resources.ApplyResources(Me.ComboBoxEx_ScreenCaptureKey, "ComboBoxEx_ScreenCaptureKey")
        Me.ComboBoxEx_ScreenCaptureKey.DisplayMember = "Text"
        Me.ComboBoxEx_ScreenCaptureKey.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx_ScreenCaptureKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx_ScreenCaptureKey.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx_ScreenCaptureKey.FormattingEnabled = True
        Me.ComboBoxEx_ScreenCaptureKey.Items.AddRange(New Object() {Me.ComboItem_0, Me.ComboItem_1, Me.ComboItem_ALT_F12})
        Me.ComboBoxEx_ScreenCaptureKey.Name = "ComboBoxEx_ScreenCaptureKey"
        Me.ComboBoxEx_ScreenCaptureKey.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx_ScreenCaptureKey.ValueMember = "F12"
        '
        'ComboItem_0
        '
        resources.ApplyResources(Me.ComboItem_0, "ComboItem_0")
        '
        'ComboItem_1
        '
        resources.ApplyResources(Me.ComboItem_1, "ComboItem_1")
        '
        'ComboItem_ALT_F12
        '
        resources.ApplyResources(Me.ComboItem_ALT_F12, "ComboItem_ALT_F12")
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBoxX_recaction
        '
        resources.ApplyResources(Me.CheckBoxX_recaction, "CheckBoxX_recaction")
        Me.CheckBoxX_recaction.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBoxX_recaction.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_recaction.Name = "CheckBoxX_recaction"
        Me.CheckBoxX_recaction.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'TextBoxX_Recfile
        '
        resources.ApplyResources(Me.TextBoxX_Recfile, "TextBoxX_Recfile")
        Me.TextBoxX_Recfile.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Recfile.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Recfile.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxX_Recfile.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_Recfile.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_Recfile.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_Recfile.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_Recfile.ButtonCustom.Text = resources.GetString("TextBoxX_Recfile.ButtonCustom.Text")
        Me.TextBoxX_Recfile.ButtonCustom.Tooltip = resources.GetString("TextBoxX_Recfile.ButtonCustom.Tooltip")
        Me.TextBoxX_Recfile.ButtonCustom.Visible = True
        '
        '
        '
        Me.TextBoxX_Recfile.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_Recfile.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_Recfile.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_Recfile.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_Recfile.ButtonCustom2.Text = resources.GetString("TextBoxX_Recfile.ButtonCustom2.Text")
        Me.TextBoxX_Recfile.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_Recfile.ButtonCustom2.Tooltip")
        Me.TextBoxX_Recfile.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Recfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBoxX_Recfile.Name = "TextBoxX_Recfile"
        '
        'LabelX36
        '
        resources.ApplyResources(Me.LabelX36, "LabelX36")
        Me.LabelX36.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX36.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX36.Name = "LabelX36"
        Me.LabelX36.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'CheckBoxX_rec
        '
        resources.ApplyResources(Me.CheckBoxX_rec, "CheckBoxX_rec")
        Me.CheckBoxX_rec.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBoxX_rec.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_rec.Name = "CheckBoxX_rec"
        Me.CheckBoxX_rec.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'CheckBoxX_nonename
        '
        resources.ApplyResources(Me.CheckBoxX_nonename, "CheckBoxX_nonename")
        Me.CheckBoxX_nonename.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBoxX_nonename.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_nonename.Name = "CheckBoxX_nonename"
        Me.CheckBoxX_nonename.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'CheckBoxX_Ins
        '
        resources.ApplyResources(Me.CheckBoxX_Ins, "CheckBoxX_Ins")
        Me.CheckBoxX_Ins.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBoxX_Ins.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_Ins.Name = "CheckBoxX_Ins"
        Me.CheckBoxX_Ins.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'CheckBoxX_OABoard
        '
        resources.ApplyResources(Me.CheckBoxX_OABoard, "CheckBoxX_OABoard")
        Me.CheckBoxX_OABoard.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBoxX_OABoard.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_OABoard.Name = "CheckBoxX_OABoard"
        Me.CheckBoxX_OABoard.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'CheckBoxX_SyncScroll
        '
        resources.ApplyResources(Me.CheckBoxX_SyncScroll, "CheckBoxX_SyncScroll")
        Me.CheckBoxX_SyncScroll.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBoxX_SyncScroll.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_SyncScroll.Name = "CheckBoxX_SyncScroll"
        Me.CheckBoxX_SyncScroll.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'TextBoxX_GroupName
        '
        resources.ApplyResources(Me.TextBoxX_GroupName, "TextBoxX_GroupName")
        Me.TextBoxX_GroupName.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_GroupName.Border.Class = "TextBoxBorder"
        Me.TextBoxX_GroupName.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxX_GroupName.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_GroupName.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_GroupName.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_GroupName.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_GroupName.ButtonCustom.Text = resources.GetString("TextBoxX_GroupName.ButtonCustom.Text")
        Me.TextBoxX_GroupName.ButtonCustom.Tooltip = resources.GetString("TextBoxX_GroupName.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBoxX_GroupName.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_GroupName.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_GroupName.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_GroupName.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_GroupName.ButtonCustom2.Text = resources.GetString("TextBoxX_GroupName.ButtonCustom2.Text")
        Me.TextBoxX_GroupName.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_GroupName.ButtonCustom2.Tooltip")
        Me.TextBoxX_GroupName.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_GroupName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBoxX_GroupName.Name = "TextBoxX_GroupName"
        '
        'LabelX33
        '
        resources.ApplyResources(Me.LabelX33, "LabelX33")
        Me.LabelX33.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX33.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX33.Name = "LabelX33"
        Me.LabelX33.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'TabItem5
        '
        Me.TabItem5.AttachedControl = Me.TabControlPanel5
        Me.TabItem5.Name = "TabItem5"
        resources.ApplyResources(Me.TabItem5, "TabItem5")
        '
        'TabControlPanel4
        '
        resources.ApplyResources(Me.TabControlPanel4, "TabControlPanel4")
        Me.TabControlPanel4.Controls.Add(Me.TextBoxX_voicemeetingurl)
        Me.TabControlPanel4.Controls.Add(Me.LabelX37)
        Me.TabControlPanel4.Controls.Add(Me.TextBoxX_WindowsDomain)
        Me.TabControlPanel4.Controls.Add(Me.LabelX35)
        Me.TabControlPanel4.Controls.Add(Me.LabelX34)
        Me.TabControlPanel4.Controls.Add(Me.CheckBoxX_WindowsAuth)
        Me.TabControlPanel4.Controls.Add(Me.TextBoxX_configserver)
        Me.TabControlPanel4.Controls.Add(Me.LabelX28)
        Me.TabControlPanel4.Controls.Add(Me.LabelX32)
        Me.TabControlPanel4.Controls.Add(Me.CheckBoxX_autoconfig)
        Me.TabControlPanel4.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel4.Name = "TabControlPanel4"
        Me.TabControlPanel4.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel4.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabControlPanel4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel4.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabControlPanel4.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel4.TabItem = Me.TabItem4
        '
        'TextBoxX_voicemeetingurl
        '
        resources.ApplyResources(Me.TextBoxX_voicemeetingurl, "TextBoxX_voicemeetingurl")
        Me.TextBoxX_voicemeetingurl.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBoxX_voicemeetingurl.Border.Class = "TextBoxBorder"
        Me.TextBoxX_voicemeetingurl.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxX_voicemeetingurl.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_voicemeetingurl.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_voicemeetingurl.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_voicemeetingurl.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_voicemeetingurl.ButtonCustom.Text = resources.GetString("TextBoxX_voicemeetingurl.ButtonCustom.Text")
        Me.TextBoxX_voicemeetingurl.ButtonCustom.Tooltip = resources.GetString("TextBoxX_voicemeetingurl.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBoxX_voicemeetingurl.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_voicemeetingurl.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_voicemeetingurl.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_voicemeetingurl.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_voicemeetingurl.ButtonCustom2.Text = resources.GetString("TextBoxX_voicemeetingurl.ButtonCustom2.Text")
        Me.TextBoxX_voicemeetingurl.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_voicemeetingurl.ButtonCustom2.Tooltip")
        Me.TextBoxX_voicemeetingurl.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_voicemeetingurl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBoxX_voicemeetingurl.Name = "TextBoxX_voicemeetingurl"
        '
        'LabelX37
        '
        resources.ApplyResources(Me.LabelX37, "LabelX37")
        Me.LabelX37.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX37.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX37.Name = "LabelX37"
        Me.LabelX37.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'TextBoxX_WindowsDomain
        '
        resources.ApplyResources(Me.TextBoxX_WindowsDomain, "TextBoxX_WindowsDomain")
        Me.TextBoxX_WindowsDomain.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBoxX_WindowsDomain.Border.Class = "TextBoxBorder"
        Me.TextBoxX_WindowsDomain.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxX_WindowsDomain.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_WindowsDomain.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_WindowsDomain.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_WindowsDomain.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_WindowsDomain.ButtonCustom.Text = resources.GetString("TextBoxX_WindowsDomain.ButtonCustom.Text")
        Me.TextBoxX_WindowsDomain.ButtonCustom.Tooltip = resources.GetString("TextBoxX_WindowsDomain.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBoxX_WindowsDomain.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_WindowsDomain.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_WindowsDomain.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_WindowsDomain.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_WindowsDomain.ButtonCustom2.Text = resources.GetString("TextBoxX_WindowsDomain.ButtonCustom2.Text")
        Me.TextBoxX_WindowsDomain.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_WindowsDomain.ButtonCustom2.Tooltip")
        Me.TextBoxX_WindowsDomain.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_WindowsDomain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBoxX_WindowsDomain.Name = "TextBoxX_WindowsDomain"
        '
        'LabelX35
        '
        resources.ApplyResources(Me.LabelX35, "LabelX35")
        Me.LabelX35.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX35.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX35.Name = "LabelX35"
        Me.LabelX35.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'LabelX34
        '
        resources.ApplyResources(Me.LabelX34, "LabelX34")
        Me.LabelX34.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX34.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX34.Name = "LabelX34"
        Me.LabelX34.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'CheckBoxX_WindowsAuth
        '
        resources.ApplyResources(Me.CheckBoxX_WindowsAuth, "CheckBoxX_WindowsAuth")
        Me.CheckBoxX_WindowsAuth.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBoxX_WindowsAuth.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_WindowsAuth.Name = "CheckBoxX_WindowsAuth"
        Me.CheckBoxX_WindowsAuth.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'TextBoxX_configserver
        '
        resources.ApplyResources(Me.TextBoxX_configserver, "TextBoxX_configserver")
        Me.TextBoxX_configserver.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBoxX_configserver.Border.Class = "TextBoxBorder"
        Me.TextBoxX_configserver.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxX_configserver.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_configserver.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_configserver.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_configserver.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_configserver.ButtonCustom.Text = resources.GetString("TextBoxX_configserver.ButtonCustom.Text")
        Me.TextBoxX_configserver.ButtonCustom.Tooltip = resources.GetString("TextBoxX_configserver.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBoxX_configserver.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_configserver.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_configserver.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_configserver.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_configserver.ButtonCustom2.Text = resources.GetString("TextBoxX_configserver.ButtonCustom2.Text")
        Me.TextBoxX_configserver.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_configserver.ButtonCustom2.Tooltip")
        Me.TextBoxX_configserver.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_configserver.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBoxX_configserver.Name = "TextBoxX_configserver"
        '
        'LabelX28
        '
        resources.ApplyResources(Me.LabelX28, "LabelX28")
        Me.LabelX28.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX28.Name = "LabelX28"
        Me.LabelX28.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'LabelX32
        '
        resources.ApplyResources(Me.LabelX32, "LabelX32")
        Me.LabelX32.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX32.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX32.Name = "LabelX32"
        Me.LabelX32.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'CheckBoxX_autoconfig
        '
        resources.ApplyResources(Me.CheckBoxX_autoconfig, "CheckBoxX_autoconfig")
        Me.CheckBoxX_autoconfig.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBoxX_autoconfig.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_autoconfig.Name = "CheckBoxX_autoconfig"
        Me.CheckBoxX_autoconfig.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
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
        Me.TabControlPanel3.Controls.Add(Me.ColorPickerButton_Highlight)
        Me.TabControlPanel3.Controls.Add(Me.LabelX27)
        Me.TabControlPanel3.Controls.Add(Me.DoubleInput_Ellipse)
        Me.TabControlPanel3.Controls.Add(Me.DoubleInput_Rectangle)
        Me.TabControlPanel3.Controls.Add(Me.DoubleInput_FreeLine)
        Me.TabControlPanel3.Controls.Add(Me.DoubleInput_Line)
        Me.TabControlPanel3.Controls.Add(Me.LabelX31)
        Me.TabControlPanel3.Controls.Add(Me.LabelX30)
        Me.TabControlPanel3.Controls.Add(Me.LabelX29)
        Me.TabControlPanel3.Controls.Add(Me.LabelX26)
        Me.TabControlPanel3.Controls.Add(Me.ColorPickerButton_FreeLine)
        Me.TabControlPanel3.Controls.Add(Me.LabelX25)
        Me.TabControlPanel3.Controls.Add(Me.ColorPickerButton_Ellipse_BackColor)
        Me.TabControlPanel3.Controls.Add(Me.LabelX23)
        Me.TabControlPanel3.Controls.Add(Me.ColorPickerButton_Ellipse_Line)
        Me.TabControlPanel3.Controls.Add(Me.LabelX24)
        Me.TabControlPanel3.Controls.Add(Me.ColorPickerButton_Rect_BackColor)
        Me.TabControlPanel3.Controls.Add(Me.LabelX22)
        Me.TabControlPanel3.Controls.Add(Me.ColorPickerButton_Rect_Line)
        Me.TabControlPanel3.Controls.Add(Me.LabelX21)
        Me.TabControlPanel3.Controls.Add(Me.ColorPickerButton_StrikeOut)
        Me.TabControlPanel3.Controls.Add(Me.LabelX20)
        Me.TabControlPanel3.Controls.Add(Me.ColorPickerButton_UnderLine)
        Me.TabControlPanel3.Controls.Add(Me.LabelX19)
        Me.TabControlPanel3.Controls.Add(Me.ColorPickerButton_Line)
        Me.TabControlPanel3.Controls.Add(Me.LabelX18)
        Me.TabControlPanel3.Controls.Add(Me.CheckBox_Comment)
        Me.TabControlPanel3.Controls.Add(Me.LabelX17)
        Me.TabControlPanel3.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel3.Name = "TabControlPanel3"
        Me.TabControlPanel3.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel3.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabControlPanel3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel3.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabControlPanel3.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel3.TabItem = Me.TabItem3
        '
        'ColorPickerButton_Highlight
        '
        resources.ApplyResources(Me.ColorPickerButton_Highlight, "ColorPickerButton_Highlight")
        Me.ColorPickerButton_Highlight.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton_Highlight.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.ColorPickerButton_Highlight.Image = CType(resources.GetObject("ColorPickerButton_Highlight.Image"), System.Drawing.Image)
        Me.ColorPickerButton_Highlight.Name = "ColorPickerButton_Highlight"
        Me.ColorPickerButton_Highlight.SelectedColorImageRectangle = New System.Drawing.Rectangle(0, 13, 16, 3)
        Me.ColorPickerButton_Highlight.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX27
        '
        resources.ApplyResources(Me.LabelX27, "LabelX27")
        Me.LabelX27.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX27.Name = "LabelX27"
        Me.LabelX27.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'DoubleInput_Ellipse
        '
        resources.ApplyResources(Me.DoubleInput_Ellipse, "DoubleInput_Ellipse")
        '
        '
        '
        Me.DoubleInput_Ellipse.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.DoubleInput_Ellipse.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DoubleInput_Ellipse.ButtonCalculator.DisplayPosition = CType(resources.GetObject("DoubleInput_Ellipse.ButtonCalculator.DisplayPosition"), Integer)
        Me.DoubleInput_Ellipse.ButtonCalculator.Image = CType(resources.GetObject("DoubleInput_Ellipse.ButtonCalculator.Image"), System.Drawing.Image)
        Me.DoubleInput_Ellipse.ButtonCalculator.Text = resources.GetString("DoubleInput_Ellipse.ButtonCalculator.Text")
        Me.DoubleInput_Ellipse.ButtonCalculator.Tooltip = resources.GetString("DoubleInput_Ellipse.ButtonCalculator.Tooltip")
        '
        '
        '
        Me.DoubleInput_Ellipse.ButtonClear.DisplayPosition = CType(resources.GetObject("DoubleInput_Ellipse.ButtonClear.DisplayPosition"), Integer)
        Me.DoubleInput_Ellipse.ButtonClear.Image = CType(resources.GetObject("DoubleInput_Ellipse.ButtonClear.Image"), System.Drawing.Image)
        Me.DoubleInput_Ellipse.ButtonClear.Text = resources.GetString("DoubleInput_Ellipse.ButtonClear.Text")
        Me.DoubleInput_Ellipse.ButtonClear.Tooltip = resources.GetString("DoubleInput_Ellipse.ButtonClear.Tooltip")
        '
        '
        '
        Me.DoubleInput_Ellipse.ButtonCustom.DisplayPosition = CType(resources.GetObject("DoubleInput_Ellipse.ButtonCustom.DisplayPosition"), Integer)
        Me.DoubleInput_Ellipse.ButtonCustom.Image = CType(resources.GetObject("DoubleInput_Ellipse.ButtonCustom.Image"), System.Drawing.Image)
        Me.DoubleInput_Ellipse.ButtonCustom.Text = resources.GetString("DoubleInput_Ellipse.ButtonCustom.Text")
        Me.DoubleInput_Ellipse.ButtonCustom.Tooltip = resources.GetString("DoubleInput_Ellipse.ButtonCustom.Tooltip")
        '
        '
        '
        Me.DoubleInput_Ellipse.ButtonCustom2.DisplayPosition = CType(resources.GetObject("DoubleInput_Ellipse.ButtonCustom2.DisplayPosition"), Integer)
        Me.DoubleInput_Ellipse.ButtonCustom2.Image = CType(resources.GetObject("DoubleInput_Ellipse.ButtonCustom2.Image"), System.Drawing.Image)
        Me.DoubleInput_Ellipse.ButtonCustom2.Text = resources.GetString("DoubleInput_Ellipse.ButtonCustom2.Text")
        Me.DoubleInput_Ellipse.ButtonCustom2.Tooltip = resources.GetString("DoubleInput_Ellipse.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.DoubleInput_Ellipse.ButtonDropDown.DisplayPosition = CType(resources.GetObject("DoubleInput_Ellipse.ButtonDropDown.DisplayPosition"), Integer)
        Me.DoubleInput_Ellipse.ButtonDropDown.Image = CType(resources.GetObject("DoubleInput_Ellipse.ButtonDropDown.Image"), System.Drawing.Image)
        Me.DoubleInput_Ellipse.ButtonDropDown.Text = resources.GetString("DoubleInput_Ellipse.ButtonDropDown.Text")
        Me.DoubleInput_Ellipse.ButtonDropDown.Tooltip = resources.GetString("DoubleInput_Ellipse.ButtonDropDown.Tooltip")
        '
        '
        '
        Me.DoubleInput_Ellipse.ButtonFreeText.DisplayPosition = CType(resources.GetObject("DoubleInput_Ellipse.ButtonFreeText.DisplayPosition"), Integer)
        Me.DoubleInput_Ellipse.ButtonFreeText.Image = CType(resources.GetObject("DoubleInput_Ellipse.ButtonFreeText.Image"), System.Drawing.Image)
        Me.DoubleInput_Ellipse.ButtonFreeText.Shortcut = CType(CType(DevComponents.DotNetBar.eShortcut.F2, Integer), DevComponents.DotNetBar.eShortcut)
        Me.DoubleInput_Ellipse.ButtonFreeText.Text = resources.GetString("DoubleInput_Ellipse.ButtonFreeText.Text")
        Me.DoubleInput_Ellipse.ButtonFreeText.Tooltip = resources.GetString("DoubleInput_Ellipse.ButtonFreeText.Tooltip")
        Me.DoubleInput_Ellipse.Increment = 1.0R
        Me.DoubleInput_Ellipse.MaxValue = 100.0R
        Me.DoubleInput_Ellipse.MinValue = 0.0R
        Me.DoubleInput_Ellipse.Name = "DoubleInput_Ellipse"
        Me.DoubleInput_Ellipse.ShowUpDown = True
        '
        'DoubleInput_Rectangle
        '
        resources.ApplyResources(Me.DoubleInput_Rectangle, "DoubleInput_Rectangle")
        '
        '
        '
        Me.DoubleInput_Rectangle.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.DoubleInput_Rectangle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DoubleInput_Rectangle.ButtonCalculator.DisplayPosition = CType(resources.GetObject("DoubleInput_Rectangle.ButtonCalculator.DisplayPosition"), Integer)
        Me.DoubleInput_Rectangle.ButtonCalculator.Image = CType(resources.GetObject("DoubleInput_Rectangle.ButtonCalculator.Image"), System.Drawing.Image)
        Me.DoubleInput_Rectangle.ButtonCalculator.Text = resources.GetString("DoubleInput_Rectangle.ButtonCalculator.Text")
        Me.DoubleInput_Rectangle.ButtonCalculator.Tooltip = resources.GetString("DoubleInput_Rectangle.ButtonCalculator.Tooltip")
        '
        '
        '
        Me.DoubleInput_Rectangle.ButtonClear.DisplayPosition = CType(resources.GetObject("DoubleInput_Rectangle.ButtonClear.DisplayPosition"), Integer)
        Me.DoubleInput_Rectangle.ButtonClear.Image = CType(resources.GetObject("DoubleInput_Rectangle.ButtonClear.Image"), System.Drawing.Image)
        Me.DoubleInput_Rectangle.ButtonClear.Text = resources.GetString("DoubleInput_Rectangle.ButtonClear.Text")
        Me.DoubleInput_Rectangle.ButtonClear.Tooltip = resources.GetString("DoubleInput_Rectangle.ButtonClear.Tooltip")
        '
        '
        '
        Me.DoubleInput_Rectangle.ButtonCustom.DisplayPosition = CType(resources.GetObject("DoubleInput_Rectangle.ButtonCustom.DisplayPosition"), Integer)
        Me.DoubleInput_Rectangle.ButtonCustom.Image = CType(resources.GetObject("DoubleInput_Rectangle.ButtonCustom.Image"), System.Drawing.Image)
        Me.DoubleInput_Rectangle.ButtonCustom.Text = resources.GetString("DoubleInput_Rectangle.ButtonCustom.Text")
        Me.DoubleInput_Rectangle.ButtonCustom.Tooltip = resources.GetString("DoubleInput_Rectangle.ButtonCustom.Tooltip")
        '
        '
        '
        Me.DoubleInput_Rectangle.ButtonCustom2.DisplayPosition = CType(resources.GetObject("DoubleInput_Rectangle.ButtonCustom2.DisplayPosition"), Integer)
        Me.DoubleInput_Rectangle.ButtonCustom2.Image = CType(resources.GetObject("DoubleInput_Rectangle.ButtonCustom2.Image"), System.Drawing.Image)
        Me.DoubleInput_Rectangle.ButtonCustom2.Text = resources.GetString("DoubleInput_Rectangle.ButtonCustom2.Text")
        Me.DoubleInput_Rectangle.ButtonCustom2.Tooltip = resources.GetString("DoubleInput_Rectangle.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.DoubleInput_Rectangle.ButtonDropDown.DisplayPosition = CType(resources.GetObject("DoubleInput_Rectangle.ButtonDropDown.DisplayPosition"), Integer)
        Me.DoubleInput_Rectangle.ButtonDropDown.Image = CType(resources.GetObject("DoubleInput_Rectangle.ButtonDropDown.Image"), System.Drawing.Image)
        Me.DoubleInput_Rectangle.ButtonDropDown.Text = resources.GetString("DoubleInput_Rectangle.ButtonDropDown.Text")
        Me.DoubleInput_Rectangle.ButtonDropDown.Tooltip = resources.GetString("DoubleInput_Rectangle.ButtonDropDown.Tooltip")
        '
        '
        '
        Me.DoubleInput_Rectangle.ButtonFreeText.DisplayPosition = CType(resources.GetObject("DoubleInput_Rectangle.ButtonFreeText.DisplayPosition"), Integer)
        Me.DoubleInput_Rectangle.ButtonFreeText.Image = CType(resources.GetObject("DoubleInput_Rectangle.ButtonFreeText.Image"), System.Drawing.Image)
        Me.DoubleInput_Rectangle.ButtonFreeText.Shortcut = CType(CType(DevComponents.DotNetBar.eShortcut.F2, Integer), DevComponents.DotNetBar.eShortcut)
        Me.DoubleInput_Rectangle.ButtonFreeText.Text = resources.GetString("DoubleInput_Rectangle.ButtonFreeText.Text")
        Me.DoubleInput_Rectangle.ButtonFreeText.Tooltip = resources.GetString("DoubleInput_Rectangle.ButtonFreeText.Tooltip")
        Me.DoubleInput_Rectangle.Increment = 1.0R
        Me.DoubleInput_Rectangle.MaxValue = 100.0R
        Me.DoubleInput_Rectangle.MinValue = 0.0R
        Me.DoubleInput_Rectangle.Name = "DoubleInput_Rectangle"
        Me.DoubleInput_Rectangle.ShowUpDown = True
        '
        'DoubleInput_FreeLine
        '
        resources.ApplyResources(Me.DoubleInput_FreeLine, "DoubleInput_FreeLine")
        '
        '
        '
        Me.DoubleInput_FreeLine.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.DoubleInput_FreeLine.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DoubleInput_FreeLine.ButtonCalculator.DisplayPosition = CType(resources.GetObject("DoubleInput_FreeLine.ButtonCalculator.DisplayPosition"), Integer)
        Me.DoubleInput_FreeLine.ButtonCalculator.Image = CType(resources.GetObject("DoubleInput_FreeLine.ButtonCalculator.Image"), System.Drawing.Image)
        Me.DoubleInput_FreeLine.ButtonCalculator.Text = resources.GetString("DoubleInput_FreeLine.ButtonCalculator.Text")
        Me.DoubleInput_FreeLine.ButtonCalculator.Tooltip = resources.GetString("DoubleInput_FreeLine.ButtonCalculator.Tooltip")
        '
        '
        '
        Me.DoubleInput_FreeLine.ButtonClear.DisplayPosition = CType(resources.GetObject("DoubleInput_FreeLine.ButtonClear.DisplayPosition"), Integer)
        Me.DoubleInput_FreeLine.ButtonClear.Image = CType(resources.GetObject("DoubleInput_FreeLine.ButtonClear.Image"), System.Drawing.Image)
        Me.DoubleInput_FreeLine.ButtonClear.Text = resources.GetString("DoubleInput_FreeLine.ButtonClear.Text")
        Me.DoubleInput_FreeLine.ButtonClear.Tooltip = resources.GetString("DoubleInput_FreeLine.ButtonClear.Tooltip")
        '
        '
        '
        Me.DoubleInput_FreeLine.ButtonCustom.DisplayPosition = CType(resources.GetObject("DoubleInput_FreeLine.ButtonCustom.DisplayPosition"), Integer)
        Me.DoubleInput_FreeLine.ButtonCustom.Image = CType(resources.GetObject("DoubleInput_FreeLine.ButtonCustom.Image"), System.Drawing.Image)
        Me.DoubleInput_FreeLine.ButtonCustom.Text = resources.GetString("DoubleInput_FreeLine.ButtonCustom.Text")
        Me.DoubleInput_FreeLine.ButtonCustom.Tooltip = resources.GetString("DoubleInput_FreeLine.ButtonCustom.Tooltip")
        '
        '
        '
        Me.DoubleInput_FreeLine.ButtonCustom2.DisplayPosition = CType(resources.GetObject("DoubleInput_FreeLine.ButtonCustom2.DisplayPosition"), Integer)
        Me.DoubleInput_FreeLine.ButtonCustom2.Image = CType(resources.GetObject("DoubleInput_FreeLine.ButtonCustom2.Image"), System.Drawing.Image)
        Me.DoubleInput_FreeLine.ButtonCustom2.Text = resources.GetString("DoubleInput_FreeLine.ButtonCustom2.Text")
        Me.DoubleInput_FreeLine.ButtonCustom2.Tooltip = resources.GetString("DoubleInput_FreeLine.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.DoubleInput_FreeLine.ButtonDropDown.DisplayPosition = CType(resources.GetObject("DoubleInput_FreeLine.ButtonDropDown.DisplayPosition"), Integer)
        Me.DoubleInput_FreeLine.ButtonDropDown.Image = CType(resources.GetObject("DoubleInput_FreeLine.ButtonDropDown.Image"), System.Drawing.Image)
        Me.DoubleInput_FreeLine.ButtonDropDown.Text = resources.GetString("DoubleInput_FreeLine.ButtonDropDown.Text")
        Me.DoubleInput_FreeLine.ButtonDropDown.Tooltip = resources.GetString("DoubleInput_FreeLine.ButtonDropDown.Tooltip")
        '
        '
        '
        Me.DoubleInput_FreeLine.ButtonFreeText.DisplayPosition = CType(resources.GetObject("DoubleInput_FreeLine.ButtonFreeText.DisplayPosition"), Integer)
        Me.DoubleInput_FreeLine.ButtonFreeText.Image = CType(resources.GetObject("DoubleInput_FreeLine.ButtonFreeText.Image"), System.Drawing.Image)
        Me.DoubleInput_FreeLine.ButtonFreeText.Shortcut = CType(CType(DevComponents.DotNetBar.eShortcut.F2, Integer), DevComponents.DotNetBar.eShortcut)
        Me.DoubleInput_FreeLine.ButtonFreeText.Text = resources.GetString("DoubleInput_FreeLine.ButtonFreeText.Text")
        Me.DoubleInput_FreeLine.ButtonFreeText.Tooltip = resources.GetString("DoubleInput_FreeLine.ButtonFreeText.Tooltip")
        Me.DoubleInput_FreeLine.Increment = 1.0R
        Me.DoubleInput_FreeLine.MaxValue = 100.0R
        Me.DoubleInput_FreeLine.MinValue = 0.0R
        Me.DoubleInput_FreeLine.Name = "DoubleInput_FreeLine"
        Me.DoubleInput_FreeLine.ShowUpDown = True
        '
        'DoubleInput_Line
        '
        resources.ApplyResources(Me.DoubleInput_Line, "DoubleInput_Line")
        '
        '
        '
        Me.DoubleInput_Line.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.DoubleInput_Line.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DoubleInput_Line.ButtonCalculator.DisplayPosition = CType(resources.GetObject("DoubleInput_Line.ButtonCalculator.DisplayPosition"), Integer)
        Me.DoubleInput_Line.ButtonCalculator.Image = CType(resources.GetObject("DoubleInput_Line.ButtonCalculator.Image"), System.Drawing.Image)
        Me.DoubleInput_Line.ButtonCalculator.Text = resources.GetString("DoubleInput_Line.ButtonCalculator.Text")
        Me.DoubleInput_Line.ButtonCalculator.Tooltip = resources.GetString("DoubleInput_Line.ButtonCalculator.Tooltip")
        '
        '
        '
        Me.DoubleInput_Line.ButtonClear.DisplayPosition = CType(resources.GetObject("DoubleInput_Line.ButtonClear.DisplayPosition"), Integer)
        Me.DoubleInput_Line.ButtonClear.Image = CType(resources.GetObject("DoubleInput_Line.ButtonClear.Image"), System.Drawing.Image)
        Me.DoubleInput_Line.ButtonClear.Text = resources.GetString("DoubleInput_Line.ButtonClear.Text")
        Me.DoubleInput_Line.ButtonClear.Tooltip = resources.GetString("DoubleInput_Line.ButtonClear.Tooltip")
        '
        '
        '
        Me.DoubleInput_Line.ButtonCustom.DisplayPosition = CType(resources.GetObject("DoubleInput_Line.ButtonCustom.DisplayPosition"), Integer)
        Me.DoubleInput_Line.ButtonCustom.Image = CType(resources.GetObject("DoubleInput_Line.ButtonCustom.Image"), System.Drawing.Image)
        Me.DoubleInput_Line.ButtonCustom.Text = resources.GetString("DoubleInput_Line.ButtonCustom.Text")
        Me.DoubleInput_Line.ButtonCustom.Tooltip = resources.GetString("DoubleInput_Line.ButtonCustom.Tooltip")
        '
        '
        '
        Me.DoubleInput_Line.ButtonCustom2.DisplayPosition = CType(resources.GetObject("DoubleInput_Line.ButtonCustom2.DisplayPosition"), Integer)
        Me.DoubleInput_Line.ButtonCustom2.Image = CType(resources.GetObject("DoubleInput_Line.ButtonCustom2.Image"), System.Drawing.Image)
        Me.DoubleInput_Line.ButtonCustom2.Text = resources.GetString("DoubleInput_Line.ButtonCustom2.Text")
        Me.DoubleInput_Line.ButtonCustom2.Tooltip = resources.GetString("DoubleInput_Line.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.DoubleInput_Line.ButtonDropDown.DisplayPosition = CType(resources.GetObject("DoubleInput_Line.ButtonDropDown.DisplayPosition"), Integer)
        Me.DoubleInput_Line.ButtonDropDown.Image = CType(resources.GetObject("DoubleInput_Line.ButtonDropDown.Image"), System.Drawing.Image)
        Me.DoubleInput_Line.ButtonDropDown.Text = resources.GetString("DoubleInput_Line.ButtonDropDown.Text")
        Me.DoubleInput_Line.ButtonDropDown.Tooltip = resources.GetString("DoubleInput_Line.ButtonDropDown.Tooltip")
        '
        '
        '
        Me.DoubleInput_Line.ButtonFreeText.DisplayPosition = CType(resources.GetObject("DoubleInput_Line.ButtonFreeText.DisplayPosition"), Integer)
        Me.DoubleInput_Line.ButtonFreeText.Image = CType(resources.GetObject("DoubleInput_Line.ButtonFreeText.Image"), System.Drawing.Image)
        Me.DoubleInput_Line.ButtonFreeText.Shortcut = CType(CType(DevComponents.DotNetBar.eShortcut.F2, Integer), DevComponents.DotNetBar.eShortcut)
        Me.DoubleInput_Line.ButtonFreeText.Text = resources.GetString("DoubleInput_Line.ButtonFreeText.Text")
        Me.DoubleInput_Line.ButtonFreeText.Tooltip = resources.GetString("DoubleInput_Line.ButtonFreeText.Tooltip")
        Me.DoubleInput_Line.Increment = 1.0R
        Me.DoubleInput_Line.MaxValue = 100.0R
        Me.DoubleInput_Line.MinValue = 0.0R
        Me.DoubleInput_Line.Name = "DoubleInput_Line"
        Me.DoubleInput_Line.ShowUpDown = True
        '
        'LabelX31
        '
        resources.ApplyResources(Me.LabelX31, "LabelX31")
        Me.LabelX31.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX31.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX31.Name = "LabelX31"
        Me.LabelX31.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX30
        '
        resources.ApplyResources(Me.LabelX30, "LabelX30")
        Me.LabelX30.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX30.Name = "LabelX30"
        Me.LabelX30.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX29
        '
        resources.ApplyResources(Me.LabelX29, "LabelX29")
        Me.LabelX29.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX29.Name = "LabelX29"
        Me.LabelX29.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX26
        '
        resources.ApplyResources(Me.LabelX26, "LabelX26")
        Me.LabelX26.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX26.Name = "LabelX26"
        Me.LabelX26.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ColorPickerButton_FreeLine
        '
        resources.ApplyResources(Me.ColorPickerButton_FreeLine, "ColorPickerButton_FreeLine")
        Me.ColorPickerButton_FreeLine.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton_FreeLine.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.ColorPickerButton_FreeLine.Image = CType(resources.GetObject("ColorPickerButton_FreeLine.Image"), System.Drawing.Image)
        Me.ColorPickerButton_FreeLine.Name = "ColorPickerButton_FreeLine"
        Me.ColorPickerButton_FreeLine.SelectedColorImageRectangle = New System.Drawing.Rectangle(0, 13, 16, 3)
        Me.ColorPickerButton_FreeLine.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX25
        '
        resources.ApplyResources(Me.LabelX25, "LabelX25")
        Me.LabelX25.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX25.Name = "LabelX25"
        Me.LabelX25.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ColorPickerButton_Ellipse_BackColor
        '
        resources.ApplyResources(Me.ColorPickerButton_Ellipse_BackColor, "ColorPickerButton_Ellipse_BackColor")
        Me.ColorPickerButton_Ellipse_BackColor.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton_Ellipse_BackColor.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.ColorPickerButton_Ellipse_BackColor.Image = CType(resources.GetObject("ColorPickerButton_Ellipse_BackColor.Image"), System.Drawing.Image)
        Me.ColorPickerButton_Ellipse_BackColor.Name = "ColorPickerButton_Ellipse_BackColor"
        Me.ColorPickerButton_Ellipse_BackColor.SelectedColorImageRectangle = New System.Drawing.Rectangle(0, 13, 16, 3)
        Me.ColorPickerButton_Ellipse_BackColor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX23
        '
        resources.ApplyResources(Me.LabelX23, "LabelX23")
        Me.LabelX23.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX23.Name = "LabelX23"
        Me.LabelX23.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ColorPickerButton_Ellipse_Line
        '
        resources.ApplyResources(Me.ColorPickerButton_Ellipse_Line, "ColorPickerButton_Ellipse_Line")
        Me.ColorPickerButton_Ellipse_Line.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton_Ellipse_Line.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.ColorPickerButton_Ellipse_Line.Image = CType(resources.GetObject("ColorPickerButton_Ellipse_Line.Image"), System.Drawing.Image)
        Me.ColorPickerButton_Ellipse_Line.Name = "ColorPickerButton_Ellipse_Line"
        Me.ColorPickerButton_Ellipse_Line.SelectedColorImageRectangle = New System.Drawing.Rectangle(0, 13, 16, 3)
        Me.ColorPickerButton_Ellipse_Line.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX24
        '
        resources.ApplyResources(Me.LabelX24, "LabelX24")
        Me.LabelX24.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX24.Name = "LabelX24"
        Me.LabelX24.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ColorPickerButton_Rect_BackColor
        '
        resources.ApplyResources(Me.ColorPickerButton_Rect_BackColor, "ColorPickerButton_Rect_BackColor")
        Me.ColorPickerButton_Rect_BackColor.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton_Rect_BackColor.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.ColorPickerButton_Rect_BackColor.Image = CType(resources.GetObject("ColorPickerButton_Rect_BackColor.Image"), System.Drawing.Image)
        Me.ColorPickerButton_Rect_BackColor.Name = "ColorPickerButton_Rect_BackColor"
        Me.ColorPickerButton_Rect_BackColor.SelectedColorImageRectangle = New System.Drawing.Rectangle(0, 13, 16, 3)
        Me.ColorPickerButton_Rect_BackColor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX22
        '
        resources.ApplyResources(Me.LabelX22, "LabelX22")
        Me.LabelX22.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX22.Name = "LabelX22"
        Me.LabelX22.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ColorPickerButton_Rect_Line
        '
        resources.ApplyResources(Me.ColorPickerButton_Rect_Line, "ColorPickerButton_Rect_Line")
        Me.ColorPickerButton_Rect_Line.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton_Rect_Line.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.ColorPickerButton_Rect_Line.Image = CType(resources.GetObject("ColorPickerButton_Rect_Line.Image"), System.Drawing.Image)
        Me.ColorPickerButton_Rect_Line.Name = "ColorPickerButton_Rect_Line"
        Me.ColorPickerButton_Rect_Line.SelectedColorImageRectangle = New System.Drawing.Rectangle(0, 13, 16, 3)
        Me.ColorPickerButton_Rect_Line.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX21
        '
        resources.ApplyResources(Me.LabelX21, "LabelX21")
        Me.LabelX21.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX21.Name = "LabelX21"
        Me.LabelX21.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ColorPickerButton_StrikeOut
        '
        resources.ApplyResources(Me.ColorPickerButton_StrikeOut, "ColorPickerButton_StrikeOut")
        Me.ColorPickerButton_StrikeOut.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton_StrikeOut.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.ColorPickerButton_StrikeOut.Image = CType(resources.GetObject("ColorPickerButton_StrikeOut.Image"), System.Drawing.Image)
        Me.ColorPickerButton_StrikeOut.Name = "ColorPickerButton_StrikeOut"
        Me.ColorPickerButton_StrikeOut.SelectedColorImageRectangle = New System.Drawing.Rectangle(0, 13, 16, 3)
        Me.ColorPickerButton_StrikeOut.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX20
        '
        resources.ApplyResources(Me.LabelX20, "LabelX20")
        Me.LabelX20.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX20.Name = "LabelX20"
        Me.LabelX20.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ColorPickerButton_UnderLine
        '
        resources.ApplyResources(Me.ColorPickerButton_UnderLine, "ColorPickerButton_UnderLine")
        Me.ColorPickerButton_UnderLine.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton_UnderLine.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.ColorPickerButton_UnderLine.Image = CType(resources.GetObject("ColorPickerButton_UnderLine.Image"), System.Drawing.Image)
        Me.ColorPickerButton_UnderLine.Name = "ColorPickerButton_UnderLine"
        Me.ColorPickerButton_UnderLine.SelectedColorImageRectangle = New System.Drawing.Rectangle(0, 13, 16, 3)
        Me.ColorPickerButton_UnderLine.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX19
        '
        resources.ApplyResources(Me.LabelX19, "LabelX19")
        Me.LabelX19.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ColorPickerButton_Line
        '
        resources.ApplyResources(Me.ColorPickerButton_Line, "ColorPickerButton_Line")
        Me.ColorPickerButton_Line.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton_Line.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.ColorPickerButton_Line.Image = CType(resources.GetObject("ColorPickerButton_Line.Image"), System.Drawing.Image)
        Me.ColorPickerButton_Line.Name = "ColorPickerButton_Line"
        Me.ColorPickerButton_Line.SelectedColorImageRectangle = New System.Drawing.Rectangle(0, 13, 16, 3)
        Me.ColorPickerButton_Line.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX18
        '
        resources.ApplyResources(Me.LabelX18, "LabelX18")
        Me.LabelX18.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBox_Comment
        '
        resources.ApplyResources(Me.CheckBox_Comment, "CheckBox_Comment")
        Me.CheckBox_Comment.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_Comment.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_Comment.Name = "CheckBox_Comment"
        Me.CheckBox_Comment.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX17
        '
        resources.ApplyResources(Me.LabelX17, "LabelX17")
        Me.LabelX17.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TabItem3
        '
        Me.TabItem3.AttachedControl = Me.TabControlPanel3
        Me.TabItem3.Name = "TabItem3"
        resources.ApplyResources(Me.TabItem3, "TabItem3")
        '
        'TabControlPanel2
        '
        resources.ApplyResources(Me.TabControlPanel2, "TabControlPanel2")
        Me.TabControlPanel2.Controls.Add(Me.CheckBoxX_ProxyDomain)
        Me.TabControlPanel2.Controls.Add(Me.TextBox_VLab_Pass)
        Me.TabControlPanel2.Controls.Add(Me.LabelX16)
        Me.TabControlPanel2.Controls.Add(Me.TextBox_LocalPort)
        Me.TabControlPanel2.Controls.Add(Me.LabelX15)
        Me.TabControlPanel2.Controls.Add(Me.CheckBox_tunnel)
        Me.TabControlPanel2.Controls.Add(Me.Button4)
        Me.TabControlPanel2.Controls.Add(Me.CheckBox_intopt)
        Me.TabControlPanel2.Controls.Add(Me.LabelX8)
        Me.TabControlPanel2.Controls.Add(Me.TextBox_Proxy_Pass)
        Me.TabControlPanel2.Controls.Add(Me.LabelX13)
        Me.TabControlPanel2.Controls.Add(Me.TextBox_Proxy_User)
        Me.TabControlPanel2.Controls.Add(Me.LabelX12)
        Me.TabControlPanel2.Controls.Add(Me.TextBox_Proxy_Port)
        Me.TabControlPanel2.Controls.Add(Me.LabelX11)
        Me.TabControlPanel2.Controls.Add(Me.LabelX10)
        Me.TabControlPanel2.Controls.Add(Me.TextBox_Proxy_Addr)
        Me.TabControlPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel2.Name = "TabControlPanel2"
        Me.TabControlPanel2.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel2.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabControlPanel2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabControlPanel2.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel2.TabItem = Me.TabItem2
        '
        'CheckBoxX_ProxyDomain
        '
        resources.ApplyResources(Me.CheckBoxX_ProxyDomain, "CheckBoxX_ProxyDomain")
        Me.CheckBoxX_ProxyDomain.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBoxX_ProxyDomain.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX_ProxyDomain.Name = "CheckBoxX_ProxyDomain"
        Me.CheckBoxX_ProxyDomain.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBox_VLab_Pass
        '
        resources.ApplyResources(Me.TextBox_VLab_Pass, "TextBox_VLab_Pass")
        Me.TextBox_VLab_Pass.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBox_VLab_Pass.Border.Class = "TextBoxBorder"
        Me.TextBox_VLab_Pass.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_VLab_Pass.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_VLab_Pass.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_VLab_Pass.ButtonCustom.Image = CType(resources.GetObject("TextBox_VLab_Pass.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_VLab_Pass.ButtonCustom.Text = resources.GetString("TextBox_VLab_Pass.ButtonCustom.Text")
        Me.TextBox_VLab_Pass.ButtonCustom.Tooltip = resources.GetString("TextBox_VLab_Pass.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_VLab_Pass.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_VLab_Pass.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_VLab_Pass.ButtonCustom2.Image = CType(resources.GetObject("TextBox_VLab_Pass.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_VLab_Pass.ButtonCustom2.Text = resources.GetString("TextBox_VLab_Pass.ButtonCustom2.Text")
        Me.TextBox_VLab_Pass.ButtonCustom2.Tooltip = resources.GetString("TextBox_VLab_Pass.ButtonCustom2.Tooltip")
        Me.TextBox_VLab_Pass.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_VLab_Pass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBox_VLab_Pass.Name = "TextBox_VLab_Pass"
        '
        'LabelX16
        '
        resources.ApplyResources(Me.LabelX16, "LabelX16")
        Me.LabelX16.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBox_LocalPort
        '
        resources.ApplyResources(Me.TextBox_LocalPort, "TextBox_LocalPort")
        Me.TextBox_LocalPort.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBox_LocalPort.Border.Class = "TextBoxBorder"
        Me.TextBox_LocalPort.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_LocalPort.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_LocalPort.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_LocalPort.ButtonCustom.Image = CType(resources.GetObject("TextBox_LocalPort.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_LocalPort.ButtonCustom.Text = resources.GetString("TextBox_LocalPort.ButtonCustom.Text")
        Me.TextBox_LocalPort.ButtonCustom.Tooltip = resources.GetString("TextBox_LocalPort.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_LocalPort.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_LocalPort.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_LocalPort.ButtonCustom2.Image = CType(resources.GetObject("TextBox_LocalPort.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_LocalPort.ButtonCustom2.Text = resources.GetString("TextBox_LocalPort.ButtonCustom2.Text")
        Me.TextBox_LocalPort.ButtonCustom2.Tooltip = resources.GetString("TextBox_LocalPort.ButtonCustom2.Tooltip")
        Me.TextBox_LocalPort.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_LocalPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBox_LocalPort.Name = "TextBox_LocalPort"
        '
        'LabelX15
        '
        resources.ApplyResources(Me.LabelX15, "LabelX15")
        Me.LabelX15.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBox_tunnel
        '
        resources.ApplyResources(Me.CheckBox_tunnel, "CheckBox_tunnel")
        Me.CheckBox_tunnel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_tunnel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_tunnel.Name = "CheckBox_tunnel"
        Me.CheckBox_tunnel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button4.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.Button4.Name = "Button4"
        Me.Button4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBox_intopt
        '
        resources.ApplyResources(Me.CheckBox_intopt, "CheckBox_intopt")
        Me.CheckBox_intopt.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBox_intopt.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBox_intopt.Name = "CheckBox_intopt"
        Me.CheckBox_intopt.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX8
        '
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBox_Proxy_Pass
        '
        resources.ApplyResources(Me.TextBox_Proxy_Pass, "TextBox_Proxy_Pass")
        Me.TextBox_Proxy_Pass.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBox_Proxy_Pass.Border.Class = "TextBoxBorder"
        Me.TextBox_Proxy_Pass.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_Proxy_Pass.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_Proxy_Pass.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_Proxy_Pass.ButtonCustom.Image = CType(resources.GetObject("TextBox_Proxy_Pass.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_Proxy_Pass.ButtonCustom.Text = resources.GetString("TextBox_Proxy_Pass.ButtonCustom.Text")
        Me.TextBox_Proxy_Pass.ButtonCustom.Tooltip = resources.GetString("TextBox_Proxy_Pass.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_Proxy_Pass.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_Proxy_Pass.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_Proxy_Pass.ButtonCustom2.Image = CType(resources.GetObject("TextBox_Proxy_Pass.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_Proxy_Pass.ButtonCustom2.Text = resources.GetString("TextBox_Proxy_Pass.ButtonCustom2.Text")
        Me.TextBox_Proxy_Pass.ButtonCustom2.Tooltip = resources.GetString("TextBox_Proxy_Pass.ButtonCustom2.Tooltip")
        Me.TextBox_Proxy_Pass.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_Proxy_Pass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBox_Proxy_Pass.Name = "TextBox_Proxy_Pass"
        '
        'LabelX13
        '
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        Me.LabelX13.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBox_Proxy_User
        '
        resources.ApplyResources(Me.TextBox_Proxy_User, "TextBox_Proxy_User")
        Me.TextBox_Proxy_User.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBox_Proxy_User.Border.Class = "TextBoxBorder"
        Me.TextBox_Proxy_User.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_Proxy_User.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_Proxy_User.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_Proxy_User.ButtonCustom.Image = CType(resources.GetObject("TextBox_Proxy_User.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_Proxy_User.ButtonCustom.Text = resources.GetString("TextBox_Proxy_User.ButtonCustom.Text")
        Me.TextBox_Proxy_User.ButtonCustom.Tooltip = resources.GetString("TextBox_Proxy_User.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_Proxy_User.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_Proxy_User.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_Proxy_User.ButtonCustom2.Image = CType(resources.GetObject("TextBox_Proxy_User.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_Proxy_User.ButtonCustom2.Text = resources.GetString("TextBox_Proxy_User.ButtonCustom2.Text")
        Me.TextBox_Proxy_User.ButtonCustom2.Tooltip = resources.GetString("TextBox_Proxy_User.ButtonCustom2.Tooltip")
        Me.TextBox_Proxy_User.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_Proxy_User.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBox_Proxy_User.Name = "TextBox_Proxy_User"
        '
        'LabelX12
        '
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        Me.LabelX12.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBox_Proxy_Port
        '
        resources.ApplyResources(Me.TextBox_Proxy_Port, "TextBox_Proxy_Port")
        Me.TextBox_Proxy_Port.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBox_Proxy_Port.Border.Class = "TextBoxBorder"
        Me.TextBox_Proxy_Port.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_Proxy_Port.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_Proxy_Port.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_Proxy_Port.ButtonCustom.Image = CType(resources.GetObject("TextBox_Proxy_Port.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_Proxy_Port.ButtonCustom.Text = resources.GetString("TextBox_Proxy_Port.ButtonCustom.Text")
        Me.TextBox_Proxy_Port.ButtonCustom.Tooltip = resources.GetString("TextBox_Proxy_Port.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_Proxy_Port.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_Proxy_Port.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_Proxy_Port.ButtonCustom2.Image = CType(resources.GetObject("TextBox_Proxy_Port.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_Proxy_Port.ButtonCustom2.Text = resources.GetString("TextBox_Proxy_Port.ButtonCustom2.Text")
        Me.TextBox_Proxy_Port.ButtonCustom2.Tooltip = resources.GetString("TextBox_Proxy_Port.ButtonCustom2.Tooltip")
        Me.TextBox_Proxy_Port.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_Proxy_Port.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBox_Proxy_Port.Name = "TextBox_Proxy_Port"
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX10
        '
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBox_Proxy_Addr
        '
        resources.ApplyResources(Me.TextBox_Proxy_Addr, "TextBox_Proxy_Addr")
        Me.TextBox_Proxy_Addr.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.TextBox_Proxy_Addr.Border.Class = "TextBoxBorder"
        Me.TextBox_Proxy_Addr.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_Proxy_Addr.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_Proxy_Addr.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_Proxy_Addr.ButtonCustom.Image = CType(resources.GetObject("TextBox_Proxy_Addr.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_Proxy_Addr.ButtonCustom.Text = resources.GetString("TextBox_Proxy_Addr.ButtonCustom.Text")
        Me.TextBox_Proxy_Addr.ButtonCustom.Tooltip = resources.GetString("TextBox_Proxy_Addr.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_Proxy_Addr.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_Proxy_Addr.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_Proxy_Addr.ButtonCustom2.Image = CType(resources.GetObject("TextBox_Proxy_Addr.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_Proxy_Addr.ButtonCustom2.Text = resources.GetString("TextBox_Proxy_Addr.ButtonCustom2.Text")
        Me.TextBox_Proxy_Addr.ButtonCustom2.Tooltip = resources.GetString("TextBox_Proxy_Addr.ButtonCustom2.Tooltip")
        Me.TextBox_Proxy_Addr.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_Proxy_Addr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBox_Proxy_Addr.Name = "TextBox_Proxy_Addr"
        '
        'TabItem2
        '
        Me.TabItem2.AttachedControl = Me.TabControlPanel2
        Me.TabItem2.Name = "TabItem2"
        resources.ApplyResources(Me.TabItem2, "TabItem2")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "vc_show.png")
        Me.ImageList1.Images.SetKeyName(1, "vc_misaki.png")
        Me.ImageList1.Images.SetKeyName(2, "vc_haruka.png")
        Me.ImageList1.Images.SetKeyName(3, "vc_sayaka.png")
        '
        'SaveFileDialog1
        '
        resources.ApplyResources(Me.SaveFileDialog1, "SaveFileDialog1")
        '
        'FormOption
        '
        Me.AcceptButton = Me.Button1
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.CancelButton = Me.Button2
        Me.CaptionFont = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.LabelX_Ver)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOption"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabControlPanel1.ResumeLayout(False)
        Me.TabControlPanel1.PerformLayout()
        Me.TabControlPanel5.ResumeLayout(False)
        Me.TabControlPanel5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControlPanel4.ResumeLayout(False)
        Me.TabControlPanel4.PerformLayout()
        Me.TabControlPanel3.ResumeLayout(False)
        Me.TabControlPanel3.PerformLayout()
        CType(Me.DoubleInput_Ellipse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DoubleInput_Rectangle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DoubleInput_FreeLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DoubleInput_Line, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlPanel2.ResumeLayout(False)
        Me.TabControlPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
