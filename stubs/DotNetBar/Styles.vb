' Stand-in for DevComponents DotNetBar: forms, styles, enums and tooltips (only what lorvaDex calls).
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    Public Enum eDotNetBarStyle
        OfficeXP
        Office2003
        VS2005
        Office2007
        StyleManagerControlled
        Office2010
        Windows7
        Metro
    End Enum

    Public Enum eButtonColor
        Office2007WithBackground
        BlueWithBackground
        MagentaWithBackground
        OrangeWithBackground
        BlueOrb
        Magenta
    End Enum

    Public Enum eCheckBoxStyle
        CheckBox
        RadioButton
    End Enum

    Public Enum eColorSchemePart
        None
        BarBackground
        BarBackground2
        BarDockedBorder
        ItemPressedBackground
        ItemPressedBackground2
        PanelBackground
        PanelBackground2
    End Enum

    Public Enum eCornerType
        Inherit
        Square
        Rounded
        Diagonal
    End Enum

    Public Enum eStyleBorderType
        None
        Solid
    End Enum

    Public Enum eBorderType
        None
        SingleLine
    End Enum

    <Flags()> Public Enum eBorderSide
        None = 0
        Left = 1
        Right = 2
        Top = 4
        Bottom = 8
    End Enum

    Public Enum eProgressItemType
        Standard
        Marquee
    End Enum

    Public Enum eShortcut
        None = 0
        F2 = Keys.F2
        AltDown = Keys.Alt Or Keys.Down
    End Enum

    Public Enum eTabLayoutType
        FitContainer
        FixedWithNavigationBox
    End Enum

    Public Enum eTabStripAlignment
        Top
        Bottom
        Left
        Right
    End Enum

    Public Enum eTabStripStyle
        Flat
        Office2007Document
        Metro
    End Enum

    Public Enum eTooltipColor
        [Default] = 0
    End Enum

    ' Look of a control or panel; only the colours are used when painting.
    Public Class ElementStyle
        Inherits Component
        Public Property Name As String
        Public Property [Class] As String
        Public Property BackColor As Color
        Public Property TextColor As Color
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackColorGradientAngle As Integer
        Public Property BorderTop As eStyleBorderType
        Public Property BorderTopColorSchemePart As eColorSchemePart
        Public Property BorderTopWidth As Integer
        Public Property CornerType As eCornerType
    End Class

    Public Class ElementStyleCollection
        Inherits List(Of ElementStyle)
    End Class

    Public Class ColorEx
        Public Property Color As Color
    End Class

    Public Class ItemStyle
        Public ReadOnly Property BackColor1 As New ColorEx
        Public ReadOnly Property BackColor2 As New ColorEx
        Public ReadOnly Property BorderColor As New ColorEx
        Public Property Border As eBorderType
        Public Property BorderSide As eBorderSide
        Public Property GradientAngle As Integer
    End Class

    Public Class Office2007Form
        Inherits Form
        ''' <summary>
        ''' CaptionFont is only stored: the form keeps the standard title bar, so the font never
        ''' reaches the caption, unlike DotNetBar's Office2007Form, which paints its own caption
        ''' with it.
        ''' </summary>
        Public Property CaptionFont As Font
    End Class

    Public Class Office2007RibbonForm
        Inherits Office2007Form
    End Class

    ' Holds the colour parameters; forms keep their own colours.
    Public Class StyleManager
        Inherits Component
        Public Property MetroColorParameters As Metro.ColorTables.MetroColorGeneratorParameters
    End Class

    Public Class SuperTooltipInfo
        Public HeaderText, BodyText, FooterText As String
        ''' <summary>
        ''' Only the three texts are kept; the images, colour, visibility flags and size are
        ''' dropped, unlike DotNetBar, where each is honoured, so a header passed as not visible
        ''' still appears in the tooltip text.
        ''' </summary>
        Public Sub New(header As String, footer As String, body As String, bodyImage As Image, footerImage As Image, color As eTooltipColor, headerVisible As Boolean, footerVisible As Boolean, size As Size)
            HeaderText = header : FooterText = footer : BodyText = body
        End Sub
    End Class

    ' Shows the header and body as the item's tooltip.
    Public Class SuperTooltip
        Inherits Component
        Public Sub SetSuperTooltip(item As BaseItem, info As SuperTooltipInfo)
            ' The footer text is left out here, while DotNetBar's super tooltip shows it under the
            ' body.
            item.Tooltip = If(info Is Nothing, "", info.HeaderText & vbCrLf & info.BodyText)
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Metro.ColorTables
    Public Class MetroColorGeneratorParameters
        Public Property CanvasColor As Color
        Public Property BaseColor As Color
        Public Sub New(canvas As Color, base As Color)
            CanvasColor = canvas : BaseColor = base
        End Sub
    End Class
End Namespace
