Imports System.IO
Imports System.Net
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ' UDP の送信先 (設定ファイル broadcast_address)
    Private g_broadcast_address As String = "255.255.255.255"

#Region "Annotation receive"
    ' 追加メッセージ: 作成者,線幅,色,作成日,フラグ,内部色,更新日,透明度,回転,件名,矩形(6),内容,文書,ページ,ID
    Private Sub Process_Annotation_Rectangle(ByVal newForm As FormDocument, ByVal str_val() As String)
        ' newForm is ignored here: the shared handler takes the document from field 17 and the
        ' page from field 18 of the message.
        Process_Annotation_SC(New PDFRectangleAnnotation(), str_val)
    End Sub

    Private Sub Process_Annotation_Ellipse(ByVal newForm As FormDocument, ByVal str_val() As String)
        ' The ellipse uses the same field layout as the rectangle. Only the created type differs,
        ' so the duplicate check in Add_Remote_Annotation compares against ellipses only.
        Process_Annotation_SC(New PDFEllipseAnnotation(), str_val)
    End Sub

    ''' <summary>
    ''' Fields 0-18 are required, and field 19, the sender ID, is optional. Border width (1) and
    ''' interior color (5) are set here, and the other fields go through Set_Remote_Fields.
    ''' </summary>
    Private Sub Process_Annotation_SC(ByVal anno As PDFSCAnnotation, ByVal str_val() As String)
        Dim val() As String = Remote_Values(str_val, 19)
        If val Is Nothing Then Exit Sub
        ' add is True, so SharedPageCount gets the page field before change_PageNumber switches to
        ' it. The annotation then lands on the page that is current afterwards.
        Dim newForm As FormDocument = Remote_Document(val, 17, True, str_val)
        If newForm Is Nothing Then Exit Sub
        Set_Remote_Fields(anno, val, New Integer() {0, 2, 3, 4, 6, 7, 8, 9, 10, 16})
        anno.BorderWidth = CDbl(val(1))
        anno.InteriorColor = ColorToRGB(val(5))
        Add_Remote_Annotation(newForm, anno, val, 19)
    End Sub

    ' 作成者,線幅,色,作成日,フラグ,更新日,透明度,点列(x;y;..@..),回転,件名,矩形(6),内容,文書,ページ,ID
    Private Sub Process_Annotation_Ink(ByVal newForm As FormDocument, ByVal str_val() As String)
        Dim val() As String = Remote_Values(str_val, 19)
        If val Is Nothing Then Exit Sub
        ' The caller's newForm is replaced by the document named in field 17.
        newForm = Remote_Document(val, 17, True, str_val)
        If newForm Is Nothing Then Exit Sub
        Dim ink As New PDFInkAnnotation()
        Set_Remote_Fields(ink, val, New Integer() {0, 2, 3, 4, 5, 6, 8, 9, 10, 16})
        ink.InkWidth = CDbl(val(1))
        If val(7) <> "" Then
            ' Each "@"-separated part is one stroke of ";"-separated numbers. For example,
            ' "1;2;3;4@5;6" gives two point arrays, {1,2,3,4} and {5,6}. An empty field 7 leaves
            ' the ink without points, but an empty number inside a stroke makes CDbl throw.
            For Each stroke As String In val(7).Split("@"c)
                ink.Points.Add(Array.ConvertAll(stroke.Split(";"c), Function(s) CDbl(s)))
            Next
        End If
        Add_Remote_Annotation(newForm, ink, val, 19)
    End Sub

    ' inkfile,URL : URL の内容は annotation-ink の 1 行
    Private Sub Process_Annotation_Ink_file(ByVal newForm As FormDocument, ByVal str_val() As String)
        ' Only field 1, a URL, is used. The downloaded text is decoded as UTF-8 and split on
        ' commas. It must therefore be a complete ink message, with room (2) and group (3) fields
        ' that Remote_Values checks again.
        Dim val() As String = Remote_Values(str_val, 2)
        If val Is Nothing Then Exit Sub
        Dim line As String = System.Text.Encoding.UTF8.GetString(Remote_Download(val(1)))
        Process_Annotation_Ink(newForm, line.Split(","c))
    End Sub

    ' 作成者,色,作成日,フラグ,更新日,透明度,QuadPoints(;区切り),回転,件名,矩形(6),内容,文書,ページ,ID
    Private Sub Process_Annotation_Highlight(ByVal newForm As FormDocument, ByVal str_val() As String)
        Process_Annotation_Markup(New PDFHighlightAnnotation(), str_val)
    End Sub

    Private Sub Process_Annotation_Strikeout(ByVal newForm As FormDocument, ByVal str_val() As String)
        Process_Annotation_Markup(New PDFStrikeOutAnnotation(), str_val)
    End Sub

    Private Sub Process_Annotation_Markup(ByVal anno As PDFTextMarkupAnnotation, ByVal str_val() As String)
        ' This layout has no width or interior color, so the document moves to field 16, the page
        ' to 17 and the optional sender ID to 18.
        Dim val() As String = Remote_Values(str_val, 18)
        If val Is Nothing Then Exit Sub
        Dim newForm As FormDocument = Remote_Document(val, 16, True, str_val)
        If newForm Is Nothing Then Exit Sub
        Set_Remote_Fields(anno, val, New Integer() {0, 1, 2, 3, 4, 5, 7, 8, 9, 15})
        ' Field 6 holds ";"-separated numbers, so "1;2;3;4;5;6;7;8" gives eight QuadPoints values.
        anno.QuadPoints = Array.ConvertAll(val(6).Split(";"c), Function(s) CDbl(s))
        Add_Remote_Annotation(newForm, anno, val, 18)
    End Sub

    ' 作成者,色,作成日,フラグ,アイコン,アイコン名,更新日,透明度,回転,件名,矩形(6),内容,文書,ページ,ID
    Private Sub Process_Annotation_Stamp(ByVal newForm As FormDocument, ByVal str_val() As String)
        Dim val() As String = Nothing
        ' Remote_Stamp fills val and newForm through ByRef. Both are meaningful only when a stamp
        ' is returned.
        Dim stamp As PDFStampAnnotation = Remote_Stamp(str_val, 19, newForm, val)
        If stamp Is Nothing Then Exit Sub
        ' The three custom icon names take the small image of the matching ribbon button. Any
        ' other name leaves Appearance unset here.
        If stamp.IconName = "telnoNorStamp1" Then stamp.Appearance = New PDFImageAppearance(CType(ButtonItem_custom1.ImageSmall, Bitmap))
        If stamp.IconName = "telnoNorStamp2" Then stamp.Appearance = New PDFImageAppearance(CType(ButtonItem_custom2.ImageSmall, Bitmap))
        If stamp.IconName = "telnoNorStamp3" Then stamp.Appearance = New PDFImageAppearance(CType(ButtonItem_custom3.ImageSmall, Bitmap))
        Add_Remote_Annotation(newForm, stamp, val, 19)
    End Sub

    ' スタンプと同じ項目の後に PNG (compressData)。AfterAnnotation からは ID,PNG、ペイント終了からは PNG のみ
    Private Sub Process_Annotation_Paint(ByVal newForm As FormDocument, ByVal str_val() As String)
        Dim val() As String = Nothing
        ' At least 20 fields are needed: the stamp fields 0-18 plus the compressed PNG, which is
        ' always read from the last field.
        Dim stamp As PDFStampAnnotation = Remote_Stamp(str_val, 20, newForm, val)
        If stamp Is Nothing Then Exit Sub
        Dim png As Byte() = decompressData(val(val.Length - 1))
        stamp.Appearance = New PDFImageAppearance(New Bitmap(New MemoryStream(png)))
        ' With 21 or more fields, the sender ID is at 19. With exactly 20, the index becomes 20,
        ' which fails val.Length > id_ix, so the annotation is registered under its own ID.
        If Add_Remote_Annotation(newForm, stamp, val, If(val.Length > 20, 19, val.Length)) Then
            ' The PNG is written under the icon name only when the annotation was actually added.
            File.WriteAllBytes(g_screencapturepath & stamp.IconName & ".png", png)
        End If
    End Sub

    ' スタンプと同じ項目の後に URL,ファイル名,ID
    Private Sub Process_Annotation_Picture(ByVal newForm As FormDocument, ByVal str_val() As String)
        Dim val() As String = Nothing
        ' 21 fields are needed: a URL at 19 and a file name at 20. The optional sender ID is at
        ' 21.
        Dim stamp As PDFStampAnnotation = Remote_Stamp(str_val, 21, newForm, val)
        If stamp Is Nothing Then Exit Sub
        ' The image is downloaded and decoded before the duplicate check. A duplicate message
        ' therefore still downloads, and a failed download or decode stops before anything is
        ' added.
        Dim data As Byte() = Remote_Download(val(19))
        stamp.Appearance = New PDFImageAppearance(New Bitmap(New MemoryStream(data)))
        If Add_Remote_Annotation(newForm, stamp, val, 21) Then
            ' Path.GetFileName keeps only the last part of the sent name, so the file lands
            ' directly in the capture folder. ha_annotation then maps the new annotation ID to
            ' that local path.
            File.WriteAllBytes(g_screencapturepath & Path.GetFileName(val(20)), data)
            newForm.ha_annotation.Add(stamp.ID, g_screencapturepath & Path.GetFileName(val(20)))
        End If
    End Sub

    Private Sub Process_Annotation_Video(ByVal newForm As FormDocument, ByVal str_val() As String)
        Dim val() As String = Nothing
        ' The layout matches the picture message. The appearance is a fixed resource image, and
        ' the video is downloaded only after Add_Remote_Annotation accepts the stamp.
        Dim stamp As PDFStampAnnotation = Remote_Stamp(str_val, 21, newForm, val)
        If stamp Is Nothing Then Exit Sub
        stamp.Appearance = New PDFImageAppearance(CType(My.Resources.videoblack, Bitmap))
        If Add_Remote_Annotation(newForm, stamp, val, 21) Then
            File.WriteAllBytes(g_screencapturepath & Path.GetFileName(val(20)), Remote_Download(val(19)))
            newForm.ha_annotation.Add(stamp.ID, g_screencapturepath & Path.GetFileName(val(20)))
        End If
    End Sub

    ''' <summary>
    ''' This is the common first half of every stamp handler: check the message, switch to document
    ''' 17 and page 18, and set the shared fields plus icon number (4) and icon name (5). Callers
    ''' still set Appearance and call Add_Remote_Annotation.
    ''' </summary>
    Private Function Remote_Stamp(ByVal str_val() As String, ByVal min_len As Integer, ByRef newForm As FormDocument, ByRef val() As String) As PDFStampAnnotation
        val = Remote_Values(str_val, min_len)
        If val Is Nothing Then Return Nothing
        newForm = Remote_Document(val, 17, True, str_val)
        If newForm Is Nothing Then Return Nothing
        Dim stamp As New PDFStampAnnotation()
        Set_Remote_Fields(stamp, val, New Integer() {0, 1, 2, 3, 6, 7, 8, 9, 10, 16})
        stamp.Icon = CInt(val(4))
        stamp.IconName = val(5)
        Return stamp
    End Function

    ' 文書添付: ファイル名(Base64),説明(Base64),データ(compressData),文書  (-s はデータの代わりに URL)
    Private Sub Process_Annotation_File(ByVal newForm As FormDocument, ByVal str_val() As String)
        ' There is no page or ID, because the attachment belongs to the document in field 3. No
        ' check is made for an existing attachment with the same name.
        Dim val() As String = Remote_Values(str_val, 4)
        If val Is Nothing Then Exit Sub
        Add_Remote_File(val, decompressData(val(2)), str_val)
    End Sub

    Private Sub Process_Annotation_File_S(ByVal newForm As FormDocument, ByVal str_val() As String)
        Dim val() As String = Remote_Values(str_val, 4)
        If val Is Nothing Then Exit Sub
        ' Here field 2 is a URL, and it is downloaded before the document is checked.
        Add_Remote_File(val, Remote_Download(val(2)), str_val)
    End Sub

    Private Sub Add_Remote_File(ByVal val() As String, ByVal data As Byte(), ByVal str_val() As String)
        ' Only the document is made active. Unlike annotations, no page is switched or counted.
        Dim newForm As FormDocument = change_ActiveDocuemnt(val(3))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + str_val(0)
            Exit Sub
        End If
        Dim fa As New PDFFileAttachment()
        ' The Base64 name is cut down by Path.GetFileName. That same name is used for the
        ' capture-folder copy, and WriteAllBytes overwrites any file already there.
        fa.FileName = Path.GetFileName(DecodeBase64(val(0)))
        fa.Description = DecodeBase64(val(1))
        fa.Data = data
        newForm.PdfDocument1.FileAttachments.Add(fa)
        File.WriteAllBytes(g_screencapturepath & fa.FileName, data)
        newForm.TabItem3.Visible = True
        Document_Change(True, newForm)
        newForm.admin_annotation = True
    End Sub
#End Region

#Region "Annotation modify receive"
    ' 変更メッセージ: 作成者,矩形(4),色,内部色,線幅,透明度,件名,内容,文書,ページ,ID
    Private Sub Process_Annotation_Rectangle_Modify(ByVal newForm As FormDocument, ByVal str_val() As String)
        ' Modify messages carry the old rectangle in fields 1-4 for the lookup. The document is at
        ' 11, the page at 12 and the sender ID at 13.
        Process_Annotation_SC_Modify(str_val, PDFAnnotationType.Rectangle)
    End Sub

    Private Sub Process_Annotation_Ellipse_Modify(ByVal newForm As FormDocument, ByVal str_val() As String)
        Process_Annotation_SC_Modify(str_val, PDFAnnotationType.Ellipse)
    End Sub

    Private Sub Process_Annotation_SC_Modify(ByVal str_val() As String, ByVal type As PDFAnnotationType)
        Dim newForm As FormDocument = Nothing
        Dim val() As String = Nothing
        ' TryCast gives Nothing when the found annotation is not a PDFSCAnnotation, which ends the
        ' handler without changes.
        Dim anno As PDFSCAnnotation = TryCast(Remote_Modify_Target(str_val, 13, type, newForm, val), PDFSCAnnotation)
        If anno Is Nothing Then Exit Sub
        ' The matching EndContentUpdate is inside Set_Remote_Modify, so every path after this call
        ' has to reach it.
        newForm.PdfPageView1.BeginContentUpdate()
        ' An empty color keeps the current color. Interior color and width are always overwritten.
        If val(5) <> "" Then anno.Color = ColorToRGB(val(5))
        anno.InteriorColor = ColorToRGB(val(6))
        anno.BorderWidth = CDbl(val(7))
        Set_Remote_Modify(newForm, anno, val, 8)
    End Sub

    ' 作成者,矩形(4),色,線幅,透明度,件名,内容,文書,ページ,ID
    Private Sub Process_Annotation_Ink_Modify(ByVal newForm As FormDocument, ByVal str_val() As String)
        Dim val() As String = Nothing
        ' The document is at 10, the page at 11 and the sender ID at 12. Opacity, subject and
        ' contents start at field 7.
        Dim ink As PDFInkAnnotation = TryCast(Remote_Modify_Target(str_val, 12, PDFAnnotationType.Ink, newForm, val), PDFInkAnnotation)
        If ink Is Nothing Then Exit Sub
        newForm.PdfPageView1.BeginContentUpdate()
        If val(5) <> "" Then ink.Color = ColorToRGB(val(5))
        ink.InkWidth = CDbl(val(6))
        Set_Remote_Modify(newForm, ink, val, 7)
    End Sub

    ' 作成者,矩形(4),色,透明度,件名,内容,文書,ページ,ID
    Private Sub Process_Annotation_Highlight_Modify(ByVal newForm As FormDocument, ByVal str_val() As String)
        Dim val() As String = Nothing
        ' The rectangle fallback searches only Highlight annotations. Color is at 5, and opacity,
        ' subject and contents start at 6.
        Dim anno As PDFMarkupAnnotation = TryCast(Remote_Modify_Target(str_val, 11, PDFAnnotationType.Highlight, newForm, val), PDFMarkupAnnotation)
        If anno Is Nothing Then Exit Sub
        newForm.PdfPageView1.BeginContentUpdate()
        If val(5) <> "" Then anno.Color = ColorToRGB(val(5))
        Set_Remote_Modify(newForm, anno, val, 6)
    End Sub

    Private Sub Process_Annotation_Stamp_Modify(ByVal newForm As FormDocument, ByVal str_val() As String)
        Dim val() As String = Nothing
        ' The layout matches highlight, but the fallback searches stamps. Only color, opacity,
        ' subject and contents change; Appearance stays.
        Dim anno As PDFMarkupAnnotation = TryCast(Remote_Modify_Target(str_val, 11, PDFAnnotationType.Stamp, newForm, val), PDFMarkupAnnotation)
        If anno Is Nothing Then Exit Sub
        newForm.PdfPageView1.BeginContentUpdate()
        If val(5) <> "" Then anno.Color = ColorToRGB(val(5))
        Set_Remote_Modify(newForm, anno, val, 6)
    End Sub

    ' 移動と同じ形: 作成者,種類,旧矩形(4),新矩形(4),色,更新日,ページ,件名,文書,ID  (線は ID の前に始点X,Y,終点X,Y)
    Private Sub Process_Annotation_Resize(ByVal newForm As FormDocument, ByVal str_val() As String)
        ' Fields are: author 0, type 1, old rectangle 2-5, new rectangle 6-9, page 12, document
        ' 14. A line message adds its start and end points at 15-18, which moves the sender ID
        ' from 15 to 19.
        Dim val() As String = Remote_Values(str_val, 15)
        If val Is Nothing Then Exit Sub
        newForm = change_ActiveDocuemnt(val(14))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + str_val(0)
            Exit Sub
        End If
        ' No SharedPageCount is called. Both lookups below search only the page made current here.
        change_PageNumber(newForm, val(12))
        g_adminname = DecodeBase64(val(0))
        Dim id_ix As Integer = If(CInt(val(1)) = PDFAnnotationType.Line, 19, 15)
        Dim anno As PDFAnnotation = Nothing
        ' A known sender ID is resolved through ha_annotation_indexid. An unknown ID ends the
        ' handler without trying the rectangle.
        If val.Length > id_ix AndAlso val(id_ix) <> "" Then
            If newForm.ha_annotation_indexid.ContainsKey(val(id_ix)) Then
                anno = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(newForm.ha_annotation_indexid.Item(val(id_ix)))
            End If
        Else
            For Each a As PDFAnnotation In newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations
                ' The first annotation of the given type whose rectangle matches the old
                ' rectangle, with both sides passed through ToRoundDown(..., 2), is chosen.
                ' Because And does not short-circuit, every CDbl runs for each annotation.
                If a.Type = CInt(val(1)) And ToRoundDown(a.PDFRectangle.LLX, 2) = ToRoundDown(CDbl(val(2)), 2) And ToRoundDown(a.PDFRectangle.LLY, 2) = ToRoundDown(CDbl(val(3)), 2) _
                    And ToRoundDown(a.PDFRectangle.URX, 2) = ToRoundDown(CDbl(val(4)), 2) And ToRoundDown(a.PDFRectangle.URY, 2) = ToRoundDown(CDbl(val(5)), 2) Then
                    anno = a
                    Exit For
                End If
            Next
        End If
        If anno Is Nothing Then Exit Sub
        newForm.PdfPageView1.BeginContentUpdate()
        ' The new rectangle is built from fields 6-9.
        anno.PDFRectangle = convertStringRECT2(val, 6)
        If anno.Type = PDFAnnotationType.Line And val.Length > 18 Then
            CType(anno, PDFLineAnnotation).SetLinePoints(New PDFPoint(CDbl(val(15)), CDbl(val(16))), New PDFPoint(CDbl(val(17)), CDbl(val(18))))
        End If
        ' When ha_annotation holds an iViewerPDFFreeTextAnnotation for this ID, its rectangle is
        ' copied as well so it matches the resized annotation.
        If TypeOf newForm.ha_annotation(anno.ID) Is iViewerPDFFreeTextAnnotation Then
            CType(newForm.ha_annotation(anno.ID), iViewerPDFFreeTextAnnotation).PDFRectangle = anno.PDFRectangle
        End If
        newForm.PdfPageView1.EndContentUpdate()
        Document_Change(True, newForm)
        newForm.admin_annotation = True
        ' Unlike Add_Remote_Annotation, all_annotation_total is not recalculated, since no
        ' annotation is added.
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
    End Sub
#End Region

#Region "Receive helpers"
    ' ルーム・グループが違う、または項目が足りないときは Nothing
    Private Function Remote_Values(ByVal str_val() As String, ByVal min_len As Integer) As String()
        ' Field 0 is the command name used in status text, 1 the Chr(1)-separated payload, 2 the
        ' room and 3 the group. Short messages and other rooms are dropped without status. An
        ' empty group matches every group.
        If str_val.Length < 4 Then Return Nothing
        If str_val(2) <> my_room Then Return Nothing
        If (str_val(3) <> "") And (str_val(3) <> g_group) Then Return Nothing
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + str_val(0)
        ' For example, "a" & Chr(1) & "b" splits into {"a","b"}. A payload without Chr(1) is a
        ' single field.
        Dim val() As String = str_val(1).Split(Chr(1))
        ' Only a lower bound is checked. The extra trailing fields it allows are how the optional
        ' sender IDs are detected later through val.Length > id_ix.
        If val.Length < min_len Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + str_val(0)
            Return Nothing
        End If
        Return val
    End Function

    ''' <summary>
    ''' The page is always read from doc_ix + 1, so callers pass only the document index.
    ''' </summary>
    Private Function Remote_Document(ByVal val() As String, ByVal doc_ix As Integer, ByVal add As Boolean, ByVal str_val() As String) As FormDocument
        Dim newForm As FormDocument = change_ActiveDocuemnt(val(doc_ix))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + str_val(0)
            Return Nothing
        End If
        If add Then SharedPageCount(newForm, val(doc_ix + 1))
        change_PageNumber(newForm, val(doc_ix + 1))
        Return newForm
    End Function

    ' ix: 作成者,色,作成日,フラグ,更新日,透明度,回転,件名,矩形,内容 の位置
    Private Sub Set_Remote_Fields(ByVal anno As PDFMarkupAnnotation, ByVal val() As String, ByVal ix() As Integer)
        ' Author, subject and contents are Base64. Dates go through CDate and numbers through
        ' CInt/CDbl, so a malformed field throws after the document and page have already been
        ' switched.
        anno.Author = DecodeBase64(val(ix(0)))
        ' An empty color leaves the annotation's initial color.
        If val(ix(1)) <> "" Then anno.Color = ColorToRGB(val(ix(1)))
        anno.CreationDate = CDate(val(ix(2)))
        anno.Flags = CInt(val(ix(3)))
        anno.ModifiedDate = CDate(val(ix(4)))
        anno.Opacity = CDbl(val(ix(5)))
        anno.Rotation = CInt(val(ix(6)))
        anno.Subject = DecodeBase64(val(ix(7)))
        anno.PDFRectangle = convertStringRECT(val, ix(8))
        anno.Contents = DecodeBase64(val(ix(9)))
    End Sub

    ' 同じ種類・矩形の注釈、または登録済みの送信元 ID があれば追加しない
    Private Function Add_Remote_Annotation(ByVal newForm As FormDocument, ByVal anno As PDFAnnotation, ByVal val() As String, ByVal id_ix As Integer) As Boolean
        ' Duplicates are found by exact equality of type and all four corners, and only on the
        ' current page. The same shape on another page is added.
        For Each a As PDFAnnotation In newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations
            If a.Type = anno.Type And a.PDFRectangle.LLX = anno.PDFRectangle.LLX And a.PDFRectangle.LLY = anno.PDFRectangle.LLY _
                And a.PDFRectangle.URX = anno.PDFRectangle.URX And a.PDFRectangle.URY = anno.PDFRectangle.URY Then
                Return False
            End If
        Next
        ' The sender ID is mapped to the local annotation ID, so later modify and resize messages
        ' find it. Without a sender ID, the local ID maps to itself. A sender ID that is already
        ' known rejects the message.
        If val.Length > id_ix AndAlso val(id_ix) <> "" Then
            If newForm.ha_annotation_indexid.ContainsKey(val(id_ix)) Then Return False
            newForm.ha_annotation_indexid.Add(val(id_ix), anno.ID)
        Else
            newForm.ha_annotation_indexid.Add(anno.ID, anno.ID)
        End If
        ' The annotation is added only after both checks pass, so a rejected one leaves both the
        ' page and the ID map unchanged.
        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(anno)
        newForm.TabItem2.Visible = True
        Document_Change(True, newForm)
        newForm.admin_annotation = True
        ' The page count is read before save_AnnotationInfo and again after it, and only the
        ' difference is added. For example, 3 before and 4 after raises the total by 1, and the
        ' list size follows.
        Dim old_cnt As Integer = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - old_cnt
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total
        Return True
    End Function

    ' 変更メッセージの対象: ID があれば ID で、なければ矩形(1-4)で探す。文書は ID の 2 つ前
    Private Function Remote_Modify_Target(ByVal str_val() As String, ByVal id_ix As Integer, ByVal type As PDFAnnotationType, ByRef newForm As FormDocument, ByRef val() As String) As PDFAnnotation
        val = Remote_Values(str_val, id_ix)
        If val Is Nothing Then Return Nothing
        ' The document sits two fields before the ID and the page one field before it. add is
        ' False, so SharedPageCount is skipped.
        newForm = Remote_Document(val, id_ix - 2, False, str_val)
        If newForm Is Nothing Then Return Nothing
        ' g_adminname is set before the lookup, so it changes even when no annotation matches.
        g_adminname = DecodeBase64(val(0))
        If val.Length > id_ix AndAlso val(id_ix) <> "" Then
            ' A sender ID that is not registered returns Nothing; the rectangle is not tried.
            If Not newForm.ha_annotation_indexid.ContainsKey(val(id_ix)) Then Return Nothing
            Return newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(newForm.ha_annotation_indexid.Item(val(id_ix)))
        End If
        ' Without an ID, fields 1-4 (the old rectangle) and the expected type go to
        ' findAnnotation.
        Return findAnnotation(newForm, CDbl(val(1)), CDbl(val(2)), CDbl(val(3)), CDbl(val(4)), type)
    End Function

    ' ix: 透明度の位置 (件名,内容 が続く)。BeginContentUpdate 後に呼ぶ
    Private Sub Set_Remote_Modify(ByVal newForm As FormDocument, ByVal anno As PDFAnnotation, ByVal val() As String, ByVal ix As Integer)
        ' Opacity, subject and contents are read from ix, ix + 1 and ix + 2. ModifiedDate takes
        ' the local time, not a value from the message.
        anno.Opacity = CDbl(val(ix))
        anno.Subject = DecodeBase64(val(ix + 1))
        anno.Contents = DecodeBase64(val(ix + 2))
        anno.ModifiedDate = Now
        newForm.PdfPageView1.EndContentUpdate()
        Document_Change(True, newForm)
        newForm.admin_annotation = True
    End Sub

    Private Function Remote_Download(ByVal url As String) As Byte()
        Dim client As New WebClient()
        ' When g_ProxySetting is False, the configured g_Proxy is used; when it is True, the
        ' system default proxy is used.
        If Not g_ProxySetting Then
            client.Proxy = g_Proxy
        Else
            client.Proxy = WebRequest.DefaultWebProxy
        End If
        ' The header falls back to "ja" when g_Locale is empty.
        client.Headers.Add("Accept-Language", If(g_Locale = "", "ja", g_Locale))
        ' The client is disposed in Finally, but exceptions from DownloadData still reach the
        ' caller and stop its handler.
        Try
            Return client.DownloadData(url)
        Finally
            client.Dispose()
        End Try
    End Function
#End Region

End Class
