' Handles the selected annotation, creates free-text annotations, polls meeting cost, opens the
' voice meeting and unlock windows, and uploads extra documents for the form that hosts document
' windows. AnnotationClick stores the clicked annotation on the FormDocument and copies that
' annotation's colors into the ribbon color pickers, enabling only the pickers that apply to its
' type. MakeFreeText draws text into a bitmap, places it as a stamp on the current page, updates
' the per-page and total annotation counts, and keeps side data keyed by annotation ID. Timer3
' polls a REST endpoint and re-arms itself only on a non-empty reply. The AddDoc button posts a
' chosen file as multipart/form-data, then reloads the additional documents and may broadcast the
' change.
Imports System.Web
Imports System.Threading
Imports System.IO
Imports System.Text
Imports DevComponents.DotNetBar
Imports System.Linq
Imports System.Collections.Specialized
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports O2S.Components.PDF4NET.Collections
Imports O2S.Components.PDF4NET.Actions

Imports O2S.Components.PDF4NET.Forms

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


    ''' <summary>
    ''' Runs when an annotation in a document window is clicked. The type checks are separate If
    ''' blocks and not ElseIf, but each annotation has one Type, so at most one block runs. A type
    ''' with no block keeps the picker states from the previous click.
    ''' </summary>
    Public Sub AnnotationClick(sender As Object, e As O2S.Components.PDFView4NET.AnnotationClickEventArgs, newForm As FormDocument)

        'ボタンクリックで表示選択用に認証
        If Me.CheckBoxItem_LockItem.Checked = True Then

            ' While the lock box is checked, the click is answered with a synthetic point at (5,5)
            ' of the page view, converted to screen coordinates. Both selections are cleared and
            ' the method returns before any picker or context menu changes.
            Me.sendDummyPoint(newForm.PdfPageView1.PointToScreen(New System.Drawing.Point(5, 5)))
            newForm.selected_annotation = Nothing
            newForm.selected_text = Nothing
            Exit Sub
        End If

        ' Only one of selected_annotation and selected_text is set at a time, so the text
        ' selection is cleared here. The document's context menu is attached only after an
        ' annotation is selected.
        newForm.selected_annotation = e.Annotation
        newForm.selected_text = Nothing
        newForm.PdfPageView1.ContextMenuStrip = newForm.ContextMenuStrip1

        ' Icon annotations include the FreeText stamps built by MakeFreeText, whose colors live in
        ' a rendered bitmap. No color is read back, and all four pickers are disabled.
        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Icon Then

            Dim a_note As O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation

            a_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation)

            If a_note.IconName = "FreeText" Then
            End If

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = False
            ColorPicker_BackColor.Enabled = False
            ColorPicker_BoxLine.Enabled = False
            newForm.ToolStripMenuItem_Preview.Visible = False

        End If

        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Ink Then


            Dim x_note As O2S.Components.PDFView4NET.Annotations.PDFInkAnnotation
            x_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFInkAnnotation)
            ' program_change is raised only around the assignment, so code that reads it during
            ' the picker's change notification sees a programmatic update. It is lowered straight
            ' after, so later user picks are not mistaken for programmatic ones.
            program_change = True
            Me.ColorPicker_Line.SelectedColor = Common.convertPDFRgbColorToColor(x_note.Color)
            program_change = False

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = True
            ColorPicker_BackColor.Enabled = False
            ColorPicker_BoxLine.Enabled = False
            newForm.ToolStripMenuItem_Preview.Visible = False
        End If

        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Highlight Then

            Dim m_note As O2S.Components.PDFView4NET.Annotations.PDFHighlightAnnotation

            m_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFHighlightAnnotation)
            program_change = True
            Me.ColorPicker_BackColor.SelectedColor = Common.convertPDFRgbColorToColor(m_note.Color)
            program_change = False

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = False
            ColorPicker_BackColor.Enabled = True
            ColorPicker_BoxLine.Enabled = False
            newForm.ToolStripMenuItem_Preview.Visible = False
        End If
        ' Rectangles map two colors: the border Color goes to the BoxLine picker and the
        ' InteriorColor goes to the BackColor picker. Both pickers stay enabled.
        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Rectangle Then

            Dim c_note As O2S.Components.PDFView4NET.Annotations.PDFRectangleAnnotation

            c_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFRectangleAnnotation)

            program_change = True
            Me.ColorPicker_BoxLine.SelectedColor = Common.convertPDFRgbColorToColor(c_note.Color)
            Me.ColorPicker_BackColor.SelectedColor = Common.convertPDFRgbColorToColor(c_note.InteriorColor)
            program_change = False

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = False
            ColorPicker_BackColor.Enabled = True
            ColorPicker_BoxLine.Enabled = True
            newForm.ToolStripMenuItem_Preview.Visible = False
        End If
        ' Ellipses use the same mapping as rectangles: the border goes to BoxLine and the interior
        ' goes to BackColor.
        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Circle Then

            Dim e_note As O2S.Components.PDFView4NET.Annotations.PDFEllipseAnnotation

            e_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFEllipseAnnotation)
            program_change = True
            Me.ColorPicker_BoxLine.SelectedColor = Common.convertPDFRgbColorToColor(e_note.Color)
            Me.ColorPicker_BackColor.SelectedColor = Common.convertPDFRgbColorToColor(e_note.InteriorColor)
            program_change = False

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = False
            ColorPicker_BackColor.Enabled = True
            ColorPicker_BoxLine.Enabled = True
            newForm.ToolStripMenuItem_Preview.Visible = False
        End If
        ' Strike-out, underline, line and ink annotations each carry a single stroke color, shown
        ' in the Line picker.
        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.StrikeOut Then

            Dim x_note As O2S.Components.PDFView4NET.Annotations.PDFStrikeOutAnnotation
            x_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFStrikeOutAnnotation)
            program_change = True
            Me.ColorPicker_Line.SelectedColor = Common.convertPDFRgbColorToColor(x_note.Color)
            program_change = False

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = True
            ColorPicker_BackColor.Enabled = False
            ColorPicker_BoxLine.Enabled = False
            newForm.ToolStripMenuItem_Preview.Visible = False
        End If


        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Underline Then

            Dim x_note As O2S.Components.PDFView4NET.Annotations.PDFUnderlineAnnotation
            x_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFUnderlineAnnotation)
            program_change = True
            Me.ColorPicker_Line.SelectedColor = Common.convertPDFRgbColorToColor(x_note.Color)
            program_change = False

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = True
            ColorPicker_BackColor.Enabled = False
            ColorPicker_BoxLine.Enabled = False
            newForm.ToolStripMenuItem_Preview.Visible = False
        End If
        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Line Then

            Dim x_note As O2S.Components.PDFView4NET.Annotations.PDFLineAnnotation
            x_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFLineAnnotation)
            program_change = True
            Me.ColorPicker_Line.SelectedColor = Common.convertPDFRgbColorToColor(x_note.Color)
            program_change = False

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = True
            ColorPicker_BackColor.Enabled = False
            ColorPicker_BoxLine.Enabled = False
            newForm.ToolStripMenuItem_Preview.Visible = False
        End If

        ' A note (Text) annotation's Color is shown in the BackColor picker and not the Line
        ' picker, because the color fills the note icon.
        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Text Then
            Dim a_note As O2S.Components.PDFView4NET.Annotations.PDFTextAnnotation

            a_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFTextAnnotation)

            program_change = True

            Me.ColorPicker_BackColor.SelectedColor = Common.convertPDFRgbColorToColor(a_note.Color)
            program_change = False

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = False
            ColorPicker_BackColor.Enabled = True
            ColorPicker_BoxLine.Enabled = False
            newForm.ToolStripMenuItem_Preview.Visible = False
        End If

        ' File attachments are the only type that shows the Preview menu item; every other branch
        ' hides it.
        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.File Then

            Dim a_note As O2S.Components.PDFView4NET.Annotations.PDFFileAttachmentAnnotation

            a_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFFileAttachmentAnnotation)


            program_change = True

            Me.ColorPicker_BackColor.SelectedColor = Common.convertPDFRgbColorToColor(a_note.Color)
            program_change = False

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = False
            ColorPicker_BackColor.Enabled = True
            ColorPicker_BoxLine.Enabled = False
            newForm.ToolStripMenuItem_Preview.Visible = True
        End If
        ' Link annotations show their color in the BoxLine picker, and the matching entry in the
        ' document's annotation tree is also selected.
        If e.Annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Link Then

            Dim l_note As O2S.Components.PDFView4NET.Annotations.PDFLinkAnnotation
            l_note = CType(e.Annotation, O2S.Components.PDFView4NET.Annotations.PDFLinkAnnotation)

            program_change = True

            Me.ColorPicker_BoxLine.SelectedColor = Common.convertPDFRgbColorToColor(l_note.Color)
            program_change = False

            Dim i As Integer
            Dim l As Integer
            ' AdvTree2 is scanned two levels deep, and each child node's Tag holds an annotation
            ' object. Exit For ends only the scan of the current parent's children, and the outer
            ' loop goes on to the remaining parents.
            For i = 0 To newForm.AdvTree2.Nodes.Count - 1
                For l = 0 To newForm.AdvTree2.Nodes(i).Nodes.Count - 1
                    If newForm.AdvTree2.Nodes(i).Nodes(l).Tag.Equals(e.Annotation) Then
                        newForm.AdvTree2.SelectedNode = newForm.AdvTree2.Nodes(i).Nodes(l)
                        Exit For
                    End If
                Next
            Next

            ColorPicker_Text.Enabled = False
            ColorPicker_Line.Enabled = False
            ColorPicker_BackColor.Enabled = False
            ColorPicker_BoxLine.Enabled = True
            newForm.ToolStripMenuItem_Preview.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Builds a stamp annotation whose appearance is a bitmap of the text, with an optional fill
    ''' and border, and adds it to the current page. The screen rectangle (xLeft, xTop, xWidth,
    ''' xHeight) is converted to PDF space. mode 1 gives a free-text subject and mode 2 gives a
    ''' sticky-note subject; any other mode leaves Subject unset.
    ''' </summary>
    Public Sub MakeFreeText(txt As String, fontname As String, fontsize As Integer, borderWidth As Double, colorx As Drawing.Color, txtcolor As Drawing.Color, borderColor As Drawing.Color, xLeft As Integer, xTop As Integer, xWidth As Integer, xHeight As Integer, mode As Integer, newForm As FormDocument)
        Dim annotation_cnt As Integer
        Dim sAnnotation As O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation
        sAnnotation = New O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation()
        sAnnotation.Author = Me.g_iesUserName
        sAnnotation.CreationDate = Now.ToString("yyyy/MM/dd HH:mm:ss")
        sAnnotation.Icon = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.Note
        sAnnotation.ModifiedDate = Now.ToString("yyyy/MM/dd HH:mm:ss")
        sAnnotation.Opacity = 1
        If mode = 1 Then
            ' The addition binds tighter than the concatenation, so the number is computed first.
            ' With 3 annotations already on the page, the subject is the resource text followed by
            ' 4.
            sAnnotation.Subject = My.Resources.Resources.TEXT_FREETEXT & newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count + 1
        End If
        If mode = 2 Then
            sAnnotation.Subject = My.Resources.Resources.TEXT_STICKY_SUBJECT & newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count + 1
        End If
        Dim xRect As New System.Drawing.Rectangle

        xRect.X = xLeft
        xRect.Y = xTop
        xRect.Width = xWidth
        xRect.Height = xHeight

        ' The page view maps the screen rectangle to page coordinates, and every later size is
        ' taken from this PDF rectangle, not from xWidth or xHeight.
        sAnnotation.PDFRectangle = newForm.PdfPageView1.ConvertScreenRectangleToPDFRectangle(xRect)
        sAnnotation.Contents = txt
        Dim myrot As Integer

        myrot = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Rotation

        Dim nWidth, nHeight As Integer
        ' At 90 or 270 degrees, width and height are swapped, so the bitmap is drawn in the page's
        ' unrotated orientation and the stamp's Rotation turns it back. Dividing by 0.7 scales PDF
        ' units up to bitmap pixels: a 140-unit wide rectangle gives a 200-pixel wide image.
        If myrot = 0 Or myrot = 180 Then

            nWidth = CInt(sAnnotation.PDFRectangle.Width / 0.7)
            nHeight = CInt(sAnnotation.PDFRectangle.Height / 0.7)
        Else
            nHeight = CInt(sAnnotation.PDFRectangle.Width / 0.7)
            nWidth = CInt(sAnnotation.PDFRectangle.Height / 0.7)
        End If
        Dim appearance As New PDFImageAppearance()

        Dim image As System.Drawing.Image = New System.Drawing.Bitmap(nWidth, nHeight)
        Dim gx As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(image)

        Dim drawBrush As New SolidBrush(txtcolor)

        ' Color.Empty means no fill. A new Bitmap starts fully transparent, so only the text and
        ' border show.
        If colorx <> Drawing.Color.Empty Then
            Dim m_brush As Drawing.Brush = New SolidBrush(colorx)
            gx.FillRectangle(m_brush, 0, 0, nWidth, nHeight)
            m_brush.Dispose()
        End If

        Dim text_size As Integer = 10
        Dim drawFont As System.Drawing.Font
        drawFont = New System.Drawing.Font(fontname, fontsize, System.Drawing.FontStyle.Regular)


        Dim drawRect As System.Drawing.Rectangle

        drawRect = New System.Drawing.Rectangle
        ' The text box is inset by the border width on every side. With a 200x100 bitmap and a
        ' borderWidth of 2, text is laid out in (2, 2, 196, 96). CInt rounds half to even, so 2.5
        ' becomes 2.
        drawRect.X = CInt(borderWidth)
        drawRect.Y = CInt(borderWidth)
        drawRect.Width = nWidth - (CInt(borderWidth) * 2)
        drawRect.Height = nHeight - (CInt(borderWidth) * 2)

        gx.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        gx.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        gx.DrawString(txt, drawFont, drawBrush, drawRect)

        ' A border is drawn only when the rounded width is positive, so 0.4 draws nothing. It uses
        ' the same inset rectangle as the text.
        If CInt(borderWidth) > 0 Then
            Dim drawPen As System.Drawing.Pen = New System.Drawing.Pen(borderColor, CInt(borderWidth))

            gx.DrawRectangle(drawPen, CInt(borderWidth), CInt(borderWidth), nWidth - (CInt(borderWidth) * 2), nHeight - (CInt(borderWidth) * 2))
            drawPen.Dispose()
        End If


        ' The font and brush are released once drawing is done. The Graphics and Bitmap are
        ' released later, after the annotation is added and its info is saved.
        drawFont.Dispose()
        drawBrush.Dispose()

        appearance.Image = CType(image, System.Drawing.Bitmap)
        sAnnotation.Appearance = appearance
        ' The "FreeText" IconName is how AnnotationClick's Icon branch recognizes these stamps.
        ' Rotation copies the page rotation read above.
        sAnnotation.IconName = "FreeText"
        sAnnotation.Rotation = CType(myrot, O2S.Components.PDFView4NET.PDFRotationMode)


        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(sAnnotation)
        ' This count is read after Add but before save_AnnotationInfo. The total and the list grow
        ' by whatever the save adds to all_annotation_cnt, so these two lines must keep this order.
        annotation_cnt = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        Me.save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)

        ' The total grows by exactly what save_AnnotationInfo added to this page's count. For
        ' example, 5 before and 6 after adds 1. The virtual list size then follows, so the list
        ' view shows the new row.
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - annotation_cnt
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total

        gx.Dispose()
        image.Dispose()

        ' The stamp holds only the rendered image, so the text color, border color and border
        ' width are kept in an iViewerPDFFreeTextAnnotation. It is stored in ha_annotation under
        ' the new annotation's ID, and the font name and size (the size as a string) are stored
        ' under the same ID.
        Dim iFreeText As New iViewerPDFFreeTextAnnotation

        iFreeText.Author = sAnnotation.Author
        iFreeText.Contents = sAnnotation.Contents
        iFreeText.Subject = sAnnotation.Subject
        iFreeText.BorderWidth = borderWidth
        iFreeText.Color = sAnnotation.Color
        iFreeText.TextColor = Common.convertColorToPDFRgbColor(txtcolor)
        iFreeText.BorderColor = Common.convertColorToPDFRgbColor(borderColor)
        iFreeText.ModifiedDate = sAnnotation.ModifiedDate
        iFreeText.Rotation = sAnnotation.Rotation
        iFreeText.PDFRectangle = sAnnotation.PDFRectangle

        newForm.ha_annotation.Add(sAnnotation.ID, iFreeText)
        newForm.ha_fontname.Add(sAnnotation.ID, fontname)
        newForm.ha_fontsize.Add(sAnnotation.ID, CStr(fontsize))
        Document_Change(True, newForm)

        appearance = Nothing
        image = Nothing
        Dim sync_flag As Boolean
        ' The creation is passed on as synced only when this user is viewer_admin and the Sync box
        ' is checked.
        sync_flag = viewer_admin And Me.CheckBoxItem_Sync.Checked

        AfterAnnotation(sAnnotation, sync_flag, newForm)

        GC.Collect()

    End Sub

    ''' <summary>
    ''' The timer is stopped first, so no new tick starts while the HTTP call blocks. It is re-armed
    ''' only when the reply is non-empty, so an empty or missing reply ends the polling until
    ''' something enables Timer3 again.
    ''' </summary>
    Private Sub Timer3_Tick(sender As System.Object, e As System.EventArgs) Handles Timer3.Tick
        Timer3.Enabled = False

        Dim sURL2 As String = server_URL & "/RestViewer.php?mode=cost"
        Dim PostData As New NameValueCollection
        Dim AddData As New NameValueCollection
        AddData.Add("UserID", Me.g_iesUserID)
        AddData.Add("CourseID", Me.g_courseid)
        AddData.Add("RoomID", my_room)

        ' The user, course and room IDs are wrapped by MakeRestXML and posted as the single "xml"
        ' field of the cost request.
        PostData.Add("xml", MakeRestXML(AddData))
        Dim buf As String = HTTPSend_PostData(sURL2, PostData, -1)

        '場合によっては上と同じロジックだけれどCostがからの場合もあり
        'SignalC が送られてこないので

        System.Diagnostics.Trace.WriteLine(System.DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " 会議コスト ")

        Dim body As String() = Nothing
        If buf IsNot Nothing AndAlso buf <> "" Then
            ' The reply is split on "|", with field 0 the elapsed time and field 1 the cost. For
            ' "00:12|3400", the label shows the elapsed prefix, 00:12, the cost prefix, the
            ' currency text and 3400. A reply with one field leaves the label unchanged but still
            ' re-arms the timer.
            body = buf.Split(New Char() {"|"c})

            If body.Length > 1 Then
                Me.LabelItem_MeetingStatus.Text = My.Resources.Resources.TEXT_HAED_ELAPSE & body(0) & " " & My.Resources.Resources.TEXT_HEAD_COST & My.Resources.Resources.TEXT_CURENCY & body(1)
            End If

            Timer3.Enabled = True
        End If
    End Sub

    Private Sub ButtonItem_VoiceMeeting_Click(sender As System.Object, e As System.EventArgs) Handles ButtonItem_VoiceMeeting.Click
        ' The voice meeting window is shown owned by this form before it navigates to the stored
        ' meeting URL.
        Dim FormVoiceObj As New FormVoiceMeeting
        FormVoiceObj.Show(Me)
        FormVoiceObj.WebBrowser1.Navigate(Me.g_voicemeeting_url)

    End Sub

    Private Sub ToolStripMenuItem_Unlock_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem_Unlock.Click
        ' The dialog is kept in the pass field and given a reference back to this form. It is
        ' shown modeless, so this handler returns at once.
        Dim DialogLockPageObj As New DialogLockPass
        pass = DialogLockPageObj
        DialogLockPageObj.frmForm1 = Me

        DialogLockPageObj.Show(Me)

    End Sub
    Private Sub ButtonItem_AddDoc_Click(sender As System.Object, e As System.EventArgs) Handles ButtonItem_AddDoc.Click
        OpenFileDialog1.Title = My.Resources.Resources.TITLE_ADD_DOC
        OpenFileDialog1.Filter = My.Resources.Resources.FILLTER_ADD_DOC
        Dim res As DialogResult = OpenFileDialog1.ShowDialog(Me)

        ' Call ShowDialog to show the dialog box.
        If res = System.Windows.Forms.DialogResult.OK Then


            ' Lets the closed file dialog repaint the window before the blocking upload begins.
            Application.DoEvents()

            Dim fileName As String = OpenFileDialog1.FileName

            ' 向き先CGIプログラムのURL 
            Dim url As String = server_URL + "/restupload.php"

            ' POSTデータの文字列エンコード 
            Dim encoding As Encoding = System.Text.Encoding.GetEncoding("UTF-8")

            ' バウンダリー文字 
            Dim boundary As String = System.Environment.TickCount.ToString()

            'バイナリファイルの読み込み 
            Dim myData() As Byte
            Dim fstream As FileStream = Nothing
            Dim requestStream As Stream = Nothing
            Dim response As System.Net.HttpWebResponse = Nothing

            Try

                ' リクエストオブジェクトの作成 
                Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
                ' An empty locale falls back to Japanese for the Accept-Language header.
                If Me.g_Locale = "" Then
                    request.Headers.Add("Accept-Language", "ja")
                Else
                    request.Headers.Add("Accept-Language", Me.g_Locale)
                End If
                ' リクエスト方法はPOSTとする
                request.Method = "POST"
                ' コンテンツタイプにmultipart/form-dataと境界文字を指定する 
                request.ContentType = "multipart/form-data; boundary=" & boundary

                ' POSTデータの作成 
                Dim wsform As String = ""

                ' Each form field is written as a "--boundary" line, a Content-Disposition header,
                ' a blank line, then the value and CRLF. The fields, in order, are loginid,
                ' password, func=1, docname[], eventid, and finally the file part.
                wsform = "--" & boundary & vbCrLf
                wsform = wsform & "Content-Disposition: form-data; name=""" & "loginid" & """" & vbCrLf & vbCrLf & Me.g_iesLoginID & vbCrLf


                wsform = wsform & "--" & boundary & vbCrLf
                wsform = wsform & "Content-Disposition: form-data; name=""" & "password" & """" & vbCrLf & vbCrLf & Me.g_iesPassword & vbCrLf


                wsform = wsform & "--" & boundary & vbCrLf
                wsform = wsform & "Content-Disposition: form-data; name=""" & "func" & """" & vbCrLf & vbCrLf & "1" & vbCrLf


                wsform = wsform & "--" & boundary & vbCrLf
                wsform = wsform & "Content-Disposition: form-data; name=""" & "docname[]" & """" & vbCrLf & vbCrLf & Path.GetFileName(fileName) & vbCrLf


                wsform = wsform & "--" & boundary & vbCrLf

                wsform = wsform & "Content-Disposition: form-data; name=""" & "eventid" & """" & vbCrLf & vbCrLf & Me.g_courseid & vbCrLf


                wsform = wsform & "--" & boundary & vbCrLf

                ' The file part's headers end with the blank line below, and the raw file bytes
                ' are streamed straight after them, not included in wsform.
                wsform = wsform & "Content-Disposition: form-data; name=""" & "upfile[]" & """; filename=""" & Path.GetFileName(fileName) & """" & vbCrLf
                wsform = wsform & "Content-Type: application/octet-stream" & vbCrLf
                wsform = wsform & "Content-Transfer-Encoding: binary" & vbCrLf
                wsform = wsform & vbCrLf

                ' POSTデータのエンコード 
                myData = encoding.GetBytes(wsform)

                ' The closing delimiter starts with CRLF to end the file bytes, and the trailing
                ' "--" marks the last part.
                wsform = vbCrLf & "--" & boundary & "--" & vbCrLf
                Dim endData() As Byte = encoding.GetBytes(wsform)

                fstream = New FileStream(fileName, FileMode.Open, FileAccess.Read)

                ' HTTPヘッダのContent-Lengthを指定する 
                request.ContentLength = myData.Length + endData.Length + fstream.Length

                ' POSTデータの書き込み 
                requestStream = request.GetRequestStream()

                'データの書き込み 
                requestStream.Write(myData, 0, myData.Length)


                ' VB array bounds are inclusive, so this buffer holds 4097 bytes. Read fills at
                ' most buffer.Length of them.
                Dim buffer(1024 * 4) As Byte
                Dim bytesRead As Integer = 0
                Dim total As Integer = 0

                ' Copies the file in chunks until Read returns 0. DoEvents after each chunk keeps
                ' the window responsive during large uploads.
                Do
                    bytesRead = fstream.Read(buffer, 0, buffer.Length)

                    If bytesRead = 0 Then
                        ' The end of the file is reached.
                        Exit Do
                    Else

                        ' Copy the bytes read from source to destination.
                        requestStream.Write(buffer, 0, bytesRead)

                        total = total + bytesRead

                    End If

                    Application.DoEvents()

                Loop

                fstream.Close()

                requestStream.Write(endData, 0, endData.Length)
                requestStream.Close()

                ' POSTデータ送信、レスポンスを受信する 
                response = CType(request.GetResponse(), System.Net.HttpWebResponse)


                ' レスポンスデータの読み込み 
                Dim responseStream As Stream = response.GetResponseStream()

                Dim responseReader As New StreamReader(responseStream, encoding)
                Dim responseData As String = responseReader.ReadToEnd()

                ' レスポンス処理  
                If responseData IsNot Nothing Then

                    ' A reply of "E004" shows its message and returns early, skipping
                    ' AddtionalDocument_Load and the sync prompt.
                    If responseData = "E004" Then
                        MsgBox(My.Resources.Resources.MSG_PDFDailog_MSG17, , Me.oTitle)
                        responseReader.Close()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
                responseReader.Close()
            Catch ex As Exception
                ' Only what was opened is closed. HttpWebRequest throws when its request stream is
                ' closed before ContentLength bytes were written, so that close has its own empty
                ' Catch.
                If fstream IsNot Nothing Then fstream.Close()
                If requestStream IsNot Nothing Then
                    Try
                        requestStream.Close()
                    Catch
                    End Try
                End If
                If response IsNot Nothing Then response.Close()
                MsgBox(My.Resources.Resources.MSG_PDFDailog_MSG19 & ex.Message)

            End Try

            ' Runs after a successful upload and also after a caught failure; only the E004 reply
            ' skips it.
            AddtionalDocument_Load()

            ' Answering Yes sends "control-add-document" to the other participants, with no
            ' payload.
            If MsgBox(My.Resources.Resources.MSG_ADDDOC_SYNC, MsgBoxStyle.YesNo, My.Resources.Resources.TITLE) = MsgBoxResult.Yes Then

                sendBroadcastMessage("control-add-document", Nothing)

            End If

            ' The cursor is reset only on paths that get here, whether the file dialog was
            ' accepted or the E004 return was taken earlier.
            Me.Cursor = Cursors.Default
        End If
    End Sub


End Class
