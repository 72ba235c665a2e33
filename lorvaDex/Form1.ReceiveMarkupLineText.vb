' Applies annotation messages from other participants to an open PDF: it creates underline, line
' and text annotations and updates existing strikeout, underline and line annotations. Each
' handler drops messages for another room, or for a group other than g_group (an empty group
' reaches all groups), and shows the sender in the status bar. It then splits the payload and
' rejects one that is too short. Next it switches newForm to the document and page the payload
' names, so every later step works on the current page of newForm.PdfPageView1. Create handlers
' skip duplicates, record ids in ha_annotation_indexid and refresh the annotation list counts;
' modify handlers look up the mark and overwrite its properties.
Imports Microsoft.Win32
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDF4NET.PDFFile
Imports O2S.Components.PDF4NET.Collection
Imports O2S.Components.PDF4NET.Interactive
Imports O2S.Components.PDF4NET.Layers
Imports O2S.Components.PDF4NET.Attachments


Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm



    ''' <summary>
    ''' Updates an existing strikeout. Field 0 is the author, fields 1 to 4 locate the mark when no
    ''' id is sent, fields 5 to 8 give colour, opacity, subject and contents, field 9 names the
    ''' document and field 10 the page.
    ''' </summary>
    Private Sub Process_Annotation_Strikeout_Modify(ByVal newForm As FormDocument, ByVal str_val() As String)

        ' Messages for another room are dropped silently, before the status bar changes.
        If str_val(2) <> my_room Then Return
        If str_val(3) <> "" And str_val(3) <> g_group Then Return

        '현재 수정 상태임을 표시
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        Dim change_val As String = str_val(1)

        ' Fields are split on ChrW(1), and free text such as author, subject and contents is
        ' decoded from Base64 below.
        Dim arra_val() As String = change_val.Split(Microsoft.VisualBasic.ChrW(1))
        ' A modify needs at least eleven fields. A twelfth field carries the sender's id.
        If arra_val.Length < 11 Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If
        Dim anno As PDFStrikeOutAnnotation = Nothing
        ' The newForm passed in is replaced by the document that field 9 names. A Nothing result
        ' rejects the message with the invalid status.
        newForm = change_ActiveDocuemnt(arra_val(9))

        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If

        'PageNumber 변경
        change_PageNumber(newForm, arra_val(10))

        ' The sender's decoded name goes into g_adminname before the lookup, so it changes even
        ' when no matching strikeout is found.
        g_adminname = DecodeBase64(arra_val(0))

        '2. 좌표로 shape 찾기....
        If arra_val.Length > 11 Then
            ' With an id in field 11, the mark is looked up through the id map on the current page
            ' only. An unknown id leaves anno Nothing, and the message then changes nothing. CType
            ' throws if the mark found is not a strikeout.
            If newForm.ha_annotation_indexid.ContainsKey(arra_val(11)) Then
                anno = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(newForm.ha_annotation_indexid(arra_val(11))), PDFStrikeOutAnnotation)
            End If
        Else
            ' With no id sent, the values in fields 1 to 4 and the strikeout type go to
            ' findAnnotation, which searches the page chosen above.
            anno = CType(findAnnotation(newForm, arra_val(1), arra_val(2), arra_val(3), arra_val(4), PDFAnnotationType.StrikeOut), PDFStrikeOutAnnotation)
        End If

        If anno IsNot Nothing Then
            newForm.PdfPageView1.BeginContentUpdate()
            ' An empty colour field keeps the mark's current colour, while opacity, subject and
            ' contents are overwritten on every update.
            If arra_val(5) <> "" Then
                anno.Color = ColorToRGB(arra_val(5))
            End If

            anno.Opacity = CDbl(arra_val(6))
            anno.Subject = DecodeBase64(arra_val(7))
            anno.Contents = DecodeBase64(arra_val(8))
            ' ModifiedDate takes this machine's clock, not a time from the message.
            anno.ModifiedDate = Now
            newForm.PdfPageView1.EndContentUpdate()

            ' The document is flagged as changed only when a mark was actually updated.
            Document_Change(True, newForm)
            newForm.admin_annotation = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a new underline from at least 18 fields: 0 author, 1 colour, 2 creation date, 3
    ''' flags, 4 modified date, 5 quad points, wait no, 5 opacity, 6 quad points, 7 rotation, 8
    ''' subject, the rectangle from field 9 onward, 15 contents, 16 document, 17 page, and an
    ''' optional sender id in 18.
    ''' </summary>
    Private Sub Process_Annotation_Underline(ByVal newForm As FormDocument, ByVal str_val() As String)
        If str_val(2) <> my_room Then Return
        If str_val(3) <> "" And str_val(3) <> g_group Then Return

        '현재 수정 상태임을 표시
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        Dim change_val As String = str_val(1)

        Dim arra_val() As String = change_val.Split(Microsoft.VisualBasic.ChrW(1))
        If arra_val.Length < 18 Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If
        Dim textLine As PDFUnderlineAnnotation

        '0. 문서페이지 찾기
        Dim quadPoint(7) As Double

        newForm = change_ActiveDocuemnt(arra_val(16))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If

        ' SharedPageCount and change_PageNumber both get the page field. After them, the view's
        ' current page is where the duplicate check and the insert happen.
        SharedPageCount(newForm, arra_val(17))

        'PageNumber 변경
        change_PageNumber(newForm, arra_val(17))


        textLine = New Annotations.PDFUnderlineAnnotation()

        textLine.Author = DecodeBase64(arra_val(0))
        If arra_val(1) <> "" Then
            textLine.Color = ColorToRGB(arra_val(1))
        End If

        textLine.CreationDate = CDate(arra_val(2))
        textLine.Flags = CInt(arra_val(3))
        textLine.ModifiedDate = CDate(arra_val(4))
        textLine.Opacity = CDbl(arra_val(5))

        ' The quad points arrive in one field joined by semicolons (ChrW(&H3B)). For example,
        ' "10;20;30;20;10;5;30;5" fills all eight slots.
        Dim arri_val() As String = arra_val(6).Split(Microsoft.VisualBasic.ChrW(&H3B))
        ' Dim quadPoint(7) gives eight slots, 0 to 7. At most eight values are copied, and any slot
        ' without a value keeps 0.
        For j = 0 To Math.Min(arri_val.Length, quadPoint.Length) - 1
            quadPoint(j) = CDbl(arri_val(j))
        Next
        textLine.QuadPoints = quadPoint
        textLine.Rotation = CInt(arra_val(7))
        textLine.Subject = DecodeBase64(arra_val(8))
        textLine.PDFRectangle = convertStringRECT(arra_val, 9)
        textLine.Contents = DecodeBase64(arra_val(15))

        '중복 체크하기... date정보는 없음....
        For i = 0 To newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count - 1
            Dim anno As PDFAnnotation = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(i)
            If anno.Type = textLine.Type And anno.PDFRectangle.LLX = textLine.PDFRectangle.LLX And anno.PDFRectangle.LLY = textLine.PDFRectangle.LLY _
                And anno.PDFRectangle.URX = textLine.PDFRectangle.URX And anno.PDFRectangle.URY = textLine.PDFRectangle.URY Then
                Return
            End If
        Next

        ' A sender id in field 18 is mapped to the new local ID, so later modify messages can find
        ' this mark. An id that is already mapped means the mark arrived before, so nothing is
        ' added. Without field 18, the local ID is mapped to itself.
        If arra_val.Length > 18 Then
            If newForm.ha_annotation_indexid.ContainsKey(arra_val(18)) Then Return
            newForm.ha_annotation_indexid.Add(arra_val(18), textLine.ID)
        Else
            newForm.ha_annotation_indexid.Add(textLine.ID, textLine.ID)
        End If

        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(textLine)
        newForm.TabItem2.Visible = True
        Document_Change(True, newForm)
        newForm.admin_annotation = True

        ' The page count is read before save_AnnotationInfo refreshes it, and only the difference
        ' is added to the total. For example, 3 before and 4 after raise all_annotation_total by
        ' 1, and VirtualListSize then grows the list to match.
        Dim old_cnt As Integer = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - old_cnt
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total

    End Sub

    ''' <summary>
    ''' Follows the strikeout modify: field 9 names the document and field 10 the page. An optional
    ''' sender id sits in field 11, and with no id, fields 1 to 4 go to findAnnotation with the
    ''' underline type.
    ''' </summary>
    Private Sub Process_Annotation_Underline_Modify(ByVal newForm As FormDocument, ByVal str_val() As String)

        If str_val(2) <> my_room Then Return
        If str_val(3) <> "" And str_val(3) <> g_group Then Return

        '현재 수정 상태임을 표시
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        Dim change_val As String = str_val(1)

        Dim arra_val() As String = change_val.Split(Microsoft.VisualBasic.ChrW(1))
        If arra_val.Length < 11 Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If
        Dim anno As PDFUnderlineAnnotation = Nothing
        newForm = change_ActiveDocuemnt(arra_val(9))

        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If

        'PageNumber 변경
        change_PageNumber(newForm, arra_val(10))

        g_adminname = DecodeBase64(arra_val(0))

        '2. 좌표로 shape 찾기....
        If arra_val.Length > 11 Then
            ' An unknown id leaves anno Nothing, and the message then changes nothing. CType
            ' throws if the id maps to a mark that is not an underline.
            If newForm.ha_annotation_indexid.ContainsKey(arra_val(11)) Then
                anno = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(newForm.ha_annotation_indexid(arra_val(11))), PDFUnderlineAnnotation)
            End If
        Else
            anno = CType(findAnnotation(newForm, arra_val(1), arra_val(2), arra_val(3), arra_val(4), PDFAnnotationType.Underline), PDFUnderlineAnnotation)
        End If

        If anno IsNot Nothing Then
            newForm.PdfPageView1.BeginContentUpdate()
            If arra_val(5) <> "" Then
                anno.Color = ColorToRGB(arra_val(5))
            End If

            anno.Opacity = CDbl(arra_val(6))
            anno.Subject = DecodeBase64(arra_val(7))
            anno.Contents = DecodeBase64(arra_val(8))
            anno.ModifiedDate = Now
            newForm.PdfPageView1.EndContentUpdate()

            Document_Change(True, newForm)
            newForm.admin_annotation = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a line from at least 22 fields: 0 author, 1 and 5 begin and end styles, 2 width, 3
    ''' colour, 4 creation date, 6 flags, 7 interior colour, 8 direction, 9 modified date, 10
    ''' opacity, 11 rotation, 12 subject, the rectangle from field 13 onward, 19 contents, 20
    ''' document, 21 page.
    ''' </summary>
    Private Sub Process_Annotation_Line(ByVal newForm As FormDocument, ByVal str_val() As String)

        If str_val(2) <> my_room Then Return
        If str_val(3) <> "" And str_val(3) <> g_group Then Return

        '현재 수정 상태임을 표시
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        Dim change_val As String = str_val(1)

        Dim arra_val() As String = change_val.Split(Microsoft.VisualBasic.ChrW(1))
        Dim line As Annotations.PDFLineAnnotation

        If arra_val.Length < 22 Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If

        '0. 문서페이지 찾기
        newForm = change_ActiveDocuemnt(arra_val(20))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If

        SharedPageCount(newForm, arra_val(21))

        'PageNumber 변경
        change_PageNumber(newForm, arra_val(21))

        line = New Annotations.PDFLineAnnotation()

        line.Author = DecodeBase64(arra_val(0))
        ' Ending styles pass through setLineEndingStyle here, while the modify handler converts
        ' its ending-style fields with CInt.
        line.BeginLineStyle = setLineEndingStyle(arra_val(1))
        line.LineWidth = CDbl(arra_val(2))

        If arra_val(3) <> "" Then
            line.Color = ColorToRGB(arra_val(3))
        End If

        line.CreationDate = CDate(arra_val(4))
        line.EndLineStyle = setLineEndingStyle(arra_val(5))
        line.Flags = CInt(arra_val(6))
        If arra_val(7) <> "" Then
            line.InteriorColor = ColorToRGB(arra_val(7))
        End If

        line.PDFRectangle = convertStringRECT(arra_val, 13)
        line.LineDirection = setLineDirection(arra_val(8))

        line.ModifiedDate = CDate(arra_val(9))
        line.Opacity = CDbl(arra_val(10))
        line.Rotation = CInt(arra_val(11))
        line.Subject = DecodeBase64(arra_val(12))
        '2008-07-27 추가
        If arra_val.Length > 25 Then
            ' Endpoints are set only when fields 22 to 25 all exist, that is with at least 26
            ' fields. With fewer, SetLinePoints is not called.
            Dim p1 As New PDFPoint
            Dim p2 As New PDFPoint
            p1.X = CDbl(arra_val(22))
            p1.Y = CDbl(arra_val(23))
            p2.X = CDbl(arra_val(24))
            p2.Y = CDbl(arra_val(25))
            line.SetLinePoints(p1, p2)
        End If

        line.Contents = DecodeBase64(arra_val(19))

        '중복 체크하기... date정보는 없음....
        For i = 0 To newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count - 1
            Dim anno As PDFAnnotation = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(i)
            If anno.Type = line.Type And anno.PDFRectangle.LLX = line.PDFRectangle.LLX And anno.PDFRectangle.LLY = line.PDFRectangle.LLY _
                And anno.PDFRectangle.URX = line.PDFRectangle.URX And anno.PDFRectangle.URY = line.PDFRectangle.URY Then
                Return
            End If
        Next

        ' The optional sender id sits at field 26, after the four endpoint fields, so a message
        ' that carries an id must also carry endpoints.
        If arra_val.Length > 26 Then
            If newForm.ha_annotation_indexid.ContainsKey(arra_val(26)) Then Return
            newForm.ha_annotation_indexid.Add(arra_val(26), line.ID)
        Else
            newForm.ha_annotation_indexid.Add(line.ID, line.ID)
        End If

        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(line)
        newForm.TabItem2.Visible = True
        Document_Change(True, newForm)
        newForm.admin_annotation = True

        Dim old_cnt As Integer = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - old_cnt
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total
    End Sub

    ''' <summary>
    ''' Updates an existing line. Fields 1 to 4 go to findAnnotation, 5 is colour, 6 interior
    ''' colour, 7 width, 8 opacity, 9 and 10 ending styles, 11 subject, 12 contents, 13 document, 14
    ''' page, and 15 is an optional sender id.
    ''' </summary>
    Private Sub Process_Annotation_Line_Modify(ByVal newForm As FormDocument, ByVal str_val() As String)
        If str_val(2) <> my_room Then Return
        If str_val(3) <> "" And str_val(3) <> g_group Then Return

        '현재 수정 상태임을 표시
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        Dim change_val As String = str_val(1)

        Dim arra_val() As String = change_val.Split(Microsoft.VisualBasic.ChrW(1))
        If arra_val.Length < 15 Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If
        Dim line As Annotations.PDFLineAnnotation = Nothing
        newForm = change_ActiveDocuemnt(arra_val(13))

        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If

        'PageNumber 변경
        change_PageNumber(newForm, arra_val(14))

        g_adminname = DecodeBase64(arra_val(0))

        '2. 좌표로 shape 찾기....
        If arra_val.Length > 15 Then
            If newForm.ha_annotation_indexid.ContainsKey(arra_val(15)) Then
                ' An unknown id leaves line Nothing, so the update is skipped. CType throws if the
                ' mapped mark is not a line.
                line = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(newForm.ha_annotation_indexid(arra_val(15))), Annotations.PDFLineAnnotation)
            End If
        Else
            line = CType(findAnnotation(newForm, arra_val(1), arra_val(2), arra_val(3), arra_val(4), PDFAnnotationType.Line), Annotations.PDFLineAnnotation)
        End If

        If line IsNot Nothing Then
            newForm.PdfPageView1.BeginContentUpdate()
            ' An empty colour or interior colour field leaves that colour as it is, and every
            ' other listed property is overwritten.
            If arra_val(5) <> "" Then
                line.Color = ColorToRGB(arra_val(5))
            End If

            If arra_val(6) <> "" Then
                line.InteriorColor = ColorToRGB(arra_val(6))
            End If

            line.LineWidth = CDbl(arra_val(7))
            line.Opacity = CDbl(arra_val(8))
            line.BeginLineStyle = CInt(arra_val(9))
            line.EndLineStyle = CInt(arra_val(10))
            line.Subject = DecodeBase64(arra_val(11))
            line.Contents = DecodeBase64(arra_val(12))
            line.ModifiedDate = Now
            newForm.PdfPageView1.EndContentUpdate()

            Document_Change(True, newForm)
            newForm.admin_annotation = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a text annotation from at least 20 fields: 0 author, 1 colour, 2 creation date, 3
    ''' flags, 4 icon, 5 icon name, 6 modified date, 7 opacity, 8 rotation, 9 state, 10 subject, the
    ''' rectangle from field 11 onward, 17 contents, 18 document, 19 page, and an optional sender id
    ''' in 20.
    ''' </summary>
    Private Sub Process_Annotation_Text(ByVal newForm As FormDocument, ByVal str_val() As String)

        If str_val(2) <> my_room Then Return
        If str_val(3) <> "" And str_val(3) <> g_group Then Return

        '현재 수정 상태임을 표시
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        Dim change_val As String = str_val(1)

        Dim arra_val() As String = change_val.Split(Microsoft.VisualBasic.ChrW(1))
        If arra_val.Length < 20 Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If
        Dim text As PDFTextAnnotation

        newForm = change_ActiveDocuemnt(arra_val(18))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Return
        End If

        SharedPageCount(newForm, arra_val(19))

        'PageNumber 변경
        change_PageNumber(newForm, arra_val(19))


        text = New Annotations.PDFTextAnnotation()

        text.Author = DecodeBase64(arra_val(0))
        ' Unlike the other handlers, an empty colour is not left unset but falls back to "#ffffff"
        ' through ColorToRGB.
        If arra_val(1) <> "" Then
            text.Color = ColorToRGB(arra_val(1))
        Else
            text.Color = ColorToRGB("#ffffff")
        End If

        text.CreationDate = CDate(arra_val(2))
        text.Flags = CInt(arra_val(3))
        text.Icon = CInt(arra_val(4))
        ' The icon name is used as sent, with no Base64 decoding.
        text.IconName = arra_val(5)
        text.ModifiedDate = CDate(arra_val(6))
        text.Opacity = CDbl(arra_val(7))

        text.Rotation = CInt(arra_val(8))

        ' An empty state field falls back to the value 7.
        If arra_val(9) <> "" Then
            text.State = CInt(arra_val(9))
        Else
            text.State = 7
        End If

        text.Subject = DecodeBase64(arra_val(10))
        text.PDFRectangle = convertStringRECT(arra_val, 11)
        text.Contents = DecodeBase64(arra_val(17))

        '중복 체크하기... date정보는 없음....
        For i = 0 To newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count - 1
            Dim anno As PDFAnnotation = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(i)
            If anno.Type = text.Type And anno.PDFRectangle.LLX = text.PDFRectangle.LLX And anno.PDFRectangle.LLY = text.PDFRectangle.LLY _
                And anno.PDFRectangle.URX = text.PDFRectangle.URX And anno.PDFRectangle.URY = text.PDFRectangle.URY Then
                Return
            End If
        Next

        ' The same id rules as the other create handlers apply, with the sender id in field 20. A
        ' repeat id returns before the mark is added to the page.
        If arra_val.Length > 20 Then
            If newForm.ha_annotation_indexid.ContainsKey(arra_val(20)) Then Return
            newForm.ha_annotation_indexid.Add(arra_val(20), text.ID)
        Else
            newForm.ha_annotation_indexid.Add(text.ID, text.ID)
        End If

        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(text)
        newForm.TabItem2.Visible = True
        Document_Change(True, newForm)
        newForm.admin_annotation = True

        Dim old_cnt As Integer = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - old_cnt
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total

    End Sub

End Class
