' Switches the active document's PDF viewer between interaction tools and runs a freehand painting
' overlay whose result becomes an image stamp annotation. The tools are edit, hand, highlight,
' strikeout and underline, plus creating ink, line, square, circle, free-text, link and stamp
' annotations. Each tool handler gets the active FormDocument from GetFormDocument and does
' nothing if there is none; it then clears every tool button with Reset_Button_Checked, checks its
' own button(s), sets WorkMode and cursor, and updates the status label. Painting must start in
' ButtonItem_PaintInLine_Click, which fills the shared Tablet and paint_png_file fields.
' ButtonItem_Paint_Close_Click then reads both fields, stamps the saved image on the current page,
' may broadcast or record it, and tears the overlay down.
#Region "Imports"

Imports System.IO

Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations

Imports DevComponents.DotNetBar


#End Region ' Imports

Partial Public Class Form1
    Inherits Office2007RibbonForm

#Region " Windows フォーム デザイナ で生成されたコード "

#Region "Const"

    'マウスのサイドボタン

#End Region ' Const

#Region "Glovale Variable"

#End Region ' Glovale Variable


#End Region

#Region "ベース操作"

#Region "Member variable"


#End Region

#Region "Annotation"

    ''' <summary>
    ''' Handles both edit buttons and checks both whichever one raised the event, so the duplicate
    ''' buttons stay in step; edit mode uses the plain arrow cursor rather than an icon resource.
    ''' </summary>
    Public Sub ButtonItem_EditHand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_EditHand.Click, ButtonItem_EditHand2.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return
        Reset_Button_Checked()
        ButtonItem_EditHand.Checked = True
        ButtonItem_EditHand2.Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.Edit

        frmDoc.PdfPageView1.Cursor = System.Windows.Forms.Cursors.Arrow
        LabelItem_Status.Text = My.Resources.STATUS_WORKEDIT
    End Sub

    ''' <summary>
    ''' Highlight mode uses a cursor built from the Icon6 resource handle, the same cursor the
    ''' strikeout and underline tools use.
    ''' </summary>
    Private Sub ButtonItem_HieghLight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_HieghLight.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return
        Reset_Button_Checked()
        ButtonItem_HieghLight.Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.HighlighterEdit
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon6.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKHIEGHLIGHT

    End Sub

    ''' <summary>
    ''' Opens the paint overlay on top of the active document; the close handler undoes each window
    ''' and ribbon change made here.
    ''' </summary>
    Private Sub ButtonItem_PaintInLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_PaintInLine.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return

        Reset_Button_Checked()
        ' Letting DoEvents run after maximizing means the resize is processed before the page is
        ' refit to width and before the overlay is created.
        If Me.WindowState <> FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Maximized
            Application.DoEvents()
        End If
        ' The maximize and minimize buttons stay disabled while the overlay is open and are turned
        ' back on at the end of ButtonItem_Paint_Close_Click.
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ButtonItem_PaintInLine.Checked = True
        Me.RibbonTabItem_Paint.Visible = True
        ' Calls the page-width layout handler directly, passing Nothing as the event arguments, so
        ' the page fills the view width under the overlay.
        ButtonItem_Pagelayout_Width_Click(ButtonItem_Pagelayout_Width, Nothing)

        Application.DoEvents()

        ' The name is "file" plus 14 digits (year, then month, day, hour, minute and second, two
        ' digits each after the year), so two paint sessions started within the same second get
        ' the same path.
        Dim file As String = "file" + DateTime.Now().ToString("yyyyMMddHHmmss")
        ' g_screencapturepath is joined with no separator added, so it must already end with one.
        paint_png_file = g_screencapturepath + file + ".png"

        ' Tablet is a form-level field that the close handler uses without a Nothing check;
        ' modify_flag starts False, and the close handler builds a stamp only once it has become
        ' True.
        Tablet = New FormTablet
        Tablet.png_file = paint_png_file
        Tablet.frmForm1 = Me
        Tablet.modify_flag = False

        ' The overlay is shown owned by the document form; setFormInit is called only after Show,
        ' then the overlay is put in mode 0 with its pen cursor to match the Pen button checked
        ' below.
        Tablet.Show(frmDoc)

        Tablet.setFormInit()
        Tablet.mode = 0
        Tablet.Cursor = Tablet.icon7

        ButtonItem_Paint_Pen.Checked = True
        ButtonItem_Paint_Text.Checked = False
        ButtonItem_Paint_TabPen.Checked = False
        Me.RibbonTabItem_Paint.Select()
        ' Default paint settings are the resource font, size 20 and black for both text and line;
        ' the text box stays disabled until another paint tool enables it.
        Me.ComboBoxItem_Paint_Font.Text = My.Resources.PRINT_FONT
        Me.ComboBoxItem_Paint_FontSize.Text = "20"
        Me.ColorPicker_Piant_FontColor.SelectedColor = Color.Black
        Me.ColorPicker_Paint_Line.SelectedColor = Color.Black

        Me.TextBoxItem_Text.Enabled = False


    End Sub

    ''' <summary>
    ''' Public, so it can be called as well as clicked; it runs only while an overlay from
    ''' ButtonItem_PaintInLine_Click is open, because Tablet is dereferenced at once.
    ''' </summary>
    Public Sub ButtonItem_Paint_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Paint_Close.Click

        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return

        frmDoc.PdfPageView1.Cursor = Cursors.WaitCursor

        ' When nothing was drawn the stamp steps are skipped and control falls through to
        ' CloseOverlay.
        If Tablet.modify_flag = True Then
            Tablet.SaveScreen()
            ' With no image file on disk no stamp is made; the handler goes straight to closing
            ' the overlay and restoring the ribbon and window buttons.
            If File.Exists(paint_png_file) = False Then
                GoTo CloseOverlay
            End If
            Dim img As Image
            ' The Image is disposed after the annotation is added, before the same file is opened
            ' again below to read its raw bytes.
            img = Image.FromFile(paint_png_file)

            ' The stamp's appearance is the saved bitmap, and its icon name is the file name
            ' without extension, "file" plus the 14 timestamp digits.
            Dim stampAnnotation As New PDFStampAnnotation()
            Dim annotAppearance As New PDFImageAppearance()
            annotAppearance.Image = CType(img, Bitmap)
            stampAnnotation.Appearance = annotAppearance
            stampAnnotation.Contents = My.Resources.TEXT_PAINT_IMAGEFILE
            stampAnnotation.Icon = PDFStampAnnotationIcon.Paragraph
            stampAnnotation.IconName = Path.GetFileNameWithoutExtension(paint_png_file)

            Dim rectangle As New PDFRectangle
            ' The screen area starts at the left edge, at Tablet.topmarging from the top, and is
            ' the image's size; the viewer converts it into PDF page coordinates for the stamp.
            Dim screenrectangle As Rectangle = New Rectangle()
            screenrectangle.Y = Tablet.topmarging
            screenrectangle.X = 0
            screenrectangle.Width = img.Width
            screenrectangle.Height = img.Height

            stampAnnotation.PDFRectangle = frmDoc.PdfPageView1.ConvertScreenRectangleToPDFRectangle(screenrectangle)

            ' The stamp goes onto the page the viewer is showing, and Document_Change(True,
            ' frmDoc) marks the document as changed.
            frmDoc.PdfDocument1.Pages(frmDoc.PdfPageView1.PageNumber).Annotations.Add(stampAnnotation)
            Document_Change(True, frmDoc)
            img.Dispose()

            ' The page count is taken before save_AnnotationInfo recounts it, and the total moves
            ' by the difference: a page going from 3 to 4 annotations adds 1. The list's
            ' VirtualListSize follows the new total so the new row appears.
            Dim old_annotation_cnt As Integer = frmDoc.all_annotation_cnt(frmDoc.PdfPageView1.PageNumber)
            save_AnnotationInfo(frmDoc.PdfPageView1.PageNumber, frmDoc)
            frmDoc.all_annotation_total += (frmDoc.all_annotation_cnt(frmDoc.PdfPageView1.PageNumber) - old_annotation_cnt)
            frmDoc.ListViewEx_Annotation.VirtualListSize = frmDoc.all_annotation_total
            frmDoc.TabItem2.Visible = True

            ' The new stamp becomes the selection in both the viewer and
            ' frmDoc.selected_annotation, and the viewer drops back to edit mode.
            frmDoc.PdfPageView1.SelectAnnotation(stampAnnotation)
            frmDoc.selected_annotation = stampAnnotation

            frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.Edit
            frmDoc.PdfPageView1.Cursor = System.Windows.Forms.Cursors.Arrow


            ' The PNG's raw bytes are read so they can be compressed into the outgoing message.
            Dim fsInFile As New FileStream(paint_png_file, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' A VB array declared with bound n has n+1 elements, so the bound is the file length
            ' minus one and the buffer matches the file exactly.
            Dim reportByte(CInt(fsInFile.Length) - 1) As Byte
            fsInFile.Read(reportByte, 0, reportByte.Length)
            fsInFile.Close()

            ' The message is built only when an admin has sync checked or when recording is on;
            ' text fields are Base64-encoded, and the field order fixes the layout any reader of
            ' the message must follow.
            If (viewer_admin And CheckBoxItem_Sync.Checked) Or ButtonItem_recaction.Checked Then
                Dim message As String = ""

                message = setMessageString(message, EncodeBase64(stampAnnotation.Author))
                message = setMessageString(message, ColorToHext(stampAnnotation.Color))
                message = setMessageString(message, CStr(stampAnnotation.CreationDate))
                message = setMessageString(message, CStr(CInt(stampAnnotation.Flags)))
                message = setMessageString(message, CStr(CInt(stampAnnotation.Icon)))
                message = setMessageString(message, stampAnnotation.IconName)
                message = setMessageString(message, CStr(stampAnnotation.ModifiedDate))
                message = setMessageString(message, CStr(stampAnnotation.Opacity))
                message = setMessageString(message, CStr(CInt(stampAnnotation.Rotation)))
                message = setMessageString(message, EncodeBase64(stampAnnotation.Subject))
                ' The rectangle string is appended as is, and the file name and page number are
                ' each followed by a ChrW(1) separator; the compressed image is always the last
                ' field.
                message &= convertRECTString(stampAnnotation.PDFRectangle)

                message = setMessageString(message, EncodeBase64(stampAnnotation.Contents))
                message &= frmDoc.PdfFileName & ChrW(1)
                message &= CStr(frmDoc.PdfPageView1.PageNumber) & ChrW(1)

                message &= compressData(reportByte)

                ' Sync broadcasts the message; recording writes it with the action name in front
                ' and the room and group joined after it by commas.
                If (viewer_admin And CheckBoxItem_Sync.Checked) Then
                    sendBroadcastMessage("annotation-paint", message)
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-paint," & message & "," & my_room & "," & g_group)
                End If
            End If

        End If
' All paths reach this point: after stamping, through the GoTo when no image file exists, and when
' nothing was modified.
CloseOverlay:
        Tablet.Close()
        Application.DoEvents()

        ButtonItem_PaintInLine.Checked = False

        ' The Expert tab is selected before the Paint tab is hidden, so the ribbon is never left
        ' on a hidden tab.
        RibbonTabItem_Expert.Select()
        Me.RibbonTabItem_Paint.Visible = False

        frmDoc.PdfPageView1.Cursor = System.Windows.Forms.Cursors.Default

        ' Clearing Tablet means the next paint session creates a fresh FormTablet.
        Tablet.Dispose()
        Tablet = Nothing

        Me.MaximizeBox = True
        Me.MinimizeBox = True

    End Sub

    ''' <summary>
    ''' The link, line, rectangle, ellipse and arrow-line tools all use the Icon3 cursor.
    ''' </summary>
    Private Sub ButtonItem_Link_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Link.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return
        Reset_Button_Checked()
        ButtonItem_Link.Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.CreatePDFLinkAnnotations
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon3.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKLINK

    End Sub

    ''' <summary>
    ''' Ink drawing uses the Icon7 cursor, the same icon the paint overlay uses for its pen.
    ''' </summary>
    Private Sub ButtonItem_Pen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Pen.Click, ButtonItem_Pen2.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return
        Reset_Button_Checked()
        ButtonItem_Pen.Checked = True
        ButtonItem_Pen2.Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.CreatePDFInkAnnotations
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon7.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKPEN

    End Sub

    ''' <summary>
    ''' Only one button runs the line tool, so only that button is checked.
    ''' </summary>
    Private Sub ButtonItem_Line_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Line.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return

        Reset_Button_Checked()
        ButtonItem_Line.Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.CreatePDFLineAnnotations
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon3.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKLINE

    End Sub

    Private Sub ButtonItem_Rectangle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Rectangle.Click, ButtonItem_Rectangle2.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return

        Reset_Button_Checked()
        ButtonItem_Rectangle.Checked = True
        ButtonItem_Rectangle2.Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.CreatePDFSquareAnnotations
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon3.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKRECTANGLE
    End Sub

    Private Sub ButtonItem_Ellipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Ellipse.Click, ButtonItem_Ellipse2.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return

        Reset_Button_Checked()
        ButtonItem_Ellipse.Checked = True
        ButtonItem_Ellipse2.Checked = True

        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.CreatePDFCircleAnnotations
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon3.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKELLIPSE
    End Sub

    Private Sub ButtonItem_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Text.Click, ButtonItem_Text2.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return
        Reset_Button_Checked()
        ButtonItem_Text.Checked = True
        ButtonItem_Text2.Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.CreatePDFFreeTextAnnotations
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon2.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKTEXT

    End Sub

    ''' <summary>
    ''' Uses the same line-annotation mode as ButtonItem_Line_Click; it differs only in which
    ''' buttons are checked and in the status text.
    ''' </summary>
    Private Sub ButtonItem_ArrowLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_ArrowLine.Click, ButtonItem_ArrowLine2.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return

        Reset_Button_Checked()
        ButtonItem_ArrowLine.Checked = True
        ButtonItem_ArrowLine2.Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.CreatePDFLineAnnotations
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon3.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKARROWLINE

    End Sub

    ''' <summary>
    ''' g_stampmode is reset to -1 each time the stamp tool is chosen, before the viewer enters
    ''' stamp-creation mode.
    ''' </summary>
    Private Sub ButtonItem_Stamp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Stamp.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return
        Reset_Button_Checked()
        ButtonItem_Stamp.Checked = True
        g_stampmode = -1
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.CreatePDFStampAnnotations
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon4.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKSTAMP

    End Sub

    Private Sub ButtonItem_Strike_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Strike.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return
        Reset_Button_Checked()
        ButtonItem_Strike.Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.StrikeoutEdit
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon6.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKSTRIKE

    End Sub

    ''' <summary>
    ''' Checks the button that raised the event instead of a named one, so the sender must be a
    ''' ButtonItem or CType throws.
    ''' </summary>
    Private Sub ButtonItem_Underline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Underline.Click
        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return
        Reset_Button_Checked()

        CType(sender, ButtonItem).Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.UnderlineEdit
        frmDoc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon6.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKUNDERLINE
    End Sub

    ''' <summary>
    ''' Unlike the other paired handlers, only the clicked hand button is checked, so its twin stays
    ''' unchecked after Reset_Button_Checked.
    ''' </summary>
    Private Sub ButtonItem_Hand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Hand.Click, ButtonItem_Hand2.Click

        Dim frmDoc As FormDocument = GetFormDocument()
        If frmDoc Is Nothing Then Return
        Reset_Button_Checked()
        CType(sender, ButtonItem).Checked = True
        frmDoc.PdfPageView1.WorkMode = UserInteractiveWorkMode.Hand
        frmDoc.PdfPageView1.Cursor = System.Windows.Forms.Cursors.Hand
        LabelItem_Status.Text = My.Resources.STATUS_WORKHAND

    End Sub


#End Region

#End Region

End Class
