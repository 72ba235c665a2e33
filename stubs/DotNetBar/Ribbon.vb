' Stand-in for DevComponents DotNetBar: ribbon control, ribbon panels and bars, and the plain Bar.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    ' A row of tabs (and any other items) above the panel of the chosen tab.
    Public Class RibbonControl
        Inherits ContainerControl
        Private ReadOnly _strip As New ItemStrip With {.Dock = DockStyle.Top}
        Private _sel As RibbonTabItem
        Private _title As String = ""

        Public Sub New()
            Dock = DockStyle.Top
            Height = 150
            Controls.Add(_strip)
            _strip.Rebuilt = Sub() If _sel Is Nothing OrElse Not Items.Contains(_sel) Then SelectTab(Nothing)
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return _strip.Source
            End Get
        End Property

        Public ReadOnly Property SelectedRibbonTabItem As RibbonTabItem
            Get
                Return _sel
            End Get
        End Property

        ' The caption of the window.
        Public Property TitleText As String
            Get
                Return _title
            End Get
            Set(value As String)
                _title = value
                Dim f = FindForm()
                If f IsNot Nothing Then f.Text = value
            End Set
        End Property

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            If _title <> "" AndAlso FindForm() IsNot Nothing Then FindForm().Text = _title
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is RibbonPanel Then
                e.Control.Dock = DockStyle.Fill
                e.Control.Visible = _sel IsNot Nothing AndAlso _sel.Panel Is e.Control
                e.Control.BringToFront()
            End If
        End Sub

        ' Shows the tab's panel; Nothing picks the first visible tab.
        Friend Sub SelectTab(tab As RibbonTabItem)
            Dim tabs = Items.OfType(Of RibbonTabItem)()
            If tab Is Nothing Then tab = tabs.FirstOrDefault(Function(t) t.Visible)
            _sel = tab
            For Each t In tabs
                t.Checked = False
                If t.Panel IsNot Nothing AndAlso t.Panel IsNot If(tab Is Nothing, Nothing, tab.Panel) Then t.Panel.Visible = False
            Next
            If tab Is Nothing Then Return
            tab.CheckedSet()
            If tab.Panel IsNot Nothing Then
                If tab.Panel.Parent Is Nothing Then Controls.Add(tab.Panel)
                tab.Panel.Visible = True
                tab.Panel.BringToFront()
            End If
        End Sub
    End Class

    ' The tab's page: its bars from left to right.
    Public Class RibbonPanel
        Inherits FlowLayoutPanel
        Private _h As Integer

        Public Sub New()
            WrapContents = False
            AutoScroll = True
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            If Height = _h Then Return
            _h = Height
            For Each b In Controls.OfType(Of RibbonBar)()
                b.RecalcLayout()
            Next
        End Sub
    End Class

    ' Its items in rows above its caption.
    Public Class RibbonBar
        Inherits Panel
        Private ReadOnly _strip As New ItemStrip
        Private ReadOnly _rows As New List(Of ItemStrip)
        Private _all As List(Of ToolStripItem)
        Private ReadOnly _caption As New Label With {.Dock = DockStyle.Bottom, .TextAlign = ContentAlignment.MiddleCenter, .Height = 14}

        Public Sub New()
            Controls.Add(_caption)
            BorderStyle = BorderStyle.FixedSingle
            _strip.Rebuilt = AddressOf RecalcLayout
            RecalcLayout()
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return _strip.Source
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                Return _caption.Text
            End Get
            Set(value As String)
                _caption.Text = value
                RecalcLayout()
            End Set
        End Property

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            RecalcLayout()
        End Sub

        ' The rows are as few as the panel's height takes, in the narrowest width that gives them.
        ' The items are made anew each time: Mono shows an item badly once it has left a strip.
        Public Sub RecalcLayout()
            For Each r In _rows
                r.Items.Clear()
            Next
            Dim made As New ToolStrip
            BaseItem.Fill(made.Items, Items, False)
            _all = made.Items.Cast(Of ToolStripItem)().ToList()
            made.Items.Clear()
            Dim avail = If(Parent Is Nothing, 100, Parent.Height - SystemInformation.HorizontalScrollBarHeight - Margin.Vertical) - _caption.Height - 4
            Dim w = 0, total = 0
            For Each t In _all
                If t.Available Then w = Math.Max(w, Wide(t)) : total += Wide(t)
            Next
            Do While Split(w).Sum(Function(r) High(r)) > avail AndAlso w < total
                w += 16
            Loop
            SuspendLayout()
            Dim y = 0, lines = Split(w)
            For i = 0 To Math.Max(lines.Count, _rows.Count) - 1
                If i = _rows.Count Then
                    _rows.Add(New ItemStrip With {.Dock = DockStyle.None, .AutoSize = False, .Rebuilt = AddressOf RecalcLayout})
                    Controls.Add(_rows(i))
                End If
                If i >= lines.Count Then _rows(i).Visible = False : Continue For
                _rows(i).Items.AddRange(lines(i).ToArray())
                _rows(i).Bounds = New Rectangle(0, y, w + 8, High(lines(i)))
                _rows(i).Visible = True
                y += High(lines(i))
            Next
            Size = New Size(Math.Max(w + 10, TextRenderer.MeasureText(_caption.Text, _caption.Font).Width + 8), Math.Max(y, avail) + _caption.Height + 4)
            ResumeLayout()
        End Sub

        Private Shared Function Wide(t As ToolStripItem) As Integer
            Return t.GetPreferredSize(Size.Empty).Width + t.Margin.Horizontal
        End Function

        Private Shared Function High(line As List(Of ToolStripItem)) As Integer
            Return line.Where(Function(t) t.Available).Select(Function(t) t.GetPreferredSize(Size.Empty).Height + t.Margin.Vertical).DefaultIfEmpty(0).Max()
        End Function

        ' The items in rows of width w; hidden items go with the row they fall in.
        Private Function Split(w As Integer) As List(Of List(Of ToolStripItem))
            Dim lines As New List(Of List(Of ToolStripItem)) From {New List(Of ToolStripItem)}
            Dim x = 0
            For Each t In _all
                If t.Available AndAlso x > 0 AndAlso x + Wide(t) > w Then lines.Add(New List(Of ToolStripItem)) : x = 0
                If t.Available Then x += Wide(t)
                lines.Last().Add(t)
            Next
            Return lines
        End Function
    End Class

    ' A toolbar of items.
    Public Class Bar
        Inherits Panel
        Implements ISupportInitialize
        Private ReadOnly _strip As New ItemStrip With {.Dock = DockStyle.Fill}
        ''' <summary>
        ''' Stretch and Style are only stored, and nothing in this stub reads them, so they change
        ''' neither size nor look, unlike DotNetBar, where Stretch makes the bar fill its dock and
        ''' Style sets how it is drawn.
        ''' </summary>
        Public Property Stretch As Boolean
        Public Property Style As eDotNetBarStyle

        Public Sub New()
            Controls.Add(_strip)
            Height = 27
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return _strip.Source
            End Get
        End Property

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then RecalcLayout()
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            RecalcLayout()
        End Sub

        Public Sub RecalcLayout()
            _strip.Rebuild()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
