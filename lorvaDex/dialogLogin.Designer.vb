<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogLogin
    Inherits DevComponents.DotNetBar.Office2007Form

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

    'Windows フォームデザイナのために必要です
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォームデザイナのために必要です
    'Windows フォームデザイナを使用して変更できます。  
    'コードエディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogLogin))
        Me.TextBox_LoginID = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_Password = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ComboBox_CustCD = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Label_CustCD = New DevComponents.DotNetBar.LabelX()
        Me.Label_Message = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBox_Password_New = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBox_Password_New2 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.Button1 = New DevComponents.DotNetBar.ButtonX()
        Me.Button2 = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'TextBox_LoginID
        '
        resources.ApplyResources(Me.TextBox_LoginID, "TextBox_LoginID")
        Me.TextBox_LoginID.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBox_LoginID.Border.Class = "TextBoxBorder"
        Me.TextBox_LoginID.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_LoginID.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_LoginID.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_LoginID.ButtonCustom.Image = CType(resources.GetObject("TextBox_LoginID.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_LoginID.ButtonCustom.Text = resources.GetString("TextBox_LoginID.ButtonCustom.Text")
        Me.TextBox_LoginID.ButtonCustom.Tooltip = resources.GetString("TextBox_LoginID.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_LoginID.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_LoginID.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_LoginID.ButtonCustom2.Image = CType(resources.GetObject("TextBox_LoginID.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_LoginID.ButtonCustom2.Text = resources.GetString("TextBox_LoginID.ButtonCustom2.Text")
        Me.TextBox_LoginID.ButtonCustom2.Tooltip = resources.GetString("TextBox_LoginID.ButtonCustom2.Tooltip")
        Me.TextBox_LoginID.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_LoginID.ForeColor = System.Drawing.Color.Black
        Me.TextBox_LoginID.Name = "TextBox_LoginID"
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
        'TextBox_Password
        '
        resources.ApplyResources(Me.TextBox_Password, "TextBox_Password")
        Me.TextBox_Password.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBox_Password.Border.Class = "TextBoxBorder"
        Me.TextBox_Password.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_Password.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_Password.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_Password.ButtonCustom.Image = CType(resources.GetObject("TextBox_Password.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_Password.ButtonCustom.Text = resources.GetString("TextBox_Password.ButtonCustom.Text")
        Me.TextBox_Password.ButtonCustom.Tooltip = resources.GetString("TextBox_Password.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_Password.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_Password.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_Password.ButtonCustom2.Image = CType(resources.GetObject("TextBox_Password.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_Password.ButtonCustom2.Text = resources.GetString("TextBox_Password.ButtonCustom2.Text")
        Me.TextBox_Password.ButtonCustom2.Tooltip = resources.GetString("TextBox_Password.ButtonCustom2.Tooltip")
        Me.TextBox_Password.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_Password.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Password.Name = "TextBox_Password"
        '
        'ComboBox_CustCD
        '
        resources.ApplyResources(Me.ComboBox_CustCD, "ComboBox_CustCD")
        Me.ComboBox_CustCD.DisplayMember = "Text"
        Me.ComboBox_CustCD.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox_CustCD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_CustCD.FormattingEnabled = True
        Me.ComboBox_CustCD.Name = "ComboBox_CustCD"
        '
        'Label_CustCD
        '
        resources.ApplyResources(Me.Label_CustCD, "Label_CustCD")
        Me.Label_CustCD.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.Label_CustCD.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label_CustCD.Name = "Label_CustCD"
        Me.Label_CustCD.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label_Message
        '
        resources.ApplyResources(Me.Label_Message, "Label_Message")
        Me.Label_Message.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.Label_Message.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label_Message.Name = "Label_Message"
        Me.Label_Message.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'CheckBoxX1
        '
        resources.ApplyResources(Me.CheckBoxX1, "CheckBoxX1")
        Me.CheckBoxX1.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CheckBoxX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX1.Name = "CheckBoxX1"
        Me.CheckBoxX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'TextBox_Password_New
        '
        resources.ApplyResources(Me.TextBox_Password_New, "TextBox_Password_New")
        Me.TextBox_Password_New.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBox_Password_New.Border.Class = "TextBoxBorder"
        Me.TextBox_Password_New.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_Password_New.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_Password_New.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_Password_New.ButtonCustom.Image = CType(resources.GetObject("TextBox_Password_New.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_Password_New.ButtonCustom.Text = resources.GetString("TextBox_Password_New.ButtonCustom.Text")
        Me.TextBox_Password_New.ButtonCustom.Tooltip = resources.GetString("TextBox_Password_New.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_Password_New.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_Password_New.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_Password_New.ButtonCustom2.Image = CType(resources.GetObject("TextBox_Password_New.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_Password_New.ButtonCustom2.Text = resources.GetString("TextBox_Password_New.ButtonCustom2.Text")
        Me.TextBox_Password_New.ButtonCustom2.Tooltip = resources.GetString("TextBox_Password_New.ButtonCustom2.Tooltip")
        Me.TextBox_Password_New.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_Password_New.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Password_New.Name = "TextBox_Password_New"
        '
        'TextBox_Password_New2
        '
        resources.ApplyResources(Me.TextBox_Password_New2, "TextBox_Password_New2")
        Me.TextBox_Password_New2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBox_Password_New2.Border.Class = "TextBoxBorder"
        Me.TextBox_Password_New2.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBox_Password_New2.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_Password_New2.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_Password_New2.ButtonCustom.Image = CType(resources.GetObject("TextBox_Password_New2.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_Password_New2.ButtonCustom.Text = resources.GetString("TextBox_Password_New2.ButtonCustom.Text")
        Me.TextBox_Password_New2.ButtonCustom.Tooltip = resources.GetString("TextBox_Password_New2.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBox_Password_New2.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_Password_New2.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_Password_New2.ButtonCustom2.Image = CType(resources.GetObject("TextBox_Password_New2.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_Password_New2.ButtonCustom2.Text = resources.GetString("TextBox_Password_New2.ButtonCustom2.Text")
        Me.TextBox_Password_New2.ButtonCustom2.Tooltip = resources.GetString("TextBox_Password_New2.ButtonCustom2.Tooltip")
        Me.TextBox_Password_New2.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_Password_New2.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Password_New2.Name = "TextBox_Password_New2"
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
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button1.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.Button1.Name = "Button1"
        Me.Button1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button2.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.Button2.Name = "Button2"
        Me.Button2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'DialogLogin
        '
        Me.AcceptButton = Me.Button1
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CaptionFont = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.TextBox_Password_New2)
        Me.Controls.Add(Me.TextBox_Password_New)
        Me.Controls.Add(Me.CheckBoxX1)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.Label_Message)
        Me.Controls.Add(Me.Label_CustCD)
        Me.Controls.Add(Me.ComboBox_CustCD)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.TextBox_Password)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.TextBox_LoginID)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogLogin"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox_LoginID As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBox_Password As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ComboBox_CustCD As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Label_CustCD As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label_Message As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TextBox_Password_New As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBox_Password_New2 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Button1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button2 As DevComponents.DotNetBar.ButtonX

End Class
