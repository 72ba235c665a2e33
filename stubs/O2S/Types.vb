' Stand-in for O2S PDFView4NET: geometry, colours, fonts, enums, event arguments and small result types.
Imports System.Collections.ObjectModel
Imports O2S.Components.PDFView4NET.Annotations

Namespace O2S.Components.PDFView4NET

    Public Class PDFPoint
        Public Property X As Double
        Public Property Y As Double
        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
    End Class

    ' PDF user space: origin at the lower left, y up.
    Public Class PDFRectangle
        Public Property LLX As Double
        Public Property LLY As Double
        Public Property URX As Double
        Public Property URY As Double
        Public Sub New()
        End Sub
        Public Sub New(llx As Double, lly As Double, urx As Double, ury As Double)
            Me.LLX = Math.Min(llx, urx) : Me.URX = Math.Max(llx, urx)
            Me.LLY = Math.Min(lly, ury) : Me.URY = Math.Max(lly, ury)
        End Sub
        Public Property Width As Double
            Get
                Return URX - LLX
            End Get
            Set(value As Double)
                URX = LLX + value
            End Set
        End Property
        Public Property Height As Double
            Get
                Return URY - LLY
            End Get
            Set(value As Double)
                URY = LLY + value
            End Set
        End Property
        Friend Function Copy() As PDFRectangle
            Return New PDFRectangle(LLX, LLY, URX, URY)
        End Function
        Friend Function Contains(x As Double, y As Double) As Boolean
            Return x >= LLX AndAlso x <= URX AndAlso y >= LLY AndAlso y <= URY
        End Function
    End Class

    Public Class PDFAnnotationToolTip
        Public Property Title As String
    End Class

    Public Enum PDFBookmarkDisplayStyle
        Regular = 0
        Italic = 1
        Bold = 2
    End Enum
    Public Enum PDFHighlightSearchResultsMode
        None = 0
        HighlightInPage = 1
        AllInstances = 2
    End Enum
    Public Enum PDFPageDisplayLayout
        Continuous = 1
        ContinuousLayout = 1
        SinglePage = 2
        [Single] = 2
        SinglePageView = 2
        ContinuousDoublePage = 3
    End Enum
    Public Enum PDFPageLayout
        SinglePage = 0
        OneColumn = 1
    End Enum
    Public Enum PDFPageMode
        UseNone = 0
        UseOutlines = 1
    End Enum
    Public Enum PDFPageRotation
        Rotate0 = 0
        Clockwise0 = 0
        Degrees0 = 0
        Rotate90 = 90
        Clockwise90 = 90
        Degrees90 = 90
        Rotate180 = 180
        Clockwise180 = 180
        Degrees180 = 180
        Rotate270 = 270
        Clockwise270 = 270
        Degrees270 = 270
    End Enum
    Public Enum PDFRotationMode
        None = 0
        Rotate0 = 0
        Rotate90 = 90
        Rotate180 = 180
        Rotate270 = 270
    End Enum
    Public Enum PDFRenderingProgressDisplayMode
        NoProgress = 0
        Hide = 0
        Asynchronous = 1
    End Enum
    Public Enum PDFZoomMode
        None = 0
        Custom = 0
        ActualSize = 1
        FitWidth = 2
        FitToWidth = 2
        FitPage = 3
        Fit = 3
        FitBoth = 3
        FitToPageBoundaries = 3
        FitVisible = 3
        FitToHeight = 4
    End Enum
    Public Enum UserInteractiveWorkMode
        Hand = 0
        Pan = 0
        PanMode = 0
        Scroll = 0
        Edit = 1
        EditAnnotations = 1
        Selection = 1
        [Select] = 1
        Normal = 1
        Annotation = 1
        PDFTool = 1
        HandAnnotation = 1
        TextSelect = 2
        SelectText = 2
        TextSelection = 2
        CreatePDFInkAnnotations = 3
        CreatePDFLineAnnotations = 4
        CreatePDFSquareAnnotations = 5
        CreatePDFCircleAnnotations = 6
        CreatePDFLinkAnnotations = 7
        CreatePDFStampAnnotations = 8
        InsertStamp = 8
        CreatePDFFreeTextAnnotations = 9
        HighlighterEdit = 10
        InsertHighlight = 10
        StrikeoutEdit = 11
        UnderlineEdit = 12
        UserSelectedAnnotation = 13
    End Enum

    Public Class InvalidPasswordException
        Inherits Exception
        Public Sub New()
            MyBase.New("Invalid password.")
        End Sub
    End Class

    Public Class PasswordRequiredEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
        Public Property Password As Byte()
    End Class

    Public Class AnnotationEventArgs
        Inherits EventArgs
        Public Property Annotation As PDFAnnotation
        Public Sub New(a As PDFAnnotation)
            Annotation = a
        End Sub
    End Class
    Public Class AfterAnnotationAddEventArgs
        Inherits AnnotationEventArgs
        Public Sub New(a As PDFAnnotation)
            MyBase.New(a)
        End Sub
    End Class
    Public Class AfterAnnotationMoveEventArgs
        Inherits AnnotationEventArgs
        Public Property OldRectangle As PDFRectangle
        Public Sub New(a As PDFAnnotation, old As PDFRectangle)
            MyBase.New(a)
            OldRectangle = old
        End Sub
    End Class
    Public Class AfterAnnotationResizeEventArgs
        Inherits AnnotationEventArgs
        Public Property OldRectangle As PDFRectangle
        Public Sub New(a As PDFAnnotation, old As PDFRectangle)
            MyBase.New(a)
            OldRectangle = old
        End Sub
    End Class
    Public Class AnnotationClickEventArgs
        Inherits AnnotationEventArgs
        Public Sub New(a As PDFAnnotation)
            MyBase.New(a)
        End Sub
    End Class
    Public Class AnnotationContextMenuEventArgs
        Inherits AnnotationEventArgs
        Public Sub New(a As PDFAnnotation)
            MyBase.New(a)
        End Sub
    End Class
    Public Class AnnotationToolTipPopupEventArgs
        Inherits AnnotationEventArgs
        Public Property Cancel As Boolean
        Public Sub New(a As PDFAnnotation)
            MyBase.New(a)
        End Sub
    End Class
    Public Class BeforeAnnotationAddEventArgs
        Inherits AnnotationEventArgs
        Public Property Cancel As Boolean
        Public Sub New(a As PDFAnnotation)
            MyBase.New(a)
        End Sub
    End Class
    Public Class BeforeLinkExecuteEventArgs
        Inherits EventArgs
        Public Property Link As PDFLinkAnnotation
        Public Property Cancel As Boolean
        Public Sub New(l As PDFLinkAnnotation)
            Link = l
        End Sub
    End Class
    Public Class AfterLinkExecuteEventArgs
        Inherits EventArgs
        Public Property Link As PDFLinkAnnotation
        Public Sub New(l As PDFLinkAnnotation)
            Link = l
        End Sub
    End Class
    Public Class AfterTextSelectEventArgs
        Inherits EventArgs
        Public Property TextSelection As Text.PDFTextSelection
        Public Sub New(s As Text.PDFTextSelection)
            TextSelection = s
        End Sub
    End Class
    Public Class PageClickEventArgs
        Inherits EventArgs
        Public Property PageNumber As Integer
        Public Property Location As PDFPoint
        Public Sub New(page As Integer, p As PDFPoint)
            PageNumber = page : Location = p
        End Sub
    End Class

    Public Class PDFTextRun
        Public Property Text As String
        Public Property Bounds As PDFRectangle
    End Class
    Public Class PDFTextRunCollection
        Inherits Collection(Of PDFTextRun)
    End Class
    Public Class PDFSearchTextResult
        Public Property Text As String
        Public Property TextRuns As New PDFTextRunCollection
    End Class
    Public Class PDFSearchTextResultCollection
        Inherits Collection(Of PDFSearchTextResult)
    End Class
    Public Class PDFPageSearchTextResult
        Public Property PageNumber As Integer
        Public Property SearchTextResults As New PDFSearchTextResultCollection
    End Class
    Public Class PDFPageSearchTextResultCollection
        Inherits Collection(Of PDFPageSearchTextResult)
    End Class

    Public Class PDFSecurityManager
        Public Property AllowAccessibilityExtractContent As Boolean = True
        Public Property AllowAssembleDocument As Boolean = True
        Public Property AllowExtractContent As Boolean = True
        Public Property AllowFormsFill As Boolean = True
        Public Property AllowInteractiveEdit As Boolean = True
        Public Property AllowModifyDocument As Boolean = True
        Public Property AllowPrint As Boolean = True
    End Class

End Namespace

Namespace O2S.Components.PDFView4NET.Text
    Public Class PDFTextSelection
        Public Property Text As String
        Public Property PageNumber As Integer
        Public Property TextRuns As New PDFTextRunCollection
    End Class
End Namespace

Namespace O2S.Components.PDFView4NET.Graphics
    Public MustInherit Class PDFDeviceColor
        Friend MustOverride Function ToColor() As Color
    End Class

    Public Class PDFRgbColor
        Inherits PDFDeviceColor
        Public Property R As Byte
        Public Property G As Byte
        Public Property B As Byte
        Public Sub New()
        End Sub
        Public Sub New(r As Byte, g As Byte, b As Byte)
            Me.R = r : Me.G = g : Me.B = b
        End Sub
        Public Sub New(c As Color)
            Me.New(c.R, c.G, c.B)
        End Sub
        Friend Overrides Function ToColor() As Color
            Return Color.FromArgb(R, G, B)
        End Function
    End Class
End Namespace

Namespace O2S.Components.PDFView4NET.Graphics.Fonts
    Public Class TrueTypeFont
        Public Property Name As String
        Public Property Size As Double
        Public Property Bold As Boolean
        Public Property Italic As Boolean
        ''' <summary>
        ''' The embed and subset arguments are ignored in this stub, which only copies the font's
        ''' name, size, bold and italic flags, while PDFView4NET uses them to decide whether the
        ''' font program is embedded in the PDF and whether only the used glyphs are kept.
        ''' </summary>
        Public Sub New(font As Font, embed As Boolean, subset As Boolean)
            Name = font.Name : Size = font.Size : Bold = font.Bold : Italic = font.Italic
        End Sub
    End Class
End Namespace
