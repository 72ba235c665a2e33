' Stand-in for DevComponents DotNetBar: labels, buttons, text boxes and other plain controls.
Imports System.ComponentModel
Imports DevComponents.Editors

Namespace DevComponents.DotNetBar

    Public Class LabelX
        Inherits Label
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Property Style As eDotNetBarStyle
        Public Property WordWrap As Boolean

        ' Vertical placement of the text, kept with the horizontal one in TextAlign.
        Public Property TextLineAlignment As StringAlignment
            Get
                Return CType(CInt(Math.Log(TextAlign, 2)) \ 4, StringAlignment)
            End Get
            Set(value As StringAlignment)
                Dim h = CInt(Math.Log(TextAlign, 2)) Mod 4
                TextAlign = CType(1 << (h + 4 * value), ContentAlignment)
            End Set
        End Property
    End Class

    Public Class ButtonX
        Inherits Button
        ''' <summary>
        ''' ColorTable and Style are only stored, so the button keeps the plain system look, unlike
        ''' DotNetBar's ButtonX, which colours itself from them.
        ''' </summary>
        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
    End Class

    ' A button that shows its colour; a click opens the colour menu of a ColorPickerDropDown.
    Public Class ColorPickerButton
        Inherits ButtonX
        Private ReadOnly _dd As New ColorPickerDropDown, _menu As New ContextMenuStrip
        Private _rect As Rectangle
        Public Event SelectedColorChanged As EventHandler
        Public Event PopupOpen(sender As Object, e As PopupOpenEventArgs)

        Public Sub New()
            AddHandler _dd.SelectedColorChanged, Sub()
                                                     Invalidate()
                                                     RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
                                                 End Sub
        End Sub

        Public ReadOnly Property SubItems As SubItemsCollection
            Get
                Return _dd.SubItems
            End Get
        End Property

        Public Property SelectedColor As Color
            Get
                Return _dd.SelectedColor
            End Get
            Set(value As Color)
                _dd.SelectedColor = value
            End Set
        End Property

        Public Property SelectedColorImageRectangle As Rectangle
            Get
                Return _rect
            End Get
            Set(value As Rectangle)
                _rect = value : Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            Dim a As New PopupOpenEventArgs
            RaiseEvent PopupOpen(Me, a)
            If Not a.Cancel Then
                _menu.Items.Clear()
                BaseItem.Fill(_menu.Items, SubItems, True)
                _menu.Show(Me, 0, Height)
            End If
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r = If(_rect.IsEmpty, New Rectangle(4, Height - 8, Width - 8, 4), _rect)
            If Image IsNot Nothing AndAlso Not _rect.IsEmpty Then
                Dim p = New Point((Width - Image.Width) \ 2, (Height - Image.Height) \ 2)
                r.Offset(p)
            End If
            Using b As New SolidBrush(SelectedColor)
                e.Graphics.FillRectangle(b, r)
            End Using
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Controls

    ' A text box; ButtonCustom and ButtonCustom2 show as small buttons at its right.
    Public Class TextBoxX
        Inherits TextBox
        Public ReadOnly Property Border As New ElementStyle
        Public ReadOnly Property ButtonCustom As New InputButtonSettings
        Public ReadOnly Property ButtonCustom2 As New InputButtonSettings
        Public Property DisabledBackColor As Color
        ''' <summary>
        ''' WatermarkColor and WatermarkText are only stored, so an empty box shows no watermark
        ''' here, unlike DotNetBar's TextBoxX.
        ''' </summary>
        Public Property WatermarkColor As Color
        Public Property WatermarkText As String
        Public Event ButtonCustomClick As EventHandler
        Public Event ButtonCustom2Click As EventHandler

        Public Sub New()
            Controls.Add(ButtonCustom.MakeButton(Sub(e) RaiseEvent ButtonCustomClick(Me, e)))
            Controls.Add(ButtonCustom2.MakeButton(Sub(e) RaiseEvent ButtonCustom2Click(Me, e)))
        End Sub
    End Class

    ' A text box with an optional button (ButtonCustom) at its right.
    Public Class TextBoxDropDown
        Inherits UserControl
        Private ReadOnly _box As New TextBox With {.Dock = DockStyle.Fill}
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public ReadOnly Property ButtonClear As New InputButtonSettings
        Public ReadOnly Property ButtonCustom As New InputButtonSettings
        Public ReadOnly Property ButtonCustom2 As New InputButtonSettings
        Public ReadOnly Property ButtonDropDown As New InputButtonSettings
        Public Property Style As eDotNetBarStyle
        Public Event ButtonCustomClick As EventHandler

        Public Sub New()
            Controls.Add(_box)
            Controls.Add(ButtonCustom.MakeButton(Sub(e) RaiseEvent ButtonCustomClick(Me, e)))
            Height = _box.PreferredHeight
            AddHandler _box.TextChanged, Sub(s, e) OnTextChanged(e)
        End Sub

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return _box.Text
            End Get
            Set(value As String)
                _box.Text = value
            End Set
        End Property

        Public Shadows Function Focus() As Boolean
            Return _box.Focus()
        End Function
    End Class

    ' A check box; in RadioButton style, checking it clears the others of that style beside it.
    Public Class CheckBoxX
        Inherits CheckBox
        Private _boxStyle As eCheckBoxStyle
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Property Style As eDotNetBarStyle

        Public Property CheckBoxStyle As eCheckBoxStyle
            Get
                Return _boxStyle
            End Get
            Set(value As eCheckBoxStyle)
                _boxStyle = value
                AutoCheck = value = eCheckBoxStyle.CheckBox
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            If _boxStyle = eCheckBoxStyle.RadioButton Then Checked = True
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            If Checked AndAlso _boxStyle = eCheckBoxStyle.RadioButton AndAlso Parent IsNot Nothing Then
                For Each c In Parent.Controls.OfType(Of CheckBoxX)()
                    If c IsNot Me AndAlso c._boxStyle = eCheckBoxStyle.RadioButton Then c.Checked = False
                Next
            End If
            MyBase.OnCheckedChanged(e)
        End Sub
    End Class

    ' Draws its items itself, so owner-draw settings show the item text.
    Public Class ComboBoxEx
        Inherits ComboBox
        Public Property Style As eDotNetBarStyle

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 Then TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), e.Font, e.Bounds, e.ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub
    End Class

    Public Class ListViewEx
        Inherits ListView
        Public ReadOnly Property Border As New ElementStyle
        Public Property DisabledBackColor As Color

        Private _retrieving As Boolean

        Protected Overrides Sub OnRetrieveVirtualItem(e As RetrieveVirtualItemEventArgs)
            _retrieving = True
            Try
                MyBase.OnRetrieveVirtualItem(e)
            Finally
                _retrieving = False
            End Try
        End Sub

        ' A size set while an item is asked for takes effect after the paint: Mono's painting keeps the count it started with.
        Public Shadows Property VirtualListSize As Integer
            Get
                Return MyBase.VirtualListSize
            End Get
            Set(value As Integer)
                If value = MyBase.VirtualListSize Then Return
                ' Until the posted SetSize runs, reading VirtualListSize still gives the old size,
                ' unlike a plain ListView, where a new size holds as soon as it is set.
                If _retrieving AndAlso IsHandleCreated Then BeginInvoke(New Action(Of Integer)(AddressOf SetSize), value) Else SetSize(value)
            End Set
        End Property

        Private Sub SetSize(value As Integer)
            MyBase.VirtualListSize = value
        End Sub
    End Class

    Public Class ProgressBarX
        Inherits ProgressBar
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Shadows Property Style As eDotNetBarStyle
        ''' <summary>
        ''' TextVisible is only stored, so no text is drawn on the bar here, unlike DotNetBar's
        ''' ProgressBarX.
        ''' </summary>
        Public Property TextVisible As Boolean

        Public Shadows Property Value As Integer
            Get
                Return MyBase.Value
            End Get
            Set(value As Integer)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, value))
            End Set
        End Property
    End Class

End Namespace

Namespace DevComponents.Editors

    Public Class InputButtonSettings
        Private _vis As Boolean
        Private Changed As Action
        Public Property DisplayPosition As Integer
        Public Property Image As Image
        Public Property Shortcut As DevComponents.DotNetBar.eShortcut
        Public Property Text As String
        Public Property Tooltip As String

        Public Property Visible As Boolean
            Get
                Return _vis
            End Get
            Set(value As Boolean)
                _vis = value
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property

        ' The small button at the right of a text box, shown while Visible; a click calls click.
        Friend Function MakeButton(click As Action(Of EventArgs)) As Button
            Dim btn As New Button With {.Dock = DockStyle.Right, .Width = 28, .Visible = False, .Cursor = Cursors.Default}
            Changed = Sub()
                          btn.Visible = Visible
                          btn.Text = If(String.IsNullOrEmpty(Text), "...", Text)
                          btn.Image = Image
                      End Sub
            AddHandler btn.Click, Sub(s, e) click(e)
            Return btn
        End Function
    End Class

    ' A number box; Value is read as a Single.
    Public Class DoubleInput
        Inherits NumericUpDown
        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public ReadOnly Property ButtonCalculator As New InputButtonSettings
        Public ReadOnly Property ButtonClear As New InputButtonSettings
        Public ReadOnly Property ButtonCustom As New InputButtonSettings
        Public ReadOnly Property ButtonCustom2 As New InputButtonSettings
        Public ReadOnly Property ButtonDropDown As New InputButtonSettings
        Public ReadOnly Property ButtonFreeText As New InputButtonSettings
        ''' <summary>
        ''' ShowUpDown is only stored, so NumericUpDown's up and down arrows always show, unlike
        ''' DotNetBar, where False hides them.
        ''' </summary>
        Public Property ShowUpDown As Boolean = True

        Public Sub New()
            DecimalPlaces = 2
        End Sub

        Public Property MinValue As Double
            Get
                Return Minimum
            End Get
            Set(value As Double)
                Minimum = CDec(value)
            End Set
        End Property

        Public Property MaxValue As Double
            Get
                Return Maximum
            End Get
            Set(value As Double)
                Maximum = CDec(value)
            End Set
        End Property

        ''' <summary>
        ''' Value is a Single here, while DotNetBar's DoubleInput has a Double Value, so a read
        ''' keeps only about seven significant digits.
        ''' </summary>
        Public Shadows Property Value As Single
            Get
                Return CSng(MyBase.Value)
            End Get
            Set(value As Single)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, CDec(value)))
            End Set
        End Property
    End Class

End Namespace

Namespace DevComponents.Editors.DateTimeAdv

    Public Class MonthCalendarItem
        Inherits DevComponents.DotNetBar.BaseItem
        Public Property AnnuallyMarkedDates As Date()
        Public Property MarkedDates As Date()
        Public Property MonthlyMarkedDates As Date()
        Public Property WeeklyMarkedDays As DayOfWeek()
        Public Property DayNames As String()
        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public ReadOnly Property CommandsBackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public ReadOnly Property NavigationBackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public Property CalendarDimensions As Size
        Public Property Category As String
        Public Property ClearButtonVisible As Boolean
        Public Property TodayButtonVisible As Boolean
        Public Property CommandParameter As Object
        Public Property Description As String
        Public Property DisplayMonth As Date
    End Class

    Public Class DateTimeInput
        Inherits DateTimePicker
        Implements ISupportInitialize
        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public ReadOnly Property ButtonClear As New InputButtonSettings
        Public ReadOnly Property ButtonCustom As New InputButtonSettings
        Public ReadOnly Property ButtonCustom2 As New InputButtonSettings
        Public ReadOnly Property ButtonDropDown As New InputButtonSettings
        Public ReadOnly Property ButtonFreeText As New InputButtonSettings
        ''' <summary>
        ''' This calendar item is not tied to the picker: its marked dates, day names and buttons
        ''' change nothing that is shown, unlike DotNetBar, whose drop-down calendar uses them.
        ''' </summary>
        Public ReadOnly Property MonthCalendar As New MonthCalendarItem
        ''' <summary>
        ''' IsPopupCalendarOpen is only a stored flag. Setting it neither opens nor closes the
        ''' calendar, and opening the calendar does not set it, unlike DotNetBar.
        ''' </summary>
        Public Property IsPopupCalendarOpen As Boolean
        Public Property Style As DevComponents.DotNetBar.eDotNetBarStyle
        Private _empty As Boolean

        ' Starts empty (Text ""), as a date box with no date chosen.
        Public Sub New()
            Format = DateTimePickerFormat.Short
            Clear()
        End Sub

        Private Sub Clear()
            _empty = True
            Format = DateTimePickerFormat.Custom
            CustomFormat = " "
        End Sub

        Public Overrides Property Text As String
            Get
                Return If(_empty, "", MyBase.Text)
            End Get
            Set(value As String)
                Dim d As Date
                If Date.TryParse(value, d) Then
                    Me.Value = d
                ElseIf String.IsNullOrEmpty(value) AndAlso Not _empty Then
                    Clear()
                    OnTextChanged(EventArgs.Empty)
                End If
            End Set
        End Property

        Public Shadows Property Value As Date
            Get
                Return If(_empty, Date.MinValue, MyBase.Value)
            End Get
            Set(value As Date)
                MyBase.Value = If(value < MinDate, MinDate, value)
                If _empty Then OnValueChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            If _empty Then _empty = False : Format = DateTimePickerFormat.Short
            MyBase.OnValueChanged(e)
            OnTextChanged(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
