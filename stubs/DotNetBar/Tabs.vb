' Stand-in for DevComponents DotNetBar: TabControl with its panels, and the TabStrip of MDI children.
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace DevComponents.DotNetBar

    Public Class TabItem
        Inherits Component
        Private _text As String = "", _vis As Boolean = True
        Friend Owner As TabsCollection
        Public Property Name As String
        Public Property Tag As Object
        Public Property AttachedControl As Control

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value : Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _vis
            End Get
            Set(value As Boolean)
                _vis = value : Changed()
            End Set
        End Property

        Private Sub Changed()
            If Owner IsNot Nothing AndAlso Owner.Changed IsNot Nothing Then Owner.Changed()
        End Sub
    End Class

    Public Class TabsCollection
        Inherits Collection(Of TabItem)
        Friend Changed As Action

        Protected Overrides Sub InsertItem(index As Integer, item As TabItem)
            MyBase.InsertItem(index, item)
            item.Owner = Me
            If Changed IsNot Nothing Then Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            If Changed IsNot Nothing Then Changed()
        End Sub
    End Class

    ' A row of tab buttons; the selected one is checked.
    Friend Class TabButtons
        Inherits ToolStrip
        Friend Picked As Action(Of Integer)

        Public Sub New()
            MyBase.New()
            GripStyle = ToolStripGripStyle.Hidden
            RenderMode = ToolStripRenderMode.System
        End Sub

        Friend Sub Fill(tabs As TabsCollection, sel As Integer)
            SuspendLayout()
            Items.Clear()
            For i = 0 To tabs.Count - 1
                Dim k = i
                Dim b = New ToolStripButton(tabs(i).Text) With {.Checked = (i = sel), .Available = tabs(i).Visible}
                AddHandler b.Click, Sub() Picked(k)
                Items.Add(b)
            Next
            ResumeLayout()
        End Sub
    End Class

    Public Class TabStripTabChangingEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
        Public Property OldTab As TabItem
        Public Property NewTab As TabItem
    End Class

    Public Class TabStripTabChangedEventArgs
        Inherits EventArgs
        Public Property OldTab As TabItem
        Public Property NewTab As TabItem
    End Class

    ' Tabs for the MDI children of MdiForm; choosing a tab activates its window.
    Public Class TabStrip
        Inherits Panel
        Private ReadOnly _buttons As New TabButtons With {.Dock = DockStyle.Fill}
        Private _sel As Integer = -1
        Private _mdi As Form
        Public ReadOnly Property Tabs As New TabsCollection
        ''' <summary>
        ''' Style is only stored here and the tab buttons always draw in the system look, whereas
        ''' DotNetBar draws the strip in the chosen tab style.
        ''' </summary>
        Public Property Style As eTabStripStyle
        Public Property MdiTabbedDocuments As Boolean = True
        Public Event SelectedTabChanging(sender As Object, e As TabStripTabChangingEventArgs)
        Public Event SelectedTabChanged(sender As Object, e As TabStripTabChangedEventArgs)

        Public Sub New()
            Height = 26
            Dock = DockStyle.Top
            Controls.Add(_buttons)
            Tabs.Changed = Sub() _buttons.Fill(Tabs, _sel)
            _buttons.Picked = Sub(i)
                                  SelectedTabIndex = i
                                  OnClick(EventArgs.Empty)
                              End Sub
        End Sub

        Public Property MdiForm As Form
            Get
                Return _mdi
            End Get
            Set(value As Form)
                _mdi = value
                If value IsNot Nothing Then AddHandler value.MdiChildActivate, Sub() SyncMdi()
            End Set
        End Property

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            Dim f = FindForm()
            If _mdi Is Nothing AndAlso f IsNot Nothing AndAlso f.IsMdiContainer Then MdiForm = f
        End Sub

        ' Adds a tab for each new child and selects the active one.
        Private Sub SyncMdi()
            For Each f In _mdi.MdiChildren
                If Tabs.Any(Function(t) t.AttachedControl Is f) Then Continue For
                Dim tab = New TabItem With {.Text = f.Text, .AttachedControl = f}
                Dim child = f
                AddHandler f.TextChanged, Sub() tab.Text = child.Text
                AddHandler f.FormClosed, Sub()
                                             Dim i = Tabs.IndexOf(tab)
                                             If i < 0 Then Return
                                             If i < _sel Then _sel -= 1 Else If i = _sel Then _sel = -1
                                             Tabs.Remove(tab)
                                             If _sel = -1 AndAlso Tabs.Count > 0 Then SelectedTabIndex = Math.Min(i, Tabs.Count - 1)
                                         End Sub
                Tabs.Add(tab)
            Next
            Dim a = _mdi.ActiveMdiChild
            If a IsNot Nothing Then
                Dim i = Tabs.ToList().FindIndex(Function(t) t.AttachedControl Is a)
                If i >= 0 AndAlso i <> _sel Then SelectedTabIndex = i
            End If
        End Sub

        Public ReadOnly Property SelectedTab As TabItem
            Get
                Return If(_sel >= 0 AndAlso _sel < Tabs.Count, Tabs(_sel), Nothing)
            End Get
        End Property

        Public Property SelectedTabIndex As Integer
            Get
                Return If(_sel < Tabs.Count, _sel, -1)
            End Get
            Set(value As Integer)
                If value = _sel OrElse value >= Tabs.Count Then Return
                Dim old = SelectedTab, nw = If(value >= 0, Tabs(value), Nothing)
                Dim ce = New TabStripTabChangingEventArgs With {.OldTab = old, .NewTab = nw}
                RaiseEvent SelectedTabChanging(Me, ce)
                If ce.Cancel Then Return
                _sel = value
                _buttons.Fill(Tabs, _sel)
                Dim f = TryCast(If(nw Is Nothing, Nothing, nw.AttachedControl), Form)
                If f IsNot Nothing AndAlso _mdi IsNot Nothing AndAlso _mdi.ActiveMdiChild IsNot f Then f.Activate()
                RaiseEvent SelectedTabChanged(Me, New TabStripTabChangedEventArgs With {.OldTab = old, .NewTab = nw})
            End Set
        End Property
    End Class

    Public Class TabControlPanel
        Inherits Panel
        ''' <summary>
        ''' Style, CanvasColor and DisabledBackColor are only stored in this stub and change nothing
        ''' on screen, unlike DotNetBar, which paints the panel's background and border from them.
        ''' </summary>
        Public ReadOnly Property Style As New ItemStyle
        Public Property CanvasColor As Color
        Public Property DisabledBackColor As Color
        Private _tab As TabItem

        Public Property TabItem As TabItem
            Get
                Return _tab
            End Get
            Set(value As TabItem)
                _tab = value
                If value IsNot Nothing Then value.AttachedControl = Me
            End Set
        End Property
    End Class

    ' Tab buttons on one side, the selected tab's panel in the rest.
    Public Class TabControl
        Inherits Panel
        Implements ISupportInitialize
        Private ReadOnly _buttons As New TabButtons With {.Dock = DockStyle.Top}
        Private _sel As Integer = -1
        Private _align As eTabStripAlignment
        Public ReadOnly Property Tabs As New TabsCollection
        ''' <summary>
        ''' CanReorderTabs, FixedTabSize, SelectedTabFont, Style and TabLayoutType are only stored
        ''' and the tool strip buttons ignore them, whereas DotNetBar uses them to let the user drag
        ''' tabs into a new order and to size, draw and lay out its tabs.
        ''' </summary>
        Public Property CanReorderTabs As Boolean
        Public Property FixedTabSize As Size
        Public Property SelectedTabFont As Font
        Public Property Style As eTabStripStyle
        Public Property TabLayoutType As eTabLayoutType
        Public Event SelectedTabChanged As EventHandler

        Public Sub New()
            Controls.Add(_buttons)
            Tabs.Changed = AddressOf ShowTabs
            _buttons.Picked = Sub(i) SelectedTabIndex = i
        End Sub

        Public Property TabAlignment As eTabStripAlignment
            Get
                Return _align
            End Get
            Set(value As eTabStripAlignment)
                _align = value
                _buttons.Dock = {DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right}(value)
                _buttons.LayoutStyle = If(value >= eTabStripAlignment.Left, ToolStripLayoutStyle.VerticalStackWithOverflow, ToolStripLayoutStyle.HorizontalStackWithOverflow)
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is TabControlPanel Then
                e.Control.Dock = DockStyle.Fill
                e.Control.BringToFront()
                ShowTabs()
            End If
        End Sub

        Public Property SelectedTabIndex As Integer
            Get
                Return _sel
            End Get
            Set(value As Integer)
                Dim changed = value <> _sel
                _sel = value
                ShowTabs()
                If changed Then RaiseEvent SelectedTabChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property SelectedTab As TabItem
            Get
                Return If(_sel >= 0 AndAlso _sel < Tabs.Count, Tabs(_sel), Nothing)
            End Get
            Set(value As TabItem)
                SelectedTabIndex = Tabs.IndexOf(value)
            End Set
        End Property

        ' A hidden selected tab gives way to the first visible one.
        Private Sub ShowTabs()
            If SelectedTab IsNot Nothing AndAlso Not SelectedTab.Visible Then SelectedTabIndex = Tabs.ToList().FindIndex(Function(t) t.Visible) : Return
            _buttons.Fill(Tabs, _sel)
            For i = 0 To Tabs.Count - 1
                If Tabs(i).AttachedControl IsNot Nothing Then Tabs(i).AttachedControl.Visible = (i = _sel)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ShowTabs()
        End Sub
    End Class

End Namespace
