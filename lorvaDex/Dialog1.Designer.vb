<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog1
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_Cource = New System.Windows.Forms.TextBox()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_Room = New System.Windows.Forms.TextBox()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_Name = New System.Windows.Forms.TextBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox_Email = New System.Windows.Forms.TextBox()
        Me.ButtonX_OK = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX_Cancel = New DevComponents.DotNetBar.ButtonX()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1 (the viewer's logo)
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(96, 96)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'LabelX1
        '
        Me.LabelX1.Location = New System.Drawing.Point(120, 14)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(66, 20)
        Me.LabelX1.Text = "Course"
        '
        'TextBox_Cource
        '
        Me.TextBox_Cource.Location = New System.Drawing.Point(190, 12)
        Me.TextBox_Cource.Name = "TextBox_Cource"
        Me.TextBox_Cource.ReadOnly = True
        Me.TextBox_Cource.Size = New System.Drawing.Size(230, 20)
        '
        'LabelX5
        '
        Me.LabelX5.Location = New System.Drawing.Point(120, 42)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(66, 20)
        Me.LabelX5.Text = "Room"
        '
        'TextBox_Room
        '
        Me.TextBox_Room.Location = New System.Drawing.Point(190, 40)
        Me.TextBox_Room.Name = "TextBox_Room"
        Me.TextBox_Room.ReadOnly = True
        Me.TextBox_Room.Size = New System.Drawing.Size(230, 20)
        '
        'LabelX2
        '
        Me.LabelX2.Location = New System.Drawing.Point(120, 70)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(66, 20)
        Me.LabelX2.Text = "Name"
        '
        'TextBox_Name
        '
        Me.TextBox_Name.Location = New System.Drawing.Point(190, 68)
        Me.TextBox_Name.Name = "TextBox_Name"
        Me.TextBox_Name.Size = New System.Drawing.Size(230, 20)
        '
        'LabelX3
        '
        Me.LabelX3.Location = New System.Drawing.Point(120, 98)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(66, 20)
        Me.LabelX3.Text = "E-mail"
        '
        'TextBox_Email
        '
        Me.TextBox_Email.Location = New System.Drawing.Point(190, 96)
        Me.TextBox_Email.Name = "TextBox_Email"
        Me.TextBox_Email.Size = New System.Drawing.Size(230, 20)
        '
        'ButtonX_OK
        '
        Me.ButtonX_OK.Location = New System.Drawing.Point(250, 130)
        Me.ButtonX_OK.Name = "ButtonX_OK"
        Me.ButtonX_OK.Size = New System.Drawing.Size(80, 24)
        Me.ButtonX_OK.Text = "OK"
        '
        'ButtonX_Cancel
        '
        Me.ButtonX_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonX_Cancel.Location = New System.Drawing.Point(340, 130)
        Me.ButtonX_Cancel.Name = "ButtonX_Cancel"
        Me.ButtonX_Cancel.Size = New System.Drawing.Size(80, 24)
        Me.ButtonX_Cancel.Text = "Cancel"
        '
        'Dialog1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(432, 166)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.TextBox_Cource)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.TextBox_Room)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.TextBox_Name)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.TextBox_Email)
        Me.Controls.Add(Me.ButtonX_OK)
        Me.Controls.Add(Me.ButtonX_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog1"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Sign in"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBox_Cource As System.Windows.Forms.TextBox
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBox_Room As System.Windows.Forms.TextBox
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBox_Name As System.Windows.Forms.TextBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBox_Email As System.Windows.Forms.TextBox
    Friend WithEvents ButtonX_OK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX_Cancel As DevComponents.DotNetBar.ButtonX
End Class
