' Finishes mouse gestures on the PDF page view and keeps the annotation list in step with the
' document. Depending on the mode flags on frmForm1, a mouse release places the pointer image,
' sizes a text box begun by an earlier press, or adds a picture or video stamp at mouse_down_x and
' mouse_down_y. This partial class reads those two fields but never assigns them. The text box
' txtlbl is turned into a free-text annotation by TextBox_KeyDown on Escape or by
' TextBox_LostFocus, and each detaches its handlers before disposing it. New stamps are added to
' the page, recorded in ha_annotation and counted into all_annotation_total, which sizes the
' virtual list that the list handlers read back through all_annotation.
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports System.Text
Imports O2S.Components.PDFRender4NET
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class FormDocument
    Inherits DevComponents.DotNetBar.Office2007Form

    ''' <summary>
    ''' Escape commits the box. Its page (from Tag), text, bounds and font are copied into locals
    ''' first, because txtlbl is disposed and set to Nothing before MakeFreeText is called.
    ''' </summary>
    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (e.KeyCode = Keys.Escape) Then
            Dim pagenm As Integer = CInt(txtlbl.Tag)
            Dim reftextstr As String = txtlbl.Text
            Dim reflnbl As Integer = txtlbl.Left
            Dim refltbl As Integer = txtlbl.Top
            Dim refwtbl As Integer = txtlbl.Width
            Dim refhtbl As Integer = txtlbl.Height
            Dim creFontFamly As String = txtlbl.Font.FontFamily.Name
            ' CInt rounds the point size to an even integer on a tie, so 10.5 becomes 10 and 11.5
            ' becomes 12.
            Dim creFontsize As Integer = CInt(txtlbl.Font.Size)

            ' The handlers are removed before the control is taken off the view, so focus leaving
            ' the box during removal does not run TextBox_LostFocus and make a second annotation.
            If e IsNot Nothing Then
                RemoveHandler txtlbl.LostFocus, AddressOf TextBox_LostFocus
                RemoveHandler txtlbl.KeyDown, AddressOf TextBox_KeyDown
                PdfPageView1.Controls.Remove(txtlbl)
                txtlbl.Dispose()
                txtlbl = Nothing
            End If

            ' An empty box is discarded without adding any annotation.
            If reftextstr <> "" Then
                ' Nothing gives the default Color, which equals the Color.Empty that
                ' TextBox_LostFocus passes in the same position.
                Dim acolor As Color = Nothing
                frmForm1.MakeFreeText(reftextstr, creFontFamly, creFontsize, 0.0, acolor, Color.Black, Color.Empty, _
                                      reflnbl, refltbl, refwtbl, refhtbl, pagenm, Me)

            End If

            ' Clears the MSG_INPUT_ESC prompt that the mouse-up handler showed when the box got
            ' focus.
            frmForm1.LabelItem_Status.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same commit as the Escape path, run when the box loses focus. txtlbl must still exist here
    ''' because its properties are read before anything else.
    ''' </summary>
    Private Sub TextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pagenm As Integer = CInt(txtlbl.Tag)
        Dim reftextstr As String = txtlbl.Text
        Dim reflnbl As Integer = txtlbl.Left
        Dim refltbl As Integer = txtlbl.Top
        Dim refwtbl As Integer = txtlbl.Width
        Dim refhtbl As Integer = txtlbl.Height
        Dim creFontFamly As String = txtlbl.Font.FontFamily.Name
        Dim creFontsize As Integer = CInt(txtlbl.Font.Size)

        ' e is Nothing only when this is called directly rather than raised as an event. In that
        ' case the box stays on the view while its text is still committed.
        If e IsNot Nothing Then
            RemoveHandler txtlbl.LostFocus, AddressOf TextBox_LostFocus
            RemoveHandler txtlbl.KeyDown, AddressOf TextBox_KeyDown
            PdfPageView1.Controls.Remove(txtlbl)
            txtlbl.Dispose()
            txtlbl = Nothing
        End If

        If reftextstr <> "" Then
            frmForm1.MakeFreeText(reftextstr, creFontFamly, creFontsize, 0.0, Color.Empty, Color.Black, Color.Empty, _
                                  reflnbl, refltbl, refwtbl, refhtbl, pagenm, Me)

        End If
        frmForm1.LabelItem_Status.Text = ""


    End Sub



    ''' <summary>
    ''' A mouse release either places the pointer image, finishes the free-text or sticky-note drag,
    ''' or places a picture or video stamp where the mouse went down, depending on which mode flag
    ''' is set.
    ''' </summary>
    Private Sub PdfPageView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PdfPageView1.MouseUp

        ' Every release clears the shared mouse-down flag, whatever mode is active.
        frmForm1.msg_mousedown = False
        If frmForm1.g_pointermode = True Then


            ' The pointer image is created once and reused, so later releases only move it.
            If pointerimg Is Nothing Then
                pointerimg = New PictureBox
                pointerimg.SizeMode = PictureBoxSizeMode.StretchImage
                pointerimg.Image = My.Resources.Pointing
                pointerimg.Width = 43
                pointerimg.Height = 50
                pointerimg.BackColor = Color.Transparent

                PdfPageView1.Controls.Add(pointerimg)

            End If

            ' The image sits 19 pixels left of the click with its top at the click. The same point
            ' is converted to PDF space, so the shared position matches the image's top-left
            ' corner.
            pointerimg.Left = e.X - 19
            pointerimg.Top = e.Y

            Dim p As Point
            p.X = e.X - 19
            p.Y = e.Y


            Dim pdfPt As PDFPoint = PdfPageView1.ConvertScreenPointToPDFPoint(p)


            ' A broadcast needs both admin rights and the Sync box. Recording alone still builds
            ' the message, but only records it.
            Dim recAction As Boolean = frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked
            If (recAction = True Or frmForm1.ButtonItem_recaction.Checked = True) Then
                Dim msgStr As String = ""

                ' On pages at 0 or 180 degrees, X is kept and Y is flipped against the page
                ' height. For example, height 842 and pdfPt.Y 100 give "x,742". Other rotations
                ' swap X and Y with no flip. The message reads x,y,page,file.
                If PdfDocument1.Pages.Item(PdfPageView1.PageNumber).Rotation = 0 Or PdfDocument1.Pages.Item(PdfPageView1.PageNumber).Rotation = 180 Then
                    msgStr &= pdfPt.X
                    msgStr &= ","
                    msgStr &= PdfDocument1.Pages.Item(PdfPageView1.PageNumber).Height - pdfPt.Y
                Else
                    msgStr &= pdfPt.Y
                    msgStr &= ","
                    msgStr &= pdfPt.X
                End If
                msgStr &= ","
                msgStr &= PdfPageView1.PageNumber
                msgStr &= ","
                msgStr &= PdfFileName

                If recAction = True Then
                    frmForm1.sendBroadcastMessage("control-pointer-set", msgStr)
                    frmForm1.LabelItem_Status.Text = My.Resources.MSG_SENT_POINTER
                End If

                ' Recorded lines carry the command name first and the room and group last, after
                ' the pointer fields.
                If frmForm1.ButtonItem_recaction.Checked = True Then
                    frmForm1.writeRecData(0, "control-pointer-set," & msgStr & "," & frmForm1.my_room & "," & frmForm1.g_group)
                End If
            End If

        ElseIf frmForm1.g_freetextmode = True And lbl_flag = True And txtlbl IsNot Nothing Then

            ' The box's top-left corner was set when the mouse went down, so its size is the
            ' release point minus that corner. For example, left 100 and release X 250 give width
            ' 150.
            txtlbl.Width = e.X - txtlbl.Left
            txtlbl.Height = e.Y - txtlbl.Top

            lbl_flag = False


            ' A click with no drag leaves both sizes at 0. The box is then dropped, and the early
            ' exit leaves the tool buttons and work mode unchanged.
            If txtlbl.Width = 0 And txtlbl.Height = 0 Then
                RemoveHandler txtlbl.LostFocus, AddressOf TextBox_LostFocus
                RemoveHandler txtlbl.KeyDown, AddressOf TextBox_KeyDown
                PdfPageView1.Cursor = Cursors.Default
                PdfPageView1.Controls.Remove(txtlbl)
                txtlbl.Dispose()
                txtlbl = Nothing


                Exit Sub
            End If

            ' Unless Repeat is checked, the tool falls back to the edit hand and normal work mode,
            ' so the next click does not start another box.
            If frmForm1.CheckBoxItem_Repeate.Checked = False Then
                frmForm1.Reset_Button_Checked()
                frmForm1.ButtonItem_EditHand.Checked = True
                frmForm1.ButtonItem_EditHand2.Checked = True
                PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.Normal
                PdfPageView1.Cursor = Cursors.Arrow
                FA_InsertFalg = False
            End If


            PdfPageView1.Cursor = Cursors.Default
            ' Focus goes to the box for typing. The annotation is made only later, by
            ' TextBox_KeyDown or TextBox_LostFocus.
            txtlbl.Focus()
            frmForm1.LabelItem_Status.Text = My.Resources.MSG_INPUT_ESC

        Else

            If frmForm1.g_picturemode = True Then
                PdfPageView1.Cursor = Cursors.WaitCursor
                ' The picture is loaded from pic_filename. Both rewrite branches below dispose it
                ' and reload it from the rewritten file.
                Dim p_img As Image = Image.FromFile(frmForm1.pic_filename)
                ' A BMP is re-saved as PNG in the screen-capture folder. pic_filename then names
                ' that copy, so the upload and ha_annotation use it.
                If IO.Path.GetExtension(frmForm1.pic_filename).ToLower = ".bmp" Then
                    p_img.Save(frmForm1.g_screencapturepath & System.IO.Path.GetFileNameWithoutExtension(frmForm1.pic_filename) & ".png", System.Drawing.Imaging.ImageFormat.Png)
                    p_img.Dispose()
                    frmForm1.pic_filename = frmForm1.g_screencapturepath & System.IO.Path.GetFileNameWithoutExtension(frmForm1.pic_filename) & ".png"

                    p_img = Image.FromFile(frmForm1.g_screencapturepath & System.IO.Path.GetFileName(frmForm1.pic_filename))
                Else

                    Dim extstr As String = IO.Path.GetExtension(frmForm1.pic_filename).ToLower()

                    ' An extension with upper-case letters is rewritten as a lower-case copy in
                    ' the screen-capture folder, which pic_filename then names.
                    If System.IO.Path.GetExtension(frmForm1.pic_filename) <> extstr Then

                        ' Save without a format argument uses the image's own raw format while
                        ' giving the file the lower-case extension.
                        p_img.Save(frmForm1.g_screencapturepath & System.IO.Path.GetFileNameWithoutExtension(frmForm1.pic_filename) & extstr)
                        p_img.Dispose()
                        frmForm1.pic_filename = frmForm1.g_screencapturepath & System.IO.Path.GetFileNameWithoutExtension(frmForm1.pic_filename) & extstr
                        p_img = Image.FromFile(frmForm1.g_screencapturepath & System.IO.Path.GetFileName(frmForm1.pic_filename))
                    End If

                End If

                ' The stamp takes the current page's rotation, so it lines up with how the page is
                ' displayed.
                Dim ts As Integer = CInt(PdfDocument1.Pages.Item(Me.PdfPageView1.PageNumber).Rotation)

                Dim sts As New PDFStampAnnotation
                Dim sts_appearance As New PDFImageAppearance(CType(p_img, Bitmap))
                sts.Appearance = sts_appearance
                sts.Contents = My.Resources.TEXT_PICTURE
                ' The subject is numbered from the page's annotation count before the add. With 3
                ' annotations on the page, the suffix is 4.
                sts.Subject = My.Resources.TEXT_PICTURE & (PdfDocument1.Pages.Item(Me.PdfPageView1.PageNumber).Annotations.Count + 1)
                sts.Icon = 14
                sts.IconName = "Picture"
                sts.Author = frmForm1.g_iesUserName
                sts.Rotation = ts

                Dim rotatedRec As New PDFRectangle
                Dim recImg As Rectangle
                ' The stamp's top-left corner is the mouse-down point, not the release point. Its
                ' size is the picture's size in pixels, converted to PDF units together with the
                ' position.
                recImg.Y = mouse_down_y
                recImg.X = mouse_down_x
                recImg.Width = p_img.Width
                recImg.Height = p_img.Height

                sts.PDFRectangle = PdfPageView1.ConvertScreenRectangleToPDFRectangle(recImg)

                PdfDocument1.Pages.Item(PdfPageView1.PageNumber).Annotations.Add(sts)

                frmForm1.Document_Change(True, Me)

                ' ha_annotation maps the stamp's ID to the picture path, which names the rewritten
                ' copy when a rewrite happened.
                Me.ha_annotation.Add(sts.ID, frmForm1.pic_filename)


                p_img.Dispose()
                ' The total and the virtual list grow by the change in this page's count across
                ' save_AnnotationInfo, e.g. 4 to 5 adds one row.
                Dim refcount As Integer = all_annotation_cnt(PdfPageView1.PageNumber)
                frmForm1.save_AnnotationInfo(PdfPageView1.PageNumber, Me)
                all_annotation_total += (all_annotation_cnt(PdfPageView1.PageNumber) - refcount)
                ListViewEx_Annotation.VirtualListSize = all_annotation_total

                ' The new stamp becomes the selection in the view and in selected_annotation, so
                ' later edits act on it.
                PdfPageView1.SelectAnnotation(sts)
                selected_annotation = sts

                PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.Normal
                PdfPageView1.Cursor = Cursors.Arrow

                Dim recAction As Boolean = frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked
                If (recAction = True Or frmForm1.ButtonItem_recaction.Checked = True) Then
                    ' The picture is uploaded only when it will be broadcast or recorded. An empty
                    ' URL skips both.
                    Dim fileurl As String = CStr(frmForm1.uploadFileToServer(frmForm1.pic_filename))
                    If fileurl <> "" Then
                        Dim msgStr As String = ""

                        ' The fields are added in a fixed order that a receiver has to parse in
                        ' the same order. Author, subject and contents are Base64-encoded, and the
                        ' rectangle is appended as-is. The PDF name, page and URL are each
                        ' followed by ChrW(1), and the picture's bare file name comes last.
                        msgStr = Common.setMessageString(msgStr, Common.EncodeBase64(sts.Author))
                        msgStr = Common.setMessageString(msgStr, Common.ColorToHext(sts.Color))
                        msgStr = Common.setMessageString(msgStr, CStr(sts.CreationDate))
                        msgStr = Common.setMessageString(msgStr, CStr(sts.Flags))
                        msgStr = Common.setMessageString(msgStr, CStr(sts.Icon))
                        msgStr = Common.setMessageString(msgStr, sts.IconName)
                        msgStr = Common.setMessageString(msgStr, CStr(sts.ModifiedDate))
                        msgStr = Common.setMessageString(msgStr, CStr(sts.Opacity))
                        msgStr = Common.setMessageString(msgStr, CStr(sts.Rotation))
                        msgStr = Common.setMessageString(msgStr, Common.EncodeBase64(sts.Subject))
                        msgStr &= Common.convertRECTString(sts.PDFRectangle)
                        msgStr = Common.setMessageString(msgStr, Common.EncodeBase64(sts.Contents))
                        msgStr &= PdfFileName & ChrW(1)
                        msgStr &= CStr(PdfPageView1.PageNumber) & ChrW(1)



                        msgStr &= fileurl & ChrW(1)
                        msgStr &= System.IO.Path.GetFileName(frmForm1.pic_filename)
                        If recAction = True Then
                            frmForm1.sendBroadcastMessage("annotation-picture", msgStr)
                            frmForm1.LabelItem_Status.Text = My.Resources.MSG_SENT_PICTURE
                        End If

                        If frmForm1.ButtonItem_recaction.Checked = True Then
                            frmForm1.writeRecData(0, "annotation-picture," & msgStr & "," & frmForm1.my_room & "," & frmForm1.g_group)
                        End If

                    End If

                End If

                PdfPageView1.Cursor = Cursors.Default

                ' Picture mode ends after a single placement whatever the Repeat setting is,
                ' unlike the text-box path.
                frmForm1.Reset_Button_Checked()
                frmForm1.g_picturemode = False
                frmForm1.ButtonItem_Picture.Checked = False

            ElseIf frmForm1.g_videomode = True Then
                ' A video is shown as a fixed 320 by 240 stamp using the video icon resource,
                ' placed at the mouse-down point.
                PdfPageView1.Cursor = Cursors.WaitCursor
                Dim sts As New PDFStampAnnotation
                Dim sts_appearance As New PDFImageAppearance()
                sts_appearance.Image = CType(My.Resources.videoblack, Bitmap)
                sts.Appearance = sts_appearance
                sts.Contents = My.Resources.TEXT_VIDEOFILE
                sts.Subject = My.Resources.TEXT_VIDEOFILE & (PdfDocument1.Pages.Item(Me.PdfPageView1.PageNumber).Annotations.Count + 1)
                sts.Icon = 14
                sts.IconName = "VideoFile"
                sts.Author = frmForm1.g_iesUserName

                Dim rotatedRec As New PDFRectangle
                Dim recImg As Rectangle
                recImg.Y = mouse_down_y
                recImg.X = mouse_down_x
                recImg.Width = 320
                recImg.Height = 240

                sts.PDFRectangle = PdfPageView1.ConvertScreenRectangleToPDFRectangle(recImg)
                PdfDocument1.Pages.Item(PdfPageView1.PageNumber).Annotations.Add(sts)
                frmForm1.Document_Change(True, Me)
                ' ha_annotation maps this stamp's ID to the video path rather than to a picture.
                ha_annotation.Add(sts.ID, frmForm1.video_filename)

                Dim refcount As Integer = all_annotation_cnt(PdfPageView1.PageNumber)
                frmForm1.save_AnnotationInfo(PdfPageView1.PageNumber, Me)
                all_annotation_total += (all_annotation_cnt(PdfPageView1.PageNumber) - refcount)
                ListViewEx_Annotation.VirtualListSize = all_annotation_total

                PdfPageView1.SelectAnnotation(sts)
                selected_annotation = sts

                PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.Normal
                PdfPageView1.Cursor = Cursors.Arrow

                ' The whole video file is read into memory with one Read call. It is then embedded
                ' in the PDF as a file attachment next to the stamp.
                Dim fs As FileStream = New FileStream( _
                            frmForm1.video_filename, _
                            FileMode.Open, FileAccess.Read, FileShare.Read)

                Dim content((CInt(fs.Length)) - 1) As Byte
                fs.Read(content, 0, content.Length)
                fs.Close()

                Dim fa As New PDFFileAttachment
                fa.Data = content
                fa.Description = My.Resources.TEXT_VIDEOFILE
                fa.FileName = System.IO.Path.GetFileName(frmForm1.video_filename)

                PdfDocument1.FileAttachments.Add(fa)

                ' The attachments tab is shown with the new attachment selected, so the embedded
                ' file is visible straight away.
                TabItem3.Visible = True
                PdfFileAttachmentsView1.MultiSelect = False
                PdfFileAttachmentsView1.SelectedFileAttachment = fa
                TabControl1.SelectedTab = TabItem3
                PdfFileAttachmentsView1.Focus()
                frmForm1.Document_Change(True, Me)


                ' recAction is fixed at False here, so a video is never broadcast. It is uploaded
                ' and recorded only when the record button is checked.
                Dim recAction As Boolean
                recAction = False

                If (recAction = True Or frmForm1.ButtonItem_recaction.Checked = True) Then
                    Dim fileurl As String = CStr(frmForm1.uploadFileToServer(frmForm1.video_filename))
                    If fileurl <> "" Then
                        Dim msgStr As String = ""

                        msgStr = Common.setMessageString(msgStr, Common.EncodeBase64(sts.Author))
                        msgStr = Common.setMessageString(msgStr, Common.ColorToHext(sts.Color))
                        msgStr = Common.setMessageString(msgStr, CStr(sts.CreationDate))
                        msgStr = Common.setMessageString(msgStr, CStr(sts.Flags))
                        msgStr = Common.setMessageString(msgStr, CStr(sts.Icon))
                        msgStr = Common.setMessageString(msgStr, sts.IconName)
                        msgStr = Common.setMessageString(msgStr, CStr(sts.ModifiedDate))
                        msgStr = Common.setMessageString(msgStr, CStr(sts.Opacity))
                        msgStr = Common.setMessageString(msgStr, CStr(sts.Rotation))
                        msgStr = Common.setMessageString(msgStr, Common.EncodeBase64(sts.Subject))
                        msgStr &= Common.convertRECTString(sts.PDFRectangle)
                        msgStr = Common.setMessageString(msgStr, Common.EncodeBase64(sts.Contents))
                        msgStr &= PdfFileName & ChrW(1)

                        msgStr &= CStr(PdfPageView1.PageNumber) & ChrW(1)

                        msgStr &= fileurl & ChrW(1)
                        msgStr &= System.IO.Path.GetFileName(frmForm1.video_filename)
                        If recAction = True Then
                            frmForm1.sendBroadcastMessage("annotation-video", msgStr)
                            frmForm1.LabelItem_Status.Text = My.Resources.MSG_SENT_VIDEOFILE
                        End If
                        If frmForm1.ButtonItem_recaction.Checked = True Then
                            frmForm1.writeRecData(0, "annotation-video," & msgStr & "," & frmForm1.my_room & "," & frmForm1.g_group)
                        End If

                    End If
                End If

                PdfPageView1.Cursor = Cursors.Default

                ' Video mode also ends after a single placement.
                frmForm1.Reset_Button_Checked()
                frmForm1.g_videomode = False
                frmForm1.ButtonItem_Video.Checked = False

            ElseIf frmForm1.g_fusenmode = True Then

                ' A release here acts only while a drag started by the press is still in progress
                ' (lbl_flag). Otherwise nothing happens.
                If lbl_flag = True Then
                    txtlbl.Width = e.X - txtlbl.Left
                    txtlbl.Height = e.Y - txtlbl.Top
                    ' The box now shows the frame that the label drew while dragging.
                    lbl.Dispose()

                    lbl_flag = False


                    ' As in the free-text path, a zero-size box is dropped and the tool state is
                    ' kept.
                    If txtlbl.Width = 0 And txtlbl.Height = 0 Then
                        RemoveHandler txtlbl.LostFocus, AddressOf TextBox_LostFocus
                        RemoveHandler txtlbl.KeyDown, AddressOf TextBox_KeyDown
                        PdfPageView1.Cursor = Cursors.Default
                        PdfPageView1.Controls.Remove(txtlbl)
                        txtlbl.Dispose()
                        txtlbl = Nothing


                        Exit Sub
                    End If

                    If frmForm1.CheckBoxItem_Repeate.Checked = False Then
                        frmForm1.Reset_Button_Checked()
                        frmForm1.ButtonItem_EditHand.Checked = True
                        frmForm1.ButtonItem_EditHand2.Checked = True
                        PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.Normal
                        PdfPageView1.Cursor = Cursors.Arrow
                        FA_InsertFalg = False
                    End If


                    ' Focus goes to the box, and the same Escape or focus-loss handlers commit it.
                    ' The exit skips any later code in the handler.
                    PdfPageView1.Cursor = Cursors.Default
                    txtlbl.Focus()
                    frmForm1.LabelItem_Status.Text = My.Resources.MSG_INPUT_ESC
                    Exit Sub
                End If

            End If
        End If

    End Sub


    ''' <summary>
    ''' Choosing No or leaving the field empty cancels opening the document. The typed text is
    ''' passed as UTF-8 bytes either way.
    ''' </summary>
    Private Sub PdfDocument1_PasswordRequired(ByVal sender As System.Object, ByVal e As O2S.Components.PDFView4NET.PasswordRequiredEventArgs) Handles PdfDocument1.PasswordRequired
        Dim fp As New FormPassword
        If fp.ShowDialog(Me) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
        End If

        If fp.TextBoxX1.Text = "" Then
            e.Cancel = True
        End If

        e.Password = System.Text.Encoding.UTF8.GetBytes(fp.TextBoxX1.Text)
    End Sub

    Private Sub PdfPageView1_AnnotationToolTipPopup(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AnnotationToolTipPopupEventArgs) Handles PdfPageView1.AnnotationToolTipPopup
        ' Tooltips are suppressed for form-field widget annotations and kept for every other type.
        If (e.Annotation IsNot Nothing AndAlso e.Annotation.Type = PDFAnnotationType.Widget) Then
            e.Cancel = True
        End If
    End Sub


#Region "List関連処理"
    '一覧選択変更イベント
    Private Sub ListViewEx_Annotation_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListViewEx_Annotation.ItemSelectionChanged
        '削除後のポインタ移動対策
        If e.Item.SubItems(2).Text = "" Then
            Exit Sub
        End If

        ' Sub-item 2 holds the 1-based page number as text, and its Tag holds the row's index
        ' within that page. For example, "3" selects page index 2.
        Dim pNum As Integer = CInt(e.Item.SubItems(2).Text) - 1
        Dim pCount As Integer = CInt(e.Item.SubItems(2).Tag)

        ' The stored entry supplies only the ID. The annotation is looked up again on the live
        ' page, so the selection is the document's own object.
        selected_annotation = PdfDocument1.Pages.Item(pNum).Annotations.FindByID(all_annotation(pNum, pCount).ID)
        PdfPageView1.SelectAnnotation(selected_annotation)
        PdfPageView1.EnsurePageVisible(pNum)

    End Sub

    Private Sub ListViewEx_Annotation_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewEx_Annotation.DoubleClick
        If Me.ListViewEx_Annotation.SelectedIndices.Count > 0 Then
            ' Only the first selected row is used. Rows with an empty page text are ignored, as in
            ' the selection handler.
            Dim ps As String = Me.ListViewEx_Annotation.Items.Item(ListViewEx_Annotation.SelectedIndices(0)).SubItems(2).Text
            If ps <> "" Then
                Dim pnum As Integer = CInt(ps) - 1
                PdfPageView1.EnsurePageVisible(pnum)
                ' The double-click handler is called with Nothing for both arguments after the
                ' page has been scrolled into view. The selection made by ItemSelectionChanged is
                ' already in place by then.
                PdfPageView1_AnnotationDoubleClick(Nothing, Nothing)

            End If
        End If
    End Sub
    '一覧絞込み
    Private Sub TextBoxX_Fillter_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxX_Fillter.KeyUp
        ' The filter text is not read here. Resetting VirtualListSize and refreshing makes the
        ' virtual list ask for its rows again.
        If e.KeyCode = Keys.Return Then
            Me.ListViewEx_Annotation.VirtualListSize = all_annotation_total
            Me.ListViewEx_Annotation.Refresh()
        End If
    End Sub

    Private Sub TabControlPanel2_Resize(sender As Object, e As EventArgs) Handles TabControlPanel2.Resize
        ' The list fills the panel's width and the height below its own top. The filter box keeps
        ' a 20-pixel right margin.
        Me.ListViewEx_Annotation.Width = Me.TabControlPanel2.ClientSize.Width
        Me.ListViewEx_Annotation.Height = Me.TabControlPanel2.ClientSize.Height - Me.ListViewEx_Annotation.Top
        Me.TextBoxX_Fillter.Width = Me.TabControlPanel2.ClientSize.Width - Me.TextBoxX_Fillter.Left - 20

    End Sub


#End Region


End Class
