<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVNC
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormVNC))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.AxCSC_ViewerXControl1 = New AxViewerX.AxCSC_ViewerXControl()
        CType(Me.AxCSC_ViewerXControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "画面終了"
        Me.NotifyIcon1.Visible = True
        '
        'AxCSC_ViewerXControl1
        '
        Me.AxCSC_ViewerXControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxCSC_ViewerXControl1.Enabled = True
        Me.AxCSC_ViewerXControl1.Location = New System.Drawing.Point(0, 0)
        Me.AxCSC_ViewerXControl1.Name = "AxCSC_ViewerXControl2"
        Me.AxCSC_ViewerXControl1.OcxState = CType(resources.GetObject("AxCSC_ViewerXControl2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxCSC_ViewerXControl1.Size = New System.Drawing.Size(850, 554)
        Me.AxCSC_ViewerXControl1.TabIndex = 0
        '
        'FormVNC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(850, 554)
        Me.Controls.Add(Me.AxCSC_ViewerXControl1)
        Me.Name = "FormVNC"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "VNC"
        CType(Me.AxCSC_ViewerXControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxCSC_ViewerXControl1 As AxViewerX.AxCSC_ViewerXControl
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
End Class
