<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVNCServer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormVNCServer))
        Me.AxCSC_ServerXControl1 = New AxServerX.AxCSC_ServerXControl()
        CType(Me.AxCSC_ServerXControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxCSC_ServerXControl1
        '
        Me.AxCSC_ServerXControl1.Enabled = True
        Me.AxCSC_ServerXControl1.Location = New System.Drawing.Point(2, 3)
        Me.AxCSC_ServerXControl1.Name = "AxCSC_ServerXControl1"
        Me.AxCSC_ServerXControl1.OcxState = CType(resources.GetObject("AxCSC_ServerXControl1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxCSC_ServerXControl1.Size = New System.Drawing.Size(133, 78)
        Me.AxCSC_ServerXControl1.TabIndex = 0
        '
        'FormVNCServer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(137, 86)
        Me.Controls.Add(Me.AxCSC_ServerXControl1)
        Me.Name = "FormVNCServer"
        Me.Text = "FormVNCServer"
        CType(Me.AxCSC_ServerXControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxCSC_ServerXControl1 As AxServerX.AxCSC_ServerXControl
End Class
