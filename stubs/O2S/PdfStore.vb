' Stand-in for O2S PDFView4NET: reading and writing the model in PDF files, handed to PDFsharp.
Imports System.Globalization
Imports O2S.Components.PDFView4NET.Actions
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Graphics
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Advanced
Imports PdfSharp.Pdf.IO
Imports SDoc = PdfSharp.Pdf.PdfDocument
Imports SPage = PdfSharp.Pdf.PdfPage

Namespace O2S.Components.PDFView4NET

    Friend Module PdfStore

        Friend Enum OpenResult
            Ok
            NeedPassword
            BadData
        End Enum

        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Friend Function Open(data As Byte(), pw As String, mode As PdfDocumentOpenMode) As SDoc
            Return PdfReader.Open(New MemoryStream(data), pw, mode)
        End Function

        Friend Function TryOpen(data As Byte(), pw As String) As OpenResult
            Try
                Open(data, pw, PdfDocumentOpenMode.Import).Dispose()
                Return OpenResult.Ok
            Catch ex As Exception
                Dim head As String = System.Text.Encoding.ASCII.GetString(data, 0, Math.Min(data.Length, 8))
                If Not head.StartsWith("%PDF") Then Return OpenResult.BadData
                Return If(System.Text.Encoding.ASCII.GetString(data).Contains("/Encrypt"), OpenResult.NeedPassword, OpenResult.BadData)
            End Try
        End Function

        ' ---- reading ----

        Friend Sub Read(doc As PDFDocument)
            Using pd = Open(doc.Bytes, doc.Password, PdfDocumentOpenMode.Import)
                For i As Integer = 0 To pd.PageCount - 1
                    Dim p = pd.Pages(i)
                    Dim pg As New PDFPage(doc, i)
                    Dim box = p.Elements.GetArray("/MediaBox")
                    If box Is Nothing Then
                        pg.MediaWidth = p.Width.Point : pg.MediaHeight = p.Height.Point
                    Else
                        pg.OffsetX = Math.Min(box.Elements.GetReal(0), box.Elements.GetReal(2))
                        pg.OffsetY = Math.Min(box.Elements.GetReal(1), box.Elements.GetReal(3))
                        pg.MediaWidth = Math.Abs(box.Elements.GetReal(2) - box.Elements.GetReal(0))
                        pg.MediaHeight = Math.Abs(box.Elements.GetReal(3) - box.Elements.GetReal(1))
                    End If
                    pg.Rotation = CType(((p.Elements.GetInteger("/Rotate") Mod 360) + 360) Mod 360, PDFPageRotation)
                    doc.Pages.Add(pg)
                Next
                For i As Integer = 0 To pd.PageCount - 1
                    Dim annots = pd.Pages(i).Elements.GetArray("/Annots")
                    If annots Is Nothing Then Continue For
                    For k As Integer = 0 To annots.Elements.Count - 1
                        Dim a = ReadAnnotation(annots.Elements.GetDictionary(k), pd, doc)
                        If a IsNot Nothing Then doc.Pages(i).Annotations.Add(a)
                    Next
                Next
                Dim ol = pd.Internals.Catalog.Elements.GetDictionary("/Outlines")
                If ol IsNot Nothing Then ReadOutlines(ol.Elements.GetDictionary("/First"), doc.Bookmarks, pd, doc)
                Dim names = pd.Internals.Catalog.Elements.GetDictionary("/Names")
                If names IsNot Nothing Then ReadNameTree(names.Elements.GetDictionary("/EmbeddedFiles"), doc)
                If System.Text.Encoding.ASCII.GetString(doc.Bytes).Contains("/Encrypt") Then
                    Dim s = pd.SecuritySettings
                    doc.SecurityManager = New PDFSecurityManager With {
                        .AllowPrint = s.PermitPrint, .AllowModifyDocument = s.PermitModifyDocument,
                        .AllowExtractContent = s.PermitExtractContent, .AllowInteractiveEdit = s.PermitAnnotations,
                        .AllowFormsFill = s.PermitFormsFill, .AllowAccessibilityExtractContent = s.PermitExtractContent,
                        .AllowAssembleDocument = s.PermitAssembleDocument}
                End If
            End Using
        End Sub

        Private Function PageIndex(pd As SDoc, item As PdfItem) As Integer
            Dim r = TryCast(item, PdfReference)
            If r Is Nothing Then Return -1
            For i As Integer = 0 To pd.PageCount - 1
                If pd.Pages(i).Reference IsNot Nothing AndAlso pd.Pages(i).Reference.ObjectID = r.ObjectID Then Return i
            Next
            Return -1
        End Function

        Private Function ReadDestination(dest As PdfArray, pd As SDoc, doc As PDFDocument) As PDFPageDestination
            If dest Is Nothing OrElse dest.Elements.Count = 0 Then Return Nothing
            Dim i = PageIndex(pd, dest.Elements(0))
            If i < 0 Then Return Nothing
            Return New PDFPageDestination(doc.Pages(i))
        End Function

        Private Function ReadAction(d As PdfDictionary, pd As SDoc, doc As PDFDocument) As PDFAction
            Dim a = d.Elements.GetDictionary("/A")
            If a IsNot Nothing Then
                ' Only URI and GoTo actions are read. Any other kind, such as Launch, Named or
                ' JavaScript, comes back as no action here, while PDFView4NET models further
                ' action types.
                Select Case a.Elements.GetName("/S")
                    Case "/URI" : Return New PDFUriAction(a.Elements.GetString("/URI"))
                    Case "/GoTo"
                        Dim dst = ReadDestination(a.Elements.GetArray("/D"), pd, doc)
                        If dst IsNot Nothing Then Return New PDFGoToAction(dst)
                End Select
                Return Nothing
            End If
            Dim dd = ReadDestination(d.Elements.GetArray("/Dest"), pd, doc)
            Return If(dd Is Nothing, Nothing, New PDFGoToAction(dd))
        End Function

        Private Sub ReadOutlines(d As PdfDictionary, list As List(Of PDFBookmark), pd As SDoc, doc As PDFDocument)
            Dim guard As Integer = 0
            While d IsNot Nothing AndAlso guard < 10000
                guard += 1
                Dim b As New PDFBookmark With {.Title = d.Elements.GetString("/Title"), .Action = ReadAction(d, pd, doc)}
                Dim f = d.Elements.GetInteger("/F")
                ' Only the bold bit (2) of /F is read, so outline items marked italic (bit 1) come
                ' back Regular. PDFView4NET also reports the Italic style.
                b.DisplayStyle = CType(If((f And 2) <> 0, PDFBookmarkDisplayStyle.Bold, PDFBookmarkDisplayStyle.Regular), PDFBookmarkDisplayStyle)
                Dim c = ReadColor(d.Elements.GetArray("/C"))
                If c IsNot Nothing Then b.Color = c.ToColor()
                list.Add(b)
                ReadOutlines(d.Elements.GetDictionary("/First"), b.Bookmarks, pd, doc)
                d = d.Elements.GetDictionary("/Next")
            End While
        End Sub

        Private Sub ReadNameTree(node As PdfDictionary, doc As PDFDocument)
            If node Is Nothing Then Return
            Dim kids = node.Elements.GetArray("/Kids")
            If kids IsNot Nothing Then
                For i As Integer = 0 To kids.Elements.Count - 1
                    ReadNameTree(kids.Elements.GetDictionary(i), doc)
                Next
            End If
            Dim nm = node.Elements.GetArray("/Names")
            If nm Is Nothing Then Return
            For i As Integer = 1 To nm.Elements.Count - 1 Step 2
                Dim fa = ReadFileSpec(nm.Elements.GetDictionary(i))
                If fa IsNot Nothing Then doc.FileAttachments.Add(fa)
            Next
        End Sub

        Private Function ReadFileSpec(fs As PdfDictionary) As PDFFileAttachment
            If fs Is Nothing Then Return Nothing
            Dim fa As New PDFFileAttachment()
            fa.FileName = fs.Elements.GetString("/UF")
            If fa.FileName = "" Then fa.FileName = fs.Elements.GetString("/F")
            fa.Description = fs.Elements.GetString("/Desc")
            Dim ef = fs.Elements.GetDictionary("/EF")
            Dim st = If(ef Is Nothing, Nothing, ef.Elements.GetDictionary("/F"))
            If st IsNot Nothing AndAlso st.Stream IsNot Nothing Then
                fa.Data = st.Stream.UnfilteredValue
                Dim prm = st.Elements.GetDictionary("/Params")
                If prm IsNot Nothing Then
                    fa.CreationDate = ReadDate(prm, "/CreationDate", fa.CreationDate)
                    fa.ModDate = ReadDate(prm, "/ModDate", fa.ModDate)
                End If
            End If
            Return fa
        End Function

        Private Function ReadDate(d As PdfDictionary, key As String, def As Date) As Date
            Dim s As String = d.Elements.GetString(key)
            If s.StartsWith("D:") Then s = s.Substring(2)
            If s.Length >= 14 Then
                Dim r As Date = def
                If Date.TryParseExact(s.Substring(0, 14), "yyyyMMddHHmmss", Inv, DateTimeStyles.None, r) Then Return r
            End If
            Return def
        End Function

        ' Gray, RGB or CMYK components.
        Private Function ReadColor(arr As PdfArray) As PDFRgbColor
            If arr Is Nothing OrElse arr.Elements.Count = 0 OrElse arr.Elements.Count = 2 Then Return Nothing
            Dim v = ReadNumbers(arr).Select(Function(x) Math.Max(0, Math.Min(1, x))).ToArray()
            If v.Length = 1 Then v = {v(0), v(0), v(0)}
            If v.Length = 4 Then v = {(1 - v(0)) * (1 - v(3)), (1 - v(1)) * (1 - v(3)), (1 - v(2)) * (1 - v(3))}
            Return New PDFRgbColor(CByte(Math.Round(v(0) * 255)), CByte(Math.Round(v(1) * 255)), CByte(Math.Round(v(2) * 255)))
        End Function

        Private Function ReadNumbers(arr As PdfArray) As Double()
            If arr Is Nothing Then Return New Double() {}
            Dim r(arr.Elements.Count - 1) As Double
            For i As Integer = 0 To r.Length - 1
                r(i) = arr.Elements.GetReal(i)
            Next
            Return r
        End Function

        Private Function BorderWidth(d As PdfDictionary) As Double
            Dim bs = d.Elements.GetDictionary("/BS")
            If bs IsNot Nothing AndAlso bs.Elements.ContainsKey("/W") Then Return bs.Elements.GetReal("/W")
            Dim b = d.Elements.GetArray("/Border")
            If b IsNot Nothing AndAlso b.Elements.Count >= 3 Then Return b.Elements.GetReal(2)
            Return 1
        End Function

        Private Function ReadAnnotation(d As PdfDictionary, pd As SDoc, doc As PDFDocument) As PDFAnnotation
            If d Is Nothing Then Return Nothing
            Dim a As PDFAnnotation
            Select Case d.Elements.GetName("/Subtype")
                Case "/Square" : a = New PDFRectangleAnnotation()
                Case "/Circle" : a = New PDFEllipseAnnotation()
                Case "/Ink" : a = New PDFInkAnnotation()
                Case "/Line" : a = New PDFLineAnnotation()
                Case "/Highlight" : a = New PDFHighlightAnnotation()
                Case "/Underline" : a = New PDFUnderlineAnnotation()
                Case "/StrikeOut" : a = New PDFStrikeOutAnnotation()
                Case "/Squiggly" : a = New PDFSquigglyAnnotation()
                Case "/Text" : a = New PDFTextAnnotation()
                Case "/FreeText" : a = New PDFFreeTextAnnotation()
                Case "/Stamp" : a = New PDFStampAnnotation()
                Case "/FileAttachment" : a = New PDFFileAttachmentAnnotation()
                Case "/Link" : a = New PDFLinkAnnotation()
                ' Subtypes outside this list, such as Polygon, PolyLine, Caret or Widget, are
                ' dropped here. PDFView4NET loads more annotation kinds.
                Case Else : Return Nothing
            End Select
            Dim r = ReadNumbers(d.Elements.GetArray("/Rect"))
            If r.Length = 4 Then a.PDFRectangle = New PDFRectangle(r(0), r(1), r(2), r(3))
            a.Contents = d.Elements.GetString("/Contents")
            a.Author = d.Elements.GetString("/T")
            a.Subject = d.Elements.GetString("/Subj")
            If d.Elements.ContainsKey("/NM") Then a.ID = d.Elements.GetString("/NM")
            a.CreationDate = ReadDate(d, "/CreationDate", a.CreationDate)
            a.ModifiedDate = ReadDate(d, "/M", a.ModifiedDate)
            If d.Elements.ContainsKey("/C") Then a.ColorValue = ReadColor(d.Elements.GetArray("/C"))
            If d.Elements.ContainsKey("/CA") Then a.Opacity = d.Elements.GetReal("/CA")
            a.Flags = CType(d.Elements.GetInteger("/F"), PDFAnnotationFlags)
            a.Rotation = CType(d.Elements.GetInteger("/Rotate"), PDFRotationMode)
            Select Case a.Type
                Case PDFAnnotationType.Square, PDFAnnotationType.Circle
                    Dim s = CType(a, PDFSCAnnotation)
                    s.BorderWidth = BorderWidth(d)
                    s.InteriorColor = ReadColor(d.Elements.GetArray("/IC"))
                Case PDFAnnotationType.Ink
                    Dim ink = CType(a, PDFInkAnnotation)
                    ink.InkWidth = BorderWidth(d)
                    Dim lst = d.Elements.GetArray("/InkList")
                    If lst IsNot Nothing Then
                        For i As Integer = 0 To lst.Elements.Count - 1
                            ink.Points.Add(ReadNumbers(lst.Elements.GetArray(i)))
                        Next
                    End If
                Case PDFAnnotationType.Line
                    Dim ln = CType(a, PDFLineAnnotation)
                    Dim l = ReadNumbers(d.Elements.GetArray("/L"))
                    If l.Length = 4 Then ln.SetLinePoints(New PDFPoint(l(0), l(1)), New PDFPoint(l(2), l(3)))
                    ln.LineWidth = BorderWidth(d)
                    ln.InteriorColor = ReadColor(d.Elements.GetArray("/IC"))
                    Dim le = d.Elements.GetArray("/LE")
                    If le IsNot Nothing AndAlso le.Elements.Count = 2 Then
                        ln.BeginLineStyle = ParseEnum(Of PDFLineEndingStyle)(le.Elements.GetName(0))
                        ln.EndLineStyle = ParseEnum(Of PDFLineEndingStyle)(le.Elements.GetName(1))
                    End If
                    If d.Elements.ContainsKey("/LineDirection") Then ln.LineDirection = d.Elements.GetString("/LineDirection")
                Case PDFAnnotationType.Highlight, PDFAnnotationType.Underline, PDFAnnotationType.StrikeOut, PDFAnnotationType.Squiggly
                    CType(a, PDFTextMarkupAnnotation).QuadPoints = ReadNumbers(d.Elements.GetArray("/QuadPoints"))
                Case PDFAnnotationType.Text
                    Dim t = CType(a, PDFTextAnnotation)
                    t.IconName = d.Elements.GetName("/Name").TrimStart("/"c)
                    t.Icon = ParseEnum(Of PDFTextAnnotationIcon)(t.IconName)
                    t.State = ParseEnum(Of PDFTextAnnotationState)(d.Elements.GetString("/State"))
                Case PDFAnnotationType.FreeText
                    Dim ft = CType(a, PDFFreeTextAnnotation)
                    ft.BorderWidth = BorderWidth(d)
                    ft.BorderColor = ReadColor(d.Elements.GetArray("/BorderColor"))
                    Dim tc = ReadColor(d.Elements.GetArray("/TextColor"))
                    If tc IsNot Nothing Then ft.TextColor = tc
                    If d.Elements.ContainsKey("/FontName") Then
                        ' /FontName and /FontSize are keys that only this store writes. A FreeText
                        ' annotation from another producer therefore keeps no font here, because
                        ' its /DA string is never parsed.
                        ft.Font = New Fonts.TrueTypeFont(SystemFonts.DefaultFont, False, False) With {
                            .Name = d.Elements.GetString("/FontName"), .Size = d.Elements.GetReal("/FontSize")}
                    End If
                Case PDFAnnotationType.Stamp
                    Dim st = CType(a, PDFStampAnnotation)
                    Dim nm As String = If(d.Elements.ContainsKey("/IconName"), d.Elements.GetString("/IconName"), d.Elements.GetName("/Name").TrimStart("/"c))
                    st.Icon = If(d.Elements.ContainsKey("/Icon"), CType(d.Elements.GetInteger("/Icon"), PDFStampAnnotationIcon), ParseEnum(Of PDFStampAnnotationIcon)(nm))
                    st.IconName = nm
                    Dim img = d.Elements.GetDictionary("/ImageData")
                    If img IsNot Nothing AndAlso img.Stream IsNot Nothing Then
                        st.Appearance = New PDFImageAppearance(New Bitmap(New MemoryStream(img.Stream.UnfilteredValue)))
                    End If
                Case PDFAnnotationType.FileAttachment
                    Dim fa = CType(a, PDFFileAttachmentAnnotation)
                    fa.Icon = ParseEnum(Of PDFFileAttachmentAnnotationIcon)(d.Elements.GetName("/Name").TrimStart("/"c))
                    Dim f = ReadFileSpec(d.Elements.GetDictionary("/FS"))
                    If f IsNot Nothing Then
                        fa.FileName = f.FileName : fa.Description = f.Description : fa.Data = f.Data
                    End If
                Case PDFAnnotationType.Link
                    Dim lk = CType(a, PDFLinkAnnotation)
                    lk.BorderWidth = BorderWidth(d)
                    lk.Action = ReadAction(d, pd, doc)
                    If Not d.Elements.ContainsKey("/C") Then lk.Color = Nothing
            End Select
            Return a
        End Function

        Private Function ParseEnum(Of T As Structure)(name As String) As T
            Dim r As T = Nothing
            If name IsNot Nothing Then [Enum].TryParse(name.TrimStart("/"c), True, r)
            Return r
        End Function

        ' ---- writing ----

        ' A copy opened without the owner password cannot be modified: its pages go into a new file.
        Private Function OpenForWrite(doc As PDFDocument) As SDoc
            Try
                Return Open(doc.Bytes, doc.Password, PdfDocumentOpenMode.Modify)
            Catch ex As PdfReaderException
                Dim src = Open(doc.Bytes, doc.Password, PdfDocumentOpenMode.Import)
                Dim pd As New SDoc()
                For Each p As SPage In src.Pages
                    pd.AddPage(p)
                Next
                Return pd
            End Try
        End Function

        Friend Function Write(doc As PDFDocument) As Byte()
            Using pd = OpenForWrite(doc)
                For i As Integer = 0 To Math.Min(pd.PageCount, doc.Pages.Count) - 1
                    Dim p = pd.Pages(i)
                    Dim pg = doc.Pages(i)
                    p.Elements.SetInteger("/Rotate", CInt(pg.Rotation))
                    Dim arr As New PdfArray(pd)
                    Dim old = p.Elements.GetArray("/Annots")
                    If old IsNot Nothing Then
                        For k As Integer = 0 To old.Elements.Count - 1
                            Dim od = old.Elements.GetDictionary(k)
                            If od Is Nothing Then Continue For
                            Select Case od.Elements.GetName("/Subtype")
                                Case "/Square", "/Circle", "/Ink", "/Line", "/Highlight", "/Underline", "/StrikeOut", "/Squiggly",
                                     "/Text", "/FreeText", "/Stamp", "/FileAttachment", "/Link", "/Popup"
                                Case Else : arr.Elements.Add(old.Elements(k))
                            End Select
                        Next
                    End If
                    For Each a In pg.Annotations
                        Dim d = WriteAnnotation(a, pd, p)
                        pd.Internals.AddObject(d)
                        arr.Elements.Add(d.Reference)
                    Next
                    p.Elements("/Annots") = arr
                Next
                WriteAttachments(doc, pd)
                Dim ms As New MemoryStream()
                pd.Save(ms, False)
                Return ms.ToArray()
            End Using
        End Function

        Private Function Str(s As String) As PdfString
            Return New PdfString(If(s, ""), PdfStringEncoding.Unicode)
        End Function

        Private Function Nums(pd As SDoc, ParamArray v As Double()) As PdfArray
            Dim a As New PdfArray(pd)
            For Each x In v
                a.Elements.Add(New PdfReal(x))
            Next
            Return a
        End Function

        Private Function ColorArray(pd As SDoc, c As PDFDeviceColor) As PdfArray
            Dim k = c.ToColor()
            Return Nums(pd, k.R / 255.0, k.G / 255.0, k.B / 255.0)
        End Function

        Private Function PdfDate(d As Date) As PdfString
            Return New PdfString("D:" & d.ToString("yyyyMMddHHmmss", Inv))
        End Function

        Private Function BorderStyle(pd As SDoc, w As Double) As PdfDictionary
            Dim bs As New PdfDictionary(pd)
            bs.Elements.SetReal("/W", w)
            bs.Elements.SetName("/S", "/S")
            Return bs
        End Function

        Private Function FileSpec(pd As SDoc, name As String, desc As String, data As Byte(), created As Date, modified As Date) As PdfDictionary
            Dim ef As New PdfDictionary(pd)
            ef.Elements.SetName("/Type", "/EmbeddedFile")
            Dim prm As New PdfDictionary(pd)
            prm.Elements.SetInteger("/Size", If(data Is Nothing, 0, data.Length))
            prm.Elements("/CreationDate") = PdfDate(created)
            prm.Elements("/ModDate") = PdfDate(modified)
            ef.Elements("/Params") = prm
            ef.CreateStream(If(data, New Byte() {}))
            pd.Internals.AddObject(ef)
            Dim efd As New PdfDictionary(pd)
            efd.Elements("/F") = ef.Reference
            Dim fs As New PdfDictionary(pd)
            fs.Elements.SetName("/Type", "/Filespec")
            fs.Elements("/F") = Str(name)
            fs.Elements("/UF") = Str(name)
            fs.Elements("/Desc") = Str(desc)
            fs.Elements("/EF") = efd
            pd.Internals.AddObject(fs)
            Return fs
        End Function

        Private Sub WriteAttachments(doc As PDFDocument, pd As SDoc)
            Dim cat = pd.Internals.Catalog
            Dim names = cat.Elements.GetDictionary("/Names")
            If names Is Nothing Then
                If doc.FileAttachments.Count = 0 Then Return
                names = New PdfDictionary(pd)
                cat.Elements("/Names") = names
            End If
            Dim arr As New PdfArray(pd)
            Dim n As Integer = 0
            For Each fa In doc.FileAttachments
                n += 1
                arr.Elements.Add(Str(n.ToString("D4") & " " & fa.FileName))
                arr.Elements.Add(FileSpec(pd, fa.FileName, fa.Description, fa.Data, fa.CreationDate, fa.ModDate).Reference)
            Next
            Dim tree As New PdfDictionary(pd)
            tree.Elements("/Names") = arr
            names.Elements("/EmbeddedFiles") = tree
        End Sub

        Private Function WriteAnnotation(a As PDFAnnotation, pd As SDoc, page As SPage) As PdfDictionary
            ' No appearance stream (/AP) is written for any annotation type, and /DA always names
            ' Helv whatever the font. PDFView4NET generates appearances, so other viewers may draw
            ' these annotations differently or not at all.
            Dim d As New PdfDictionary(pd)
            Dim e = d.Elements
            Dim r = a.PDFRectangle
            e.SetName("/Type", "/Annot")
            e.SetName("/Subtype", "/" & SubtypeName(a.Type))
            e("/Rect") = Nums(pd, r.LLX, r.LLY, r.URX, r.URY)
            e("/P") = page.Reference
            e("/Contents") = Str(a.Contents)
            e("/T") = Str(a.Author)
            e("/Subj") = Str(a.Subject)
            e("/NM") = Str(a.ID)
            e("/CreationDate") = PdfDate(a.CreationDate)
            e("/M") = PdfDate(a.ModifiedDate)
            If a.ColorValue IsNot Nothing Then e("/C") = ColorArray(pd, a.ColorValue)
            e.SetReal("/CA", a.Alpha / 255.0)
            e.SetInteger("/F", CInt(a.Flags))
            If a.Rotation <> 0 Then e.SetInteger("/Rotate", CInt(a.Rotation))
            Select Case True
                Case TypeOf a Is PDFSCAnnotation
                    Dim s = CType(a, PDFSCAnnotation)
                    e("/BS") = BorderStyle(pd, s.BorderWidth)
                    If s.InteriorColor IsNot Nothing Then e("/IC") = ColorArray(pd, s.InteriorColor)
                Case TypeOf a Is PDFInkAnnotation
                    Dim ink = CType(a, PDFInkAnnotation)
                    e("/BS") = BorderStyle(pd, ink.InkWidth)
                    Dim lst As New PdfArray(pd)
                    For Each s In ink.Points
                        lst.Elements.Add(Nums(pd, s))
                    Next
                    e("/InkList") = lst
                Case TypeOf a Is PDFLineAnnotation
                    Dim ln = CType(a, PDFLineAnnotation)
                    e("/L") = Nums(pd, ln.StartPoint.X, ln.StartPoint.Y, ln.EndPoint.X, ln.EndPoint.Y)
                    e("/BS") = BorderStyle(pd, ln.LineWidth)
                    If ln.InteriorColor IsNot Nothing Then e("/IC") = ColorArray(pd, ln.InteriorColor)
                    Dim le As New PdfArray(pd)
                    le.Elements.Add(New PdfName("/" & ln.BeginLineStyle.ToString()))
                    le.Elements.Add(New PdfName("/" & ln.EndLineStyle.ToString()))
                    e("/LE") = le
                    If ln.LineDirection IsNot Nothing Then e("/LineDirection") = Str(ln.LineDirection)
                Case TypeOf a Is PDFTextMarkupAnnotation
                    e("/QuadPoints") = Nums(pd, CType(a, PDFTextMarkupAnnotation).QuadPoints)
                Case TypeOf a Is PDFTextAnnotation
                    Dim t = CType(a, PDFTextAnnotation)
                    e.SetName("/Name", "/" & If(String.IsNullOrEmpty(t.IconName), t.Icon.ToString(), SafeName(t.IconName)))
                    If t.State <> PDFTextAnnotationState.None Then e("/State") = Str(t.State.ToString())
                Case TypeOf a Is PDFFreeTextAnnotation
                    Dim ft = CType(a, PDFFreeTextAnnotation)
                    e("/BS") = BorderStyle(pd, ft.BorderWidth)
                    If ft.BorderColor IsNot Nothing Then e("/BorderColor") = ColorArray(pd, ft.BorderColor)
                    If ft.TextColor IsNot Nothing Then e("/TextColor") = ColorArray(pd, ft.TextColor)
                    Dim tc = If(ft.TextColor Is Nothing, Color.Black, ft.TextColor.ToColor())
                    Dim size As Double = If(ft.Font Is Nothing, 10, ft.Font.Size)
                    e("/DA") = New PdfString(String.Format(Inv, "/Helv {0:0.##} Tf {1:0.###} {2:0.###} {3:0.###} rg", size, tc.R / 255.0, tc.G / 255.0, tc.B / 255.0))
                    If ft.Font IsNot Nothing Then
                        e("/FontName") = Str(ft.Font.Name)
                        e.SetReal("/FontSize", ft.Font.Size)
                    End If
                Case TypeOf a Is PDFStampAnnotation
                    Dim st = CType(a, PDFStampAnnotation)
                    e.SetName("/Name", "/" & SafeName(If(String.IsNullOrEmpty(st.IconName), st.Icon.ToString(), st.IconName)))
                    e("/IconName") = Str(st.IconName)
                    e.SetInteger("/Icon", CInt(st.Icon))
                    Dim ia = TryCast(st.Appearance, PDFImageAppearance)
                    If ia IsNot Nothing AndAlso ia.Image IsNot Nothing Then
                        Dim ms As New MemoryStream()
                        ia.Image.Save(ms, Imaging.ImageFormat.Png)
                        Dim img As New PdfDictionary(pd)
                        img.CreateStream(ms.ToArray())
                        pd.Internals.AddObject(img)
                        ' The stamp bitmap is saved as PNG in a private /ImageData stream rather
                        ' than as the stamp's appearance. Only this store reads it back, and
                        ' viewers that follow the PDF standard will not show the picture.
                        e("/ImageData") = img.Reference
                    End If
                Case TypeOf a Is PDFFileAttachmentAnnotation
                    Dim fa = CType(a, PDFFileAttachmentAnnotation)
                    e.SetName("/Name", "/" & fa.Icon.ToString())
                    e("/FS") = FileSpec(pd, fa.FileName, fa.Description, fa.Data, fa.CreationDate, fa.ModifiedDate).Reference
                Case TypeOf a Is PDFLinkAnnotation
                    Dim lk = CType(a, PDFLinkAnnotation)
                    e("/Border") = Nums(pd, 0, 0, lk.BorderWidth)
                    Dim act As New PdfDictionary(pd)
                    If TypeOf lk.Action Is PDFUriAction Then
                        act.Elements.SetName("/S", "/URI")
                        act.Elements("/URI") = New PdfString(If(CType(lk.Action, PDFUriAction).URI, ""))
                        e("/A") = act
                    ElseIf TypeOf lk.Action Is PDFGoToAction Then
                        Dim dst = CType(lk.Action, PDFGoToAction).Destination
                        If dst IsNot Nothing AndAlso dst.Page IsNot Nothing AndAlso dst.Page.Index < pd.PageCount Then
                            act.Elements.SetName("/S", "/GoTo")
                            Dim da As New PdfArray(pd)
                            da.Elements.Add(pd.Pages(dst.Page.Index).Reference)
                            da.Elements.Add(New PdfName("/Fit"))
                            act.Elements("/D") = da
                            e("/A") = act
                        End If
                    End If
            End Select
            Return d
        End Function

        Private Function SafeName(s As String) As String
            Dim sb As New System.Text.StringBuilder()
            For Each ch In s
                If Char.IsLetterOrDigit(ch) AndAlso AscW(ch) < 128 Then sb.Append(ch)
            Next
            Return If(sb.Length = 0, "Custom", sb.ToString())
        End Function

        Friend Function SubtypeName(t As PDFAnnotationType) As String
            Select Case t
                Case PDFAnnotationType.Square : Return "Square"
                Case PDFAnnotationType.Circle : Return "Circle"
                Case PDFAnnotationType.Ink : Return "Ink"
                Case PDFAnnotationType.Line : Return "Line"
                Case PDFAnnotationType.Highlight : Return "Highlight"
                Case PDFAnnotationType.Underline : Return "Underline"
                Case PDFAnnotationType.StrikeOut : Return "StrikeOut"
                Case PDFAnnotationType.Squiggly : Return "Squiggly"
                Case PDFAnnotationType.Text : Return "Text"
                Case PDFAnnotationType.FreeText : Return "FreeText"
                Case PDFAnnotationType.Stamp : Return "Stamp"
                Case PDFAnnotationType.FileAttachment : Return "FileAttachment"
                Case Else : Return "Link"
            End Select
        End Function

    End Module

End Namespace
