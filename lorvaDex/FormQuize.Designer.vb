<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormQuize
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
        Me.Label_Question = New System.Windows.Forms.Label()
        Me.TextBox_Question = New System.Windows.Forms.TextBox()
        Me.Label_Answer = New System.Windows.Forms.Label()
        Me.Label_Time = New System.Windows.Forms.Label()
        Me.NumericUpDown_Time = New System.Windows.Forms.NumericUpDown()
        Me.Button_Send = New System.Windows.Forms.Button()
        Me.Button_Cancel = New System.Windows.Forms.Button()
        CType(Me.NumericUpDown_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label_Question
        '
        Me.Label_Question.Location = New System.Drawing.Point(10, 10)
        Me.Label_Question.Name = "Label_Question"
        Me.Label_Question.Size = New System.Drawing.Size(360, 18)
        Me.Label_Question.Text = "Question"
        '
        'TextBox_Question
        '
        Me.TextBox_Question.Location = New System.Drawing.Point(10, 30)
        Me.TextBox_Question.Multiline = True
        Me.TextBox_Question.Name = "TextBox_Question"
        Me.TextBox_Question.Size = New System.Drawing.Size(360, 50)
        '
        'Label_Answer
        '
        Me.Label_Answer.Location = New System.Drawing.Point(10, 88)
        Me.Label_Answer.Name = "Label_Answer"
        Me.Label_Answer.Size = New System.Drawing.Size(360, 18)
        Me.Label_Answer.Text = "Choices"
        '
        'Label_Time
        '
        Me.Label_Time.Location = New System.Drawing.Point(10, 272)
        Me.Label_Time.Name = "Label_Time"
        Me.Label_Time.Size = New System.Drawing.Size(120, 18)
        Me.Label_Time.Text = "Time limit (s)"
        '
        'NumericUpDown_Time
        '
        Me.NumericUpDown_Time.Location = New System.Drawing.Point(130, 270)
        Me.NumericUpDown_Time.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NumericUpDown_Time.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDown_Time.Name = "NumericUpDown_Time"
        Me.NumericUpDown_Time.Size = New System.Drawing.Size(70, 20)
        Me.NumericUpDown_Time.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Button_Send
        '
        Me.Button_Send.Location = New System.Drawing.Point(214, 300)
        Me.Button_Send.Name = "Button_Send"
        Me.Button_Send.Size = New System.Drawing.Size(75, 23)
        Me.Button_Send.Text = "Send"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(295, 300)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Button_Cancel.Text = "Cancel"
        '
        'FormQuize
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(380, 332)
        Me.Controls.Add(Me.Label_Question)
        Me.Controls.Add(Me.TextBox_Question)
        Me.Controls.Add(Me.Label_Answer)
        Me.Controls.Add(Me.Label_Time)
        Me.Controls.Add(Me.NumericUpDown_Time)
        Me.Controls.Add(Me.Button_Send)
        Me.Controls.Add(Me.Button_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormQuize"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quiz"
        CType(Me.NumericUpDown_Time, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_Question As System.Windows.Forms.Label
    Friend WithEvents TextBox_Question As System.Windows.Forms.TextBox
    Friend WithEvents Label_Answer As System.Windows.Forms.Label
    Friend WithEvents Label_Time As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Time As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button_Send As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
End Class
