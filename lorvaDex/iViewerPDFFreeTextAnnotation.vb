' Holds the fields of a PDF free-text annotation as settable properties: geometry, rotation,
' colors, border, flags, dates, author, subject and text. No logic links them. Color is the only
' property with an explicit backing field, and its getter and setter pass the value through
' unchanged.
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.PDFTemplate
Imports O2S.Components.PDFView4NET.Forms
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Graphics


Public Class iViewerPDFFreeTextAnnotation

    Private _Color As PDFDeviceColor

    Public Property Appearance As PDFAnnotationAppearance
    Public Property Author As String
    Public Property BorderColor As PDFDeviceColor
    Public Property BorderStyle As PDFBorderStyle
    Public Property BorderWidth As Double
    ''' <summary>
    ''' The value is kept as given in a device-color field.
    ''' </summary>
    Public Property Color As PDFDeviceColor
        Get
            Return _Color
        End Get
        Set(value As PDFDeviceColor)
            _Color = value
        End Set
    End Property
    Public Property CreationDate As Date
    Public Property Contents As String
    Public Property Flags As PDFAnnotationFlags
    Public Property ModifiedDate As Date
    Public Property PDFRectangle As O2S.Components.PDFView4NET.PDFRectangle
    Public Property Rotation As PDFRotationMode
    Public Property Subject As String
    ''' <summary>
    ''' TextColor is typed as an RGB color, unlike Color and BorderColor, which take device colors.
    ''' </summary>
    Public Property TextColor As PDFRgbColor

End Class
