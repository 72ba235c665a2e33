' Stand-in for DevComponents DotNetBar: ribbon and bar items, shown through ToolStrip items.
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace DevComponents.DotNetBar

    ' An item keeps its state; Make builds the ToolStrip item (toolbar or menu) that shows it.
    Public Class BaseItem
        Inherits Component
        Private _text As String = "", _tip As String = "", _vis As Boolean = True, _en As Boolean = True
        Friend Tsi As ToolStripItem
        Friend Coll As SubItemsCollection
        Public Property Name As String
        Public Property Tag As Object
        Public Property BeginGroup As Boolean
        Public ReadOnly Property SubItems As SubItemsCollection
        Public Event Click As EventHandler

        Public Sub New()
            SubItems = New SubItemsCollection With {.Owner = Me}
        End Sub

        Public Overridable Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value : Upd()
            End Set
        End Property

        Public Property Tooltip As String
            Get
                Return _tip
            End Get
            Set(value As String)
                _tip = value : Upd()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _vis
            End Get
            Set(value As Boolean)
                _vis = value : Upd()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _en
            End Get
            Set(value As Boolean)
                _en = value : Upd()
            End Set
        End Property

        Public ReadOnly Property Parent As BaseItem
            Get
                Return If(Coll Is Nothing, Nothing, Coll.Owner)
            End Get
        End Property

        ' Visible, and so are the containers around it.
        Friend Function Shown() As Boolean
            Return _vis AndAlso (Not TypeOf Parent Is ItemContainer OrElse Parent.Shown())
        End Function

        Public Sub Refresh()
            Upd()
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function

        ' Shows the new state; the bar is laid out again when the item appears or goes.
        Friend Overridable Sub Upd()
            If Tsi Is Nothing Then Return
            Dim was = Tsi.Available
            Apply(Tsi)
            Dim h = TryCast(Tsi.Owner, ItemStrip)
            If h IsNot Nothing AndAlso was <> Tsi.Available AndAlso h.Rebuilt IsNot Nothing Then h.Rebuilt()
        End Sub

        Friend Overridable Sub Apply(t As ToolStripItem)
            If Not TypeOf t Is ToolStripControlHost Then t.Text = _text
            t.ToolTipText = _tip
            t.Enabled = _en
            t.Visible = Shown()
        End Sub

        Friend Overridable Function Make(menu As Boolean) As ToolStripItem
            Return If(menu, New ToolStripMenuItem, CType(New ToolStripLabel, ToolStripItem))
        End Function

        Friend Function Render(menu As Boolean) As ToolStripItem
            Tsi = Make(menu)
            If Tsi IsNot Nothing Then Apply(Tsi)
            Return Tsi
        End Function

        Public Sub RaiseClick()
            OnClick(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnClick(e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        ' Fills a toolbar or a menu with the items; containers give their sub items in place.
        Friend Shared Sub Fill(target As ToolStripItemCollection, items As SubItemsCollection, menu As Boolean)
            For Each it In items
                If it.BeginGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator)
                If TypeOf it Is ItemContainer Then
                    Fill(target, it.SubItems, menu)
                Else
                    Dim t = it.Render(menu)
                    If t IsNot Nothing Then target.Add(t)
                End If
            Next
        End Sub

        ' A drop-down that is filled with the sub items each time it opens.
        Friend Sub Drop(t As ToolStripDropDownItem)
            t.DropDownItems.Add(New ToolStripSeparator)
            AddHandler t.DropDownOpening, Sub()
                                              OnPopupOpen()
                                              t.DropDownItems.Clear()
                                              Fill(t.DropDownItems, SubItems, True)
                                          End Sub
        End Sub

        Protected Overridable Sub OnPopupOpen()
        End Sub
    End Class

    Public Class SubItemsCollection
        Inherits Collection(Of BaseItem)
        Friend Owner As BaseItem
        Friend Host As ItemStrip
        Private _hold As Boolean

        Public Sub AddRange(items As BaseItem())
            _hold = True
            For Each it In items
                Add(it)
            Next
            _hold = False
            Changed()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseItem)
            MyBase.InsertItem(index, item)
            item.Coll = Me
            Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub

        Friend Sub Changed()
            If _hold Then Return
            Dim h = FindHost()
            If h IsNot Nothing Then h.Rebuild()
        End Sub

        Friend Function FindHost() As ItemStrip
            If Host IsNot Nothing Then Return Host
            If TypeOf Owner Is ItemContainer AndAlso Owner.Coll IsNot Nothing Then Return Owner.Coll.FindHost()
            Return Nothing
        End Function
    End Class

    ' A ToolStrip that shows a collection of items.
    Friend Class ItemStrip
        Inherits ToolStrip
        Friend ReadOnly Source As New SubItemsCollection
        Friend Rebuilt As Action

        Public Sub New()
            MyBase.New()
            Source.Host = Me
            GripStyle = ToolStripGripStyle.Hidden
            CanOverflow = False
            ImageScalingSize = New Size(32, 32)
            RenderMode = ToolStripRenderMode.System
        End Sub

        Friend Sub Rebuild()
            SuspendLayout()
            Items.Clear()
            BaseItem.Fill(Items, Source, False)
            ResumeLayout()
            If Rebuilt IsNot Nothing Then Rebuilt()
        End Sub
    End Class

    ''' <summary>
    ''' A container gets no ToolStrip item of its own. Fill puts its sub items in line with its
    ''' siblings, so it has no box of its own, unlike DotNetBar, which lays the sub items out inside
    ''' the container.
    ''' </summary>
    Public Class ItemContainer
        Inherits BaseItem
        Friend Overrides Sub Upd()
            For Each it In SubItems
                it.Upd()
            Next
        End Sub
    End Class

    ''' <summary>
    ''' A gallery shows here as plain items in line, with no scrolling gallery, unlike DotNetBar.
    ''' </summary>
    Public Class GalleryContainer
        Inherits ItemContainer
    End Class

    Public Class ButtonItem
        Inherits BaseItem
        Private _img, _small As Image
        Protected _checked As Boolean
        Public Property DisabledImage As Image
        Public Property ImageFixedSize As Size

        Public Sub New()
        End Sub

        Public Sub New(name As String, text As String)
            Me.Name = name : Me.Text = text
        End Sub

        Public Property Image As Image
            Get
                Return _img
            End Get
            Set(value As Image)
                _img = value : Upd()
            End Set
        End Property

        Public Property ImageSmall As Image
            Get
                Return _small
            End Get
            Set(value As Image)
                _small = value : Upd()
            End Set
        End Property

        Public ReadOnly Property ImageAlt As Image
            Get
                Return If(_img, _small)
            End Get
        End Property

        Public Overridable Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value : Upd()
            End Set
        End Property

        Friend Overrides Function Make(menu As Boolean) As ToolStripItem
            Dim t As ToolStripItem
            If menu Then
                t = New ToolStripMenuItem
            ElseIf SubItems.Count > 0 Then
                t = New ToolStripDropDownButton
            Else
                t = New ToolStripButton
            End If
            If TypeOf t Is ToolStripDropDownItem AndAlso SubItems.Count > 0 Then
                Drop(DirectCast(t, ToolStripDropDownItem))
            Else
                AddHandler t.Click, Sub() RaiseClick()
            End If
            Return t
        End Function

        Friend Overridable Function Picture(menu As Boolean) As Image
            Dim im = If(menu, If(_small, _img), If(_img, _small))
            If Not Enabled AndAlso DisabledImage IsNot Nothing Then im = DisabledImage
            If im IsNot Nothing AndAlso Not ImageFixedSize.IsEmpty Then im = New Bitmap(im, ImageFixedSize)
            Return im
        End Function

        Friend Overrides Sub Apply(t As ToolStripItem)
            MyBase.Apply(t)
            Dim menu = TypeOf t Is ToolStripMenuItem
            t.Image = Picture(menu)
            t.ImageScaling = ToolStripItemImageScaling.None
            If Not menu AndAlso t.Image IsNot Nothing AndAlso t.Image.Height > 20 Then t.TextImageRelation = TextImageRelation.ImageAboveText
            If TypeOf t Is ToolStripButton Then DirectCast(t, ToolStripButton).Checked = _checked
            If menu Then DirectCast(t, ToolStripMenuItem).Checked = _checked
        End Sub
    End Class

    ''' <summary>
    ''' This button shows as a toolbar drop-down button that lists its sub items, unlike DotNetBar,
    ''' which opens an Office-style application menu.
    ''' </summary>
    Public Class Office2007StartButton
        Inherits ButtonItem
        Friend Overrides Function Make(menu As Boolean) As ToolStripItem
            Dim t = New ToolStripDropDownButton
            Drop(t)
            Return t
        End Function
    End Class

    Public Class RibbonTabItem
        Inherits ButtonItem
        Public Property Panel As RibbonPanel

        Friend ReadOnly Property Ribbon As RibbonControl
            Get
                If Coll Is Nothing OrElse Coll.Host Is Nothing Then Return Nothing
                Return TryCast(Coll.Host.Parent, RibbonControl)
            End Get
        End Property

        Public Overrides Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If value Then [Select]() Else _checked = False : Upd()
            End Set
        End Property

        Friend Sub CheckedSet()
            _checked = True : Upd()
        End Sub

        Public Sub [Select]()
            If Ribbon IsNot Nothing Then Ribbon.SelectTab(Me) Else _checked = True
        End Sub

        Friend Overrides Sub Upd()
            MyBase.Upd()
            If Ribbon IsNot Nothing AndAlso Ribbon.SelectedRibbonTabItem Is Me AndAlso Not Visible Then Ribbon.SelectTab(Nothing)
        End Sub

        Friend Overrides Function Make(menu As Boolean) As ToolStripItem
            Dim t = New ToolStripButton
            AddHandler t.Click, Sub()
                                    [Select]()
                                    RaiseClick()
                                End Sub
            Return t
        End Function
    End Class

    ''' <summary>
    ''' GroupTitle is only stored, so no group caption is drawn over the tabs here, unlike
    ''' DotNetBar.
    ''' </summary>
    Public Class RibbonTabItemGroup
        Inherits Component
        Public Property GroupTitle As String
    End Class

    Public Class CheckBoxChangeEventArgs
        Inherits EventArgs
    End Class

    ' A check box shown as a button with a check mark.
    Public Class CheckBoxItem
        Inherits BaseItem
        Private _checked As Boolean
        Public Event CheckedChanged(sender As Object, e As CheckBoxChangeEventArgs)

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If value = _checked Then Return
                _checked = value
                Upd()
                RaiseEvent CheckedChanged(Me, New CheckBoxChangeEventArgs)
            End Set
        End Property

        Friend Overrides Function Make(menu As Boolean) As ToolStripItem
            Dim t = If(menu, New ToolStripMenuItem, CType(New ToolStripButton, ToolStripItem))
            AddHandler t.Click, Sub()
                                    Checked = Not Checked
                                    RaiseClick()
                                End Sub
            Return t
        End Function

        Friend Overrides Sub Apply(t As ToolStripItem)
            MyBase.Apply(t)
            If TypeOf t Is ToolStripMenuItem Then
                DirectCast(t, ToolStripMenuItem).Checked = _checked
            Else
                ' On a toolbar, the check mark is a 14 by 14 bitmap drawn afresh at each Apply and
                ' set as the item's image, rather than a check box that DotNetBar paints itself.
                Dim b = New Bitmap(14, 14)
                Using g = Graphics.FromImage(b)
                    ControlPaint.DrawCheckBox(g, 0, 0, 14, 14, If(_checked, ButtonState.Checked, ButtonState.Normal))
                End Using
                t.Image = b
                t.ImageScaling = ToolStripItemImageScaling.None
            End If
        End Sub
    End Class

    Public Class LabelItem
        Inherits BaseItem
        Public Property BackColor As Color
        Public Property ForeColor As Color

        Friend Overrides Function Make(menu As Boolean) As ToolStripItem
            Return New ToolStripLabel
        End Function

        Friend Overrides Sub Apply(t As ToolStripItem)
            MyBase.Apply(t)
            If Not BackColor.IsEmpty Then t.BackColor = BackColor
            If Not ForeColor.IsEmpty Then t.ForeColor = ForeColor
        End Sub
    End Class

    ' Base of the items that keep one ToolStrip item holding a control.
    Public Class ControlItem
        Inherits BaseItem
        Friend Host As ToolStripItem

        Friend Overrides Function Make(menu As Boolean) As ToolStripItem
            Return Host
        End Function
    End Class

    ' Hosts a control at the control's own size.
    Friend Class FixedHost
        Inherits ToolStripControlHost

        Public Sub New(c As Control)
            MyBase.New(c)
        End Sub

        Public Overrides Function GetPreferredSize(constrainingSize As Size) As Size
            Return Control.Size
        End Function
    End Class

    Public Class TextBoxItem
        Inherits ControlItem
        Public Property Style As eDotNetBarStyle
        Public Event InputTextChanged(sender As Object)
        Public Event KeyDown(sender As Object, e As KeyEventArgs)
        Public Event KeyPress(sender As Object, e As KeyPressEventArgs)

        Public Sub New()
            Host = New FixedHost(New TextBox With {.Width = 60})
            AddHandler TextBox.TextChanged, Sub() RaiseEvent InputTextChanged(Me)
            AddHandler TextBox.KeyDown, Sub(s, e) RaiseEvent KeyDown(Me, e)
            AddHandler TextBox.KeyPress, Sub(s, e) RaiseEvent KeyPress(Me, e)
        End Sub

        Public ReadOnly Property TextBox As TextBox
            Get
                Return DirectCast(DirectCast(Host, FixedHost).Control, TextBox)
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                Return TextBox.Text
            End Get
            Set(value As String)
                TextBox.Text = value
            End Set
        End Property

        Public Property TextBoxWidth As Integer
            Get
                Return TextBox.Width
            End Get
            Set(value As Integer)
                TextBox.Width = value
            End Set
        End Property
    End Class

    Public Class ComboBoxItem
        Inherits ControlItem
        Private ReadOnly _combo As New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            Host = _combo
            AddHandler _combo.SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(Me, e)
        End Sub

        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return _combo.Items
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return _combo.SelectedIndex
            End Get
            Set(value As Integer)
                _combo.SelectedIndex = value
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return _combo.SelectedItem
            End Get
            Set(value As Object)
                _combo.SelectedItem = value
            End Set
        End Property

        Public Property ComboWidth As Integer
            Get
                Return _combo.Width
            End Get
            Set(value As Integer)
                _combo.Width = value
            End Set
        End Property

        Public Property DropDownStyle As ComboBoxStyle
            Get
                Return _combo.DropDownStyle
            End Get
            Set(value As ComboBoxStyle)
                _combo.DropDownStyle = value
            End Set
        End Property
    End Class

    ' A track bar with its caption (Text) beside it.
    Public Class SliderItem
        Inherits ControlItem
        Private ReadOnly _bar As New TrackBar With {.AutoSize = False, .Height = 24, .Width = 100, .TickStyle = TickStyle.None, .Maximum = 100, .Dock = DockStyle.Fill}
        Private ReadOnly _lbl As New Label With {.AutoSize = True, .Dock = DockStyle.Right, .TextAlign = ContentAlignment.MiddleLeft}
        Private _value As Integer, _setting As Boolean
        Public Event ValueChanged As EventHandler

        Public Sub New()
            Dim p = New Panel With {.Size = New Size(150, 24)}
            p.Controls.Add(_bar)
            p.Controls.Add(_lbl)
            Host = New FixedHost(p)
            AddHandler _bar.ValueChanged, Sub() If Not _setting Then Value = _bar.Value
        End Sub

        Public Property Minimum As Integer
            Get
                Return _bar.Minimum
            End Get
            Set(value As Integer)
                _setting = True
                _bar.Minimum = value
                _bar.Value = Math.Max(value, Math.Min(_bar.Maximum, _value))
                _setting = False
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _bar.Maximum
            End Get
            Set(value As Integer)
                _setting = True
                _bar.Maximum = value
                _bar.Value = Math.Max(_bar.Minimum, Math.Min(value, _value))
                _setting = False
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(value As Integer)
                If value = _value Then Return
                _value = value
                _setting = True
                _bar.Value = Math.Max(_bar.Minimum, Math.Min(_bar.Maximum, value))
                _setting = False
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Overrides Sub Apply(t As ToolStripItem)
            MyBase.Apply(t)
            _lbl.Text = Text
        End Sub
    End Class

    Public Class ProgressBarItem
        Inherits ControlItem
        Private ReadOnly _bar As New ToolStripProgressBar
        Public Property Maximum As Long
            Get
                Return _bar.Maximum
            End Get
            Set(value As Long)
                _bar.Maximum = CInt(value)
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return _bar.Value
            End Get
            Set(value As Integer)
                _bar.Value = Math.Max(_bar.Minimum, Math.Min(_bar.Maximum, value))
            End Set
        End Property

        Public Property ProgressType As eProgressItemType
            Get
                Return If(_bar.Style = ProgressBarStyle.Marquee, eProgressItemType.Marquee, eProgressItemType.Standard)
            End Get
            Set(value As eProgressItemType)
                _bar.Style = If(value = eProgressItemType.Marquee, ProgressBarStyle.Marquee, ProgressBarStyle.Blocks)
            End Set
        End Property

        Public Sub New()
            Host = _bar
        End Sub
    End Class

    Public Class PopupOpenEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

    ' Button with a colour menu: sub items 0 and 7 are captions, 1-6 and 8 rows of colours,
    ' 9 opens the colour dialog; code may add more.
    Public Class ColorPickerDropDown
        Inherits ButtonItem
        Private _color As Color = Color.Black
        Public Property SelectedColorImageRectangle As Rectangle
        Public Event PopupOpen(sender As Object, e As PopupOpenEventArgs)
        Public Event SelectedColorChanged As EventHandler

        Public Sub New()
            Dim theme = {Color.White, Color.Black, Color.LightGray, Color.Navy, Color.SteelBlue, Color.RoyalBlue, Color.Firebrick, Color.OliveDrab, Color.Purple, Color.Teal}
            SubItems.Add(New LabelItem With {.Text = "Theme Colors"})
            For r = 0 To 5
                Dim k = r
                SubItems.Add(New ColorRow(Me, Array.ConvertAll(theme, Function(c) Shade(c, k))))
            Next
            SubItems.Add(New LabelItem With {.Text = "Standard Colors"})
            SubItems.Add(New ColorRow(Me, {Color.DarkRed, Color.Red, Color.Orange, Color.Yellow, Color.LightGreen, Color.Green, Color.LightBlue, Color.Blue, Color.DarkBlue, Color.Purple}))
            Dim more = New ButtonItem With {.Text = "More Colors..."}
            AddHandler more.Click, Sub()
                                       Using d As New ColorDialog With {.Color = _color, .FullOpen = True}
                                           If d.ShowDialog() = DialogResult.OK Then SelectedColor = d.Color
                                       End Using
                                   End Sub
            SubItems.Add(more)
        End Sub

        Private Shared Function Shade(c As Color, k As Integer) As Color
            If k = 0 Then Return c
            Dim f = If(k <= 3, 1 - k * 0.2, 0.9 - k * 0.15), t = If(k <= 3, 255, 0)
            Return Color.FromArgb(CInt(c.R * f + t * (1 - f)), CInt(c.G * f + t * (1 - f)), CInt(c.B * f + t * (1 - f)))
        End Function

        Public Property SelectedColor As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                If value = _color Then Return
                _color = value : Upd()
                RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' The event args are made and then dropped here, so a handler that sets Cancel does not
        ''' keep the menu closed, unlike DotNetBar. ColorPickerButton, by contrast, does check
        ''' Cancel.
        ''' </summary>
        Protected Overrides Sub OnPopupOpen()
            RaiseEvent PopupOpen(Me, New PopupOpenEventArgs)
        End Sub

        Friend Overrides Function Make(menu As Boolean) As ToolStripItem
            If menu Then
                Dim m = New ToolStripMenuItem
                Drop(m)
                Return m
            End If
            Dim t = New ToolStripSplitButton
            AddHandler t.ButtonClick, Sub() RaiseClick()
            Drop(t)
            Return t
        End Function

        ' The image with the chosen colour in its colour rectangle.
        Friend Overrides Function Picture(menu As Boolean) As Image
            Dim im = MyBase.Picture(menu)
            Dim r = SelectedColorImageRectangle
            If im Is Nothing Then im = New Bitmap(16, 16) : r = New Rectangle(0, 12, 16, 4)
            If r.IsEmpty Then Return im
            Dim b = New Bitmap(im)
            Using g = Graphics.FromImage(b), br As New SolidBrush(_color)
                g.FillRectangle(br, r)
            End Using
            Return b
        End Function
    End Class

    ' A row of colour swatches inside a colour picker's menu.
    Friend Class ColorRow
        Inherits BaseItem
        Private ReadOnly _picker As ColorPickerDropDown, _colors As Color()

        Friend Sub New(picker As ColorPickerDropDown, colors As Color())
            _picker = picker : _colors = colors
        End Sub

        Friend Overrides Function Make(menu As Boolean) As ToolStripItem
            Return New Swatches With {.Row = Me}
        End Function

        Friend Overrides Sub Apply(t As ToolStripItem)
        End Sub

        Private Class Swatches
            Inherits ToolStripMenuItem
            Friend Row As ColorRow

            Public Overrides Function GetPreferredSize(constrainingSize As Size) As Size
                Return New Size(Row._colors.Length * 18 + 4, 18)
            End Function

            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                For i = 0 To Row._colors.Length - 1
                    Using b As New SolidBrush(Row._colors(i))
                        e.Graphics.FillRectangle(b, 2 + i * 18, 1, 16, 16)
                    End Using
                    e.Graphics.DrawRectangle(Pens.Gray, 2 + i * 18, 1, 16, 16)
                Next
            End Sub

            Protected Overrides Sub OnClick(e As EventArgs)
                MyBase.OnClick(e)
                Dim i = (Owner.PointToClient(Control.MousePosition).X - Bounds.X - 2) \ 18
                If i >= 0 AndAlso i < Row._colors.Length Then Row._picker.SelectedColor = Row._colors(i)
            End Sub
        End Class
    End Class

End Namespace

Namespace DevComponents.Editors
    Public Class ComboItem
        Inherits Component
        Public Property Text As String = ""
        Public Property Tag As Object
        Public Property Value As Object
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class
End Namespace
