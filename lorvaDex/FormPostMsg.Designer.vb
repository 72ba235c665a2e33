<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPostMsg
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
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader_Date = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_From = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_Title = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_Msg = New System.Windows.Forms.ColumnHeader()
        Me.TextBox_Msg = New System.Windows.Forms.TextBox()
        Me.TextBox_Reply = New System.Windows.Forms.TextBox()
        Me.Button_Send = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_Date, Me.ColumnHeader_From, Me.ColumnHeader_Title, Me.ColumnHeader_Msg})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(10, 10)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(460, 180)
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_Date
        '
        Me.ColumnHeader_Date.Text = "Date"
        Me.ColumnHeader_Date.Width = 120
        '
        'ColumnHeader_From
        '
        Me.ColumnHeader_From.Text = "From"
        Me.ColumnHeader_From.Width = 90
        '
        'ColumnHeader_Title
        '
        Me.ColumnHeader_Title.Text = "Title"
        Me.ColumnHeader_Title.Width = 80
        '
        'ColumnHeader_Msg
        '
        Me.ColumnHeader_Msg.Text = "Message"
        Me.ColumnHeader_Msg.Width = 160
        '
        'TextBox_Msg
        '
        Me.TextBox_Msg.Location = New System.Drawing.Point(10, 196)
        Me.TextBox_Msg.Multiline = True
        Me.TextBox_Msg.Name = "TextBox_Msg"
        Me.TextBox_Msg.ReadOnly = True
        Me.TextBox_Msg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Msg.Size = New System.Drawing.Size(460, 70)
        '
        'TextBox_Reply
        '
        Me.TextBox_Reply.Location = New System.Drawing.Point(10, 274)
        Me.TextBox_Reply.Name = "TextBox_Reply"
        Me.TextBox_Reply.Size = New System.Drawing.Size(379, 20)
        '
        'Button_Send
        '
        Me.Button_Send.Location = New System.Drawing.Point(395, 272)
        Me.Button_Send.Name = "Button_Send"
        Me.Button_Send.Size = New System.Drawing.Size(75, 23)
        Me.Button_Send.Text = "Send"
        '
        'FormPostMsg
        '
        Me.AcceptButton = Me.Button_Send
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 304)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.TextBox_Msg)
        Me.Controls.Add(Me.TextBox_Reply)
        Me.Controls.Add(Me.Button_Send)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormPostMsg"
        Me.ShowInTaskbar = False
        Me.Text = "Messages"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader_Date As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_From As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Title As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Msg As System.Windows.Forms.ColumnHeader
    Friend WithEvents TextBox_Msg As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Reply As System.Windows.Forms.TextBox
    Friend WithEvents Button_Send As System.Windows.Forms.Button
End Class
