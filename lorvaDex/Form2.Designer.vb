<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits DevComponents.DotNetBar.Office2007Form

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel_Link = New System.Windows.Forms.Panel()
        Me.CheckBoxX_URI = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBox_URL = New System.Windows.Forms.TextBox()
        Me.CheckBoxX_Page = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ComboBoxEx_PageNo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Panel_FileAtt = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox_FileName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox_Description = New System.Windows.Forms.TextBox()
        Me.Label_Subject = New System.Windows.Forms.Label()
        Me.TextBox_Subject = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_Author = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label_CreationDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label_ModifiedDate = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox_Contents = New System.Windows.Forms.TextBox()
        Me.Label_Color = New System.Windows.Forms.Label()
        Me.ColorPicker_Color = New DevComponents.DotNetBar.ColorPickerButton()
        Me.CheckBoxX_Color = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Label_BorderColor = New System.Windows.Forms.Label()
        Me.ColorPicker_BorderColor = New DevComponents.DotNetBar.ColorPickerButton()
        Me.Label_BorderWidth = New System.Windows.Forms.Label()
        Me.TextBox_BorderWidth = New System.Windows.Forms.TextBox()
        Me.Button_BorderWidth = New System.Windows.Forms.Button()
        Me.Label_Opacity = New System.Windows.Forms.Label()
        Me.TextBox_Opacity = New System.Windows.Forms.TextBox()
        Me.Button_Opacity = New System.Windows.Forms.Button()
        Me.Label_Icon = New System.Windows.Forms.Label()
        Me.Button_Icon = New System.Windows.Forms.Button()
        Me.Button_Icon2 = New System.Windows.Forms.Button()
        Me.Label_LineStart = New System.Windows.Forms.Label()
        Me.Button_LineStart = New System.Windows.Forms.Button()
        Me.Label_LineEnd = New System.Windows.Forms.Label()
        Me.Button_LineEnd = New System.Windows.Forms.Button()
        Me.Label_FontName = New System.Windows.Forms.Label()
        Me.ComboBox_FontName = New System.Windows.Forms.ComboBox()
        Me.ComboBox_FontUS = New System.Windows.Forms.ComboBox()
        Me.ComboBox_FontSize = New System.Windows.Forms.ComboBox()
        Me.ColorPicker_FontColor = New DevComponents.DotNetBar.ColorPickerButton()
        Me.ButtonX_OK = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX_Cancel = New DevComponents.DotNetBar.ButtonX()
        Me.ContextMenuStrip_Icon2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ButtonItem_Icon2_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonItem_Icon2_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonItem_Icon2_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonItem_Icon2_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel_Link.SuspendLayout()
        Me.Panel_FileAtt.SuspendLayout()
        Me.ContextMenuStrip_Icon2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Link
        '
        Me.Panel_Link.Visible = False
        Me.Panel_Link.Location = New System.Drawing.Point(12, 300)
        Me.Panel_Link.Name = "Panel_Link"
        Me.Panel_Link.Size = New System.Drawing.Size(396, 84)
        Me.Panel_Link.Controls.Add(Me.CheckBoxX_URI)
        Me.Panel_Link.Controls.Add(Me.TextBox_URL)
        Me.Panel_Link.Controls.Add(Me.CheckBoxX_Page)
        Me.Panel_Link.Controls.Add(Me.ComboBoxEx_PageNo)
        '
        'CheckBoxX_URI
        '
        Me.CheckBoxX_URI.Text = "URL"
        Me.CheckBoxX_URI.Location = New System.Drawing.Point(0, 2)
        Me.CheckBoxX_URI.Name = "CheckBoxX_URI"
        Me.CheckBoxX_URI.Size = New System.Drawing.Size(90, 22)
        '
        'TextBox_URL
        '
        Me.TextBox_URL.Enabled = False
        Me.TextBox_URL.Location = New System.Drawing.Point(98, 2)
        Me.TextBox_URL.Name = "TextBox_URL"
        Me.TextBox_URL.Size = New System.Drawing.Size(290, 20)
        '
        'CheckBoxX_Page
        '
        Me.CheckBoxX_Page.Text = "Page"
        Me.CheckBoxX_Page.Location = New System.Drawing.Point(0, 32)
        Me.CheckBoxX_Page.Name = "CheckBoxX_Page"
        Me.CheckBoxX_Page.Size = New System.Drawing.Size(90, 22)
        '
        'ComboBoxEx_PageNo
        '
        Me.ComboBoxEx_PageNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx_PageNo.Enabled = False
        Me.ComboBoxEx_PageNo.Location = New System.Drawing.Point(98, 32)
        Me.ComboBoxEx_PageNo.Name = "ComboBoxEx_PageNo"
        Me.ComboBoxEx_PageNo.Size = New System.Drawing.Size(150, 21)
        '
        'Panel_FileAtt
        '
        Me.Panel_FileAtt.Visible = False
        Me.Panel_FileAtt.Location = New System.Drawing.Point(12, 210)
        Me.Panel_FileAtt.Name = "Panel_FileAtt"
        Me.Panel_FileAtt.Size = New System.Drawing.Size(396, 84)
        Me.Panel_FileAtt.Controls.Add(Me.Label5)
        Me.Panel_FileAtt.Controls.Add(Me.TextBox_FileName)
        Me.Panel_FileAtt.Controls.Add(Me.Label6)
        Me.Panel_FileAtt.Controls.Add(Me.TextBox_Description)
        '
        'Label5
        '
        Me.Label5.Text = "File"
        Me.Label5.Location = New System.Drawing.Point(0, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 20)
        '
        'TextBox_FileName
        '
        Me.TextBox_FileName.Location = New System.Drawing.Point(98, 2)
        Me.TextBox_FileName.Name = "TextBox_FileName"
        Me.TextBox_FileName.Size = New System.Drawing.Size(290, 20)
        '
        'Label6
        '
        Me.Label6.Text = "Description"
        Me.Label6.Location = New System.Drawing.Point(0, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 20)
        '
        'TextBox_Description
        '
        Me.TextBox_Description.Location = New System.Drawing.Point(98, 32)
        Me.TextBox_Description.Name = "TextBox_Description"
        Me.TextBox_Description.Size = New System.Drawing.Size(290, 20)
        '
        'Label_Subject
        '
        Me.Label_Subject.Text = "Subject"
        Me.Label_Subject.Location = New System.Drawing.Point(12, 12)
        Me.Label_Subject.Name = "Label_Subject"
        Me.Label_Subject.Size = New System.Drawing.Size(94, 20)
        '
        'TextBox_Subject
        '
        Me.TextBox_Subject.Location = New System.Drawing.Point(110, 10)
        Me.TextBox_Subject.Name = "TextBox_Subject"
        Me.TextBox_Subject.Size = New System.Drawing.Size(290, 20)
        '
        'Label1
        '
        Me.Label1.Text = "Author"
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 20)
        '
        'TextBox_Author
        '
        Me.TextBox_Author.ReadOnly = True
        Me.TextBox_Author.Location = New System.Drawing.Point(110, 38)
        Me.TextBox_Author.Name = "TextBox_Author"
        Me.TextBox_Author.Size = New System.Drawing.Size(290, 20)
        '
        'Label2
        '
        Me.Label2.Text = "Created"
        Me.Label2.Location = New System.Drawing.Point(12, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 20)
        '
        'Label_CreationDate
        '
        Me.Label_CreationDate.Location = New System.Drawing.Point(110, 68)
        Me.Label_CreationDate.Name = "Label_CreationDate"
        Me.Label_CreationDate.Size = New System.Drawing.Size(290, 20)
        '
        'Label3
        '
        Me.Label3.Text = "Modified"
        Me.Label3.Location = New System.Drawing.Point(12, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 20)
        '
        'Label_ModifiedDate
        '
        Me.Label_ModifiedDate.Location = New System.Drawing.Point(110, 90)
        Me.Label_ModifiedDate.Name = "Label_ModifiedDate"
        Me.Label_ModifiedDate.Size = New System.Drawing.Size(290, 20)
        '
        'Label4
        '
        Me.Label4.Text = "Contents"
        Me.Label4.Location = New System.Drawing.Point(12, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 20)
        '
        'TextBox_Contents
        '
        Me.TextBox_Contents.Multiline = True
        Me.TextBox_Contents.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Contents.Location = New System.Drawing.Point(110, 112)
        Me.TextBox_Contents.Name = "TextBox_Contents"
        Me.TextBox_Contents.Size = New System.Drawing.Size(290, 60)
        '
        'Label_Color
        '
        Me.Label_Color.Text = "Color"
        Me.Label_Color.Location = New System.Drawing.Point(12, 184)
        Me.Label_Color.Name = "Label_Color"
        Me.Label_Color.Size = New System.Drawing.Size(94, 20)
        '
        'ColorPicker_Color
        '
        Me.ColorPicker_Color.Location = New System.Drawing.Point(110, 180)
        Me.ColorPicker_Color.Name = "ColorPicker_Color"
        Me.ColorPicker_Color.Size = New System.Drawing.Size(60, 24)
        '
        'CheckBoxX_Color
        '
        Me.CheckBoxX_Color.Text = "Fill"
        Me.CheckBoxX_Color.Visible = False
        Me.CheckBoxX_Color.Location = New System.Drawing.Point(180, 181)
        Me.CheckBoxX_Color.Name = "CheckBoxX_Color"
        Me.CheckBoxX_Color.Size = New System.Drawing.Size(120, 22)
        '
        'Label_BorderColor
        '
        Me.Label_BorderColor.Text = "Border color"
        Me.Label_BorderColor.Location = New System.Drawing.Point(12, 214)
        Me.Label_BorderColor.Name = "Label_BorderColor"
        Me.Label_BorderColor.Size = New System.Drawing.Size(94, 20)
        '
        'ColorPicker_BorderColor
        '
        Me.ColorPicker_BorderColor.Location = New System.Drawing.Point(110, 210)
        Me.ColorPicker_BorderColor.Name = "ColorPicker_BorderColor"
        Me.ColorPicker_BorderColor.Size = New System.Drawing.Size(60, 24)
        '
        'Label_BorderWidth
        '
        Me.Label_BorderWidth.Text = "Border width"
        Me.Label_BorderWidth.Location = New System.Drawing.Point(12, 244)
        Me.Label_BorderWidth.Name = "Label_BorderWidth"
        Me.Label_BorderWidth.Size = New System.Drawing.Size(94, 20)
        '
        'TextBox_BorderWidth
        '
        Me.TextBox_BorderWidth.Location = New System.Drawing.Point(110, 242)
        Me.TextBox_BorderWidth.Name = "TextBox_BorderWidth"
        Me.TextBox_BorderWidth.Size = New System.Drawing.Size(60, 20)
        '
        'Button_BorderWidth
        '
        Me.Button_BorderWidth.Text = "+"
        Me.Button_BorderWidth.Location = New System.Drawing.Point(175, 241)
        Me.Button_BorderWidth.Name = "Button_BorderWidth"
        Me.Button_BorderWidth.Size = New System.Drawing.Size(50, 22)
        '
        'Label_Opacity
        '
        Me.Label_Opacity.Text = "Opacity"
        Me.Label_Opacity.Location = New System.Drawing.Point(12, 274)
        Me.Label_Opacity.Name = "Label_Opacity"
        Me.Label_Opacity.Size = New System.Drawing.Size(94, 20)
        '
        'TextBox_Opacity
        '
        Me.TextBox_Opacity.Location = New System.Drawing.Point(110, 272)
        Me.TextBox_Opacity.Name = "TextBox_Opacity"
        Me.TextBox_Opacity.Size = New System.Drawing.Size(60, 20)
        '
        'Button_Opacity
        '
        Me.Button_Opacity.Text = "-"
        Me.Button_Opacity.Location = New System.Drawing.Point(175, 271)
        Me.Button_Opacity.Name = "Button_Opacity"
        Me.Button_Opacity.Size = New System.Drawing.Size(50, 22)
        '
        'Label_Icon
        '
        Me.Label_Icon.Text = "Icon"
        Me.Label_Icon.Location = New System.Drawing.Point(12, 304)
        Me.Label_Icon.Name = "Label_Icon"
        Me.Label_Icon.Size = New System.Drawing.Size(94, 20)
        '
        'Button_Icon
        '
        Me.Button_Icon.Location = New System.Drawing.Point(110, 300)
        Me.Button_Icon.Name = "Button_Icon"
        Me.Button_Icon.Size = New System.Drawing.Size(140, 24)
        '
        'Button_Icon2
        '
        Me.Button_Icon2.Visible = False
        Me.Button_Icon2.Location = New System.Drawing.Point(110, 300)
        Me.Button_Icon2.Name = "Button_Icon2"
        Me.Button_Icon2.Size = New System.Drawing.Size(140, 24)
        '
        'Label_LineStart
        '
        Me.Label_LineStart.Text = "Line start"
        Me.Label_LineStart.Location = New System.Drawing.Point(12, 334)
        Me.Label_LineStart.Name = "Label_LineStart"
        Me.Label_LineStart.Size = New System.Drawing.Size(94, 20)
        '
        'Button_LineStart
        '
        Me.Button_LineStart.Location = New System.Drawing.Point(110, 330)
        Me.Button_LineStart.Name = "Button_LineStart"
        Me.Button_LineStart.Size = New System.Drawing.Size(140, 24)
        '
        'Label_LineEnd
        '
        Me.Label_LineEnd.Text = "Line end"
        Me.Label_LineEnd.Location = New System.Drawing.Point(12, 364)
        Me.Label_LineEnd.Name = "Label_LineEnd"
        Me.Label_LineEnd.Size = New System.Drawing.Size(94, 20)
        '
        'Button_LineEnd
        '
        Me.Button_LineEnd.Location = New System.Drawing.Point(110, 360)
        Me.Button_LineEnd.Name = "Button_LineEnd"
        Me.Button_LineEnd.Size = New System.Drawing.Size(140, 24)
        '
        'Label_FontName
        '
        Me.Label_FontName.Text = "Font"
        Me.Label_FontName.Location = New System.Drawing.Point(12, 394)
        Me.Label_FontName.Name = "Label_FontName"
        Me.Label_FontName.Size = New System.Drawing.Size(94, 20)
        '
        'ComboBox_FontName
        '
        Me.ComboBox_FontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_FontName.Location = New System.Drawing.Point(110, 392)
        Me.ComboBox_FontName.Name = "ComboBox_FontName"
        Me.ComboBox_FontName.Size = New System.Drawing.Size(170, 21)
        '
        'ComboBox_FontUS
        '
        Me.ComboBox_FontUS.Visible = False
        Me.ComboBox_FontUS.Location = New System.Drawing.Point(110, 392)
        Me.ComboBox_FontUS.Name = "ComboBox_FontUS"
        Me.ComboBox_FontUS.Size = New System.Drawing.Size(170, 21)
        '
        'ComboBox_FontSize
        '
        Me.ComboBox_FontSize.Location = New System.Drawing.Point(285, 392)
        Me.ComboBox_FontSize.Name = "ComboBox_FontSize"
        Me.ComboBox_FontSize.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox_FontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "24", "28", "36", "48", "72"})
        '
        'ColorPicker_FontColor
        '
        Me.ColorPicker_FontColor.Location = New System.Drawing.Point(340, 390)
        Me.ColorPicker_FontColor.Name = "ColorPicker_FontColor"
        Me.ColorPicker_FontColor.Size = New System.Drawing.Size(60, 24)
        '
        'ButtonX_OK
        '
        Me.ButtonX_OK.Text = "OK"
        Me.ButtonX_OK.Location = New System.Drawing.Point(240, 430)
        Me.ButtonX_OK.Name = "ButtonX_OK"
        Me.ButtonX_OK.Size = New System.Drawing.Size(80, 24)
        '
        'ButtonX_Cancel
        '
        Me.ButtonX_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonX_Cancel.Text = "Cancel"
        Me.ButtonX_Cancel.Location = New System.Drawing.Point(328, 430)
        Me.ButtonX_Cancel.Name = "ButtonX_Cancel"
        Me.ButtonX_Cancel.Size = New System.Drawing.Size(80, 24)
        '
        'ContextMenuStrip_Icon2 (file attachment icons)
        '
        Me.ContextMenuStrip_Icon2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonItem_Icon2_0, Me.ButtonItem_Icon2_1, Me.ButtonItem_Icon2_2, Me.ButtonItem_Icon2_3})
        Me.ContextMenuStrip_Icon2.Name = "ContextMenuStrip_Icon2"
        Me.ButtonItem_Icon2_0.Name = "ButtonItem_Icon2_0"
        Me.ButtonItem_Icon2_0.Tag = O2S.Components.PDFView4NET.Annotations.PDFFileAttachmentAnnotationIcon.Graph
        Me.ButtonItem_Icon2_0.Text = "Graph"
        Me.ButtonItem_Icon2_1.Name = "ButtonItem_Icon2_1"
        Me.ButtonItem_Icon2_1.Tag = O2S.Components.PDFView4NET.Annotations.PDFFileAttachmentAnnotationIcon.Paperclip
        Me.ButtonItem_Icon2_1.Text = "Paperclip"
        Me.ButtonItem_Icon2_2.Name = "ButtonItem_Icon2_2"
        Me.ButtonItem_Icon2_2.Tag = O2S.Components.PDFView4NET.Annotations.PDFFileAttachmentAnnotationIcon.PushPin
        Me.ButtonItem_Icon2_2.Text = "PushPin"
        Me.ButtonItem_Icon2_3.Name = "ButtonItem_Icon2_3"
        Me.ButtonItem_Icon2_3.Tag = O2S.Components.PDFView4NET.Annotations.PDFFileAttachmentAnnotationIcon.Tag
        Me.ButtonItem_Icon2_3.Text = "Tag"
        '
        'Form2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(420, 466)
        Me.Controls.Add(Me.Panel_Link)
        Me.Controls.Add(Me.Panel_FileAtt)
        Me.Controls.Add(Me.Label_Subject)
        Me.Controls.Add(Me.TextBox_Subject)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox_Author)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label_CreationDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label_ModifiedDate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox_Contents)
        Me.Controls.Add(Me.Label_Color)
        Me.Controls.Add(Me.ColorPicker_Color)
        Me.Controls.Add(Me.CheckBoxX_Color)
        Me.Controls.Add(Me.Label_BorderColor)
        Me.Controls.Add(Me.ColorPicker_BorderColor)
        Me.Controls.Add(Me.Label_BorderWidth)
        Me.Controls.Add(Me.TextBox_BorderWidth)
        Me.Controls.Add(Me.Button_BorderWidth)
        Me.Controls.Add(Me.Label_Opacity)
        Me.Controls.Add(Me.TextBox_Opacity)
        Me.Controls.Add(Me.Button_Opacity)
        Me.Controls.Add(Me.Label_Icon)
        Me.Controls.Add(Me.Button_Icon)
        Me.Controls.Add(Me.Button_Icon2)
        Me.Controls.Add(Me.Label_LineStart)
        Me.Controls.Add(Me.Button_LineStart)
        Me.Controls.Add(Me.Label_LineEnd)
        Me.Controls.Add(Me.Button_LineEnd)
        Me.Controls.Add(Me.Label_FontName)
        Me.Controls.Add(Me.ComboBox_FontName)
        Me.Controls.Add(Me.ComboBox_FontUS)
        Me.Controls.Add(Me.ComboBox_FontSize)
        Me.Controls.Add(Me.ColorPicker_FontColor)
        Me.Controls.Add(Me.ButtonX_OK)
        Me.Controls.Add(Me.ButtonX_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Properties"
        Me.Panel_Link.ResumeLayout(False)
        Me.Panel_FileAtt.ResumeLayout(False)
        Me.ContextMenuStrip_Icon2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel_Link As System.Windows.Forms.Panel
    Friend WithEvents CheckBoxX_URI As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TextBox_URL As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxX_Page As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ComboBoxEx_PageNo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Panel_FileAtt As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox_FileName As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Description As System.Windows.Forms.TextBox
    Friend WithEvents Label_Subject As System.Windows.Forms.Label
    Friend WithEvents TextBox_Subject As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Author As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label_CreationDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label_ModifiedDate As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Contents As System.Windows.Forms.TextBox
    Friend WithEvents Label_Color As System.Windows.Forms.Label
    Friend WithEvents ColorPicker_Color As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents CheckBoxX_Color As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Label_BorderColor As System.Windows.Forms.Label
    Friend WithEvents ColorPicker_BorderColor As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents Label_BorderWidth As System.Windows.Forms.Label
    Friend WithEvents TextBox_BorderWidth As System.Windows.Forms.TextBox
    Friend WithEvents Button_BorderWidth As System.Windows.Forms.Button
    Friend WithEvents Label_Opacity As System.Windows.Forms.Label
    Friend WithEvents TextBox_Opacity As System.Windows.Forms.TextBox
    Friend WithEvents Button_Opacity As System.Windows.Forms.Button
    Friend WithEvents Label_Icon As System.Windows.Forms.Label
    Friend WithEvents Button_Icon As System.Windows.Forms.Button
    Friend WithEvents Button_Icon2 As System.Windows.Forms.Button
    Friend WithEvents Label_LineStart As System.Windows.Forms.Label
    Friend WithEvents Button_LineStart As System.Windows.Forms.Button
    Friend WithEvents Label_LineEnd As System.Windows.Forms.Label
    Friend WithEvents Button_LineEnd As System.Windows.Forms.Button
    Friend WithEvents Label_FontName As System.Windows.Forms.Label
    Friend WithEvents ComboBox_FontName As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_FontUS As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_FontSize As System.Windows.Forms.ComboBox
    Friend WithEvents ColorPicker_FontColor As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents ButtonX_OK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX_Cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ContextMenuStrip_Icon2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ButtonItem_Icon2_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonItem_Icon2_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonItem_Icon2_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonItem_Icon2_3 As System.Windows.Forms.ToolStripMenuItem
End Class
