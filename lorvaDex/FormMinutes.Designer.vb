<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMinutes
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label_Title = New System.Windows.Forms.Label()
        Me.TextBoxX_Title = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label_Date = New System.Windows.Forms.Label()
        Me.DateTimeInput_Date = New System.Windows.Forms.DateTimePicker()
        Me.DateTimeInput_Start = New System.Windows.Forms.DateTimePicker()
        Me.DateTimeInput_End = New System.Windows.Forms.DateTimePicker()
        Me.Label_Name = New System.Windows.Forms.Label()
        Me.TextBoxX_Name = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label_Room = New System.Windows.Forms.Label()
        Me.TextBoxX_Room = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label_Member = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel_Member = New System.Windows.Forms.FlowLayoutPanel()
        Me.TextBoxX_member = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Button_Add = New System.Windows.Forms.Button()
        Me.Button_Edit = New System.Windows.Forms.Button()
        Me.Button_Delete = New System.Windows.Forms.Button()
        Me.AdvTree1 = New DevComponents.AdvTree.AdvTree()
        Me.ElementStyle_Cell1 = New DevComponents.DotNetBar.ElementStyle()
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label_Title)
        Me.Panel1.Controls.Add(Me.TextBoxX_Title)
        Me.Panel1.Controls.Add(Me.Label_Date)
        Me.Panel1.Controls.Add(Me.DateTimeInput_Date)
        Me.Panel1.Controls.Add(Me.DateTimeInput_Start)
        Me.Panel1.Controls.Add(Me.DateTimeInput_End)
        Me.Panel1.Controls.Add(Me.Label_Name)
        Me.Panel1.Controls.Add(Me.TextBoxX_Name)
        Me.Panel1.Controls.Add(Me.Label_Room)
        Me.Panel1.Controls.Add(Me.TextBoxX_Room)
        Me.Panel1.Controls.Add(Me.Label_Member)
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel_Member)
        Me.Panel1.Controls.Add(Me.Button_Add)
        Me.Panel1.Controls.Add(Me.Button_Edit)
        Me.Panel1.Controls.Add(Me.Button_Delete)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(640, 150)
        '
        'Label_Title
        '
        Me.Label_Title.Location = New System.Drawing.Point(8, 10)
        Me.Label_Title.Name = "Label_Title"
        Me.Label_Title.Size = New System.Drawing.Size(70, 20)
        Me.Label_Title.Text = "Title"
        '
        'TextBoxX_Title
        '
        Me.TextBoxX_Title.Location = New System.Drawing.Point(80, 8)
        Me.TextBoxX_Title.Name = "TextBoxX_Title"
        Me.TextBoxX_Title.Size = New System.Drawing.Size(540, 20)
        '
        'Label_Date
        '
        Me.Label_Date.Location = New System.Drawing.Point(8, 38)
        Me.Label_Date.Name = "Label_Date"
        Me.Label_Date.Size = New System.Drawing.Size(70, 20)
        Me.Label_Date.Text = "Date"
        '
        'DateTimeInput_Date
        '
        Me.DateTimeInput_Date.CustomFormat = "yyyy/MM/dd"
        Me.DateTimeInput_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimeInput_Date.Location = New System.Drawing.Point(80, 36)
        Me.DateTimeInput_Date.Name = "DateTimeInput_Date"
        Me.DateTimeInput_Date.Size = New System.Drawing.Size(110, 20)
        '
        'DateTimeInput_Start
        '
        Me.DateTimeInput_Start.CustomFormat = "HH:mm"
        Me.DateTimeInput_Start.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimeInput_Start.Location = New System.Drawing.Point(200, 36)
        Me.DateTimeInput_Start.Name = "DateTimeInput_Start"
        Me.DateTimeInput_Start.ShowUpDown = True
        Me.DateTimeInput_Start.Size = New System.Drawing.Size(70, 20)
        '
        'DateTimeInput_End
        '
        Me.DateTimeInput_End.CustomFormat = "HH:mm"
        Me.DateTimeInput_End.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimeInput_End.Location = New System.Drawing.Point(280, 36)
        Me.DateTimeInput_End.Name = "DateTimeInput_End"
        Me.DateTimeInput_End.ShowUpDown = True
        Me.DateTimeInput_End.Size = New System.Drawing.Size(70, 20)
        '
        'Label_Name
        '
        Me.Label_Name.Location = New System.Drawing.Point(8, 66)
        Me.Label_Name.Name = "Label_Name"
        Me.Label_Name.Size = New System.Drawing.Size(70, 20)
        Me.Label_Name.Text = "Written by"
        '
        'TextBoxX_Name
        '
        Me.TextBoxX_Name.Location = New System.Drawing.Point(80, 64)
        Me.TextBoxX_Name.Name = "TextBoxX_Name"
        Me.TextBoxX_Name.Size = New System.Drawing.Size(190, 20)
        '
        'Label_Room
        '
        Me.Label_Room.Location = New System.Drawing.Point(290, 66)
        Me.Label_Room.Name = "Label_Room"
        Me.Label_Room.Size = New System.Drawing.Size(60, 20)
        Me.Label_Room.Text = "Room"
        '
        'TextBoxX_Room
        '
        Me.TextBoxX_Room.Location = New System.Drawing.Point(350, 64)
        Me.TextBoxX_Room.Name = "TextBoxX_Room"
        Me.TextBoxX_Room.Size = New System.Drawing.Size(270, 20)
        '
        'Label_Member
        '
        Me.Label_Member.Location = New System.Drawing.Point(8, 94)
        Me.Label_Member.Name = "Label_Member"
        Me.Label_Member.Size = New System.Drawing.Size(70, 20)
        Me.Label_Member.Text = "Members"
        '
        'FlowLayoutPanel_Member
        '
        Me.FlowLayoutPanel_Member.AutoScroll = True
        Me.FlowLayoutPanel_Member.Controls.Add(Me.TextBoxX_member)
        Me.FlowLayoutPanel_Member.Location = New System.Drawing.Point(80, 90)
        Me.FlowLayoutPanel_Member.Name = "FlowLayoutPanel_Member"
        Me.FlowLayoutPanel_Member.Size = New System.Drawing.Size(540, 28)
        '
        'TextBoxX_member
        '
        Me.TextBoxX_member.Name = "TextBoxX_member"
        Me.TextBoxX_member.Size = New System.Drawing.Size(200, 20)
        '
        'Button_Add
        '
        Me.Button_Add.Location = New System.Drawing.Point(80, 122)
        Me.Button_Add.Name = "Button_Add"
        Me.Button_Add.Size = New System.Drawing.Size(75, 23)
        Me.Button_Add.Text = "Add"
        '
        'Button_Edit
        '
        Me.Button_Edit.Location = New System.Drawing.Point(160, 122)
        Me.Button_Edit.Name = "Button_Edit"
        Me.Button_Edit.Size = New System.Drawing.Size(75, 23)
        Me.Button_Edit.Text = "Edit"
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(240, 122)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(75, 23)
        Me.Button_Delete.Text = "Delete"
        '
        'AdvTree1
        '
        Me.AdvTree1.BackColor = System.Drawing.SystemColors.Window
        Me.AdvTree1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AdvTree1.Name = "AdvTree1"
        Me.AdvTree1.Styles.Add(Me.ElementStyle_Cell1)
        '
        'ElementStyle_Cell1
        '
        Me.ElementStyle_Cell1.Name = "ElementStyle_Cell1"
        Me.ElementStyle_Cell1.TextColor = System.Drawing.Color.Black
        '
        'FormMinutes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.AdvTree1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FormMinutes"
        Me.Text = "FormMinutes"
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label_Title As System.Windows.Forms.Label
    Friend WithEvents TextBoxX_Title As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label_Date As System.Windows.Forms.Label
    Friend WithEvents DateTimeInput_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimeInput_Start As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimeInput_End As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label_Name As System.Windows.Forms.Label
    Friend WithEvents TextBoxX_Name As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label_Room As System.Windows.Forms.Label
    Friend WithEvents TextBoxX_Room As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label_Member As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel_Member As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TextBoxX_member As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Button_Add As System.Windows.Forms.Button
    Friend WithEvents Button_Edit As System.Windows.Forms.Button
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents AdvTree1 As DevComponents.AdvTree.AdvTree
    Friend WithEvents ElementStyle_Cell1 As DevComponents.DotNetBar.ElementStyle
End Class
