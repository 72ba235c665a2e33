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
        Public Sub New()
            WrapContents = False
            AutoScroll = True
        End Sub
    End Class

    Public Class RibbonBar
        Inherits Panel
        Private ReadOnly _strip As New ItemStrip With {.Dock = DockStyle.Fill}
        Private ReadOnly _caption As New Label With {.Dock = DockStyle.Bottom, .TextAlign = ContentAlignment.MiddleCenter, .Height = 16}

        Public Sub New()
            Controls.Add(_strip)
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

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then RecalcLayout()
        End Sub

        Public Sub RecalcLayout()
            Dim w = _strip.Padding.Horizontal + 8
            For Each t As ToolStripItem In _strip.Items
                If t.Available Then w += Math.Max(t.Width, t.GetPreferredSize(Size.Empty).Width) + t.Margin.Horizontal
            Next
            w = Math.Max(w, TextRenderer.MeasureText(_caption.Text, _caption.Font).Width + 8)
            Size = New Size(w + 4, Math.Max(_strip.GetPreferredSize(Size.Empty).Height, 60) + _caption.Height + 4)
        End Sub
    End Class

    ' A toolbar of items.
    Public Class Bar
        Inherits Panel
        Implements ISupportInitialize
        Private ReadOnly _strip As New ItemStrip With {.Dock = DockStyle.Fill}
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

        Public Sub RecalcLayout()
            _strip.Rebuild()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
