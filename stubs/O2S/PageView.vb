' Stand-in for O2S PDFView4NET's PDFPageView: shows the document's pages (plain page picture of
' Painter.vb) with zoom, layouts, scrolling, search marks, text selection and the mouse work modes.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports O2S.Components.PDFView4NET.Actions
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Graphics

Namespace O2S.Components.PDFView4NET

    Public Class PDFPageView
        Inherits ScrollableControl

        Private Const Gap As Integer = 8
        Private Const PxPerPt As Double = 96 / 72
        Private _doc As PDFDocument
        Private _page As Integer
        Private _zoom As Double = 100
        Private _scale As Double = PxPerPt
        Private _zoomMode As PDFZoomMode = PDFZoomMode.FitWidth
        Private _layout As PDFPageDisplayLayout = PDFPageDisplayLayout.SinglePage
        Private _slots As New Dictionary(Of Integer, Rectangle)
        Private _cache As New Dictionary(Of Integer, Tuple(Of Double, Integer, Bitmap))
        Private _gen As Integer = -1
        Private _marks As New List(Of Tuple(Of Integer, PDFRectangle))
        Private _lastSearch As String
        Private _selPage As Integer = -1
        Private _selFirst, _selLast As Integer
        Private _selected As PDFAnnotation
        Private _tip As New ToolTip()
        Private _tipAnnotation As PDFAnnotation
        ' drag state
        Private _dragging As Boolean
        Private _dragPage As Integer = -1
        Private _down, _last As Point
        Private _downScroll As Point
        Private _moved As Boolean
        Private _resizing As Boolean
        Private _hit As PDFAnnotation
        Private _stroke As New List(Of PointF)

        Public Event AfterAnnotationAdd As EventHandler(Of AfterAnnotationAddEventArgs)
        Public Event AfterAnnotationMove As EventHandler(Of AfterAnnotationMoveEventArgs)
        Public Event AfterAnnotationResize As EventHandler(Of AfterAnnotationResizeEventArgs)
        Public Event AfterLinkExecute As EventHandler(Of AfterLinkExecuteEventArgs)
        Public Event AfterTextSelect As EventHandler(Of AfterTextSelectEventArgs)
        Public Event AnnotationClick As EventHandler(Of AnnotationClickEventArgs)
        Public Event AnnotationDoubleClick As EventHandler(Of AnnotationClickEventArgs)
        Public Event AnnotationContextMenu As EventHandler(Of AnnotationContextMenuEventArgs)
        Public Event AnnotationToolTipPopup As EventHandler(Of AnnotationToolTipPopupEventArgs)
        Public Event BeforeAnnotationAdd As EventHandler(Of BeforeAnnotationAddEventArgs)
        Public Event BeforeLinkExecute As EventHandler(Of BeforeLinkExecuteEventArgs)
        Public Event PageClick As EventHandler(Of PageClickEventArgs)
        Public Event PageNumberChanged As EventHandler
        Public Event ZoomChanged As EventHandler

        Public Property WorkMode As UserInteractiveWorkMode
        Public Property AnnotationToolTips As PDFAnnotationToolTip
        Public Property CacheRenderedPages As Boolean = True
        Public Property DownscaleLargeImages As Boolean
        Public Property EnableRepeatedKeys As Boolean
        Public Property RenderingProgressColor As Color
        Public Property RenderingProgressDisplay As PDFRenderingProgressDisplayMode
        Public Property RequiredFormFieldHighlightColor As Color
        Public Property SubstituteFonts As Object
        Public Property DefaultEllipseAnnotationBorderColor As Color = Color.Red
        Public Property DefaultEllipseAnnotationBorderWidth As Double = 1
        Public Property DefaultEllipseAnnotationInteriorColor As Color = Color.Empty
        Public Property DefaultRectangleAnnotationBorderColor As Color = Color.Red
        Public Property DefaultRectangleAnnotationBorderWidth As Double = 1
        Public Property DefaultRectangleAnnotationInteriorColor As Color = Color.Empty
        Public Property DefaultHighlightAnnotationColor As Color = Color.Yellow
        Public Property DefaultInkAnnotationColor As Color = Color.Red
        Public Property DefaultInkAnnotationWidth As Double = 1

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            AutoScroll = True
            BackColor = Color.Gray
        End Sub

        ' ---- document, pages, zoom, layout ----

        Public Property Document As PDFDocument
            Get
                Return _doc
            End Get
            Set(value As PDFDocument)
                If _doc IsNot Nothing Then RemoveHandler _doc.Changed, AddressOf DocumentChanged
                _doc = value
                If _doc IsNot Nothing Then AddHandler _doc.Changed, AddressOf DocumentChanged
                _page = 0
                _gen = -2
                DocumentChanged(Nothing, EventArgs.Empty)
            End Set
        End Property

        Private Sub DocumentChanged(sender As Object, e As EventArgs)
            Dim n As Integer = If(_doc Is Nothing, 0, _doc.PageCount)
            Dim gen As Integer = If(_doc Is Nothing, -1, _doc.Generation)
            If gen <> _gen OrElse sender Is Nothing Then
                ClearCache() : _marks.Clear() : _selPage = -1 : _selected = Nothing
                If _page >= n Then _page = Math.Max(0, n - 1)
                _gen = gen
            End If
            If _selected IsNot Nothing AndAlso _selected.Page Is Nothing Then _selected = Nothing
            Relayout()
            Invalidate()
        End Sub

        Private ReadOnly Property Count As Integer
            Get
                Return If(_doc Is Nothing, 0, _doc.PageCount)
            End Get
        End Property

        Public Property PageNumber As Integer
            Get
                Return _page
            End Get
            Set(value As Integer)
                If Count = 0 Then Return
                value = Math.Max(0, Math.Min(Count - 1, value))
                Dim changed As Boolean = value <> _page
                _page = value
                Relayout()
                Dim r As Rectangle
                If _slots.TryGetValue(_page, r) Then AutoScrollPosition = New Point(-AutoScrollPosition.X, r.Top - Gap)
                Invalidate()
                If changed Then RaiseEvent PageNumberChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub GoToNextPage()
            If _layout = PDFPageDisplayLayout.ContinuousDoublePage Then PageNumber = (_page \ 2) * 2 + 2 Else PageNumber = _page + 1
        End Sub

        Public Sub GoToPrevPage()
            If _layout = PDFPageDisplayLayout.ContinuousDoublePage Then PageNumber = (_page \ 2) * 2 - 2 Else PageNumber = _page - 1
        End Sub

        Public Sub EnsurePageVisible(page As Integer)
            PageNumber = page
        End Sub

        Public Sub EnsurePageVisible(page As Integer, pt As PDFPoint)
            PageNumber = page
            If pt Is Nothing Then Return
            Dim x = Xform(_page)
            If x Is Nothing Then Return
            Dim p = x.ToDevice(pt.X, pt.Y)
            If Not ClientRectangle.Contains(Point.Round(p)) Then
                AutoScrollPosition = New Point(CInt(p.X - AutoScrollPosition.X - ClientSize.Width \ 2), CInt(p.Y - AutoScrollPosition.Y - Gap))
                Invalidate()
            End If
        End Sub

        Public Property Zoom As Double
            Get
                Return _zoom
            End Get
            Set(value As Double)
                ' the zoom slider writes back the rounded zoom of a fit mode: that keeps the mode
                If value <= 0 OrElse Math.Abs(value - _zoom) < 0.5 Then Return
                _zoom = value
                _zoomMode = PDFZoomMode.Custom
                Relayout()
                Invalidate()
                RaiseEvent ZoomChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ZoomMode As PDFZoomMode
            Get
                Return _zoomMode
            End Get
            Set(value As PDFZoomMode)
                _zoomMode = value
                If value = PDFZoomMode.ActualSize Then _zoom = 100
                Relayout()
                Invalidate()
                RaiseEvent ZoomChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property PageDisplayLayout As PDFPageDisplayLayout
            Get
                Return _layout
            End Get
            Set(value As PDFPageDisplayLayout)
                _layout = value
                Relayout()
                PageNumber = _page
            End Set
        End Property

        Private _showAnnotations As Boolean = True
        Public Property ShowAnnotations As Boolean
            Get
                Return _showAnnotations
            End Get
            Set(value As Boolean)
                _showAnnotations = value
                Invalidate()
            End Set
        End Property

        ' Same sign rule as AutoScrollPosition: reads negative offsets, takes positive ones.
        Public Property ScrollPosition As Point
            Get
                Return AutoScrollPosition
            End Get
            Set(value As Point)
                AutoScrollPosition = value
                UpdatePageFromScroll()
                Invalidate()
            End Set
        End Property

        ' Painting goes on between the two: a Begin without its End must not freeze the view.
        Public Sub BeginContentUpdate()
        End Sub

        Public Sub EndContentUpdate()
            Invalidate()
        End Sub

        Private Function PageSize(i As Integer) As SizeF
            Dim x As New PageXform(_doc.Pages(i), 1, 0, 0)
            Return New SizeF(CSng(x.Width), CSng(x.Height))
        End Function

        Private Function PagesShown(i As Integer) As IEnumerable(Of Integer)
            Select Case _layout
                Case PDFPageDisplayLayout.SinglePage : Return New Integer() {i}
                Case Else : Return Enumerable.Range(0, Count)
            End Select
        End Function

        Private Sub Relayout()
            _slots.Clear()
            If Count = 0 Then
                AutoScrollMinSize = Size.Empty
                Return
            End If
            Dim pages = PagesShown(_page).ToList()
            Dim dbl As Boolean = _layout = PDFPageDisplayLayout.ContinuousDoublePage
            Dim cur = PageSize(_page)
            Dim maxW As Single = 0
            For Each i In pages
                Dim s = PageSize(i)
                Dim w = s.Width
                If dbl AndAlso i Mod 2 = 0 AndAlso i + 1 < Count Then w += Gap / CSng(PxPerPt) + PageSize(i + 1).Width
                maxW = Math.Max(maxW, If(dbl AndAlso i Mod 2 = 0, w, s.Width))
            Next
            If dbl Then cur = New SizeF(maxW, cur.Height)
            ' measured without scroll bars, less a vertical one where the fit leaves the pages taller
            Dim availW As Double = Math.Max(50, Width - 2 * Gap - 4 - If(_zoomMode = PDFZoomMode.FitWidth, SystemInformation.VerticalScrollBarWidth, 0))
            Dim availH As Double = Math.Max(50, Height - 2 * Gap - 4)
            Select Case _zoomMode
                Case PDFZoomMode.FitWidth : _scale = availW / maxW
                Case PDFZoomMode.FitPage : _scale = Math.Min(availW / cur.Width, availH / cur.Height)
                Case PDFZoomMode.FitToHeight : _scale = availH / cur.Height
                Case PDFZoomMode.ActualSize : _scale = PxPerPt
                Case Else : _scale = _zoom / 100 * PxPerPt
            End Select
            _zoom = Math.Round(_scale / PxPerPt * 100, 2)
            Dim y As Integer = Gap, contentW As Integer = CInt(maxW * _scale) + 2 * Gap
            Dim k As Integer = 0
            While k < pages.Count
                Dim i = pages(k)
                Dim s = PageSize(i)
                Dim r As New Rectangle(Gap, y, CInt(s.Width * _scale), CInt(s.Height * _scale))
                Dim rowH = r.Height
                If dbl AndAlso k + 1 < pages.Count Then
                    Dim s2 = PageSize(pages(k + 1))
                    Dim r2 As New Rectangle(r.Right + Gap, y, CInt(s2.Width * _scale), CInt(s2.Height * _scale))
                    _slots(pages(k + 1)) = r2
                    rowH = Math.Max(rowH, r2.Height)
                    k += 1
                End If
                _slots(i) = r
                y += rowH + Gap
                k += 1
            End While
            ' centre the content when it is narrower than the view
            Dim off As Integer = Math.Max(0, (ClientSize.Width - contentW) \ 2)
            If off > 0 Then
                For Each key In _slots.Keys.ToList()
                    Dim r = _slots(key)
                    r.Offset(off, 0)
                    _slots(key) = r
                Next
            End If
            AutoScrollMinSize = New Size(contentW, y)
        End Sub

        Friend Function Xform(i As Integer) As PageXform
            Dim r As Rectangle
            If Count = 0 OrElse Not _slots.TryGetValue(i, r) Then Return Nothing
            Return New PageXform(_doc.Pages(i), _scale, r.Left + AutoScrollPosition.X, r.Top + AutoScrollPosition.Y)
        End Function

        Private Function PageAt(p As Point) As Integer
            For Each kv In _slots
                Dim r = kv.Value
                r.Offset(AutoScrollPosition)
                If r.Contains(p) Then Return kv.Key
            Next
            Return -1
        End Function

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Dim z = _zoom
            Relayout()
            Invalidate()
            If z <> _zoom Then RaiseEvent ZoomChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            UpdatePageFromScroll()
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            Dim before = AutoScrollPosition
            MyBase.OnMouseWheel(e)
            If _layout = PDFPageDisplayLayout.SinglePage AndAlso before = AutoScrollPosition Then
                If e.Delta < 0 AndAlso _page < Count - 1 Then
                    PageNumber = _page + 1
                ElseIf e.Delta > 0 AndAlso _page > 0 Then
                    PageNumber = _page - 1
                    AutoScrollPosition = New Point(0, AutoScrollMinSize.Height)
                End If
            End If
            UpdatePageFromScroll()
            Invalidate()
        End Sub

        ' In continuous layouts the page at the upper third of the view becomes the current page.
        Private Sub UpdatePageFromScroll()
            If _layout = PDFPageDisplayLayout.SinglePage OrElse Count = 0 Then Return
            Dim yMid As Integer = -AutoScrollPosition.Y + ClientSize.Height \ 3
            For Each kv In _slots
                If yMid >= kv.Value.Top - Gap AndAlso yMid < kv.Value.Bottom + Gap Then
                    If kv.Key <> _page AndAlso Not (_layout = PDFPageDisplayLayout.ContinuousDoublePage AndAlso kv.Key \ 2 = _page \ 2) Then
                        _page = kv.Key
                        RaiseEvent PageNumberChanged(Me, EventArgs.Empty)
                    End If
                    Exit For
                End If
            Next
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End : Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ' PageUp and PageDown turn the page unless the program's KeyDown handlers already did.
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            Dim before = _page
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim p = AutoScrollPosition
            Select Case e.KeyCode
                Case Keys.Down : AutoScrollPosition = New Point(-p.X, -p.Y + 40)
                Case Keys.Up : AutoScrollPosition = New Point(-p.X, -p.Y - 40)
                Case Keys.PageDown : If _page = before Then GoToNextPage()
                Case Keys.PageUp : If _page = before Then GoToPrevPage()
                Case Keys.Home : PageNumber = 0
                Case Keys.End : PageNumber = Count - 1
                Case Else : Return
            End Select
            UpdatePageFromScroll()
            Invalidate()
        End Sub

        ' ---- coordinates ----

        Public Function ConvertScreenPointToPDFPoint(p As Point) As PDFPoint
            Dim x = Xform(_page)
            Return If(x Is Nothing, New PDFPoint(), x.ToPage(p.X, p.Y))
        End Function

        Public Function ConvertPDFPointToScreenPoint(p As PDFPoint) As Point
            Dim x = Xform(_page)
            Return If(x Is Nothing, Point.Empty, Point.Round(x.ToDevice(p.X, p.Y)))
        End Function

        Public Function ConvertScreenRectangleToPDFRectangle(r As Rectangle) As PDFRectangle
            Dim x = Xform(_page)
            Return If(x Is Nothing, New PDFRectangle(), x.ToPage(r))
        End Function

        Public Function ConvertPDFRectangleToScreenRectangle(r As PDFRectangle) As Rectangle
            Dim x = Xform(_page)
            Return If(x Is Nothing, Rectangle.Empty, Rectangle.Round(x.ToDevice(r)))
        End Function

        ' ---- search and selection ----

        ' AllInstances marks the text on the page shown; HighlightInPage goes to the next page that
        ' has it (the page after this one when the same text is searched again). Either way the
        ' result is that one page's.
        Public Function SearchText(text As String, mode As PDFHighlightSearchResultsMode) As PDFPageSearchTextResultCollection
            Dim res As New PDFPageSearchTextResultCollection
            _marks.Clear()
            If Count = 0 OrElse String.IsNullOrEmpty(text) Then Invalidate() : Return res
            Dim start As Integer = If(text = _lastSearch AndAlso mode <> PDFHighlightSearchResultsMode.AllInstances, _page + 1, _page)
            _lastSearch = text
            For k As Integer = 0 To If(mode = PDFHighlightSearchResultsMode.AllInstances, 0, Count - 1)
                Dim i As Integer = (start + k) Mod Count
                Dim found = PdfText.Search(_doc.Pages(i), text)
                If found.Count = 0 Then Continue For
                res.Add(New PDFPageSearchTextResult With {.PageNumber = i, .SearchTextResults = found})
                For Each f In found
                    For Each r In f.TextRuns
                        _marks.Add(Tuple.Create(i, r.Bounds))
                    Next
                Next
                If i <> _page Then PageNumber = i
                Exit For
            Next
            Invalidate()
            Return res
        End Function

        Public Sub ClearSearch()
            _marks.Clear()
            _lastSearch = Nothing
            Invalidate()
        End Sub

        Public Sub SelectAnnotation(a As PDFAnnotation)
            _selected = a
            Invalidate()
        End Sub

        ' ---- painting ----

        Private Sub ClearCache()
            For Each v In _cache.Values
                v.Item3.Dispose()
            Next
            _cache.Clear()
        End Sub

        Private Function PageBitmap(i As Integer) As Bitmap
            Dim pg = _doc.Pages(i)
            Dim c As Tuple(Of Double, Integer, Bitmap) = Nothing
            If _cache.TryGetValue(i, c) AndAlso c.Item1 = _scale AndAlso c.Item2 = CInt(pg.Rotation) Then Return c.Item3
            If c IsNot Nothing Then c.Item3.Dispose()
            Dim x As New PageXform(pg, _scale, 0, 0)
            Dim bmp As New Bitmap(Math.Max(1, CInt(x.Width)), Math.Max(1, CInt(x.Height)))
            Using g = Drawing.Graphics.FromImage(bmp)
                Painter.DrawPage(g, pg, _scale, 0, 0, False)
            End Using
            _cache(i) = Tuple.Create(_scale, CInt(pg.Rotation), bmp)
            Return bmp
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Count = 0 Then Return
            Dim g = e.Graphics
            ' only the pictures of pages in view are kept
            For Each k In _cache.Keys.ToList()
                Dim sr As Rectangle
                If Not _slots.TryGetValue(k, sr) OrElse Not New Rectangle(sr.X + AutoScrollPosition.X, sr.Y + AutoScrollPosition.Y, sr.Width, sr.Height).IntersectsWith(ClientRectangle) Then
                    _cache(k).Item3.Dispose()
                    _cache.Remove(k)
                End If
            Next
            For Each i In _slots.Keys
                Dim x = Xform(i)
                Dim r As New RectangleF(CSng(x.Left), CSng(x.Top), CSng(x.Width), CSng(x.Height))
                If Not r.IntersectsWith(e.ClipRectangle) Then Continue For
                Dim bmp = PageBitmap(i)
                g.DrawImage(bmp, r.X, r.Y, bmp.Width, bmp.Height)
                g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                If ShowAnnotations Then
                    For Each a In _doc.Pages(i).Annotations
                        Painter.DrawAnnotation(g, a, x)
                    Next
                End If
                Using b As New SolidBrush(Color.FromArgb(90, Color.Orange))
                    For Each m In _marks
                        If m.Item1 = i Then g.FillRectangle(b, x.ToDevice(m.Item2))
                    Next
                End Using
                If _selPage = i Then
                    Using b As New SolidBrush(Color.FromArgb(80, Color.RoyalBlue))
                        For Each run In PdfText.Runs(_doc.Pages(i).Letters, _selFirst, _selLast)
                            g.FillRectangle(b, x.ToDevice(run.Bounds))
                        Next
                    End Using
                End If
                If _selected IsNot Nothing AndAlso _selected.Page Is _doc.Pages(i) Then
                    Dim sr = x.ToDevice(_selected.PDFRectangle)
                    Using p As New Pen(Color.Blue, 1) With {.DashStyle = DashStyle.Dash}
                        g.DrawRectangle(p, sr.X, sr.Y, sr.Width, sr.Height)
                    End Using
                    g.FillRectangle(Brushes.Blue, GripRect(sr))
                End If
            Next
            If _dragging AndAlso _dragPage >= 0 Then DrawPreview(g)
        End Sub

        Private Function GripRect(r As RectangleF) As RectangleF
            Return New RectangleF(r.Right - 4, r.Bottom - 4, 8, 8)
        End Function

        Private Sub DrawPreview(g As Drawing.Graphics)
            Dim r = DragRect()
            Using p As New Pen(Color.Blue, 1) With {.DashStyle = DashStyle.Dot}
                Select Case WorkMode
                    Case UserInteractiveWorkMode.CreatePDFInkAnnotations
                        If _stroke.Count > 1 Then
                            Using ip As New Pen(DefaultInkAnnotationColor, CSng(Math.Max(1, DefaultInkAnnotationWidth * _scale)))
                                Dim pts = _stroke.Select(Function(q) New PointF(q.X + AutoScrollPosition.X, q.Y + AutoScrollPosition.Y)).ToArray()
                                g.DrawLines(ip, pts)
                            End Using
                        End If
                    Case UserInteractiveWorkMode.CreatePDFLineAnnotations
                        g.DrawLine(p, _down, _last)
                    Case UserInteractiveWorkMode.CreatePDFCircleAnnotations
                        g.DrawEllipse(p, r)
                    Case UserInteractiveWorkMode.Hand, UserInteractiveWorkMode.TextSelect
                    Case UserInteractiveWorkMode.Select
                        If _hit IsNot Nothing AndAlso _moved Then
                            Dim x = Xform(_dragPage)
                            Dim sr = x.ToDevice(_hit.PDFRectangle)
                            If _resizing Then sr = RectangleF.FromLTRB(sr.Left, sr.Top, Math.Max(sr.Left + 4, _last.X), Math.Max(sr.Top + 4, _last.Y)) Else sr.Offset(_last.X - _down.X, _last.Y - _down.Y)
                            g.DrawRectangle(p, sr.X, sr.Y, sr.Width, sr.Height)
                        End If
                    Case Else
                        If Not IsMarkupMode() Then g.DrawRectangle(p, r)
                End Select
            End Using
        End Sub

        ' ---- mouse ----

        Private Function DragRect() As Rectangle
            Return Rectangle.FromLTRB(Math.Min(_down.X, _last.X), Math.Min(_down.Y, _last.Y), Math.Max(_down.X, _last.X), Math.Max(_down.Y, _last.Y))
        End Function

        Private Function IsMarkupMode() As Boolean
            Return WorkMode = UserInteractiveWorkMode.HighlighterEdit OrElse WorkMode = UserInteractiveWorkMode.StrikeoutEdit OrElse WorkMode = UserInteractiveWorkMode.UnderlineEdit
        End Function

        Private Function HitAnnotation(page As Integer, p As Point) As PDFAnnotation
            If page < 0 OrElse Not ShowAnnotations Then Return Nothing
            Dim x = Xform(page)
            Dim list = _doc.Pages(page).Annotations
            For k As Integer = list.Count - 1 To 0 Step -1
                Dim r = x.ToDevice(list(k).PDFRectangle)
                r.Inflate(3, 3)
                If r.Contains(p) Then Return list(k)
            Next
            Return Nothing
        End Function

        ' Index of the letter under or nearest to a point of the page.
        Private Function LetterAt(page As Integer, p As Point) As Integer
            Dim letters = _doc.Pages(page).Letters
            If letters.Count = 0 Then Return -1
            Dim q = Xform(page).ToPage(p.X, p.Y)
            Dim best As Integer = 0, bestD As Double = Double.MaxValue
            For i As Integer = 0 To letters.Count - 1
                Dim l = letters(i)
                Dim dx = Math.Max(0, Math.Max(l.Left - q.X, q.X - l.Right)), dy = Math.Max(0, Math.Max(l.Bottom - q.Y, q.Y - l.Top))
                Dim d = dx * dx + dy * dy * 4
                If d < bestD Then bestD = d : best = i
            Next
            Return best
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            _down = e.Location : _last = e.Location : _downScroll = AutoScrollPosition
            _moved = False : _resizing = False : _stroke.Clear()
            _dragPage = PageAt(e.Location)
            If _dragPage >= 0 AndAlso _layout <> PDFPageDisplayLayout.SinglePage AndAlso _dragPage <> _page Then
                _page = _dragPage
                RaiseEvent PageNumberChanged(Me, EventArgs.Empty)
            End If
            _hit = HitAnnotation(_dragPage, e.Location)
            _dragging = e.Button = MouseButtons.Left
            Select Case WorkMode
                Case UserInteractiveWorkMode.Select, UserInteractiveWorkMode.Hand
                    If _hit IsNot Nothing Then
                        If WorkMode = UserInteractiveWorkMode.Select Then
                            _selected = _hit
                            _resizing = GripRect(Xform(_dragPage).ToDevice(_hit.PDFRectangle)).Contains(e.Location) OrElse _
                                (e.X >= Xform(_dragPage).ToDevice(_hit.PDFRectangle).Right - 6 AndAlso e.Y >= Xform(_dragPage).ToDevice(_hit.PDFRectangle).Bottom - 6)
                        End If
                        RaiseEvent AnnotationClick(Me, New AnnotationClickEventArgs(_hit))
                        If e.Button = MouseButtons.Right Then RaiseEvent AnnotationContextMenu(Me, New AnnotationContextMenuEventArgs(_hit))
                    ElseIf WorkMode = UserInteractiveWorkMode.Select Then
                        _selected = Nothing
                    End If
                Case UserInteractiveWorkMode.TextSelect
                    If e.Button = MouseButtons.Left Then _selPage = -1
            End Select
            If _dragPage >= 0 AndAlso WorkMode = UserInteractiveWorkMode.CreatePDFInkAnnotations Then _stroke.Add(New PointF(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y))
            Invalidate()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If _dragging Then
                If Math.Abs(e.X - _down.X) + Math.Abs(e.Y - _down.Y) > 3 Then _moved = True
                _last = e.Location
                Select Case WorkMode
                    Case UserInteractiveWorkMode.Hand
                        AutoScrollPosition = New Point(-_downScroll.X - (e.X - _down.X), -_downScroll.Y - (e.Y - _down.Y))
                        _down = New Point(_down.X + (AutoScrollPosition.X - _downScroll.X), _down.Y + (AutoScrollPosition.Y - _downScroll.Y))
                        If AutoScrollPosition.Y <> _downScroll.Y Then OnScroll(New ScrollEventArgs(ScrollEventType.ThumbPosition, -_downScroll.Y, -AutoScrollPosition.Y, ScrollOrientation.VerticalScroll))
                        If AutoScrollPosition.X <> _downScroll.X Then OnScroll(New ScrollEventArgs(ScrollEventType.ThumbPosition, -_downScroll.X, -AutoScrollPosition.X, ScrollOrientation.HorizontalScroll))
                        _downScroll = AutoScrollPosition
                    Case UserInteractiveWorkMode.CreatePDFInkAnnotations
                        If _dragPage >= 0 Then _stroke.Add(New PointF(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y))
                    Case UserInteractiveWorkMode.TextSelect
                        SelectTextTo(e.Location)
                End Select
                Invalidate()
            ElseIf e.Button = MouseButtons.None Then
                ShowTip(HitAnnotation(PageAt(e.Location), e.Location))
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Private Sub SelectTextTo(p As Point)
            If _dragPage < 0 OrElse Not _moved Then Return
            Dim a = LetterAt(_dragPage, _down), b = LetterAt(_dragPage, p)
            If a < 0 Then Return
            _selPage = _dragPage : _selFirst = Math.Min(a, b) : _selLast = Math.Max(a, b)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            Dim wasDragging = _dragging
            _dragging = False
            _last = e.Location
            If wasDragging AndAlso _dragPage >= 0 Then FinishDrag(e)
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Private Sub FinishDrag(e As MouseEventArgs)
            Dim x = Xform(_dragPage)
            Dim page = _doc.Pages(_dragPage)
            Select Case WorkMode
                Case UserInteractiveWorkMode.Hand
                    If Not _moved Then
                        If TypeOf _hit Is PDFLinkAnnotation Then
                            ExecuteLink(CType(_hit, PDFLinkAnnotation))
                        ElseIf _hit Is Nothing Then
                            RaiseEvent PageClick(Me, New PageClickEventArgs(_dragPage, x.ToPage(e.X, e.Y)))
                        End If
                    End If
                Case UserInteractiveWorkMode.Select
                    If _hit Is Nothing Then
                        If Not _moved Then RaiseEvent PageClick(Me, New PageClickEventArgs(_dragPage, x.ToPage(e.X, e.Y)))
                    ElseIf _moved Then
                        Dim r = x.ToDevice(_hit.PDFRectangle)
                        Dim old = _hit.PDFRectangle.Copy()
                        If _resizing Then
                            Dim nr = x.ToPage(RectangleF.FromLTRB(r.Left, r.Top, Math.Max(r.Left + 4, e.X), Math.Max(r.Top + 4, e.Y)))
                            Geometry.Resize(_hit, nr)
                            _hit.ModifiedDate = Date.Now
                            RaiseEvent AfterAnnotationResize(Me, New AfterAnnotationResizeEventArgs(_hit, old))
                        Else
                            Dim a = x.ToPage(_down.X, _down.Y), b = x.ToPage(e.X, e.Y)
                            Geometry.Move(_hit, b.X - a.X, b.Y - a.Y)
                            _hit.ModifiedDate = Date.Now
                            RaiseEvent AfterAnnotationMove(Me, New AfterAnnotationMoveEventArgs(_hit, old))
                        End If
                    End If
                Case UserInteractiveWorkMode.TextSelect
                    If _moved AndAlso _selPage >= 0 Then
                        Dim letters = page.Letters
                        Dim sel As New Text.PDFTextSelection With {.PageNumber = _selPage, .Text = PdfText.Join(letters.GetRange(_selFirst, _selLast - _selFirst + 1), Nothing), .TextRuns = PdfText.Runs(letters, _selFirst, _selLast)}
                        RaiseEvent AfterTextSelect(Me, New AfterTextSelectEventArgs(sel))
                    ElseIf Not _moved Then
                        RaiseEvent PageClick(Me, New PageClickEventArgs(_dragPage, x.ToPage(e.X, e.Y)))
                    End If
                Case Else
                    Dim a = CreateAnnotation(x, page)
                    If a IsNot Nothing Then AddAnnotation(page, a)
            End Select
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            Dim hit = HitAnnotation(PageAt(e.Location), e.Location)
            If hit IsNot Nothing AndAlso (WorkMode = UserInteractiveWorkMode.Select OrElse WorkMode = UserInteractiveWorkMode.Hand) Then
                RaiseEvent AnnotationDoubleClick(Me, New AnnotationClickEventArgs(hit))
            End If
            MyBase.OnMouseDoubleClick(e)
        End Sub

        Private Sub ShowTip(a As PDFAnnotation)
            If a Is _tipAnnotation Then Return
            _tipAnnotation = a
            _tip.SetToolTip(Me, Nothing)
            If a Is Nothing OrElse AnnotationToolTips Is Nothing Then Return
            Dim ev As New AnnotationToolTipPopupEventArgs(a)
            RaiseEvent AnnotationToolTipPopup(Me, ev)
            If ev.Cancel Then Return
            Dim title As String = If(AnnotationToolTips.Title, "").Replace("{Author}", a.Author).Replace("{Subject}", a.Subject).Replace("{CreationDate}", a.CreationDate.ToString()).Replace("{Contents}", a.Contents)
            _tip.SetToolTip(Me, (title & vbCrLf & a.Contents).Trim())
        End Sub

        Private Sub ExecuteLink(link As PDFLinkAnnotation)
            Dim ev As New BeforeLinkExecuteEventArgs(link)
            RaiseEvent BeforeLinkExecute(Me, ev)
            If ev.Cancel Then Return
            If TypeOf link.Action Is PDFGoToAction Then
                Dim d = CType(link.Action, PDFGoToAction).Destination
                If d IsNot Nothing AndAlso d.Page IsNot Nothing Then PageNumber = _doc.Pages.IndexOf(d.Page)
            ElseIf TypeOf link.Action Is PDFUriAction Then
                Dim u = CType(link.Action, PDFUriAction).URI
                If u IsNot Nothing AndAlso (u.StartsWith("http://") OrElse u.StartsWith("https://")) Then
                    Try
                        Process.Start(u)
                    Catch
                    End Try
                End If
            End If
            RaiseEvent AfterLinkExecute(Me, New AfterLinkExecuteEventArgs(link))
        End Sub

        ' ---- creating annotations ----

        Private Function Rgb(c As Color) As PDFRgbColor
            Return If(c.IsEmpty OrElse c.A = 0, Nothing, New PDFRgbColor(c))
        End Function

        Private Function CreateAnnotation(x As PageXform, page As PDFPage) As PDFAnnotation
            Dim dr As Rectangle = DragRect()
            Dim small As Boolean = dr.Width < 4 AndAlso dr.Height < 4
            Dim a As PDFAnnotation
            Select Case WorkMode
                Case UserInteractiveWorkMode.CreatePDFInkAnnotations
                    If _stroke.Count < 2 Then Return Nothing
                    Dim ink As New PDFInkAnnotation With {.Color = Rgb(DefaultInkAnnotationColor), .InkWidth = DefaultInkAnnotationWidth}
                    Dim pts As New List(Of Double)
                    For Each q In _stroke
                        Dim pp = x.ToPage(q.X + AutoScrollPosition.X, q.Y + AutoScrollPosition.Y)
                        pts.Add(pp.X) : pts.Add(pp.Y)
                    Next
                    ink.Points.Add(pts.ToArray())
                    a = ink
                Case UserInteractiveWorkMode.CreatePDFLineAnnotations
                    If small Then Return Nothing
                    Dim ln As New PDFLineAnnotation With {.Color = Rgb(DefaultInkAnnotationColor), .LineWidth = DefaultInkAnnotationWidth}
                    ln.SetLinePoints(x.ToPage(_down.X, _down.Y), x.ToPage(_last.X, _last.Y))
                    a = ln
                Case UserInteractiveWorkMode.CreatePDFSquareAnnotations
                    If small Then Return Nothing
                    a = New PDFRectangleAnnotation With {.PDFRectangle = x.ToPage(dr), .Color = Rgb(DefaultRectangleAnnotationBorderColor), .BorderWidth = DefaultRectangleAnnotationBorderWidth, .InteriorColor = Rgb(DefaultRectangleAnnotationInteriorColor)}
                Case UserInteractiveWorkMode.CreatePDFCircleAnnotations
                    If small Then Return Nothing
                    a = New PDFEllipseAnnotation With {.PDFRectangle = x.ToPage(dr), .Color = Rgb(DefaultEllipseAnnotationBorderColor), .BorderWidth = DefaultEllipseAnnotationBorderWidth, .InteriorColor = Rgb(DefaultEllipseAnnotationInteriorColor)}
                Case UserInteractiveWorkMode.CreatePDFLinkAnnotations
                    If small Then Return Nothing
                    a = New PDFLinkAnnotation With {.PDFRectangle = x.ToPage(dr), .BorderWidth = 1, .Action = New PDFGoToAction(New PDFPageDestination(page))}
                Case UserInteractiveWorkMode.CreatePDFFreeTextAnnotations
                    ' the text tool places a note: the program keeps its free texts as stamps
                    If small Then dr = New Rectangle(_down.X, _down.Y, CInt(150 * _scale), CInt(30 * _scale))
                    a = New PDFTextAnnotation With {.PDFRectangle = x.ToPage(dr)}
                Case UserInteractiveWorkMode.CreatePDFStampAnnotations
                    If small Then dr = New Rectangle(_down.X, _down.Y, CInt(120 * _scale), CInt(40 * _scale))
                    a = New PDFStampAnnotation With {.PDFRectangle = x.ToPage(dr)}
                Case UserInteractiveWorkMode.UserSelectedAnnotation
                    Dim p = x.ToPage(_down.X, _down.Y)
                    a = New PDFFileAttachmentAnnotation With {.PDFRectangle = New PDFRectangle(p.X, p.Y - 20, p.X + 20, p.Y), .Color = New PDFRgbColor(255, 255, 0)}
                Case UserInteractiveWorkMode.HighlighterEdit, UserInteractiveWorkMode.StrikeoutEdit, UserInteractiveWorkMode.UnderlineEdit
                    Dim m As PDFTextMarkupAnnotation
                    If WorkMode = UserInteractiveWorkMode.HighlighterEdit Then
                        m = New PDFHighlightAnnotation With {.Color = Rgb(DefaultHighlightAnnotationColor)}
                    ElseIf WorkMode = UserInteractiveWorkMode.StrikeoutEdit Then
                        m = New PDFStrikeOutAnnotation()
                    Else
                        m = New PDFUnderlineAnnotation With {.Color = New PDFRgbColor(0, 0, 255)}
                    End If
                    Dim runs As PDFTextRunCollection = Nothing
                    Dim i1 = LetterAt(_dragPage, _down), i2 = LetterAt(_dragPage, _last)
                    If i1 >= 0 AndAlso Not small Then runs = PdfText.Runs(page.Letters, Math.Min(i1, i2), Math.Max(i1, i2))
                    If runs Is Nothing OrElse runs.Count = 0 Then
                        If small Then Return Nothing
                        runs = New PDFTextRunCollection From {New PDFTextRun With {.Bounds = x.ToPage(dr)}}
                    End If
                    Dim q As New List(Of Double)
                    Dim u As PDFRectangle = Nothing
                    For Each run In runs
                        Dim b = run.Bounds
                        q.AddRange({b.LLX, b.URY, b.URX, b.URY, b.LLX, b.LLY, b.URX, b.LLY})
                        u = If(u Is Nothing, b.Copy(), New PDFRectangle(Math.Min(u.LLX, b.LLX), Math.Min(u.LLY, b.LLY), Math.Max(u.URX, b.URX), Math.Max(u.URY, b.URY)))
                    Next
                    m.QuadPoints = q.ToArray()
                    m.PDFRectangle = u
                    a = m
                Case Else
                    Return Nothing
            End Select
            If TypeOf a Is PDFInkAnnotation OrElse TypeOf a Is PDFLineAnnotation Then Geometry.FitRectangle(a)
            Return a
        End Function

        Private Sub AddAnnotation(page As PDFPage, a As PDFAnnotation)
            a.Author = Environment.UserName
            Dim ev As New BeforeAnnotationAddEventArgs(a)
            RaiseEvent BeforeAnnotationAdd(Me, ev)
            If ev.Cancel Then Return
            ' a file attachment that the handler left without a file asks for one
            Dim fa = TryCast(a, PDFFileAttachmentAnnotation)
            If fa IsNot Nothing AndAlso (fa.Data Is Nothing OrElse fa.Data.Length = 0) Then
                Using dlg As New OpenFileDialog()
                    If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                    fa.FileName = dlg.FileName
                    fa.Data = File.ReadAllBytes(dlg.FileName)
                End Using
            End If
            page.Annotations.Add(a)
            RaiseEvent AfterAnnotationAdd(Me, New AfterAnnotationAddEventArgs(a))
            If TypeOf a Is PDFTextAnnotation AndAlso String.IsNullOrEmpty(a.Contents) Then EditText(a)
        End Sub

        ' An editor over a new note; leaving it keeps the typed text.
        Private Sub EditText(a As PDFAnnotation)
            Dim x = Xform(_page)
            If x Is Nothing Then Return
            Dim box As New TextBox With {.Multiline = True, .Bounds = Rectangle.Round(x.ToDevice(a.PDFRectangle))}
            AddHandler box.Leave, Sub()
                                      a.Contents = box.Text
                                      Controls.Remove(box)
                                      box.Dispose()
                                      Invalidate()
                                  End Sub
            Controls.Add(box)
            box.Focus()
        End Sub

    End Class

    ' Moving and resizing an annotation's geometry in page space.
    Friend Module Geometry

        Friend Sub Move(a As PDFAnnotation, dx As Double, dy As Double)
            Dim r = a.PDFRectangle
            a.PDFRectangle = New PDFRectangle(r.LLX + dx, r.LLY + dy, r.URX + dx, r.URY + dy)
            Transform(a, Function(x) x + dx, Function(y) y + dy)
        End Sub

        Friend Sub Resize(a As PDFAnnotation, nr As PDFRectangle)
            Dim r = a.PDFRectangle
            Dim sx = If(r.Width = 0, 1, nr.Width / r.Width), sy = If(r.Height = 0, 1, nr.Height / r.Height)
            Transform(a, Function(x) nr.LLX + (x - r.LLX) * sx, Function(y) nr.LLY + (y - r.LLY) * sy)
            a.PDFRectangle = nr
        End Sub

        Private Sub Transform(a As PDFAnnotation, fx As Func(Of Double, Double), fy As Func(Of Double, Double))
            If TypeOf a Is PDFInkAnnotation Then
                Dim pts = CType(a, PDFInkAnnotation).Points
                For k As Integer = 0 To pts.Count - 1
                    Dim s = CType(pts(k).Clone(), Double())
                    For i As Integer = 0 To s.Length - 2 Step 2
                        s(i) = fx(s(i)) : s(i + 1) = fy(s(i + 1))
                    Next
                    pts(k) = s
                Next
            ElseIf TypeOf a Is PDFLineAnnotation Then
                Dim ln = CType(a, PDFLineAnnotation)
                ln.SetLinePoints(New PDFPoint(fx(ln.StartPoint.X), fy(ln.StartPoint.Y)), New PDFPoint(fx(ln.EndPoint.X), fy(ln.EndPoint.Y)))
            ElseIf TypeOf a Is PDFTextMarkupAnnotation Then
                Dim m = CType(a, PDFTextMarkupAnnotation)
                Dim q = CType(m.QuadPoints.Clone(), Double())
                For i As Integer = 0 To q.Length - 2 Step 2
                    q(i) = fx(q(i)) : q(i + 1) = fy(q(i + 1))
                Next
                m.QuadPoints = q
            End If
        End Sub

        ' Bounding rectangle of ink strokes or a line, widened by the stroke width.
        Friend Sub FitRectangle(a As PDFAnnotation)
            Dim xs As New List(Of Double), ys As New List(Of Double), w As Double
            If TypeOf a Is PDFInkAnnotation Then
                Dim ink = CType(a, PDFInkAnnotation)
                w = ink.InkWidth
                For Each s In ink.Points
                    For i As Integer = 0 To s.Length - 2 Step 2
                        xs.Add(s(i)) : ys.Add(s(i + 1))
                    Next
                Next
            Else
                Dim ln = CType(a, PDFLineAnnotation)
                w = ln.LineWidth * 4
                xs.AddRange({ln.StartPoint.X, ln.EndPoint.X}) : ys.AddRange({ln.StartPoint.Y, ln.EndPoint.Y})
            End If
            If xs.Count = 0 Then Return
            a.PDFRectangle = New PDFRectangle(xs.Min() - w, ys.Min() - w, xs.Max() + w, ys.Max() + w)
        End Sub

    End Module

End Namespace
