<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogLockPass
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogLockPass))
        Me.TextBoxX_Password = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.Button_Ok = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'TextBoxX_Password
        '
        resources.ApplyResources(Me.TextBoxX_Password, "TextBoxX_Password")
        Me.TextBoxX_Password.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX_Password.Border.Class = "TextBoxBorder"
        Me.TextBoxX_Password.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TextBoxX_Password.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBoxX_Password.ButtonCustom.DisplayPosition"),Integer)
        Me.TextBoxX_Password.ButtonCustom.Image = CType(resources.GetObject("TextBoxX_Password.ButtonCustom.Image"),System.Drawing.Image)
        Me.TextBoxX_Password.ButtonCustom.Text = resources.GetString("TextBoxX_Password.ButtonCustom.Text")
        Me.TextBoxX_Password.ButtonCustom.Tooltip = resources.GetString("TextBoxX_Password.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TextBoxX_Password.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBoxX_Password.ButtonCustom2.DisplayPosition"),Integer)
        Me.TextBoxX_Password.ButtonCustom2.Image = CType(resources.GetObject("TextBoxX_Password.ButtonCustom2.Image"),System.Drawing.Image)
        Me.TextBoxX_Password.ButtonCustom2.Text = resources.GetString("TextBoxX_Password.ButtonCustom2.Text")
        Me.TextBoxX_Password.ButtonCustom2.Tooltip = resources.GetString("TextBoxX_Password.ButtonCustom2.Tooltip")
        Me.TextBoxX_Password.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX_Password.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX_Password.Name = "TextBoxX_Password"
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
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'Button_Ok
        '
        resources.ApplyResources(Me.Button_Ok, "Button_Ok")
        Me.Button_Ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button_Ok.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button_Ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Button_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_Ok.Name = "Button_Ok"
        Me.Button_Ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'DialogLockPass
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Button_Ok)
        Me.Controls.Add(Me.TextBoxX_Password)
        Me.Controls.Add(Me.LabelX2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DialogLockPass"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents TextBoxX_Password As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Button_Ok As DevComponents.DotNetBar.ButtonX
End Class
