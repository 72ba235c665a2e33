Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Rendering
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Graphics
Imports System.Drawing
Partial Public Class Form1

    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Applies a remote edit to an existing text annotation. The payload fields are: 0 author, 1-4
    ''' rectangle, 5 color, 6 icon, 7 icon name, 8 opacity, 9 subject, 10 contents, 11 document file
    ''' name, 12 page number, and an optional key at 13. The annotation is found by key or by
    ''' position, as in the file-attachment handler.
    ''' </summary>
    Private Sub Process_Annotation_Text_Modify(newForm As FormDocument, str_val() As String)
        Dim xml_string As String
        Dim my_annobj As PDFTextAnnotation
        ' The room and group filters run first; an empty group field reaches every group.
        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If str_val(3) <> "" And str_val(3) <> g_group Then
            Exit Sub
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        xml_string = str_val(1)
        Dim delimitter As String = Chr(1)
        Dim split_string() As String
        Dim ch As Char = delimitter

        split_string = xml_string.Split(ch)
        my_annobj = Nothing
        ' The newForm argument is replaced by the document that matches field 11; Nothing means no
        ' open file has that name.
        newForm = change_ActiveDocuemnt(split_string(11))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Exit Sub
        End If
        change_PageNumber(newForm, split_string(12))
        ' This must be set before findAnnotation, which compares Author against g_adminname.
        g_adminname = DecodeBase64(split_string(0))
        ' With a key, the lookup goes through ha_annotation_indexid. An unknown key leaves
        ' my_annobj as Nothing, so the message is ignored.
        If split_string.Length > 13 Then
            If newForm.ha_annotation_indexid.ContainsKey(split_string(13)) Then
                my_annobj = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(newForm.ha_annotation_indexid.Item(split_string(13)))
            End If
        Else
            ' CDbl converts using the current culture, so sender and receiver must agree on the
            ' decimal separator.
            my_annobj = findAnnotation(newForm, CDbl(split_string(1)), CDbl(split_string(2)), CDbl(split_string(3)), CDbl(split_string(4)), PDFAnnotationType.Text)
        End If
        If Not my_annobj Is Nothing Then
            newForm.PdfPageView1.BeginContentUpdate()
            ' An empty color keeps the existing color; all other fields are overwritten
            ' unconditionally.
            If split_string(5) <> "" Then
                my_annobj.Color = ColorToRGB(split_string(5))
            End If

            my_annobj.Icon = split_string(6)
            my_annobj.IconName = split_string(7)
            my_annobj.Opacity = split_string(8)
            my_annobj.Subject = DecodeBase64(split_string(9))
            my_annobj.Contents = DecodeBase64(split_string(10))
            ' ModifiedDate is the local time of receipt.
            my_annobj.ModifiedDate = Now
            newForm.PdfPageView1.EndContentUpdate()
            Call Document_Change(True, newForm)
            newForm.admin_annotation = True
        End If
    End Sub

    ''' <summary>
    ''' Creates a free-text annotation from a remote message. The text is drawn into a bitmap that
    ''' becomes the image appearance of a PDFStampAnnotation with IconName "FreeText". An
    ''' iViewerPDFFreeTextAnnotation holding the editable properties is kept in ha_annotation under
    ''' the stamp's ID for later edits.
    ''' </summary>
    Private Sub Process_Annotation_Freetext(newForm As FormDocument, str_val() As String)
        Dim xml_string As String
        Dim myfreetext_annotation As iViewerPDFFreeTextAnnotation
        Dim myobj As PDFAnnotation
        Dim li_rotate As Integer
        Dim li_width As Integer
        Dim li_height As Integer
        Dim my_stampAnnot As PDFStampAnnotation
        Dim my_ImageAppearance As PDFImageAppearance
        Dim bs_background As Boolean
        Dim fg_color As SolidBrush
        Dim ls_font As String
        Dim li_fontsize As Integer

        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If str_val(3) <> "" And str_val(3) <> g_group Then
            Exit Sub
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        xml_string = str_val(1)
        Dim delimitter As String = Chr(1)
        Dim split_string() As String
        Dim ch As Char = delimitter
        Dim i As Integer
        Dim annomatch As Boolean

        ' The payload fields are: 0 author, 1 background color, 2 creation date, 3 flags, 4
        ' modified date, 5 rotation, 6 subject, 7 text color, the rectangle read by
        ' convertStringRECT starting at 8, 14 contents, 15 document file name, 16 page, 17 font
        ' size, 18 font name, 19 border width, 20 border style, and an optional key at 22 or 24.
        split_string = xml_string.Split(ch)
        newForm = change_ActiveDocuemnt(split_string(15))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Exit Sub
        End If
        SharedPageCount(newForm, split_string(16))
        change_PageNumber(newForm, split_string(16))

        ' The model object is filled first; its rectangle is used both for the duplicate check and
        ' for the new stamp.
        myfreetext_annotation = New iViewerPDFFreeTextAnnotation
        myfreetext_annotation.Author = DecodeBase64(split_string(0))
        If split_string(1) <> "" Then
            myfreetext_annotation.Color = ColorToRGB(split_string(1))
        End If
        myfreetext_annotation.CreationDate = split_string(2)
        myfreetext_annotation.Flags = split_string(3)
        myfreetext_annotation.ModifiedDate = split_string(4)
        myfreetext_annotation.Rotation = split_string(5)
        myfreetext_annotation.Subject = DecodeBase64(split_string(6))
        If split_string(7) <> "" Then
            myfreetext_annotation.TextColor = ColorToRGB(split_string(7))
        End If
        myfreetext_annotation.PDFRectangle = convertStringRECT(split_string, 8)
        myfreetext_annotation.Contents = DecodeBase64(split_string(14))
        ls_font = split_string(18)
        li_fontsize = split_string(17)
        myfreetext_annotation.BorderWidth = split_string(19)
        myfreetext_annotation.BorderStyle = split_string(20)
        ' A FreeText, Square or Stamp annotation with exactly the same rectangle counts as already
        ' present, so a repeated message adds nothing. Unlike findAnnotation, this check uses no
        ' rounding and no author test.
        annomatch = False
        For i = 0 To newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count - 1
            myobj = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(i)
            If (myobj.Type = PDFAnnotationType.FreeText Or myobj.Type = PDFAnnotationType.Square Or myobj.Type = PDFAnnotationType.Stamp) And myobj.PDFRectangle.LLX = myfreetext_annotation.PDFRectangle.LLX And myobj.PDFRectangle.LLY = myfreetext_annotation.PDFRectangle.LLY And myobj.PDFRectangle.URX = myfreetext_annotation.PDFRectangle.URX And myobj.PDFRectangle.URY = myfreetext_annotation.PDFRectangle.URY Then
                annomatch = True
                Exit For
            End If
        Next
        If annomatch Then
            Exit Sub
        End If
        my_stampAnnot = New PDFStampAnnotation
        my_stampAnnot.Author = myfreetext_annotation.Author
        my_stampAnnot.CreationDate = myfreetext_annotation.CreationDate
        my_stampAnnot.Icon = PDFStampAnnotationIcon.texted
        my_stampAnnot.ModifiedDate = myfreetext_annotation.ModifiedDate
        my_stampAnnot.Flags = myfreetext_annotation.Flags
        my_stampAnnot.Opacity = 1
        my_stampAnnot.Subject = myfreetext_annotation.Subject
        my_stampAnnot.Contents = myfreetext_annotation.Contents
        my_stampAnnot.PDFRectangle = myfreetext_annotation.PDFRectangle
        ' The sender's key, taken from index 24 when present or otherwise from 22, is mapped to
        ' the new stamp's ID so later modify messages can find it. Without a key, the stamp's own
        ' ID maps to itself.
        If split_string.Length > 24 Then
            newForm.ha_annotation_indexid.Add(split_string(24), my_stampAnnot.ID)
        ElseIf split_string.Length > 22 Then
            newForm.ha_annotation_indexid.Add(split_string(22), my_stampAnnot.ID)
        Else
            newForm.ha_annotation_indexid.Add(my_stampAnnot.ID, my_stampAnnot.ID)
        End If
        ' The page rotation decides the bitmap orientation. For rotations other than 0 and 180
        ' degrees, width and height are swapped; the stamp's Rotation is set to the same value
        ' further down.
        li_rotate = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Rotation
        If li_rotate = PDFRotationMode.Rotate0 Or li_rotate = PDFRotationMode.Rotate180 Then
            ' Dividing by 0.7 makes the bitmap larger than the rectangle in points, and the
            ' results are rounded to whole pixels on assignment. For example, a 140 x 70 rectangle
            ' gives a 200 x 100 bitmap on an unrotated page and a 100 x 200 bitmap on a Rotate90
            ' page.
            li_width = my_stampAnnot.PDFRectangle.Width / 0.7
            li_height = my_stampAnnot.PDFRectangle.Height / 0.7
        Else
            li_height = my_stampAnnot.PDFRectangle.Width / 0.7
            li_width = my_stampAnnot.PDFRectangle.Height / 0.7
        End If
        my_ImageAppearance = New PDFImageAppearance
        Dim objBitMap As New Bitmap(li_width, li_height)
        Dim oGraphic As System.Drawing.Graphics
        oGraphic = System.Drawing.Graphics.FromImage(objBitMap)
        fg_color = New SolidBrush(convertPDFRgbColorToColor(myfreetext_annotation.TextColor))
        ' The background is filled only when field 1 supplied a color; otherwise the bitmap is
        ' left unfilled.
        If Not myfreetext_annotation.Color Is Nothing Then
            bs_background = True
        Else
            bs_background = False
        End If
        If bs_background Then
            Dim rectBrush1 As New System.Drawing.SolidBrush(convertPDFRgbColorToColor(CType(myfreetext_annotation.Color, PDFRgbColor)))
            oGraphic.FillRectangle(rectBrush1, 0, 0, li_width, li_height)
        End If

        ' The text area is inset by the border width on every side. For example, a border width of
        ' 2 on a 200 x 100 bitmap gives a text box at (2, 2) measuring 196 x 96.
        Dim myRect As Rectangle
        myRect = New Rectangle()
        myRect.X = myfreetext_annotation.BorderWidth
        myRect.Y = myfreetext_annotation.BorderWidth 'y position of border
        myRect.Width = li_width - CInt(myfreetext_annotation.BorderWidth) * 2
        myRect.Height = li_height - CInt(myfreetext_annotation.BorderWidth) * 2
        ' The font is built from the sent name and size. GDI+ substitutes a default family when
        ' that name is not installed.
        Dim font As Font = New Font(ls_font, li_fontsize, FontStyle.Regular)
        oGraphic.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        oGraphic.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        oGraphic.DrawString(myfreetext_annotation.Contents, font, fg_color, myRect)

        ' A border is drawn only for a positive width. It is black unless the model's BorderColor
        ' is set, and the pen sits on the same inset rectangle as the text.
        If CInt(myfreetext_annotation.BorderWidth) > 0 Then
            Dim border As Color
            border = Color.Black
            If Not myfreetext_annotation.BorderColor Is Nothing Then
                border = convertPDFRgbColorToColor(CType(myfreetext_annotation.BorderColor, PDFRgbColor))
            End If

            Dim p As New System.Drawing.Pen(border, CInt(myfreetext_annotation.BorderWidth))
            oGraphic.DrawRectangle(p, CInt(myfreetext_annotation.BorderWidth), CInt(myfreetext_annotation.BorderWidth), li_width - CInt(myfreetext_annotation.BorderWidth) * 2, li_height - CInt(myfreetext_annotation.BorderWidth) * 2)  'x and y position of border
        End If

        my_ImageAppearance.Image = objBitMap
        my_stampAnnot.Appearance = my_ImageAppearance
        my_stampAnnot.IconName = "FreeText"
        my_stampAnnot.Rotation = li_rotate
        ' The stamp is added to the shown page and then registered under its ID in ha_annotation,
        ' ha_fontname and ha_fontsize. The modify handler reads the model back from ha_annotation
        ' by that ID.
        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(my_stampAnnot)
        newForm.ha_annotation.Add(my_stampAnnot.ID, myfreetext_annotation)
        newForm.ha_fontname.Add(my_stampAnnot.ID, ls_font)
        newForm.ha_fontsize.Add(my_stampAnnot.ID, CStr(li_fontsize))
        newForm.TabItem2.Visible = True
        Call Document_Change(True, newForm)
        newForm.admin_annotation = True
        ' all_annotation_total is adjusted by the change in this page's count across
        ' save_AnnotationInfo, so the list's virtual size stays in step without recounting other
        ' pages. For example, a count of 3 before and 4 after adds 1.
        Dim lli_before As Int32
        lli_before = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)

        Call save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - lli_before
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total

        objBitMap.Dispose()

    End Sub

    ''' <summary>
    ''' Applies a remote edit to a free-text stamp. The stored model is updated from the message,
    ''' then the stamp's properties and bitmap are regenerated the same way as on creation. The
    ''' payload fields are: 0 author, 1-4 rectangle, 5 background color, 6 subject, 7 contents, 8
    ''' document file name, 9 page, 10 font size, 11 font name, 12 border width, 13 border style, 14
    ''' border color, and an optional key at 15.
    ''' </summary>
    Private Sub Process_Annotation_Freetext_Modify(newForm As FormDocument, str_val() As String)
        Dim xml_string As String
        Dim my_annobj As PDFStampAnnotation = Nothing
        Dim myfreetext_annotation As iViewerPDFFreeTextAnnotation = Nothing
        Dim li_rotate As Integer
        Dim li_width As Integer
        Dim li_height As Integer
        Dim my_stampAnnot As PDFStampAnnotation
        Dim my_ImageAppearance As PDFImageAppearance
        Dim bs_background As Boolean
        Dim fg_color As SolidBrush
        Dim ls_font As String
        Dim li_fontsize As Integer

        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If str_val(3) <> "" And str_val(3) <> g_group Then
            Exit Sub
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        xml_string = str_val(1)
        Dim delimitter As String = Chr(1)
        Dim split_string() As String
        Dim ch As Char = delimitter

        split_string = xml_string.Split(ch)
        myfreetext_annotation = Nothing
        my_annobj = Nothing
        newForm = change_ActiveDocuemnt(split_string(8))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Exit Sub
        End If
        change_PageNumber(newForm, split_string(9))
        ' This must be set before findAnnotation, which matches on Author = g_adminname.
        g_adminname = DecodeBase64(split_string(0))
        If split_string.Length > 15 Then
            If newForm.ha_annotation_indexid.ContainsKey(split_string(15)) Then
                my_annobj = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(newForm.ha_annotation_indexid.Item(split_string(15)))
            End If
        Else
            my_annobj = findAnnotation(newForm, CDbl(split_string(1)), CDbl(split_string(2)), CDbl(split_string(3)), CDbl(split_string(4)), PDFAnnotationType.Square)
        End If
        If Not my_annobj Is Nothing Then
            ' The model must have been stored in ha_annotation when the stamp was created. The
            ' message's rectangle only locates the stamp; position, author, flags and text color
            ' all come from the stored model.
            myfreetext_annotation = newForm.ha_annotation(my_annobj.ID)
            newForm.PdfPageView1.BeginContentUpdate()
            ' Empty color or border-color fields leave the model's previous values in place.
            If split_string(5) <> "" Then
                myfreetext_annotation.Color = ColorToRGB(split_string(5))
            End If
            myfreetext_annotation.Subject = DecodeBase64(split_string(6))
            myfreetext_annotation.Contents = DecodeBase64(split_string(7))
            myfreetext_annotation.BorderWidth = split_string(12)
            myfreetext_annotation.BorderStyle = split_string(13)
            If split_string(14) <> "" Then
                myfreetext_annotation.BorderColor = ColorToRGB(split_string(14))
            End If

            myfreetext_annotation.ModifiedDate = Now
            ls_font = split_string(11)
            li_fontsize = split_string(10)

            ' my_stampAnnot refers to the found stamp itself, so its properties are changed in
            ' place rather than replaced.
            my_stampAnnot = my_annobj
            my_stampAnnot.Author = myfreetext_annotation.Author
            my_stampAnnot.CreationDate = myfreetext_annotation.CreationDate
            my_stampAnnot.Icon = PDFStampAnnotationIcon.texted
            my_stampAnnot.ModifiedDate = myfreetext_annotation.ModifiedDate
            my_stampAnnot.Flags = myfreetext_annotation.Flags
            my_stampAnnot.Opacity = 1
            my_stampAnnot.Subject = myfreetext_annotation.Subject
            my_stampAnnot.Contents = myfreetext_annotation.Contents
            my_stampAnnot.PDFRectangle = myfreetext_annotation.PDFRectangle

            ' The bitmap is sized as in Process_Annotation_Freetext: the rectangle size is divided
            ' by 0.7, with width and height swapped on pages rotated other than 0 or 180 degrees.
            li_rotate = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Rotation
            If li_rotate = PDFRotationMode.Rotate0 Or li_rotate = PDFRotationMode.Rotate180 Then
                li_width = my_stampAnnot.PDFRectangle.Width / 0.7
                li_height = my_stampAnnot.PDFRectangle.Height / 0.7
            Else
                li_height = my_stampAnnot.PDFRectangle.Width / 0.7
                li_width = my_stampAnnot.PDFRectangle.Height / 0.7
            End If

            my_ImageAppearance = New PDFImageAppearance
            Dim objBitMap As New Bitmap(li_width, li_height)
            Dim oGraphic As System.Drawing.Graphics
            oGraphic = System.Drawing.Graphics.FromImage(objBitMap)
            fg_color = New SolidBrush(convertPDFRgbColorToColor(myfreetext_annotation.TextColor))
            If Not myfreetext_annotation.Color Is Nothing Then
                bs_background = True
            Else
                bs_background = False
            End If
            ' As on creation, the background is filled only when the model has a color.
            If bs_background Then
                Dim rectBrush1 As New System.Drawing.SolidBrush(convertPDFRgbColorToColor(CType(myfreetext_annotation.Color, PDFRgbColor)))
                oGraphic.FillRectangle(rectBrush1, 0, 0, li_width, li_height)
            End If

            Dim myRect As Rectangle
            myRect = New Rectangle()
            myRect.X = myfreetext_annotation.BorderWidth
            myRect.Y = myfreetext_annotation.BorderWidth 'y position of border
            myRect.Width = li_width - CInt(myfreetext_annotation.BorderWidth) * 2
            myRect.Height = li_height - CInt(myfreetext_annotation.BorderWidth) * 2
            Dim font As Font = New Font(ls_font, li_fontsize, FontStyle.Regular)
            oGraphic.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            oGraphic.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            oGraphic.DrawString(myfreetext_annotation.Contents, font, fg_color, myRect)

            If CInt(myfreetext_annotation.BorderWidth) > 0 Then
                Dim border As Color
                border = Color.Black
                If Not myfreetext_annotation.BorderColor Is Nothing Then
                    border = convertPDFRgbColorToColor(CType(myfreetext_annotation.BorderColor, PDFRgbColor))
                End If

                Dim p As New System.Drawing.Pen(border, CInt(myfreetext_annotation.BorderWidth))
                oGraphic.DrawRectangle(p, CInt(myfreetext_annotation.BorderWidth), CInt(myfreetext_annotation.BorderWidth), li_width - CInt(myfreetext_annotation.BorderWidth) * 2, li_height - CInt(myfreetext_annotation.BorderWidth) * 2)  'x and y position of border
            End If

            my_ImageAppearance.Image = objBitMap
            my_stampAnnot.Appearance = my_ImageAppearance
            my_stampAnnot.IconName = "FreeText"
            my_stampAnnot.Rotation = li_rotate
            ' EndContentUpdate comes after the appearance is swapped, so the view picks up the new
            ' bitmap together with all other changes.
            newForm.PdfPageView1.EndContentUpdate()

            newForm.ha_annotation.Item(my_stampAnnot) = myfreetext_annotation
            Call Document_Change(True, newForm)
            newForm.admin_annotation = True
        End If

    End Sub
    ''' <summary>
    ''' Adds a squiggly annotation from a remote message. The payload fields are: 0 author, 2 color,
    ''' 3 creation date, 4 flags, 5 modified date, 6 opacity, 7 semicolon-separated quad points, 8
    ''' rotation, 9 subject, the rectangle read by convertStringRECT starting at 10, 16 contents, 17
    ''' document file name, 18 page, and an optional key at 19.
    ''' </summary>
    Private Sub Process_Annotation_Squiggly(newForm As FormDocument, str_val() As String)
        Dim xml_string As String
        Dim my_squilyannotation As PDFSquigglyAnnotation
        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If str_val(3) <> "" And str_val(3) <> g_group Then
            Exit Sub
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        xml_string = str_val(1)
        Dim delimitter As String = Chr(1)
        Dim split_string() As String
        ' quad_array(7) declares eight elements, indices 0 through 7.
        Dim quad_array(7) As Double
        Dim ch As Char = delimitter

        split_string = xml_string.Split(ch)
        newForm = change_ActiveDocuemnt(split_string(17))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Exit Sub
        End If
        SharedPageCount(newForm, split_string(18))
        change_PageNumber(newForm, split_string(18))

        my_squilyannotation = New PDFSquigglyAnnotation

        my_squilyannotation.Author = DecodeBase64(split_string(0))
        If split_string(2) <> "" Then
            my_squilyannotation.Color = ColorToRGB(split_string(2))
        End If
        my_squilyannotation.CreationDate = split_string(3)
        my_squilyannotation.Flags = split_string(4)
        my_squilyannotation.ModifiedDate = split_string(5)
        my_squilyannotation.Opacity = split_string(6)
        Dim strarray() As String
        strarray = split_string(7).Split(";"c)
        Dim i As Integer
        ' At most eight values are copied; extra ones are dropped and missing ones stay 0. For
        ' example, "10;20;30;40" gives {10, 20, 30, 40, 0, 0, 0, 0}. Each string is converted
        ' implicitly to Double.
        For i = 0 To Math.Min(strarray.Length, quad_array.Length) - 1
            quad_array(i) = strarray(i)
        Next i
        my_squilyannotation.QuadPoints = quad_array
        my_squilyannotation.Rotation = split_string(8)
        my_squilyannotation.Subject = DecodeBase64(split_string(9))
        my_squilyannotation.PDFRectangle = convertStringRECT(split_string, 10)
        my_squilyannotation.Contents = DecodeBase64(split_string(16))
        Dim myobj As PDFAnnotation
        ' An annotation of the same type with exactly the same rectangle means this one already
        ' exists, so the handler returns before adding anything.
        For i = 0 To newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count - 1
            myobj = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(i)
            If myobj.Type = my_squilyannotation.Type And myobj.PDFRectangle.LLX = my_squilyannotation.PDFRectangle.LLX And myobj.PDFRectangle.LLY = my_squilyannotation.PDFRectangle.LLY And myobj.PDFRectangle.URX = my_squilyannotation.PDFRectangle.URX And myobj.PDFRectangle.URY = my_squilyannotation.PDFRectangle.URY Then
                Exit Sub
            End If
        Next
        ' A known key also means the annotation was added already. Otherwise the key is recorded
        ' against the new annotation's ID, or the ID maps to itself when no key was sent.
        If split_string.Length > 19 Then
            If newForm.ha_annotation_indexid.ContainsKey(split_string(19)) Then
                Exit Sub
            Else
                newForm.ha_annotation_indexid.Add(split_string(19), my_squilyannotation.ID)
            End If
        Else
            newForm.ha_annotation_indexid.Add(my_squilyannotation.ID, my_squilyannotation.ID)
        End If
        ' The annotation is added and the document marked changed only after both duplicate checks
        ' pass.
        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(my_squilyannotation)
        newForm.TabItem2.Visible = True
        Call Document_Change(True, newForm)
        newForm.admin_annotation = True
        ' The total is corrected by this page's count difference around save_AnnotationInfo, as in
        ' Process_Annotation_Freetext.
        Dim lli_before As Int32
        lli_before = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        Call save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - lli_before
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total

    End Sub
End Class
