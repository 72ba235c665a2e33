<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogEnroll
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

    'メモ:  以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディター を使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogEnroll))
        Me.Button_Cancel = New DevComponents.DotNetBar.ButtonX()
        Me.Button_Enter = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.Button_Exit = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX_CourseID = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX_CourseName = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX_Datex = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'Button_Cancel
        '
        resources.ApplyResources(Me.Button_Cancel, "Button_Cancel")
        Me.Button_Cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button_Cancel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button_Cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Button_Enter
        '
        resources.ApplyResources(Me.Button_Enter, "Button_Enter")
        Me.Button_Enter.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button_Enter.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button_Enter.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Button_Enter.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_Enter.Name = "Button_Enter"
        Me.Button_Enter.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'Button_Exit
        '
        resources.ApplyResources(Me.Button_Exit, "Button_Exit")
        Me.Button_Exit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button_Exit.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button_Exit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Button_Exit.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_Exit.Name = "Button_Exit"
        Me.Button_Exit.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'TextBoxX_CourseID
        '
        resources.ApplyResources(Me.TextBoxX_CourseID, "TextBoxX_CourseID")
        Me.TextBoxX_CourseID.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_CourseID.Border.Class = "TextBoxBorder"
        Me.TextBoxX_CourseID.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_CourseID.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_CourseID.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_CourseID.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_CourseID.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_CourseID.ButtonCustom.Text = resources.GetString("TextBoxX_CourseID.ButtonCustom.Text")
        Me.TextBoxX_CourseID.ButtonCustom.Tooltip = resources.GetString("TextBoxX_CourseID.ButtonCustom.Tooltip")
        Me.TextBoxX_CourseID.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_CourseID.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_CourseID.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_CourseID.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_CourseID.ButtonCustom2.Text = resources.GetString("TextBoxX_CourseID.ButtonCustom2.Text")
        Me.TextBoxX_CourseID.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_CourseID.ButtonCustom2.Tooltip")
        Me.TextBoxX_CourseID.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_CourseID.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX_CourseID.Name = "TextBoxX_CourseID"
        Me.TextBoxX_CourseID.ReadOnly = True
        '
        'TextBoxX_CourseName
        '
        resources.ApplyResources(Me.TextBoxX_CourseName, "TextBoxX_CourseName")
        Me.TextBoxX_CourseName.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_CourseName.Border.Class = "TextBoxBorder"
        Me.TextBoxX_CourseName.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_CourseName.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_CourseName.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_CourseName.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_CourseName.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_CourseName.ButtonCustom.Text = resources.GetString("TextBoxX_CourseName.ButtonCustom.Text")
        Me.TextBoxX_CourseName.ButtonCustom.Tooltip = resources.GetString("TextBoxX_CourseName.ButtonCustom.Tooltip")
        Me.TextBoxX_CourseName.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_CourseName.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_CourseName.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_CourseName.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_CourseName.ButtonCustom2.Text = resources.GetString("TextBoxX_CourseName.ButtonCustom2.Text")
        Me.TextBoxX_CourseName.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_CourseName.ButtonCustom2.Tooltip")
        Me.TextBoxX_CourseName.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_CourseName.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX_CourseName.Name = "TextBoxX_CourseName"
        Me.TextBoxX_CourseName.ReadOnly = True
        '
        'TextBoxX_Datex
        '
        resources.ApplyResources(Me.TextBoxX_Datex, "TextBoxX_Datex")
        Me.TextBoxX_Datex.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Datex.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Datex.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX_Datex.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_Datex.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBoxX_Datex.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_Datex.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBoxX_Datex.ButtonCustom.Text = resources.GetString("TextBoxX_Datex.ButtonCustom.Text")
        Me.TextBoxX_Datex.ButtonCustom.Tooltip = resources.GetString("TextBoxX_Datex.ButtonCustom.Tooltip")
        Me.TextBoxX_Datex.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_Datex.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBoxX_Datex.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_Datex.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBoxX_Datex.ButtonCustom2.Text = resources.GetString("TextBoxX_Datex.ButtonCustom2.Text")
        Me.TextBoxX_Datex.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_Datex.ButtonCustom2.Tooltip")
        Me.TextBoxX_Datex.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Datex.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX_Datex.Name = "TextBoxX_Datex"
        Me.TextBoxX_Datex.ReadOnly = True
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
        'DialogEnroll
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CaptionFont = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.TextBoxX_Datex)
        Me.Controls.Add(Me.TextBoxX_CourseName)
        Me.Controls.Add(Me.TextBoxX_CourseID)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.Button_Exit)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_Enter)
        Me.Controls.Add(Me.LabelX1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogEnroll"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button_Enter As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Button_Exit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX_CourseID As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX_CourseName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX_Datex As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
End Class
