' Stand-in for O2S PDFView4NET: draws the plain page picture (white page, the file's text at
' PdfPig's letter positions, annotations on top; no images or vector art).
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports O2S.Components.PDFView4NET.Annotations

Namespace O2S.Components.PDFView4NET

    ' Maps page space (y up) to the picture of the page at a scale and rotation, and back.
    Friend Class PageXform
        Public Page As PDFPage
        Public Scale As Double
        Public Left, Top As Double
        Public Sub New(page As PDFPage, scale As Double, left As Double, top As Double)
            Me.Page = page : Me.Scale = scale : Me.Left = left : Me.Top = top
        End Sub
        Public ReadOnly Property Rot As Integer
            Get
                Return ((CInt(Page.Rotation) Mod 360) + 360) Mod 360
            End Get
        End Property
        Public ReadOnly Property Width As Double
            Get
                Return If(Rot = 90 OrElse Rot = 270, Page.Height, Page.Width) * Scale
            End Get
        End Property
        Public ReadOnly Property Height As Double
            Get
                Return If(Rot = 90 OrElse Rot = 270, Page.Width, Page.Height) * Scale
            End Get
        End Property
        Public Function ToDevice(x As Double, y As Double) As PointF
            Dim u = (x - Page.OffsetX) * Scale, v = (Page.Height - (y - Page.OffsetY)) * Scale
            Dim w = Page.Width * Scale, h = Page.Height * Scale
            Dim px, py As Double
            Select Case Rot
                Case 90 : px = h - v : py = u
                Case 180 : px = w - u : py = h - v
                Case 270 : px = v : py = w - u
                Case Else : px = u : py = v
            End Select
            Return New PointF(CSng(Left + px), CSng(Top + py))
        End Function
        Public Function ToPage(dx As Double, dy As Double) As PDFPoint
            Dim px = dx - Left, py = dy - Top
            Dim w = Page.Width * Scale, h = Page.Height * Scale
            Dim u, v As Double
            Select Case Rot
                Case 90 : u = py : v = h - px
                Case 180 : u = w - px : v = h - py
                Case 270 : u = w - py : v = px
                Case Else : u = px : v = py
            End Select
            Return New PDFPoint(u / Scale + Page.OffsetX, Page.Height - v / Scale + Page.OffsetY)
        End Function
        Public Function ToDevice(r As PDFRectangle) As RectangleF
            Dim a = ToDevice(r.LLX, r.LLY), b = ToDevice(r.URX, r.URY)
            Return RectangleF.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y))
        End Function
        Public Function ToPage(r As RectangleF) As PDFRectangle
            Dim a = ToPage(r.Left, r.Top), b = ToPage(r.Right, r.Bottom)
            Return New PDFRectangle(a.X, a.Y, b.X, b.Y)
        End Function
    End Class

    Friend Module Painter

        Private ReadOnly Fonts As New Dictionary(Of Integer, Font)

        Private Function PixelFont(px As Double) As Font
            Dim k As Integer = Math.Max(1, CInt(Math.Round(px * 4)))
            Dim f As Font = Nothing
            If Not Fonts.TryGetValue(k, f) Then
                ' Text is drawn in the generic sans-serif family, sized from PdfPig's letter size.
                ' PDFView4NET instead renders each glyph with the PDF's own fonts, so the widths
                ' and shapes here will not match the real page.
                f = New Font(FontFamily.GenericSansSerif, k / 4.0F, GraphicsUnit.Pixel)
                Fonts(k) = f
            End If
            Return f
        End Function

        ' Draws the page with its top-left at (left, top); scale is device units per point.
        Friend Sub DrawPage(g As Drawing.Graphics, page As PDFPage, scale As Double, left As Double, top As Double, showAnnotations As Boolean)
            Dim x As New PageXform(page, scale, left, top)
            g.FillRectangle(Brushes.White, CSng(left), CSng(top), CSng(x.Width), CSng(x.Height))
            Dim state = g.Save()
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.TextRenderingHint = TextRenderingHint.AntiAlias
            Dim fmt = StringFormat.GenericTypographic
            Dim baseTransform = g.Transform
            For Each l In page.Letters
                Dim f = PixelFont(l.Size * scale)
                If f.Size < 1.5 Then Continue For
                Dim asc As Double = f.Size * f.FontFamily.GetCellAscent(FontStyle.Regular) / f.FontFamily.GetEmHeight(FontStyle.Regular)
                Dim p = x.ToDevice(l.X, l.Y)
                g.Transform = baseTransform
                g.TranslateTransform(p.X, p.Y)
                If x.Rot <> 0 Then g.RotateTransform(x.Rot)
                g.DrawString(l.Text, f, Brushes.Black, 0, CSng(-asc), fmt)
            Next
            g.Restore(state)
            If showAnnotations Then
                For Each a In page.Annotations
                    DrawAnnotation(g, a, x)
                Next
            End If
        End Sub

        Private Function Argb(c As Graphics.PDFDeviceColor, alpha As Integer, def As Color) As Color
            Return Color.FromArgb(alpha, If(c Is Nothing, def, c.ToColor()))
        End Function

        Private Function Quads(x As PageXform, q As Double()) As List(Of PointF())
            Dim list As New List(Of PointF())
            For i As Integer = 0 To q.Length - 8 Step 8
                list.Add(New PointF() {x.ToDevice(q(i), q(i + 1)), x.ToDevice(q(i + 2), q(i + 3)), x.ToDevice(q(i + 6), q(i + 7)), x.ToDevice(q(i + 4), q(i + 5))})
            Next
            Return list
        End Function

        Friend Sub DrawAnnotation(g As Drawing.Graphics, a As PDFAnnotation, x As PageXform)
            If (a.Flags And (PDFAnnotationFlags.Hidden Or PDFAnnotationFlags.Invisible)) <> 0 Then Return
            Dim s As Single = CSng(x.Scale)
            Dim rc = x.ToDevice(a.PDFRectangle)
            Dim col = Argb(a.ColorValue, a.Alpha, Color.Red)
            Dim state = g.Save()
            g.SmoothingMode = SmoothingMode.AntiAlias
            Select Case True
                Case TypeOf a Is PDFSCAnnotation
                    Dim sc = CType(a, PDFSCAnnotation)
                    Dim w As Single = CSng(sc.BorderWidth) * s
                    Dim inner = RectangleF.Inflate(rc, -w / 2, -w / 2)
                    Dim ell As Boolean = TypeOf a Is PDFEllipseAnnotation
                    If sc.InteriorColor IsNot Nothing Then
                        Using b As New SolidBrush(Argb(sc.InteriorColor, a.Alpha, Color.White))
                            If ell Then g.FillEllipse(b, inner) Else g.FillRectangle(b, inner)
                        End Using
                    End If
                    If w > 0 AndAlso a.ColorValue IsNot Nothing Then
                        Using p As New Pen(col, w)
                            If ell Then g.DrawEllipse(p, inner) Else g.DrawRectangle(p, inner.X, inner.Y, inner.Width, inner.Height)
                        End Using
                    End If
                Case TypeOf a Is PDFInkAnnotation
                    Dim ink = CType(a, PDFInkAnnotation)
                    Using p As New Pen(col, Math.Max(1, CSng(ink.InkWidth) * s)) With {.StartCap = LineCap.Round, .EndCap = LineCap.Round, .LineJoin = LineJoin.Round}
                        For Each st In ink.Points
                            Dim pts As New List(Of PointF)
                            For i As Integer = 0 To st.Length - 2 Step 2
                                pts.Add(x.ToDevice(st(i), st(i + 1)))
                            Next
                            If pts.Count > 1 Then g.DrawLines(p, pts.ToArray()) Else If pts.Count = 1 Then g.FillEllipse(New SolidBrush(col), pts(0).X - p.Width / 2, pts(0).Y - p.Width / 2, p.Width, p.Width)
                        Next
                    End Using
                Case TypeOf a Is PDFLineAnnotation
                    Dim ln = CType(a, PDFLineAnnotation)
                    Using p As New Pen(col, Math.Max(1, CSng(ln.LineWidth) * s))
                        If ln.BeginLineStyle = PDFLineEndingStyle.OpenArrow OrElse ln.BeginLineStyle = PDFLineEndingStyle.ClosedArrow Then p.CustomStartCap = New AdjustableArrowCap(4, 4, ln.BeginLineStyle = PDFLineEndingStyle.ClosedArrow)
                        If ln.EndLineStyle = PDFLineEndingStyle.OpenArrow OrElse ln.EndLineStyle = PDFLineEndingStyle.ClosedArrow Then p.CustomEndCap = New AdjustableArrowCap(4, 4, ln.EndLineStyle = PDFLineEndingStyle.ClosedArrow)
                        g.DrawLine(p, x.ToDevice(ln.StartPoint.X, ln.StartPoint.Y), x.ToDevice(ln.EndPoint.X, ln.EndPoint.Y))
                    End Using
                Case TypeOf a Is PDFTextMarkupAnnotation
                    Dim qs = Quads(x, CType(a, PDFTextMarkupAnnotation).QuadPoints)
                    If qs.Count = 0 Then qs.Add(New PointF() {rc.Location, New PointF(rc.Right, rc.Top), New PointF(rc.Right, rc.Bottom), New PointF(rc.Left, rc.Bottom)})
                    For Each q In qs
                        Dim h As Single = Math.Max(1, CSng(Math.Sqrt((q(3).X - q(0).X) ^ 2 + (q(3).Y - q(0).Y) ^ 2)))
                        Select Case a.Type
                            Case PDFAnnotationType.Highlight
                                Using b As New SolidBrush(Color.FromArgb(Math.Min(a.Alpha, 110), col))
                                    g.FillPolygon(b, q)
                                End Using
                            Case PDFAnnotationType.StrikeOut
                                Using p As New Pen(col, Math.Max(1, h / 12))
                                    g.DrawLine(p, Midpoint(q(0), q(3)), Midpoint(q(1), q(2)))
                                End Using
                            Case PDFAnnotationType.Underline
                                Using p As New Pen(col, Math.Max(1, h / 12))
                                    g.DrawLine(p, q(3), q(2))
                                End Using
                            Case Else
                                Using p As New Pen(col, Math.Max(1, h / 14))
                                    Dim pts As New List(Of PointF)
                                    Dim n As Integer = Math.Max(2, CInt(Math.Sqrt((q(2).X - q(3).X) ^ 2 + (q(2).Y - q(3).Y) ^ 2) / Math.Max(2, h / 6)))
                                    For i As Integer = 0 To n
                                        Dim t = i / n, off = If(i Mod 2 = 0, 0, -h / 8)
                                        pts.Add(New PointF(CSng(q(3).X + (q(2).X - q(3).X) * t), CSng(q(3).Y + (q(2).Y - q(3).Y) * t + off)))
                                    Next
                                    g.DrawLines(p, pts.ToArray())
                                End Using
                        End Select
                    Next
                Case TypeOf a Is PDFFreeTextAnnotation
                    Dim ft = CType(a, PDFFreeTextAnnotation)
                    If ft.Color IsNot Nothing Then g.FillRectangle(New SolidBrush(Argb(ft.Color, a.Alpha, Color.White)), rc)
                    If ft.BorderWidth > 0 AndAlso ft.BorderColor IsNot Nothing AndAlso Not ft.BorderColor.ToColor().IsEmpty Then
                        Using p As New Pen(Argb(ft.BorderColor, 255, Color.Black), CSng(ft.BorderWidth) * s)
                            g.DrawRectangle(p, rc.X, rc.Y, rc.Width, rc.Height)
                        End Using
                    End If
                    ' Only the font size affects this drawing. The font name is not used, and the
                    ' text is laid out with GDI+ inside the rectangle rather than from an
                    ' appearance stream as PDFView4NET would.
                    Dim f = PixelFont(If(ft.Font Is Nothing, 10, ft.Font.Size) * s)
                    g.DrawString(ft.Contents, f, New SolidBrush(Argb(ft.TextColor, 255, Color.Black)), rc)
                Case TypeOf a Is PDFStampAnnotation
                    Dim ia = TryCast(CType(a, PDFStampAnnotation).Appearance, PDFImageAppearance)
                    If ia IsNot Nothing AndAlso ia.Image IsNot Nothing Then
                        Dim ca As New Imaging.ColorMatrix() With {.Matrix33 = a.Alpha / 255.0F}
                        Using at As New Imaging.ImageAttributes()
                            at.SetColorMatrix(ca)
                            g.DrawImage(ia.Image, Rectangle.Round(rc), 0, 0, ia.Image.Width, ia.Image.Height, GraphicsUnit.Pixel, at)
                        End Using
                    Else
                        Using p As New Pen(col, Math.Max(1, 2 * s))
                            g.DrawRectangle(p, rc.X, rc.Y, rc.Width, rc.Height)
                        End Using
                        ' A stamp without a bitmap appearance is shown here as its icon name in a
                        ' plain box. PDFView4NET draws a proper stamp graphic instead.
                        g.DrawString(CType(a, PDFStampAnnotation).IconName, PixelFont(Math.Max(4, rc.Height * 0.5)), New SolidBrush(col), rc, New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center})
                    End If
                Case TypeOf a Is PDFTextAnnotation, TypeOf a Is PDFFileAttachmentAnnotation
                    ' Notes and file attachments get a fixed 20-point box with lines or a loop,
                    ' and their Icon value is never consulted. PDFView4NET draws the icon that was
                    ' chosen.
                    Dim icon As New RectangleF(rc.X, rc.Y, 20 * s, 20 * s)
                    g.FillRectangle(New SolidBrush(Argb(a.ColorValue, a.Alpha, Color.Yellow)), icon)
                    g.DrawRectangle(Pens.Black, icon.X, icon.Y, icon.Width, icon.Height)
                    If TypeOf a Is PDFTextAnnotation Then
                        For i As Integer = 1 To 3
                            g.DrawLine(Pens.Black, icon.X + 4 * s, icon.Y + 5 * i * s, icon.Right - 4 * s, icon.Y + 5 * i * s)
                        Next
                    Else
                        g.DrawEllipse(New Pen(Color.Black, 1.5F * s), icon.X + 6 * s, icon.Y + 3 * s, 8 * s, 14 * s)
                    End If
                Case TypeOf a Is PDFLinkAnnotation
                    Dim lk = CType(a, PDFLinkAnnotation)
                    If lk.BorderWidth > 0 AndAlso lk.Color IsNot Nothing Then
                        Using p As New Pen(col, CSng(lk.BorderWidth) * s)
                            g.DrawRectangle(p, rc.X, rc.Y, rc.Width, rc.Height)
                        End Using
                    End If
            End Select
            g.Restore(state)
        End Sub

        Private Function Midpoint(a As PointF, b As PointF) As PointF
            Return New PointF((a.X + b.X) / 2, (a.Y + b.Y) / 2)
        End Function

    End Module

End Namespace
