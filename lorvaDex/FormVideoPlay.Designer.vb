<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVideoPlay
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label_File = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label_File
        '
        Me.Label_File.BackColor = System.Drawing.Color.Black
        Me.Label_File.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_File.ForeColor = System.Drawing.Color.White
        Me.Label_File.Name = "Label_File"
        Me.Label_File.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FormVideoPlay
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.Label_File)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "FormVideoPlay"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Video"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label_File As System.Windows.Forms.Label
End Class
