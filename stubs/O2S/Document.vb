' Stand-in for O2S PDFView4NET: the document model (document, pages, bookmarks, file attachments).
' Files are read and written by PDFsharp (PdfStore.vb); page text comes from PdfPig.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports O2S.Components.PDFView4NET.Actions
Imports O2S.Components.PDFView4NET.Annotations

Namespace O2S.Components.PDFView4NET

    Public Class PDFDocument
        Inherits Component

        Private _filePath As String
        Private _loading As Boolean
        Friend Bytes As Byte()
        Friend Password As String = ""
        Friend Bookmarks As New List(Of PDFBookmark)
        Friend Generation As Integer
        Friend Event Changed As EventHandler

        Public Event PasswordRequired As EventHandler(Of PasswordRequiredEventArgs)

        Public Property SerialNumber As String
        Public Property DelayedLoadForFileAttachments As Boolean
        Public Property Metadata As Object
        Public Property PageLayout As PDFPageLayout
        Public Property PageMode As PDFPageMode
        Public ReadOnly Property Pages As New PDFPageCollection
        Public ReadOnly Property FileAttachments As New PDFFileAttachmentCollection
        Public Property SecurityManager As PDFSecurityManager

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property PageCount As Integer
            Get
                Return Pages.Count
            End Get
        End Property

        ' Setting the path loads the file; an empty path closes the document.
        Public Property FilePath As String
            Get
                Return _filePath
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Close()
                    _filePath = value
                    Return
                End If
                Load(File.ReadAllBytes(value))
                _filePath = value
            End Set
        End Property

        Public Sub Load(stream As Stream)
            Dim ms As New MemoryStream()
            stream.CopyTo(ms)
            Load(ms.ToArray())
            _filePath = Nothing
        End Sub

        Private Sub Load(data As Byte())
            Dim pw As String = ""
            Do
                Dim st = PdfStore.TryOpen(data, pw)
                If st = PdfStore.OpenResult.Ok Then Exit Do
                If st = PdfStore.OpenResult.BadData Then Throw New IOException("The file is not a readable PDF document.")
                Dim e As New PasswordRequiredEventArgs()
                RaiseEvent PasswordRequired(Me, e)
                If e.Cancel OrElse e.Password Is Nothing Then Throw New InvalidPasswordException()
                Dim npw As String = System.Text.Encoding.UTF8.GetString(e.Password)
                If npw = pw Then Throw New InvalidPasswordException()
                pw = npw
            Loop
            Close()
            Bytes = data
            Password = pw
            Generation += 1
            _loading = True
            Try
                PdfStore.Read(Me)
            Finally
                _loading = False
            End Try
            OnChanged()
        End Sub

        Private _pig As UglyToad.PdfPig.PdfDocument
        Friend Function Pig() As UglyToad.PdfPig.PdfDocument
            If _pig Is Nothing AndAlso Bytes IsNot Nothing Then _pig = UglyToad.PdfPig.PdfDocument.Open(Bytes, New UglyToad.PdfPig.ParsingOptions() With {.Password = Password})
            Return _pig
        End Function

        Public Sub Close()
            If _pig IsNot Nothing Then _pig.Dispose()
            _pig = Nothing
            Pages.Clear()
            FileAttachments.Clear()
            Bookmarks.Clear()
            SecurityManager = Nothing
            Bytes = Nothing
            Generation += 1
            _filePath = Nothing
            OnChanged()
        End Sub

        Public Sub Save(path As String)
            Dim data As Byte() = PdfStore.Write(Me)
            File.WriteAllBytes(path, data)
        End Sub

        Public Sub Save(stream As Stream)
            Dim data As Byte() = PdfStore.Write(Me)
            stream.Write(data, 0, data.Length)
        End Sub

        Friend Sub OnChanged()
            If _loading Then Return
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class PDFPage
        Friend Document As PDFDocument
        Friend Index As Integer
        Friend MediaWidth As Double = 595
        Friend MediaHeight As Double = 842
        Friend OffsetX As Double
        Friend OffsetY As Double
        Private _letters As List(Of PdfText.Glyph)
        Private _rotation As PDFPageRotation
        Public Property Rotation As PDFPageRotation
            Get
                Return _rotation
            End Get
            Set(value As PDFPageRotation)
                _rotation = CType(((CInt(value) Mod 360) + 360) Mod 360, PDFPageRotation)
                If Document IsNot Nothing Then Document.OnChanged()
            End Set
        End Property
        Public ReadOnly Property Annotations As PDFAnnotationCollection

        Friend Sub New(doc As PDFDocument, index As Integer)
            Document = doc : Me.Index = index
            Annotations = New PDFAnnotationCollection(Me)
        End Sub

        Public ReadOnly Property Width As Double
            Get
                Return MediaWidth
            End Get
        End Property
        Public ReadOnly Property Height As Double
            Get
                Return MediaHeight
            End Get
        End Property

        ' The page's letters in page space (PdfPig), read once.
        Friend ReadOnly Property Letters As List(Of PdfText.Glyph)
            Get
                If _letters Is Nothing Then _letters = PdfText.ReadLetters(Me)
                Return _letters
            End Get
        End Property

        Public Function ExtractText() As String
            Return PdfText.PageText(Me)
        End Function
    End Class

    Public Class PDFPageCollection
        Inherits Collection(Of PDFPage)
    End Class

    Public Class PDFAnnotationCollection
        Inherits Collection(Of PDFAnnotation)
        Private ReadOnly _page As PDFPage
        Friend Sub New(page As PDFPage)
            _page = page
        End Sub
        Public Function FindByID(id As String) As PDFAnnotation
            For Each a In Me
                If a.ID = id Then Return a
            Next
            Return Nothing
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As PDFAnnotation)
            item.Page = _page
            MyBase.InsertItem(index, item)
            Notify()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Page = Nothing
            MyBase.RemoveItem(index)
            Notify()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Notify()
        End Sub
        Private Sub Notify()
            If _page.Document IsNot Nothing Then _page.Document.OnChanged()
        End Sub
    End Class

    Public Class PDFPageDestination
        Public Property Page As PDFPage
        Public Property Top As Double = Double.NaN
        Public Sub New()
        End Sub
        Public Sub New(page As PDFPage)
            Me.Page = page
        End Sub
    End Class

    Public Class PDFBookmark
        Public Property Title As String
        Public Property Action As PDFAction
        Public Property DisplayStyle As PDFBookmarkDisplayStyle
        Public Property Color As Color = Color.Black
        Public ReadOnly Property Bookmarks As New List(Of PDFBookmark)
    End Class

    Public Class PDFFileAttachment
        Public Property FileName As String = ""
        Public Property Description As String = ""
        Public Property Data As Byte() = New Byte() {}
        Public Property CreationDate As Date = Date.Now
        Public Property ModDate As Date = Date.Now
        Public ReadOnly Property Size As Integer
            Get
                Return If(Data Is Nothing, 0, Data.Length)
            End Get
        End Property
        Public Sub Save(path As String)
            File.WriteAllBytes(path, Data)
        End Sub
        Public Sub Save(stream As Stream)
            stream.Write(Data, 0, Data.Length)
        End Sub
    End Class

    Public Class PDFFileAttachmentCollection
        Inherits Collection(Of PDFFileAttachment)
        Friend Event Changed As EventHandler
        Protected Overrides Sub InsertItem(index As Integer, item As PDFFileAttachment)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
