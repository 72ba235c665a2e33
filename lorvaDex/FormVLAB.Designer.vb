<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVLAB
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormVLAB))

            Me.AxCSC_ViewerXControl1 = New AxViewerX.AxCSC_ViewerXControl()
            CType(Me.AxCSC_ViewerXControl1, System.ComponentModel.ISupportInitialize).BeginInit()

        Me.SuspendLayout()

        '
        'AxCSC_ViewerXControl1
        '
            Me.AxCSC_ViewerXControl1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.AxCSC_ViewerXControl1.Enabled = True
            Me.AxCSC_ViewerXControl1.Location = New System.Drawing.Point(0, 0)
            Me.AxCSC_ViewerXControl1.Name = "AxCSC_ViewerXControl1"
            Me.AxCSC_ViewerXControl1.OcxState = CType(resources.GetObject("AxCSC_ViewerXControl1.OcxState"), System.Windows.Forms.AxHost.State)
            Me.AxCSC_ViewerXControl1.Size = New System.Drawing.Size(537, 322)
            Me.AxCSC_ViewerXControl1.TabIndex = 0

        '
        'FormVLAB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 322)
            Me.Controls.Add(Me.AxCSC_ViewerXControl1)
        Me.Name = "FormVLAB"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "FormVLAB"
            CType(Me.AxCSC_ViewerXControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxCSC_ViewerXControl1 As AxViewerX.AxCSC_ViewerXControl
End Class
