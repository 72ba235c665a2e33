<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormQResponse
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Labelx_Question = New DevComponents.DotNetBar.LabelX()
        Me.CheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX2 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX3 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX4 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX5 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX6 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX_Timer = New DevComponents.DotNetBar.LabelX()
        Me.Button_Send = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Labelx_Question
        '
        Me.Labelx_Question.Location = New System.Drawing.Point(10, 10)
        Me.Labelx_Question.Name = "Labelx_Question"
        Me.Labelx_Question.Size = New System.Drawing.Size(360, 50)
        Me.Labelx_Question.WordWrap = True
        '
        'CheckBoxX1
        '
        Me.CheckBoxX1.Location = New System.Drawing.Point(20, 66)
        Me.CheckBoxX1.Name = "CheckBoxX1"
        Me.CheckBoxX1.Size = New System.Drawing.Size(350, 22)
        '
        'CheckBoxX2
        '
        Me.CheckBoxX2.Location = New System.Drawing.Point(20, 92)
        Me.CheckBoxX2.Name = "CheckBoxX2"
        Me.CheckBoxX2.Size = New System.Drawing.Size(350, 22)
        '
        'CheckBoxX3
        '
        Me.CheckBoxX3.Location = New System.Drawing.Point(20, 118)
        Me.CheckBoxX3.Name = "CheckBoxX3"
        Me.CheckBoxX3.Size = New System.Drawing.Size(350, 22)
        '
        'CheckBoxX4
        '
        Me.CheckBoxX4.Location = New System.Drawing.Point(20, 144)
        Me.CheckBoxX4.Name = "CheckBoxX4"
        Me.CheckBoxX4.Size = New System.Drawing.Size(350, 22)
        '
        'CheckBoxX5
        '
        Me.CheckBoxX5.Location = New System.Drawing.Point(20, 170)
        Me.CheckBoxX5.Name = "CheckBoxX5"
        Me.CheckBoxX5.Size = New System.Drawing.Size(350, 22)
        '
        'CheckBoxX6
        '
        Me.CheckBoxX6.Location = New System.Drawing.Point(20, 196)
        Me.CheckBoxX6.Name = "CheckBoxX6"
        Me.CheckBoxX6.Size = New System.Drawing.Size(350, 22)
        '
        'LabelX_Timer
        '
        Me.LabelX_Timer.Location = New System.Drawing.Point(10, 230)
        Me.LabelX_Timer.Name = "LabelX_Timer"
        Me.LabelX_Timer.Size = New System.Drawing.Size(190, 22)
        '
        'Button_Send
        '
        Me.Button_Send.Location = New System.Drawing.Point(295, 230)
        Me.Button_Send.Name = "Button_Send"
        Me.Button_Send.Size = New System.Drawing.Size(75, 23)
        Me.Button_Send.Text = "Send"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'FormQResponse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(380, 262)
        Me.Controls.Add(Me.Labelx_Question)
        Me.Controls.Add(Me.CheckBoxX1)
        Me.Controls.Add(Me.CheckBoxX2)
        Me.Controls.Add(Me.CheckBoxX3)
        Me.Controls.Add(Me.CheckBoxX4)
        Me.Controls.Add(Me.CheckBoxX5)
        Me.Controls.Add(Me.CheckBoxX6)
        Me.Controls.Add(Me.LabelX_Timer)
        Me.Controls.Add(Me.Button_Send)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormQResponse"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quiz"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Labelx_Question As DevComponents.DotNetBar.LabelX
    Friend WithEvents CheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX3 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX4 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX5 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX6 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX_Timer As DevComponents.DotNetBar.LabelX
    Friend WithEvents Button_Send As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
