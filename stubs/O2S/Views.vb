' Stand-in for O2S PDFView4NET's bookmark tree, page thumbnail and file attachment views.
Imports O2S.Components.PDFView4NET.Actions

Namespace O2S.Components.PDFView4NET

    Public Class PDFBookmarksView
        Inherits TreeView
        Private _doc As PDFDocument
        Public Property PageView As PDFPageView

        Public Property Document As PDFDocument
            Get
                Return _doc
            End Get
            Set(value As PDFDocument)
                If _doc IsNot Nothing Then RemoveHandler _doc.Changed, AddressOf DocumentChanged
                _doc = value
                If _doc IsNot Nothing Then AddHandler _doc.Changed, AddressOf DocumentChanged
                Fill()
            End Set
        End Property

        Public ReadOnly Property SelectedBookmark As PDFBookmark
            Get
                Return If(SelectedNode Is Nothing, Nothing, TryCast(SelectedNode.Tag, PDFBookmark))
            End Get
        End Property

        Private _shown As Integer = -1
        Private Sub DocumentChanged(sender As Object, e As EventArgs)
            If _doc Is Nothing OrElse _shown <> _doc.Generation Then Fill()
        End Sub

        Private Sub Fill()
            BeginUpdate()
            Nodes.Clear()
            If _doc IsNot Nothing Then Add(Nodes, _doc.Bookmarks)
            _shown = If(_doc Is Nothing, -1, _doc.Generation)
            EndUpdate()
        End Sub

        Private Sub Add(nodes As TreeNodeCollection, list As List(Of PDFBookmark))
            For Each b In list
                Dim n As New TreeNode(b.Title) With {.Tag = b, .ForeColor = b.Color}
                If b.DisplayStyle = PDFBookmarkDisplayStyle.Bold Then n.NodeFont = New Font(Font, FontStyle.Bold)
                nodes.Add(n)
                Add(n.Nodes, b.Bookmarks)
            Next
        End Sub

        Protected Overrides Sub OnAfterSelect(e As TreeViewEventArgs)
            Dim b = If(e.Node Is Nothing, Nothing, TryCast(e.Node.Tag, PDFBookmark))
            Dim g = If(b Is Nothing, Nothing, TryCast(b.Action, PDFGoToAction))
            If PageView IsNot Nothing AndAlso _doc IsNot Nothing AndAlso g IsNot Nothing AndAlso g.Destination IsNot Nothing AndAlso g.Destination.Page IsNot Nothing Then
                Dim i = _doc.Pages.IndexOf(g.Destination.Page)
                If i >= 0 Then PageView.PageNumber = i
            End If
            MyBase.OnAfterSelect(e)
        End Sub
    End Class

    Public Class PDFPageThumbnailView
        Inherits ScrollableControl
        Private Const W As Integer = 120
        Private _doc As PDFDocument
        Private _view As PDFPageView
        Private ReadOnly _thumbs As New Dictionary(Of Integer, Bitmap)
        Public Property ShowPageNumbers As Boolean = True
        Public Property SelectedPages As Integer()

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            AutoScroll = True
        End Sub

        Public Property Document As PDFDocument
            Get
                Return _doc
            End Get
            Set(value As PDFDocument)
                If _doc IsNot Nothing Then RemoveHandler _doc.Changed, AddressOf Changed
                _doc = value
                If _doc IsNot Nothing Then AddHandler _doc.Changed, AddressOf Changed
                Changed(Nothing, EventArgs.Empty)
            End Set
        End Property

        Public Property PageView As PDFPageView
            Get
                Return _view
            End Get
            Set(value As PDFPageView)
                If _view IsNot Nothing Then RemoveHandler _view.PageNumberChanged, AddressOf PageChanged
                _view = value
                If _view IsNot Nothing Then AddHandler _view.PageNumberChanged, AddressOf PageChanged
            End Set
        End Property

        Private Sub PageChanged(sender As Object, e As EventArgs)
            Invalidate()
        End Sub

        Private Sub Changed(sender As Object, e As EventArgs)
            For Each b In _thumbs.Values
                b.Dispose()
            Next
            _thumbs.Clear()
            Dim n As Integer = If(_doc Is Nothing, 0, _doc.PageCount)
            AutoScrollMinSize = New Size(W + 20, n * (SlotHeight()))
            Invalidate()
        End Sub

        Private Function SlotHeight() As Integer
            Return CInt(W * 1.5) + 24
        End Function

        Private Function Thumb(i As Integer) As Bitmap
            Dim b As Bitmap = Nothing
            If _thumbs.TryGetValue(i, b) Then Return b
            Dim pg = _doc.Pages(i)
            Dim x As New PageXform(pg, 1, 0, 0)
            Dim s = Math.Min(W / x.Width, W * 1.5 / x.Height)
            x = New PageXform(pg, s, 0, 0)
            b = New Bitmap(Math.Max(1, CInt(x.Width)), Math.Max(1, CInt(x.Height)))
            Using g = Drawing.Graphics.FromImage(b)
                Painter.DrawPage(g, pg, s, 0, 0, True)
            End Using
            _thumbs(i) = b
            Return b
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _doc Is Nothing Then Return
            Dim h = SlotHeight()
            Dim first = Math.Max(0, -AutoScrollPosition.Y \ h), last = Math.Min(_doc.PageCount - 1, (-AutoScrollPosition.Y + ClientSize.Height) \ h)
            For i As Integer = first To last
                Dim top = i * h + AutoScrollPosition.Y + 4
                Dim b = Thumb(i)
                Dim left = Math.Max(4, (ClientSize.Width - b.Width) \ 2)
                e.Graphics.DrawImage(b, left, top, b.Width, b.Height)
                Dim cur = (_view IsNot Nothing AndAlso _view.PageNumber = i) OrElse (SelectedPages IsNot Nothing AndAlso SelectedPages.Contains(i))
                e.Graphics.DrawRectangle(If(cur, New Pen(Color.RoyalBlue, 3), Pens.Gray), left, top, b.Width, b.Height)
                If ShowPageNumbers Then e.Graphics.DrawString((i + 1).ToString(), Font, Brushes.Black, left, top + b.Height + 2)
            Next
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If _doc Is Nothing Then Return
            Dim i = (e.Y - AutoScrollPosition.Y) \ SlotHeight()
            If i >= 0 AndAlso i < _doc.PageCount Then
                SelectedPages = {i}
                If _view IsNot Nothing Then _view.PageNumber = i
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
        End Sub
    End Class

    Public Class PDFFileAttachmentsView
        Inherits ListView
        Private _doc As PDFDocument

        Public Property Document As PDFDocument
            Get
                Return _doc
            End Get
            Set(value As PDFDocument)
                If _doc IsNot Nothing Then
                    RemoveHandler _doc.FileAttachments.Changed, AddressOf Fill
                    RemoveHandler _doc.Changed, AddressOf Fill
                End If
                _doc = value
                If _doc IsNot Nothing Then
                    AddHandler _doc.FileAttachments.Changed, AddressOf Fill
                    AddHandler _doc.Changed, AddressOf Fill
                End If
                Fill(Nothing, EventArgs.Empty)
            End Set
        End Property

        Public Property SelectedFileAttachment As PDFFileAttachment
            Get
                Return If(SelectedItems.Count = 0, Nothing, TryCast(SelectedItems(0).Tag, PDFFileAttachment))
            End Get
            Set(value As PDFFileAttachment)
                For Each it As ListViewItem In Items
                    it.Selected = it.Tag Is value
                Next
            End Set
        End Property

        Private Sub Fill(sender As Object, e As EventArgs)
            Dim sel = SelectedFileAttachment
            BeginUpdate()
            Items.Clear()
            If _doc IsNot Nothing Then
                For Each f In _doc.FileAttachments
                    Dim it As New ListViewItem(New String() {f.FileName, f.Description, f.ModDate.ToString(), f.Size.ToString()}) With {.Tag = f}
                    Items.Add(it)
                    If f Is sel Then it.Selected = True
                Next
            End If
            EndUpdate()
        End Sub
    End Class

End Namespace
