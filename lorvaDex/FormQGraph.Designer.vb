<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormQGraph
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
        Me.LabelX_Question = New DevComponents.DotNetBar.LabelX()
        Me.ZedGraphControl1 = New ZedGraph.ZedGraphControl()
        Me.ListViewEx1 = New DevComponents.DotNetBar.Controls.ListViewEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'LabelX_Question
        '
        Me.LabelX_Question.Location = New System.Drawing.Point(10, 8)
        Me.LabelX_Question.Name = "LabelX_Question"
        Me.LabelX_Question.Size = New System.Drawing.Size(620, 36)
        Me.LabelX_Question.WordWrap = True
        '
        'ZedGraphControl1
        '
        Me.ZedGraphControl1.Location = New System.Drawing.Point(10, 48)
        Me.ZedGraphControl1.Name = "ZedGraphControl1"
        Me.ZedGraphControl1.Size = New System.Drawing.Size(360, 280)
        '
        'ListViewEx1
        '
        Me.ListViewEx1.FullRowSelect = True
        Me.ListViewEx1.Location = New System.Drawing.Point(380, 48)
        Me.ListViewEx1.Name = "ListViewEx1"
        Me.ListViewEx1.Size = New System.Drawing.Size(250, 280)
        Me.ListViewEx1.View = System.Windows.Forms.View.Details
        '
        'LabelX1
        '
        Me.LabelX1.Location = New System.Drawing.Point(10, 334)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(620, 22)
        '
        'FormQGraph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 362)
        Me.Controls.Add(Me.LabelX_Question)
        Me.Controls.Add(Me.ZedGraphControl1)
        Me.Controls.Add(Me.ListViewEx1)
        Me.Controls.Add(Me.LabelX1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormQGraph"
        Me.ShowInTaskbar = False
        Me.Text = "FormQGraph"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelX_Question As DevComponents.DotNetBar.LabelX
    Friend WithEvents ZedGraphControl1 As ZedGraph.ZedGraphControl
    Friend WithEvents ListViewEx1 As DevComponents.DotNetBar.Controls.ListViewEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
