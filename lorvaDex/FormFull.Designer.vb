<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFull
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFull))
        Me.PdfPageView1 = New O2S.Components.PDFView4NET.PDFPageView()
        Me.SuspendLayout()
        '
        'PdfPageView1
        '
        resources.ApplyResources(Me.PdfPageView1, "PdfPageView1")
        Me.PdfPageView1.DefaultEllipseAnnotationBorderWidth = 1.0R
        Me.PdfPageView1.DefaultInkAnnotationWidth = 1.0R
        Me.PdfPageView1.DefaultRectangleAnnotationBorderWidth = 1.0R
        Me.PdfPageView1.DownscaleLargeImages = False
        Me.PdfPageView1.EnableRepeatedKeys = False
        Me.PdfPageView1.Name = "PdfPageView1"
        Me.PdfPageView1.PageNumber = 0
        Me.PdfPageView1.RenderingProgressColor = System.Drawing.Color.Empty
        Me.PdfPageView1.RequiredFormFieldHighlightColor = System.Drawing.Color.Empty
        Me.PdfPageView1.ScrollPosition = New System.Drawing.Point(0, 0)
        Me.PdfPageView1.SubstituteFonts = Nothing
        Me.PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.SelectText
        '
        'FormFull
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Black
        Me.ControlBox = False
        Me.Controls.Add(Me.PdfPageView1)
        Me.Name = "FormFull"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PdfPageView1 As O2S.Components.PDFView4NET.PDFPageView
End Class
