' Stand-ins for O2S PDF4NET (new or existing documents, blank pages, go-to bookmarks, owner-password
' security, written by PDFsharp) and O2S PDFRender4NET (page sizes and page pictures for printing).
Imports System.Collections.ObjectModel
Imports PdfSharp.Pdf.IO
Imports SDoc = PdfSharp.Pdf.PdfDocument
Imports SPage = PdfSharp.Pdf.PdfPage
Imports SOutline = PdfSharp.Pdf.PdfOutline

Namespace O2S.Components.PDF4NET

    Public Enum PDFPageSize
        A4 = 0
    End Enum

    Public Class PDFPage
        Friend ReadOnly Inner As SPage
        Friend Sub New(p As SPage)
            Inner = p
        End Sub
        Public WriteOnly Property Size As PDFPageSize
            Set(value As PDFPageSize)
                ' The assigned value is ignored and every page becomes A4 here. In PDF4NET the
                ' chosen page size is applied.
                Inner.Size = PdfSharp.PageSize.A4
            End Set
        End Property
    End Class

    Public Class PDFPageCollection
        Inherits Collection(Of PDFPage)
    End Class

    Public Class PDFPageDestination
        Public Property Page As PDFPage
    End Class

    Public Class PDFBookmark
        Public Property Title As String
        Public Property Color As Graphics.PDFRgbColor
        Public Property DisplayStyle As O2S.Components.PDFView4NET.PDFBookmarkDisplayStyle
        Public Property Action As Actions.PDFGoToAction
    End Class

    Public Class PDFBookmarkCollection
        Inherits Collection(Of PDFBookmark)
    End Class

    Public Class PDFDocument
        Private ReadOnly _doc As SDoc
        Public Property SerialNumber As String
        Public ReadOnly Property Pages As New PDFPageCollection
        Public ReadOnly Property Bookmarks As New PDFBookmarkCollection
        Public Property SecurityManager As Security.PDFSecurityManager

        Public Sub New()
            _doc = New SDoc()
        End Sub
        Public Sub New(path As String)
            _doc = PdfReader.Open(New MemoryStream(File.ReadAllBytes(path)), PdfDocumentOpenMode.Modify)
            For Each p As SPage In _doc.Pages
                Pages.Add(New PDFPage(p))
            Next
        End Sub

        Public Function AddPage() As PDFPage
            Dim p As New PDFPage(_doc.AddPage())
            p.Size = PDFPageSize.A4
            Pages.Add(p)
            Return p
        End Function

        Public Sub Save(path As String)
            For Each b In Bookmarks
                Dim o As New SOutline() With {.Title = b.Title}
                If b.Action IsNot Nothing AndAlso b.Action.Destination IsNot Nothing AndAlso b.Action.Destination.Page IsNot Nothing Then
                    o.DestinationPage = b.Action.Destination.Page.Inner
                End If
                If b.Color IsNot Nothing Then o.TextColor = PdfSharp.Drawing.XColor.FromArgb(b.Color.R, b.Color.G, b.Color.B)
                If b.DisplayStyle = O2S.Components.PDFView4NET.PDFBookmarkDisplayStyle.Bold Then o.Style = PdfSharp.Pdf.PdfOutlineStyle.Bold
                If b.DisplayStyle = O2S.Components.PDFView4NET.PDFBookmarkDisplayStyle.Italic Then o.Style = PdfSharp.Pdf.PdfOutlineStyle.Italic
                _doc.Outlines.Add(o)
            Next
            Bookmarks.Clear()
            Dim sm = SecurityManager
            If sm IsNot Nothing Then
                Dim s = _doc.SecuritySettings
                Dim pw As String = sm.UnicodeOwnerPassword
                If String.IsNullOrEmpty(pw) AndAlso sm.OwnerPassword IsNot Nothing Then pw = System.Text.Encoding.UTF8.GetString(sm.OwnerPassword)
                s.OwnerPassword = pw
                s.PermitPrint = sm.AllowPrint : s.PermitFullQualityPrint = sm.AllowPrint
                s.PermitModifyDocument = sm.AllowModifyDocument
                s.PermitExtractContent = sm.AllowExtractContent
                s.PermitAnnotations = sm.AllowInteractiveEdit
                s.PermitFormsFill = sm.AllowFormsFill
                ' AllowAccessibilityExtractContent is not passed to PDFsharp here, so that
                ' permission keeps PDFsharp's default. PDF4NET writes it along with the other
                ' permissions.
                s.PermitAssembleDocument = sm.AllowAssembleDocument
            End If
            Dim ms As New MemoryStream()
            _doc.Save(ms, False)
            File.WriteAllBytes(path, ms.ToArray())
        End Sub
    End Class

End Namespace

Namespace O2S.Components.PDF4NET.Actions
    Public Class PDFGoToAction
        Public Property Destination As PDFPageDestination
    End Class
End Namespace

Namespace O2S.Components.PDF4NET.Graphics
    Public Class PDFRgbColor
        Public Property R As Byte
        Public Property G As Byte
        Public Property B As Byte
        Public Sub New(c As Color)
            R = c.R : G = c.G : B = c.B
        End Sub
    End Class
End Namespace

Namespace O2S.Components.PDF4NET.Security
    Public Class PDFSecurityManager
        Public Property AllowAccessibilityExtractContent As Boolean = True
        Public Property AllowAssembleDocument As Boolean = True
        Public Property AllowExtractContent As Boolean = True
        Public Property AllowFormsFill As Boolean = True
        Public Property AllowInteractiveEdit As Boolean = True
        Public Property AllowModifyDocument As Boolean = True
        Public Property AllowPrint As Boolean = True
        Public Property OwnerPassword As Byte()
        Public Property UnicodeOwnerPassword As String
    End Class
End Namespace

Namespace O2S.Components.PDFRender4NET

    Public Class PDFSize
        Public Property Width As Integer
        Public Property Height As Integer
    End Class

    ' Renders the plain page picture of the PDFView4NET stand-in, one point to one device unit.
    Public Class PDFFile
        Implements IDisposable
        Private ReadOnly _doc As New O2S.Components.PDFView4NET.PDFDocument()
        Public Property SerialNumber As String

        Public Shared Function Open(stream As Stream) As PDFFile
            If stream.CanSeek Then stream.Position = 0
            Dim f As New PDFFile()
            f._doc.Load(stream)
            Return f
        End Function

        Public ReadOnly Property PageCount As Integer
            Get
                Return _doc.PageCount
            End Get
        End Property

        Public Function GetPageSize(page As Integer) As PDFSize
            Dim x As New O2S.Components.PDFView4NET.PageXform(_doc.Pages(page), 1, 0, 0)
            Return New PDFSize With {.Width = CInt(x.Width), .Height = CInt(x.Height)}
        End Function

        Public Sub RenderPage(page As Integer, g As Drawing.Graphics, x As Double, y As Double)
            O2S.Components.PDFView4NET.Painter.DrawPage(g, _doc.Pages(page), 1, x, y, True)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _doc.Close()
        End Sub
    End Class

End Namespace
