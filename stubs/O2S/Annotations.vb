' Stand-in for O2S PDFView4NET: annotation classes, their enums, appearances and actions.
Imports System.Collections.ObjectModel
Imports O2S.Components.PDFView4NET.Graphics
Imports O2S.Components.PDFView4NET.Graphics.Fonts

Namespace O2S.Components.PDFView4NET.Annotations

    ' Numeric values are kept by the program (saved annotation lists compare them as numbers).
    Public Enum PDFAnnotationType
        Text = 1
        PDFTextAnnotation = 1
        FreeText = 2
        Stamp = 3
        PDFStampAnnotation = 3
        Icon = 3
        Image = 3
        Pushpin = 3
        FileAttachment = 5
        PDFFileAttachmentAnnotation = 5
        File = 5
        LineTool = 5
        Square = 6
        Rectangle = 6
        PDFRectangleAnnotation = 6
        Circle = 7
        Ellipse = 7
        PDFCircleAnnotation = 7
        Line = 8
        PDFLineAnnotation = 8
        Popup = 9
        Widget = 10
        Link = 11
        PDFLinkAnnotation = 11
        Ink = 12
        PDFInkAnnotation = 12
        DocumentText = 13
        Highlight = 15
        PDFHighlightAnnotation = 15
        Underline = 16
        PDFUnderlineAnnotation = 16
        StrikeOut = 17
        PDFStrikeOutAnnotation = 17
        Squiggly = 18
        PDFSquigglyAnnotation = 18
    End Enum

    <Flags>
    Public Enum PDFAnnotationFlags
        None = 0
        Invisible = 1
        Hidden = 2
        Print = 4
        NoZoom = 8
        NoRotate = 16
        NoView = 32
        [ReadOnly] = 64
        Locked = 128
    End Enum
    Public Enum PDFBorderStyle
        Solid = 0
        Dashed = 1
        Beveled = 2
        Inset = 3
        Underline = 4
    End Enum
    Public Enum PDFLineEndingStyle
        None = 0
        Square = 1
        Circle = 2
        Diamond = 3
        OpenArrow = 4
        ClosedArrow = 5
        Butt = 6
        ROpenArrow = 7
        RClosedArrow = 8
        Slash = 9
    End Enum
    Public Enum PDFFileAttachmentAnnotationIcon
        PushPin = 0
        Graph = 1
        Paperclip = 2
        Tag = 3
    End Enum
    Public Enum PDFTextAnnotationIcon
        Note = 0
        Comment = 1
        Help = 2
        Insert = 3
        Key = 4
        NewParagraph = 5
        Paragraph = 6
    End Enum
    Public Enum PDFTextAnnotationState
        None = 0
        Accepted = 1
        Rejected = 2
        Cancelled = 3
        Completed = 4
        Marked = 5
        Unmarked = 6
    End Enum
    ' The first fourteen are the standard stamp names, in order; the rest are the program's own.
    Public Enum PDFStampAnnotationIcon
        Approved = 0
        Experimental = 1
        NotApproved = 2
        AsIs = 3
        Expired = 4
        NotForPublicRelease = 5
        Confidential = 6
        Final = 7
        Sold = 8
        Departmental = 9
        ForComment = 10
        TopSecret = 11
        Draft = 12
        ForPublicRelease = 13
        Custom = 14
        Note = 15
        ' the program's painted stamps carry this icon and are read back as picture stamps (14)
        Paragraph = 14
        Celebration = 17
        Grief = 18
        Missing = 19
        texted = 20
        telnoNorStamp1 = 21
        telnoNorStamp2 = 22
        telnoNorStamp3 = 23
    End Enum

    Public Class PDFAnnotationAppearance
    End Class
    ' The appearance keeps its own copy of the picture: callers dispose theirs once it is set.
    Public Class PDFImageAppearance
        Inherits PDFAnnotationAppearance
        Private _image As Bitmap
        Public Property Image As Bitmap
            Get
                Return _image
            End Get
            Set(value As Bitmap)
                _image = If(value Is Nothing, Nothing, CType(value.Clone(), Bitmap))
            End Set
        End Property
        Public Sub New()
        End Sub
        Public Sub New(image As Bitmap)
            Me.Image = image
        End Sub
    End Class

    Public MustInherit Class PDFAnnotation
        Private Shared _seq As Integer
        Public Property PDFRectangle As PDFRectangle = New PDFRectangle()
        Public Property Contents As String = ""
        Public Property Author As String = ""
        Public Property Subject As String = ""
        Public Property CreationDate As Date = Date.Now
        Public Property ModifiedDate As Date = Date.Now
        Friend Property ColorValue As PDFDeviceColor = New PDFRgbColor(255, 0, 0)
        Public Property Flags As PDFAnnotationFlags = PDFAnnotationFlags.Print
        Public Property Opacity As Double = 1
        Public Property Rotation As PDFRotationMode
        Public Property ID As String
        Friend Property Page As PDFPage
        Public MustOverride ReadOnly Property Type As PDFAnnotationType

        Protected Sub New()
            _seq += 1
            ID = Date.Now.ToString("yyyyMMddHHmmss") & _seq.ToString("D6")
        End Sub

        Public Overridable Function Clone() As PDFAnnotation
            Dim a As PDFAnnotation = CType(MemberwiseClone(), PDFAnnotation)
            If PDFRectangle IsNot Nothing Then a.PDFRectangle = PDFRectangle.Copy()
            a.Page = Nothing
            Return a
        End Function

        ' Opacity is given either as a fraction or as a percent.
        Friend ReadOnly Property Alpha As Integer
            Get
                Dim o As Double = If(Opacity > 1, Opacity / 100, Opacity)
                Return CInt(Math.Max(0, Math.Min(1, o)) * 255)
            End Get
        End Property
    End Class

    ' Color is declared here and on links, not on the base: a file imports the base type.
    Public MustInherit Class PDFMarkupAnnotation
        Inherits PDFAnnotation
        Public Property Color As PDFDeviceColor
            Get
                Return ColorValue
            End Get
            Set(value As PDFDeviceColor)
                ColorValue = value
            End Set
        End Property
    End Class

    Public MustInherit Class PDFSCAnnotation
        Inherits PDFMarkupAnnotation
        Public Property BorderWidth As Double = 1
        Public Property InteriorColor As PDFRgbColor
    End Class

    Public Class PDFRectangleAnnotation
        Inherits PDFSCAnnotation
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.Square
            End Get
        End Property
    End Class

    Public Class PDFEllipseAnnotation
        Inherits PDFSCAnnotation
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.Circle
            End Get
        End Property
    End Class

    Public Class PDFInkPointsCollection
        Inherits Collection(Of Double())
    End Class

    ' Each stroke is a flat array x0, y0, x1, y1, ... in page space.
    Public Class PDFInkAnnotation
        Inherits PDFMarkupAnnotation
        Public Property InkWidth As Double = 1
        Public Property Points As New PDFInkPointsCollection
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.Ink
            End Get
        End Property
        Public Overrides Function Clone() As PDFAnnotation
            Dim a As PDFInkAnnotation = CType(MyBase.Clone(), PDFInkAnnotation)
            a.Points = New PDFInkPointsCollection
            For Each s In Points
                a.Points.Add(CType(s.Clone(), Double()))
            Next
            Return a
        End Function
    End Class

    Public Class PDFLineAnnotation
        Inherits PDFMarkupAnnotation
        Public Property StartPoint As New PDFPoint
        Public Property EndPoint As New PDFPoint
        Public Property LineWidth As Double = 1
        Public Property BeginLineStyle As PDFLineEndingStyle
        Public Property EndLineStyle As PDFLineEndingStyle
        Public Property InteriorColor As PDFRgbColor
        Public Property LineDirection As String
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.Line
            End Get
        End Property
        Public Sub SetLinePoints(startPoint As PDFPoint, endPoint As PDFPoint)
            Me.StartPoint = New PDFPoint(startPoint.X, startPoint.Y)
            Me.EndPoint = New PDFPoint(endPoint.X, endPoint.Y)
        End Sub
        Public Overrides Function Clone() As PDFAnnotation
            Dim a As PDFLineAnnotation = CType(MyBase.Clone(), PDFLineAnnotation)
            a.SetLinePoints(StartPoint, EndPoint)
            Return a
        End Function
    End Class

    ' QuadPoints: groups of eight numbers (x1 y1 x2 y2 x3 y3 x4 y4), upper edge first as in PDF.
    ' The annotation keeps its own copy of the numbers it is given.
    Public MustInherit Class PDFTextMarkupAnnotation
        Inherits PDFMarkupAnnotation
        Private _quads As Double() = New Double() {}
        Public Property QuadPoints As Double()
            Get
                Return _quads
            End Get
            Set(value As Double())
                _quads = CType(value.Clone(), Double())
            End Set
        End Property
        Public ReadOnly Property MarkupType As PDFAnnotationType
            Get
                Return Type
            End Get
        End Property
    End Class
    Public Class PDFHighlightAnnotation
        Inherits PDFTextMarkupAnnotation
        Public Sub New()
            Color = New PDFRgbColor(255, 255, 0)
        End Sub
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.Highlight
            End Get
        End Property
    End Class
    Public Class PDFUnderlineAnnotation
        Inherits PDFTextMarkupAnnotation
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.Underline
            End Get
        End Property
    End Class
    Public Class PDFStrikeOutAnnotation
        Inherits PDFTextMarkupAnnotation
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.StrikeOut
            End Get
        End Property
    End Class
    Public Class PDFSquigglyAnnotation
        Inherits PDFTextMarkupAnnotation
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.Squiggly
            End Get
        End Property
    End Class

    Public Class PDFTextAnnotation
        Inherits PDFMarkupAnnotation
        Public Property Icon As PDFTextAnnotationIcon
        Public Property IconName As String = "Note"
        Public Property State As PDFTextAnnotationState
        Public Property Appearance As PDFAnnotationAppearance
        Public Sub New()
            Color = New PDFRgbColor(255, 255, 0)
        End Sub
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.Text
            End Get
        End Property
    End Class

    Public Class PDFFreeTextAnnotation
        Inherits PDFMarkupAnnotation
        Public Property BorderColor As PDFDeviceColor = New PDFRgbColor(0, 0, 0)
        Public Property BorderStyle As PDFBorderStyle
        Public Property BorderWidth As Double = 1
        Public Property TextColor As PDFRgbColor = New PDFRgbColor(0, 0, 0)
        Public Property Font As TrueTypeFont = New TrueTypeFont(SystemFonts.DefaultFont, False, False)
        Public Sub New()
            Color = Nothing
        End Sub
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.FreeText
            End Get
        End Property
    End Class

    Public Class PDFStampAnnotation
        Inherits PDFMarkupAnnotation
        Private _icon As PDFStampAnnotationIcon = PDFStampAnnotationIcon.Draft
        Public Property IconName As String = "Draft"
        ' A standard stamp icon also names the stamp.
        Public Property Icon As PDFStampAnnotationIcon
            Get
                Return _icon
            End Get
            Set(value As PDFStampAnnotationIcon)
                _icon = value
                If value < PDFStampAnnotationIcon.Custom AndAlso value >= 0 Then IconName = value.ToString()
            End Set
        End Property
        Public Property Appearance As PDFAnnotationAppearance
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.Stamp
            End Get
        End Property
    End Class

    Public Class PDFFileAttachmentAnnotation
        Inherits PDFMarkupAnnotation
        Public Property Icon As PDFFileAttachmentAnnotationIcon
        Public Property FileName As String = ""
        Public Property Description As String = ""
        Public Property Data As Byte()
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.FileAttachment
            End Get
        End Property
    End Class

    Public Class PDFLinkAnnotation
        Inherits PDFAnnotation
        Public Property Action As Actions.PDFAction
        Public Property BorderWidth As Double
        Public Property Color As PDFDeviceColor
            Get
                Return ColorValue
            End Get
            Set(value As PDFDeviceColor)
                ColorValue = value
            End Set
        End Property
        Public Sub New()
            Color = New PDFRgbColor(0, 0, 255)
        End Sub
        Public Overrides ReadOnly Property Type As PDFAnnotationType
            Get
                Return PDFAnnotationType.Link
            End Get
        End Property
    End Class

End Namespace

Namespace O2S.Components.PDFView4NET.Actions

    Public Enum PDFActionType
        [GoTo] = 1
        URI = 3
    End Enum

    Public MustInherit Class PDFAction
        Public MustOverride ReadOnly Property Type As PDFActionType
    End Class

    Public Class PDFGoToAction
        Inherits PDFAction
        Public Property Destination As PDFPageDestination
        Public Sub New()
        End Sub
        Public Sub New(destination As PDFPageDestination)
            Me.Destination = destination
        End Sub
        Public Overrides ReadOnly Property Type As PDFActionType
            Get
                Return PDFActionType.GoTo
            End Get
        End Property
    End Class

    Public Class PDFUriAction
        Inherits PDFAction
        Public Property URI As String
        Public Sub New()
        End Sub
        Public Sub New(uri As String)
            Me.URI = uri
        End Sub
        Public Overrides ReadOnly Property Type As PDFActionType
            Get
                Return PDFActionType.URI
            End Get
        End Property
    End Class

End Namespace
