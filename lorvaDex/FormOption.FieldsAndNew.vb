Imports DevComponents.DotNetBar
Imports Microsoft.Win32
Imports System.Web.HttpUtility

Partial Public Class FormOption
    Inherits DevComponents.DotNetBar.Office2007Form

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new object to a
    ''' field moves those bindings to it.
    ''' </summary>
    Private WithEvents ColorPickerButton_Highlight As DevComponents.DotNetBar.ColorPickerButton
    ''' <summary>
    ''' Every field in this block starts as Nothing when the form object is created, so a Handles
    ''' clause bound to one of them has nothing to listen to until an object is assigned. Being
    ''' Private, they are reachable only from the partial pieces of FormOption.
    ''' </summary>
    Private WithEvents LabelX27 As DevComponents.DotNetBar.LabelX
    Private WithEvents TabControlPanel4 As DevComponents.DotNetBar.TabControlPanel
    Private WithEvents TextBoxX_configserver As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents LabelX28 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX32 As DevComponents.DotNetBar.LabelX
    Private WithEvents CheckBoxX_autoconfig As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents TabItem4 As DevComponents.DotNetBar.TabItem
    Private WithEvents TabControlPanel5 As DevComponents.DotNetBar.TabControlPanel
    Private WithEvents TextBoxX_GroupName As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents LabelX33 As DevComponents.DotNetBar.LabelX
    Private WithEvents TabItem5 As DevComponents.DotNetBar.TabItem
    Private WithEvents CheckBoxX_SyncScroll As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents LabelX34 As DevComponents.DotNetBar.LabelX
    Private WithEvents CheckBoxX_WindowsAuth As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents TextBoxX_WindowsDomain As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents LabelX35 As DevComponents.DotNetBar.LabelX
    Private WithEvents CheckBoxX_ProxyDomain As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents CheckBoxX_OABoard As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents CheckBoxX_nonename As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents CheckBoxX_Ins As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents CheckBoxX_rec As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents TextBoxX_Recfile As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents LabelX36 As DevComponents.DotNetBar.LabelX
    Private WithEvents CheckBoxX_recaction As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents TextBoxX_voicemeetingurl As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents LabelX37 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' These two fields are TextBoxDropDown rather than TextBoxX, so code that reads or sets them
    ''' works through the drop-down control's members, not those of the plain text box fields above.
    ''' </summary>
    Private WithEvents TextBoxDropDown_SavePath As DevComponents.DotNetBar.Controls.TextBoxDropDown
    Private WithEvents TextBoxDropDown_ImgPath As DevComponents.DotNetBar.Controls.TextBoxDropDown
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' Despite the shorter CheckBox_ prefix, these four fields have the same CheckBoxX type as the
    ''' CheckBoxX_ fields above, so the prefix does not mark a different kind of control.
    ''' </summary>
    Private WithEvents CheckBox_area As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents CheckBox_active As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents CheckBox_second As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents CheckBox_primary As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Private WithEvents ComboBoxEx_ScreenCaptureKey As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' This is the last WithEvents control field before the two arrays. A new control field added
    ''' here must also be declared WithEvents, or a Handles clause that names it will not compile.
    ''' </summary>
    Private WithEvents CheckBox_WindowStart As DevComponents.DotNetBar.Controls.CheckBoxX

    ''' <summary>
    ''' A VB array bound of 10 gives 11 slots, indices 0 through 10, so any loop over it must stop
    ''' at 10, not at 9.
    ''' </summary>
    Private speaker_list(10) As String
    ''' <summary>
    ''' Also 11 slots, indices 0 through 10, the same size as speaker_list.
    ''' </summary>
    Private speaker_id(10) As Integer

    ''' <summary>
    ''' Every name in this block begins with ColorPickerButton, but each field is typed ButtonItem,
    ''' so only ButtonItem members and events are available through them.
    ''' ColorPickerButton_Highlight_ButtonItem is a separate field from ColorPickerButton_Highlight,
    ''' which has the ColorPickerButton type, so assigning one does not move Handles bindings on the
    ''' other.
    ''' </summary>
    Private WithEvents ColorPickerButton_Line_ButtonItem As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ColorPickerButton_UnderLine_ButtonItem As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ColorPickerButton_StrikeOut_ButtonItem As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ColorPickerButton_FreeLine_ButtonItem As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ColorPickerButton_Rect_Line_ButtonItem As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ColorPickerButton_Rect_BackColor_ButtonItem As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ColorPickerButton_Ellipse_Line_ButtonItem As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ColorPickerButton_Ellipse_BackColor_ButtonItem As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ColorPickerButton_Highlight_ButtonItem As DevComponents.DotNetBar.ButtonItem

    ''' <summary>
    ''' The locale must be set before InitializeComponent, because the controls are sized as they
    ''' are created and a later language change would leave them at the wrong size.
    ''' </summary>
    Public Sub New()
        ' Calling MyBase.New first runs the Office2007Form constructor, so the base form exists
        ' before the locale is set and the controls are built. Visual Basic only accepts this call
        ' as the constructor's first statement, so the locale and designer calls must stay after
        ' it.
        MyBase.New()
        '由于不同的语言版本控件大小不一致，程序必须初始化语言
        Common.setLocale()
        ' 该调用是设计器所必需的。
        InitializeComponent()

    End Sub
End Class
