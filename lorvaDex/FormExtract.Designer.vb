<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExtract
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormExtract))
        Me.TextBox_Extract = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Button_Copy = New DevComponents.DotNetBar.ButtonX()
        Me.Button_Cancel = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'TextBox_Extract
        '
        resources.ApplyResources(Me.TextBox_Extract, "TextBox_Extract")
        Me.TextBox_Extract.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBox_Extract.Border.Class = "TextBoxBorder"
        Me.TextBox_Extract.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBox_Extract.ButtonCustom.DisplayPosition = CType(resources.GetObject("TextBox_Extract.ButtonCustom.DisplayPosition"), Integer)
        Me.TextBox_Extract.ButtonCustom.Image = CType(resources.GetObject("TextBox_Extract.ButtonCustom.Image"), System.Drawing.Image)
        Me.TextBox_Extract.ButtonCustom.Text = resources.GetString("TextBox_Extract.ButtonCustom.Text")
        Me.TextBox_Extract.ButtonCustom.Tooltip = resources.GetString("TextBox_Extract.ButtonCustom.Tooltip")
        Me.TextBox_Extract.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TextBox_Extract.ButtonCustom2.DisplayPosition"), Integer)
        Me.TextBox_Extract.ButtonCustom2.Image = CType(resources.GetObject("TextBox_Extract.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TextBox_Extract.ButtonCustom2.Text = resources.GetString("TextBox_Extract.ButtonCustom2.Text")
        Me.TextBox_Extract.ButtonCustom2.Tooltip = resources.GetString("TextBox_Extract.ButtonCustom2.Tooltip")
        Me.TextBox_Extract.DisabledBackColor = System.Drawing.Color.White
        Me.TextBox_Extract.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Extract.Name = "TextBox_Extract"
        '
        'Button_Copy
        '
        resources.ApplyResources(Me.Button_Copy, "Button_Copy")
        Me.Button_Copy.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button_Copy.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Button_Copy.Name = "Button_Copy"
        Me.Button_Copy.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Button_Cancel
        '
        resources.ApplyResources(Me.Button_Cancel, "Button_Cancel")
        Me.Button_Cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button_Cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        Me.LabelX1.WordWrap = True
        '
        'FormExtract
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_Copy)
        Me.Controls.Add(Me.TextBox_Extract)
        Me.DoubleBuffered = True
        Me.Name = "FormExtract"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox_Extract As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Button_Copy As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button_Cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
