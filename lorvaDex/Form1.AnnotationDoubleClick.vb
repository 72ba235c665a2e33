Imports System.IO
Imports System.Drawing.Imaging
Imports O2S.Components.PDFView4NET.Annotations.PDFAnnotation
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Graphics
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Actions


Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Opens the properties dialog for a double-clicked annotation and applies the edits on OK.
    ''' Every type branch follows the same order. It fills the dialog and hides the controls that do
    ''' not apply, then shows it. On OK it backs up the annotation for Reset and writes the changes
    ''' between BeginContentUpdate and EndContentUpdate. It then mirrors Subject and Contents into
    ''' the page's annotation table and builds one message used for both the broadcast and the
    ''' recording.
    ''' </summary>
    Public Sub AnnotationDoubleClick(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AnnotationClickEventArgs, ByVal newForm As FormDocument)
        Dim annotation As O2S.Components.PDFView4NET.Annotations.PDFAnnotation
        ' One Form2 dialog is created before the annotation type is known, and every branch except
        ' the file-attachment one uses it. That branch disposes this instance and builds a new
        ' one. Every path that reaches the end of the method disposes whichever dialog frm1 refers
        ' to at that moment.
        Dim frm1 As New Form2
        ' found_i receives the index in the current page's annotation table where the search loop
        ' below first meets the annotation's ID. dst_i serves only as that loop's counter.
        Dim found_i, dst_i As Integer
        Dim b As Boolean
        Dim messagestr As String
        ' This gives the dialog a reference back to this form before any field is filled. The
        ' file-attachment branch must repeat the assignment on its replacement dialog, because the
        ' reference does not carry over.
        frm1.frmForm1 = Me


        ' A Nothing sender marks a call that does not come from the viewer's click event. On this
        ' path e is never read, and newForm.selected_annotation is edited instead.
        If sender Is Nothing Then
            annotation = newForm.selected_annotation
        Else
            ' When the viewer raised the event, the annotation comes from the click arguments.
            ' newForm still supplies the page, the tables and the view in both cases.
            annotation = e.Annotation
        End If

        ' The search walks the row of all_annotation for the viewer's current PageNumber, from 0
        ' through all_annotation_cnt minus one. It compares IDs and stops at the first match. When
        ' no row matches, found_i keeps its initial value of 0.
        For dst_i = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - 1
            ' Rows are matched on ID alone. If two rows shared an ID, the lower index would be the
            ' one recorded.
            If annotation.ID = newForm.all_annotation(newForm.PdfPageView1.PageNumber, dst_i).ID Then
                found_i = dst_i
                Exit For
            End If
        Next
        ' Broadcasting needs both admin rights and the sync toggle. The value is taken once,
        ' before any dialog opens, so toggling sync while the dialog is up does not change whether
        ' this edit is sent. Recording is checked separately against ButtonItem_recaction later.
        b = viewer_admin And CheckBoxItem_Sync.Checked

        ' The branches test annotation.Type in a fixed order and run at most one. A type that
        ' matches none of them shows no dialog and edits nothing. Control then falls through to
        ' the Dispose call at the end.
        If annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Text Then
            ' Each branch declares its own TheAnnotation of the concrete class, plus its own
            ' counter for the table update. Both are typed views of the same object held in
            ' annotation, not copies.
            Dim TheAnnotation As PDFTextAnnotation
            Dim k As Integer
            ' The type test above guarantees this implicit conversion to the type-specific class;
            ' every branch relies on the same pairing.
            TheAnnotation = annotation

            ' frm1.Type is set before the fields are filled. The stamp branch later reads Type
            ' back to choose between its free-text and plain save paths, so Type has to reflect
            ' the path being edited.
            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Text '1
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            ' The creation and modification dates reach the labels through implicit conversion of
            ' the date values to text. Their format therefore follows the current culture. The
            ' labels are display only and are never read back.
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            ' Colors cross between the PDF and Windows Forms sides through a pair of helpers.
            ' convertPDFRgbColorToColor fills a picker, and convertColorToPDFRgbColor reads it
            ' back on OK. Each branch reads back the same picker it filled for a given property.
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            ' The current icon is parked in Button_Icon.Tag, then setTextIcon runs with the
            ' annotation and the dialog. On OK, getTextIcon is called with the same pair inside
            ' the content update.
            frm1.Button_Icon.Tag = TheAnnotation.Icon
            Common.setTextIcon(TheAnnotation, frm1)
            ' setOpacity fills the opacity controls from the annotation's value. The save path
            ' reads back only TextBox_Opacity, strips "%" and converts the rest. Whatever is in
            ' that box at OK must therefore be a number, with at most a percent sign.
            Common.setOpacity(TheAnnotation.Opacity, frm1)
            ' For text notes, the border width, border color, line ending and font controls are
            ' hidden. That leaves subject, contents, author, color, icon and opacity in view.
            frm1.Label_BorderWidth.Visible = False
            frm1.Button_BorderWidth.Visible = False
            frm1.TextBox_BorderWidth.Visible = False
            frm1.Label_BorderColor.Visible = False
            frm1.ColorPicker_BorderColor.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False
            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False


            ' Cancel leaves the annotation untouched; only the OK path backs it up and edits it.
            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                '將舊資料備份 for reset
                newForm.reset_annotation_save = TheAnnotation.Clone
                ' The clone above has to be taken before any property below is assigned, because
                ' the edits change this same object in place. reset_annotation keeps the live
                ' reference and reset_annotation_save the prior state.
                newForm.reset_annotation = TheAnnotation
                ' Every branch that backs up an annotation writes this same reset_Type value, 4,
                ' next to reset_annotation and reset_annotation_save, and then enables
                ' ButtonItem_Reset.
                newForm.reset_Type = 4
                ' The Reset button is enabled only after an OK. A cancelled dialog leaves the
                ' button and the stored reset references exactly as they were before this call.
                ButtonItem_Reset.Enabled = True


                ' The property writes are grouped between BeginContentUpdate and EndContentUpdate
                ' so the page view updates once for the whole edit.
                newForm.PdfPageView1.BeginContentUpdate()
                ' Subject and Contents are copied from the dialog text as typed, with no trimming.
                ' These two values are later mirrored into the page's annotation table.
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                ' Opacity comes from the percent box with the sign stripped and converted
                ' implicitly, so "50%" becomes 50. Text that is not a number throws here, after
                ' BeginContentUpdate and before EndContentUpdate.
                TheAnnotation.Opacity = frm1.TextBox_Opacity.Text.Replace("%", "")
                ' ModifiedDate is set to the local time of the save, not of the dialog's opening.
                ' Every branch that saves sets it, except the link branch, which sets it after its
                ' action changes.
                TheAnnotation.ModifiedDate = Now
                ' getTextIcon runs inside the content update, so an icon change is redrawn in the
                ' same single update as the other properties.
                Common.getTextIcon(TheAnnotation, frm1)
                ' Text notes have one color, read from ColorPicker_Color. No border color exists
                ' for this type.
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                newForm.PdfPageView1.EndContentUpdate()

                ' Document_Change is called with True and the edited form, after EndContentUpdate
                ' and before the table and the list are touched. Every saving branch calls it at
                ' this same point.
                Document_Change(True, newForm)
                ' Only Subject and Contents are copied into the page's annotation table, matched
                ' by annotation ID, before the list is refreshed.
                For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                        ' Only Subject and Contents are mirrored. Color, opacity, geometry and
                        ' type-specific values stay on the annotation object alone.
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                ' Refresh repaints the list view right after its backing row changed, so the new
                ' subject and contents show without waiting for another repaint.
                newForm.ListViewEx_Annotation.Refresh()
                ' One message string serves both the broadcast and the recording. Its fields are
                ' positional, so the order here is the layout that receivers and recording readers
                ' parse. Adding, removing or reordering a field changes that layout for every
                ' peer. File name, page number and index ID are appended raw, separated by Chr(1),
                ' with no separator after the last field.
                If b Or ButtonItem_recaction.Checked Then
                    ' The message is rebuilt from an empty string for every edit. Its values are
                    ' read back from the annotation after the save, so they reflect what the
                    ' properties kept rather than the raw dialog text.
                    messagestr = ""
                    ' Author, Subject and Contents pass through EncodeBase64. Colors, icon and
                    ' opacity are written as they are.
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    ' Unlike its neighbours, the rectangle string is concatenated directly instead
                    ' of passing through setMessageString.
                    messagestr = messagestr & Common.convertRECT2String(TheAnnotation.PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    ' Text notes send both the Icon value and IconName, as two separate fields in
                    ' that order, between the color and the opacity.
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Icon)
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.IconName)
                    ' Opacity is read from the annotation after the assignment, so the sent value
                    ' is the number the property kept after the implicit conversion.
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Opacity)
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    ' getIndexID receives the document form and the annotation's ID. Its result is
                    ' always the last field of every modify message built in this method.
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    ' b gates only the broadcast. The recording below depends solely on
                    ' ButtonItem_recaction, so an edit can be recorded without being sent.
                    If b = True Then sendBroadcastMessage("annotation-text-modify", messagestr)
                    ' Every recording call in this method passes 0 as the first argument to
                    ' writeRecData.
                    If ButtonItem_recaction.Checked Then
                        ' The recorded line puts the command name first, then the message, room
                        ' and group, joined by commas.
                        writeRecData(0, "annotation-text-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If

            End If
        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Line Then
            ' Line annotations add a stroke width, an interior color and two line ending styles to
            ' the fields every branch shares.
            Dim TheAnnotation As PDFLineAnnotation
            Dim k As Integer
            TheAnnotation = annotation

            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Line '8
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            ' For lines, the two pickers play other roles than in the text branch. The stroke
            ' Color goes to ColorPicker_BorderColor and InteriorColor to ColorPicker_Color. The
            ' save path reads them back the same way round.
            frm1.ColorPicker_BorderColor.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.InteriorColor)
            Common.setOpacity(TheAnnotation.Opacity, frm1)
            ' The width is put in the text box and also handed to setBorderWidth. Only the text
            ' box is read back on save, so its text decides the stored width.
            frm1.TextBox_BorderWidth.Text = TheAnnotation.LineWidth
            Common.setBorderWidth(TheAnnotation.LineWidth, frm1)
            ' The third argument selects the end: 0 for the start and 1 for the end. On OK the
            ' chosen styles come back from Button_LineStart.Tag and Button_LineEnd.Tag.
            Common.setLineEndStyle(TheAnnotation.BeginLineStyle, frm1, 0)
            Common.setLineEndStyle(TheAnnotation.EndLineStyle, frm1, 1)
            frm1.Label_Icon.Visible = False
            frm1.Button_Icon.Visible = False
            ' The font controls are hidden because lines carry no text styling. A second round of
            ' the same hides follows and leaves the result unchanged.
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False
            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False

            ' The line width can be edited only when neither end has an ending style. Otherwise
            ' the width controls are hidden and the box is set to "1.0". That text is written back
            ' to LineWidth on OK, so a line with an arrow or other ending is saved with width 1.0.
            If TheAnnotation.BeginLineStyle = PDFLineEndingStyle.None And TheAnnotation.EndLineStyle = PDFLineEndingStyle.None Then
                frm1.Label_BorderWidth.Visible = True
                frm1.Button_BorderWidth.Visible = True
                frm1.TextBox_BorderWidth.Visible = True
            Else
                frm1.Label_BorderWidth.Visible = False
                frm1.Button_BorderWidth.Visible = False
                frm1.TextBox_BorderWidth.Visible = False
                frm1.TextBox_BorderWidth.Text = "1.0"
            End If

            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Both reset references are set before BeginContentUpdate, so the clone still
                ' holds the pre-edit values. Their order relative to each other does not matter,
                ' because nothing changes between them.
                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True

                newForm.PdfPageView1.BeginContentUpdate()
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                ' Opacity is converted from the percent text exactly as in the text branch.
                ' Non-numeric text throws inside the content update, before any later property is
                ' written.
                TheAnnotation.Opacity = frm1.TextBox_Opacity.Text.Replace("%", "")
                ' Converted implicitly from the text box. For lines with an ending style, this is
                ' the "1.0" placed there when the dialog was filled.
                TheAnnotation.LineWidth = frm1.TextBox_BorderWidth.Text
                ' Interior and stroke colors are written back from the pickers they were loaded
                ' into, keeping the swapped roles used for lines.
                TheAnnotation.InteriorColor = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_BorderColor.SelectedColor)
                ' The button tags are assigned straight to the style properties through implicit
                ' conversion, so they must hold PDFLineEndingStyle values.
                TheAnnotation.BeginLineStyle = frm1.Button_LineStart.Tag
                TheAnnotation.EndLineStyle = frm1.Button_LineEnd.Tag
                TheAnnotation.ModifiedDate = Now
                newForm.PdfPageView1.EndContentUpdate()

                ' program_change is True only while the toolbar picker is set to the edited
                ' annotation's color. Keep the set, the assignment and the reset together so
                ' nothing runs between them.
                program_change = True
                ' After a line edit only ColorPicker_Line is synced, from the stroke Color. The
                ' interior color has no toolbar counterpart here.
                ColorPicker_Line.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
                program_change = False

                Document_Change(True, newForm)
                For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()


                If b Or ButtonItem_recaction.Checked Then
                    messagestr = ""
                    ' After the rectangle, a line message carries the stroke color, interior
                    ' color, line width, opacity, start style and end style, followed by the
                    ' base64 subject and contents. This layout differs from the text note layout.
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    messagestr = messagestr & Common.convertRECT2String(TheAnnotation.PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFLineAnnotation).InteriorColor))
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.LineWidth)
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Opacity)
                    messagestr = Common.setMessageString(messagestr, CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFLineAnnotation).BeginLineStyle)
                    messagestr = Common.setMessageString(messagestr, CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFLineAnnotation).EndLineStyle)
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    If b Then sendBroadcastMessage("annotation-line-modify", messagestr)
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-line-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If

            End If

        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Square Then
            ' Rectangles read interior color, border width and rectangle through PDFSCAnnotation.
            ' Subject, Contents, Color and Opacity are used on the concrete type directly.
            Dim TheAnnotation As PDFRectangleAnnotation
            Dim k As Integer
            TheAnnotation = annotation

            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Square
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            ' The fill picker is loaded from the current InteriorColor. The fill check box is then
            ' forced on, whatever that color is.
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).InteriorColor)
            ' The fill check box starts checked whatever the current interior color is. Unchecking
            ' it sets InteriorColor to Nothing on OK, which leaves the shape without a fill.
            frm1.CheckBoxX_Color.Checked = True
            frm1.ColorPicker_BorderColor.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            Common.setOpacity(TheAnnotation.Opacity, frm1)
            ' The border width goes into the text box and to setBorderWidth. On save only the text
            ' box is read, through an implicit conversion.
            frm1.TextBox_BorderWidth.Text = CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).BorderWidth
            Common.setBorderWidth(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).BorderWidth, frm1)
            frm1.Label_Icon.Visible = False
            frm1.Button_Icon.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False
            ' Of the branches here, only rectangles and ellipses show the fill check box.
            frm1.CheckBoxX_Color.Visible = True
            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False


            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' As in the other shape branches, the live object and a clone of it are stored for
                ' Reset before any property is written.
                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True

                newForm.PdfPageView1.BeginContentUpdate()
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                TheAnnotation.Opacity = frm1.TextBox_Opacity.Text.Replace("%", "")
                ' BorderWidth is converted implicitly from the text box. Non-numeric text throws
                ' before EndContentUpdate runs.
                CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).BorderWidth = frm1.TextBox_BorderWidth.Text
                ' The check box chooses between the fill picker's color and no fill at all. The
                ' picker's value is ignored while the box is unchecked.
                If frm1.CheckBoxX_Color.Checked Then
                    CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).InteriorColor = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                Else
                    CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).InteriorColor = Nothing
                End If
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_BorderColor.SelectedColor)
                TheAnnotation.ModifiedDate = Now
                newForm.PdfPageView1.EndContentUpdate()

                program_change = True
                ' The toolbar line picker follows the border Color, written just above.
                ColorPicker_Line.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
                ' Rectangle and ellipse edits sync both toolbar pickers: the border color to
                ' ColorPicker_Line and the interior color to ColorPicker_BackColor.
                ColorPicker_BackColor.SelectedColor = Common.convertPDFRgbColorToColor(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).InteriorColor)
                program_change = False

                ' Document_Change is called after the pickers are synced and the program_change
                ' flag is cleared again.
                Document_Change(True, newForm)
                For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()
                If b Or ButtonItem_recaction.Checked Then
                    messagestr = ""
                    ' Rectangle messages carry, in order, the border color, interior color, border
                    ' width, opacity, subject and contents. The ellipse branch sends the same
                    ' layout under its own command name.
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    messagestr = messagestr & Common.convertRECT2String(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    ' When the fill was cleared, InteriorColor is Nothing at this point, and that
                    ' is the value ColorToHext receives.
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).InteriorColor))
                    messagestr = Common.setMessageString(messagestr, CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).BorderWidth)
                    messagestr = Common.setMessageString(messagestr, CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).Opacity)
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFMarkupAnnotation).Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFAnnotation).Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    ' Receivers tell rectangles from ellipses only by the command name, because
                    ' the two field layouts are identical.
                    If b Then sendBroadcastMessage("annotation-rectangle-modify", messagestr)

                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-rectangle-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If

            End If

        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Circle Then
            ' Ellipses follow the rectangle branch field for field. The dialog Type, the command
            ' name and the order of the two fill statements are what differ.
            Dim TheAnnotation As PDFEllipseAnnotation
            Dim k As Integer
            TheAnnotation = annotation

            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Circle
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            ' The same fill rule as the rectangle applies: the box is checked on open, and
            ' unchecking it clears InteriorColor on OK.
            frm1.CheckBoxX_Color.Checked = True
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).InteriorColor)
            frm1.ColorPicker_BorderColor.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            Common.setOpacity(TheAnnotation.Opacity, frm1)
            ' The ellipse's border width is read through the PDFSCAnnotation cast, like the
            ' rectangle's, into both the text box and setBorderWidth.
            frm1.TextBox_BorderWidth.Text = CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).BorderWidth
            Common.setBorderWidth(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).BorderWidth, frm1)
            frm1.CheckBoxX_Color.Visible = True
            frm1.Label_Icon.Visible = False
            frm1.Button_Icon.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False
            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False

            ' Cancel skips the whole save, so neither the toolbar pickers nor the reset state
            ' change.
            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True

                newForm.PdfPageView1.BeginContentUpdate()
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                TheAnnotation.Opacity = frm1.TextBox_Opacity.Text.Replace("%", "")
                ' BorderWidth is converted implicitly from the text box, as for rectangles.
                ' Non-numeric text throws before the fill and border colors are written.
                CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).BorderWidth = frm1.TextBox_BorderWidth.Text
                If frm1.CheckBoxX_Color.Checked Then
                    CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).InteriorColor = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                Else
                    CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).InteriorColor = Nothing
                End If
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_BorderColor.SelectedColor)
                TheAnnotation.ModifiedDate = Now
                newForm.PdfPageView1.EndContentUpdate()

                program_change = True
                ColorPicker_Line.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
                ' Both toolbar pickers are synced inside the program_change window: the line
                ' picker from Color and the back color picker from InteriorColor.
                ColorPicker_BackColor.SelectedColor = Common.convertPDFRgbColorToColor(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).InteriorColor)
                program_change = False

                Document_Change(True, newForm)
                For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()
                If b Or ButtonItem_recaction.Checked Then
                    messagestr = ""
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    messagestr = messagestr & Common.convertRECT2String(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).InteriorColor))
                    messagestr = Common.setMessageString(messagestr, CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).BorderWidth)
                    messagestr = Common.setMessageString(messagestr, CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFSCAnnotation).Opacity)
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFMarkupAnnotation).Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFAnnotation).Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    ' The ellipse command name is the only thing in this message that
                    ' distinguishes it from a rectangle edit.
                    If b Then sendBroadcastMessage("annotation-ellipse-modify", messagestr)

                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-ellipse-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If

            End If

        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Ink Then
            ' Ink strokes have one color and a width. The border color, fill, icon, line ending
            ' and font controls are hidden.
            Dim TheAnnotation As PDFInkAnnotation
            Dim k As Integer
            TheAnnotation = annotation

            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Ink
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            Common.setOpacity(TheAnnotation.Opacity, frm1)
            ' Ink reuses the border width controls for InkWidth, and its single color goes through
            ' ColorPicker_Color.
            frm1.TextBox_BorderWidth.Text = TheAnnotation.InkWidth
            Common.setBorderWidth(TheAnnotation.InkWidth, frm1)
            frm1.Label_Icon.Visible = False
            frm1.Button_Icon.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False
            ' With the border color picker hidden, ColorPicker_Color is the only color control ink
            ' uses, and Color is read back from it.
            frm1.ColorPicker_BorderColor.Visible = False
            frm1.Label_BorderColor.Visible = False
            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False


            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then


                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True

                newForm.PdfPageView1.BeginContentUpdate()
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                TheAnnotation.Opacity = frm1.TextBox_Opacity.Text.Replace("%", "")
                ' InkWidth is converted implicitly from the border width box. Non-numeric text
                ' throws inside the content update, before the color is written.
                TheAnnotation.InkWidth = frm1.TextBox_BorderWidth.Text
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                TheAnnotation.ModifiedDate = Now
                newForm.PdfPageView1.EndContentUpdate()

                program_change = True
                ' Ink syncs only ColorPicker_Line, from its single Color.
                ColorPicker_Line.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
                program_change = False

                Document_Change(True, newForm)
                For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()
                If b Or ButtonItem_recaction.Checked Then
                    messagestr = ""
                    ' Ink messages carry the color, ink width and opacity, then the base64 subject
                    ' and contents. They have no interior color field.
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    messagestr = messagestr & Common.convertRECT2String(TheAnnotation.PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.InkWidth)
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Opacity)
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    If b Then sendBroadcastMessage("annotation-ink-modify", messagestr)
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-ink-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If

            End If


        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Highlight Then
            ' Highlights edit subject, contents and a single color. Whether opacity takes part is
            ' governed by the local trans flag below.
            Dim TheAnnotation As PDFHighlightAnnotation
            Dim k As Integer
            TheAnnotation = annotation

            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Highlight
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)

            Dim quadpoints() As Double
            ' trans is fixed at False, so for highlights the opacity controls are hidden and
            ' Opacity is neither loaded into the dialog nor written back. The highlight keeps its
            ' current opacity, which is still sent in the message.
            Dim trans As Boolean = False
            If trans Then
                Common.setOpacity(TheAnnotation.Opacity, frm1)
            End If
            quadpoints = CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFTextMarkupAnnotation).QuadPoints


            frm1.Label_Icon.Visible = False
            frm1.Button_Icon.Visible = False
            ' Highlights hide the icon, border width, border color and line ending controls. Only
            ' the font controls are hidden further down.
            frm1.Label_BorderWidth.Visible = False
            frm1.Button_BorderWidth.Visible = False
            frm1.TextBox_BorderWidth.Visible = False
            frm1.Label_BorderColor.Visible = False
            frm1.ColorPicker_BorderColor.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False

            If Not trans Then
                frm1.Button_Opacity.Visible = False
                frm1.Label_Opacity.Visible = False
                frm1.TextBox_Opacity.Visible = False
            End If
            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False


            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then


                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True

                newForm.PdfPageView1.BeginContentUpdate()
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                If trans Then
                    TheAnnotation.Opacity = frm1.TextBox_Opacity.Text.Replace("%", "")
                End If
                ' The color is the only appearance property a highlight writes back. Its text and
                ' dates are the other changes.
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                TheAnnotation.ModifiedDate = Now
                newForm.PdfPageView1.EndContentUpdate()

                ' The program_change window here wraps only the back color picker.
                program_change = True
                ' Highlights sync their color to ColorPicker_BackColor, whereas the other markup
                ' types use ColorPicker_Line.
                ColorPicker_BackColor.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
                program_change = False

                Document_Change(True, newForm)
                For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()
                If b Or ButtonItem_recaction.Checked Then
                    messagestr = ""
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    ' Highlight messages use the short markup layout: color, opacity, base64
                    ' subject and base64 contents. Underline, strike-out, squiggly and plain stamp
                    ' messages share this layout under their own command names.
                    messagestr = messagestr & Common.convertRECT2String(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFTextMarkupAnnotation).PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Opacity)
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFMarkupAnnotation).Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFAnnotation).Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    If b = True Then sendBroadcastMessage("annotation-highlight-modify", messagestr)
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-highlight-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If

            End If

        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FreeText Then
            ' Native free-text annotations hold three colors (fill Color, TextColor and
            ' BorderColor), a border width and a TrueType font.
            Dim TheAnnotation As PDFFreeTextAnnotation
            Dim k As Integer
            TheAnnotation = annotation

            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FreeText
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            ' The fill color goes to ColorPicker_Color. The text and border colors are loaded into
            ' the font and border pickers further down.
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            frm1.TextBox_BorderWidth.Text = TheAnnotation.BorderWidth
            Common.setBorderWidth(TheAnnotation.BorderWidth, frm1)
            ' Without a font, the name and size boxes are left empty here. fontnameList and
            ' fontnameList_us are loaded in parallel, and the save path relies on that pairing, so
            ' both lists must have the same length and order.
            If Not TheAnnotation.Font Is Nothing Then
                Dim TheFont As O2S.Components.PDFView4NET.Graphics.Fonts.TrueTypeFont = TheAnnotation.Font
                ' -1 means no list entry matched the annotation's font name, which leaves the
                ' combo box without a selection.
                Dim selectedFont As Integer = -1
                Dim selectedFont_us As Integer = -1
                Dim i As Integer

                ' The loops keep scanning after a match. If a name appears more than once in a
                ' list, the last matching index is the one selected.
                For i = 0 To fontnameList.Count - 1
                    frm1.ComboBox_FontName.Items.Add(fontnameList(i))
                    If CStr(fontnameList(i)) = TheFont.Name Then
                        selectedFont = i
                    End If
                Next
                ' ComboBox_FontUS is filled from fontnameList_us and matched against the same font
                ' name, independently of the first list.
                For i = 0 To fontnameList_us.Count - 1
                    frm1.ComboBox_FontUS.Items.Add(fontnameList_us(i))
                    If CStr(fontnameList_us(i)) = TheFont.Name Then
                        selectedFont_us = i
                    End If
                Next
                frm1.ComboBox_FontName.SelectedIndex = selectedFont
                frm1.ComboBox_FontUS.SelectedIndex = selectedFont_us
                ' The font size is written into the size box as text. The save path reads it back
                ' through CInt.
                frm1.ComboBox_FontSize.Text = TheAnnotation.Font.Size
            End If
            frm1.ColorPicker_FontColor.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.TextColor)
            frm1.ColorPicker_BorderColor.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.BorderColor)
            ' Free text hides the opacity controls, and the save path below never writes Opacity.
            ' A free-text annotation therefore keeps its opacity across edits.
            frm1.Button_Opacity.Visible = False
            frm1.TextBox_Opacity.Visible = False
            frm1.Label_Opacity.Visible = False
            frm1.Label_Icon.Visible = False
            frm1.Button_Icon.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False

            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                '將舊資料備份 for reset
                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True

                newForm.PdfPageView1.BeginContentUpdate()
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                ' BorderWidth comes from the text box through implicit conversion. The border
                ' style is left as it is and is sent as an integer in the message.
                TheAnnotation.BorderWidth = frm1.TextBox_BorderWidth.Text
                ' The fill Color is read back from ColorPicker_Color, the picker it was loaded
                ' into.
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)

                Dim fontname As String
                ' Index i in ComboBox_FontName must name the same font as index i in
                ' ComboBox_FontUS, because the name picked in one box is read from the other at
                ' the same index. A SelectedIndex of -1, where no name matched and the user chose
                ' none, makes this Items lookup throw.
                fontname = frm1.ComboBox_FontUS.Items(frm1.ComboBox_FontName.SelectedIndex)
                ' CInt rounds the size text to a whole number using banker's rounding, so "10.5"
                ' gives 10 and "11.5" gives 12. The Font constructor takes this size in points.
                Dim tmp_font As New System.Drawing.Font(fontname, CInt(frm1.ComboBox_FontSize.Text), System.Drawing.FontStyle.Regular)
                ' The System.Drawing font only feeds the TrueTypeFont constructor. The annotation
                ' keeps the TrueTypeFont.
                Dim pdffont1 As O2S.Components.PDFView4NET.Graphics.Fonts.TrueTypeFont = New O2S.Components.PDFView4NET.Graphics.Fonts.TrueTypeFont(tmp_font, True, True)

                ' The previous font object is replaced by one built from the chosen name and the
                ' rounded size. The style is always Regular, whatever the old font's style was.
                TheAnnotation.Font = pdffont1
                ' Text color and border color come back from the font and border pickers, the same
                ' ones they were loaded into.
                TheAnnotation.TextColor = Common.convertColorToPDFRgbColor(frm1.ColorPicker_FontColor.SelectedColor)
                TheAnnotation.BorderColor = Common.convertColorToPDFRgbColor(frm1.ColorPicker_BorderColor.SelectedColor)
                TheAnnotation.ModifiedDate = Now
                newForm.PdfPageView1.EndContentUpdate()

                ' Nothing runs between setting and clearing the flag, so a free-text edit syncs no
                ' toolbar picker.
                program_change = True
                program_change = False

                Document_Change(True, newForm)

                ' This branch uses a loop-local j rather than k for the same table update. Its
                ' bounds and matching are otherwise identical.
                For j As Integer = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, j).ID = TheAnnotation.ID Then
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, j).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, j).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()
                If b Or ButtonItem_recaction.Checked Then
                    '傳送annotation-freetext-modify 訊息
                    messagestr = ""
                    ' The free-text message has no opacity and no interior color. Font and border
                    ' details come after the page number instead of before the file name.
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    messagestr = messagestr & Common.convertRECT2String(TheAnnotation.PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    ' This layout differs from the other types. After the page number come font
                    ' size, font name, border width, border style as an integer and border color,
                    ' and only then the index ID.
                    messagestr = messagestr & TheAnnotation.Font.Size & Chr(1)
                    Dim pdffont As O2S.Components.PDFView4NET.Graphics.Fonts.TrueTypeFont = TheAnnotation.Font
                    ' The name sent is read from the stored font object, not from either combo
                    ' box.
                    messagestr = messagestr & pdffont.Name & Chr(1)
                    messagestr = messagestr & TheAnnotation.BorderWidth & Chr(1)
                    messagestr = messagestr & CInt(TheAnnotation.BorderStyle) & Chr(1)
                    messagestr = messagestr & Common.ColorToHext(TheAnnotation.BorderColor) & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    If b = True Then sendBroadcastMessage("annotation-freetext-modify", messagestr)
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-freetext-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If

            End If
        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Stamp Then
            ' Stamps take one of three paths chosen by IconName. "VideoFile" plays a video,
            ' "FreeText" edits a stamp whose text is drawn into an image, and any other name edits
            ' a plain stamp.
            Dim TheAnnotation As PDFStampAnnotation
            Dim k As Integer
            TheAnnotation = annotation

            'for VideoFile 
            If TheAnnotation.IconName = "VideoFile" Then
                '播放影片
                Dim frmVideo As New FormVideoPlay
                ' A VideoFile stamp is played instead of edited. The player window is placed over
                ' the stamp at the screen position of the page view plus the stamp's rectangle
                ' within it, with 20 extra pixels of height. With the view at (100, 50) and the
                ' stamp at (30, 40) sized 200 x 120, the window opens at (130, 90) sized 200 x
                ' 140.
                Dim rect As Rectangle
                rect = newForm.PdfPageView1.ConvertPDFRectangleToScreenRectangle(TheAnnotation.PDFRectangle)
                Dim rectPdf As RECT
                ' GetWindowRect fills rectPdf with the page view window's rectangle in screen
                ' coordinates. This supplies the origin that the stamp rectangle is offset from.
                GetWindowRect(newForm.PdfPageView1.Handle, rectPdf)
                frmVideo.Left = rectPdf.left + rect.Left
                frmVideo.Top = rectPdf.top + rect.Top
                frmVideo.Width = rect.Width
                frmVideo.Height = rect.Height + 20
                ' Passing Me makes this form the owner. Show is modeless, so the method goes
                ' straight on to start playback.
                frmVideo.Show(Me)
                ' For VideoFile stamps, ha_annotation holds the video file path under the
                ' annotation ID. The method returns right after playback starts, so no backup,
                ' message or recording is made.
                Dim video_file As String = CStr(newForm.ha_annotation(TheAnnotation.ID))
                frmVideo.PlayVideo(video_file)
                Exit Sub
            End If

            ' A stamp whose IconName is "FreeText" is edited with the free-text controls. Its text
            ' settings are kept outside the stamp, keyed by annotation ID: ha_annotation holds an
            ' iViewerPDFFreeTextAnnotation, ha_fontname the font name and ha_fontsize the size as
            ' text.
            If TheAnnotation.IconName = "FreeText" Then
                frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FreeText
                ' The free-text path begins by putting the size text stored under this
                ' annotation's ID into the size box.
                frm1.ComboBox_FontSize.Text = newForm.ha_fontsize(TheAnnotation.ID)
                ' The font color starts as black. When ha_annotation holds this ID, it is
                ' overwritten from the stored free-text object below.
                frm1.ColorPicker_FontColor.SelectedColor = Color.Black
            Else
                frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Stamp
            End If
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            ' For plain stamps the fill picker shows the stamp's own Color. In free-text mode it
            ' is overwritten from the stored object.
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            Common.setOpacity(TheAnnotation.Opacity, frm1)
            Dim TheFreeText As iViewerPDFFreeTextAnnotation
            TheFreeText = Nothing

            ' The OK path writes to TheFreeText whenever the dialog type is FreeText. Every
            ' FreeText stamp therefore needs an entry in ha_annotation, as well as in ha_fontname
            ' and ha_fontsize, which are read unconditionally above and below.
            If frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FreeText AndAlso newForm.ha_annotation.ContainsKey(TheAnnotation.ID) Then
                ' The stored object is the live entry in ha_annotation. The save path edits it and
                ' writes it back under the same ID.
                TheFreeText = newForm.ha_annotation(TheAnnotation.ID)
                ' A Nothing fill color leaves the picker at Nothing. At save time this means no
                ' background fill is painted.
                If Not TheFreeText.Color Is Nothing Then
                    frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheFreeText.Color)
                Else
                    frm1.ColorPicker_Color.SelectedColor = Nothing
                End If

                frm1.TextBox_BorderWidth.Text = TheFreeText.BorderWidth
                Common.setBorderWidth(TheFreeText.BorderWidth, frm1)
                ' Both combo boxes are cleared before loading, so they hold exactly fontnameList
                ' and fontnameList_us, in their list order.
                frm1.ComboBox_FontName.Items.Clear()
                frm1.ComboBox_FontUS.Items.Clear()

                Dim selectedFont As Integer = -1
                Dim selectedFont_us As Integer = -1
                Dim i As Integer
                For i = 0 To fontnameList.Count - 1
                    frm1.ComboBox_FontName.Items.Add(fontnameList(i))
                    ' The stored font name is looked up once per list entry and compared as text.
                    ' As in the native branch, the last match wins.
                    If CStr(fontnameList(i)) = newForm.ha_fontname(TheAnnotation.ID) Then
                        selectedFont = i
                    End If
                Next
                For i = 0 To fontnameList_us.Count - 1
                    frm1.ComboBox_FontUS.Items.Add(fontnameList_us(i))
                    If CStr(fontnameList_us(i)) = newForm.ha_fontname(TheAnnotation.ID) Then
                        selectedFont_us = i
                    End If
                Next
                ' Selection works as in the native free-text branch. -1 leaves the box unselected,
                ' and the save path then falls back to PRINT_FONT.
                frm1.ComboBox_FontName.SelectedIndex = selectedFont
                frm1.ComboBox_FontUS.SelectedIndex = selectedFont_us
                frm1.ComboBox_FontSize.Text = newForm.ha_fontsize(TheAnnotation.ID)
                If TheFreeText IsNot Nothing Then
                    frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheFreeText.Color)
                Else
                    frm1.ColorPicker_Color.SelectedColor = Nothing
                End If
                ' Text and border colors are loaded from the stored object, not from the stamp,
                ' which has no such properties.
                frm1.ColorPicker_FontColor.SelectedColor = Common.convertPDFRgbColorToColor(TheFreeText.TextColor)
                frm1.ColorPicker_BorderColor.SelectedColor = Common.convertPDFRgbColorToColor(TheFreeText.BorderColor)
                ' In free-text mode the opacity controls are hidden, like the native free-text
                ' dialog, along with the icon and line ending controls.
                frm1.Button_Opacity.Visible = False
                frm1.TextBox_Opacity.Visible = False
                frm1.Label_Opacity.Visible = False
                frm1.Label_Icon.Visible = False
                frm1.Button_Icon.Visible = False
                frm1.Button_LineStart.Visible = False
                frm1.Button_LineEnd.Visible = False
                frm1.Label_LineStart.Visible = False
                frm1.Label_LineEnd.Visible = False
            Else
                frm1.Label_Icon.Visible = False
                frm1.Button_Icon.Visible = False
                ' Plain stamps hide the border width controls. Subject, contents, color and
                ' opacity remain editable.
                frm1.Label_BorderWidth.Visible = False
                frm1.Button_BorderWidth.Visible = False
                frm1.TextBox_BorderWidth.Visible = False
                frm1.Button_LineStart.Visible = False
                frm1.Button_LineEnd.Visible = False
                frm1.Label_LineStart.Visible = False
                frm1.Label_LineEnd.Visible = False
                ' For the Celebration, Grief and Missing icons both color pickers are disabled, so
                ' on OK Color is written back with the value loaded into the picker.
                If TheAnnotation.Icon = PDFStampAnnotationIcon.Celebration Or _
                    TheAnnotation.Icon = PDFStampAnnotationIcon.Grief Or _
                        TheAnnotation.Icon = PDFStampAnnotationIcon.Missing Then
                    frm1.ColorPicker_Color.Enabled = False
                    frm1.ColorPicker_BorderColor.Enabled = False
                End If
                ' The font controls are hidden only on the plain stamp path. The free-text path
                ' leaves them visible.
                frm1.Label_FontName.Visible = False
                frm1.ComboBox_FontName.Visible = False
                frm1.ComboBox_FontSize.Visible = False
                frm1.ColorPicker_FontColor.Visible = False
            End If
            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                '將舊資料備份 for reset
                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True

                newForm.PdfPageView1.BeginContentUpdate()
                ' Both stamp paths first write the shared properties, including Opacity from
                ' TextBox_Opacity. In free-text mode that box is hidden but keeps whatever
                ' setOpacity loaded.
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                TheAnnotation.Opacity = frm1.TextBox_Opacity.Text.Replace("%", "")
                ' In free-text mode the stamp's Color is set from the background picker, the same
                ' color used to fill the bitmap.
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                TheAnnotation.ModifiedDate = Now

                ' frm1.Type, set while the dialog was being filled, picks between rebuilding the
                ' image and the plain stamp table update.
                If frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FreeText Then
                    Dim tmpimg As PDFImageAppearance = New PDFImageAppearance
                    Dim page_rotation As Integer
                    ' On a page rotated 90 or 270 degrees, the rectangle's width sets the bitmap
                    ' height and its height sets the bitmap width.
                    page_rotation = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Rotation
                    Dim bmpw, bmph As Integer
                    ' Only rotations of 0 and 180 keep width and height as they are. Any other
                    ' value swaps them.
                    If page_rotation = 0 Or page_rotation = 180 Then
                        ' Each side is divided by 0.7 and rounded to a whole pixel when assigned
                        ' to Integer. A 140 x 70 rectangle gives a 200 x 100 bitmap, and a width
                        ' of 100 gives 142.857, stored as 143.
                        bmpw = TheAnnotation.PDFRectangle.Width / 0.7
                        bmph = TheAnnotation.PDFRectangle.Height / 0.7
                    Else
                        bmph = TheAnnotation.PDFRectangle.Width / 0.7
                        bmpw = TheAnnotation.PDFRectangle.Height / 0.7
                    End If

                    ' A new Bitmap starts fully transparent, so with no background color chosen
                    ' only the text and the border are opaque.
                    Dim mybitmap As Bitmap = New Bitmap(bmpw, bmph)
                    Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(mybitmap)
                    Dim brush As SolidBrush

                    Dim fontname As String
                    ' 16 is the size used when the size box is empty. Otherwise its text is
                    ' converted implicitly, and non-numeric text throws.
                    Dim fontsize As Integer = 16

                    ' The text brush takes the font picker's color, which in free-text mode was
                    ' loaded from the stored TextColor.
                    brush = New SolidBrush(frm1.ColorPicker_FontColor.SelectedColor())
                    ' Unlike the native free-text path, the font name is read from
                    ' ComboBox_FontName itself. With nothing selected, the PRINT_FONT resource is
                    ' used. The chosen name is stored in ha_fontname below.
                    If frm1.ComboBox_FontName.SelectedIndex > -1 Then
                        ' The name comes straight from the visible list. It is what gets drawn and
                        ' later stored in ha_fontname.
                        fontname = frm1.ComboBox_FontName.Items(frm1.ComboBox_FontName.SelectedIndex)
                    Else
                        fontname = My.Resources.PRINT_FONT
                    End If
                    ' Nothing here stands for the default Color, Color.Empty, so the background is
                    ' filled only when a color was picked.
                    If frm1.ColorPicker_Color.SelectedColor <> Nothing Then
                        Dim brush2 As New SolidBrush(frm1.ColorPicker_Color.SelectedColor)
                        g.FillRectangle(brush2, 0, 0, bmpw, bmph)
                        brush2.Dispose()
                    End If

                    If frm1.ComboBox_FontSize.Text <> "" Then
                        ' The implicit conversion rounds like CInt, so "12.5" gives 12 and "13.5"
                        ' gives 14.
                        fontsize = frm1.ComboBox_FontSize.Text
                    End If
                    Dim rect As Rectangle
                    rect = New Rectangle
                    ' The text area is inset by the border width on every side. A 200 x 100 bitmap
                    ' with border 3 gives text at (3, 3) sized 194 x 94.
                    rect.X = frm1.TextBox_BorderWidth.Text
                    rect.Y = frm1.TextBox_BorderWidth.Text
                    rect.Width = bmpw - CInt(frm1.TextBox_BorderWidth.Text) * 2
                    rect.Height = bmph - CInt(frm1.TextBox_BorderWidth.Text) * 2

                    ' The drawing font uses the chosen name, the size in points and Regular style.
                    ' GDI+ substitutes a default family when the name is not installed.
                    Dim TheFont = New Font(fontname, fontsize, FontStyle.Regular)

                    ' Anti-aliasing for text and shapes is set after the background fill, before
                    ' the text and the frame are drawn.
                    g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                    g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
                    ' Drawing into a rectangle makes DrawString wrap the text at word boundaries
                    ' and clip whatever does not fit inside the inset area.
                    g.DrawString(frm1.TextBox_Contents.Text, TheFont, brush, rect)
                    brush.Dispose()
                    TheFont.Dispose()

                    ' The pen is as wide as the border and centred on the inset rectangle. With
                    ' border 4 the stroke covers pixels 2 to 6 from each edge, and a border of 0
                    ' draws no frame.
                    If CInt(frm1.TextBox_BorderWidth.Text) > 0 Then
                        Dim p As Pen
                        ' Black is the border color when the picker holds Nothing.
                        Dim bcolor As Color = Color.Black
                        If frm1.ColorPicker_BorderColor.SelectedColor <> Nothing Then
                            bcolor = frm1.ColorPicker_BorderColor.SelectedColor
                        End If
                        p = New Pen(bcolor, CInt(frm1.TextBox_BorderWidth.Text))
                        g.DrawRectangle(p, CInt(frm1.TextBox_BorderWidth.Text), CInt(frm1.TextBox_BorderWidth.Text), bmpw - CInt(frm1.TextBox_BorderWidth.Text) * 2, bmph - CInt(frm1.TextBox_BorderWidth.Text) * 2)
                        p.Dispose()
                    End If
                    tmpimg.Image = mybitmap
                    mybitmap.Dispose()
                    g.Dispose()
                    ' The drawn bitmap becomes the stamp's entire appearance. On this path the
                    ' text and font exist only in the image and in the side tables.
                    TheAnnotation.Appearance = tmpimg
                    ' IconName is set back to "FreeText" so that the next double-click on this
                    ' stamp takes the free-text path again.
                    TheAnnotation.IconName = "FreeText"

                    ' The stored object receives the same values that were drawn, so the next open
                    ' shows them again. Its ModifiedDate copies the stamp's.
                    TheFreeText.Contents = frm1.TextBox_Contents.Text
                    TheFreeText.Subject = frm1.TextBox_Subject.Text
                    TheFreeText.BorderWidth = frm1.TextBox_BorderWidth.Text
                    TheFreeText.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                    TheFreeText.TextColor = Common.convertColorToPDFRgbColor(frm1.ColorPicker_FontColor.SelectedColor)
                    TheFreeText.BorderColor = Common.convertColorToPDFRgbColor(frm1.ColorPicker_BorderColor.SelectedColor)
                    TheFreeText.ModifiedDate = TheAnnotation.ModifiedDate
                    ' The dialog reads these three tables on the next open, and the message below
                    ' sends font name and size from them. The size is stored as text.
                    newForm.ha_annotation(TheAnnotation.ID) = TheFreeText
                    newForm.ha_fontname(TheAnnotation.ID) = fontname
                    newForm.ha_fontsize(TheAnnotation.ID) = CStr(fontsize)
                Else
                    ' Only non-free-text stamps update the page's annotation table and the list. A
                    ' free-text stamp's text is kept in ha_annotation.
                    For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                        If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                            newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFMarkupAnnotation).Subject
                            newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                            Exit For
                        End If
                    Next
                    newForm.ListViewEx_Annotation.Refresh()
                End If
                ' Unlike the other branches, the content update ends only after the appearance
                ' bitmap and the side tables are written, so both stamp paths finish inside it.
                newForm.PdfPageView1.EndContentUpdate()

                ' Document_Change runs for both stamp paths once the content update has ended.
                Document_Change(True, newForm)
                If b Or ButtonItem_recaction.Checked Then
                    If frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FreeText Then
                        ' This message reuses the annotation-freetext-modify command but is built
                        ' from TheFreeText and the side tables. After the border color comes the
                        ' index ID.
                        messagestr = ""
                        ' Author and rectangle are taken from the stored free-text object rather
                        ' than from the stamp.
                        messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheFreeText.Author))
                        messagestr = messagestr & Common.convertRECT2String(TheFreeText.PDFRectangle)
                        messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheFreeText.Color))
                        messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheFreeText.Subject))
                        messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheFreeText.Contents))
                        messagestr = messagestr & newForm.PdfFileName & Chr(1)
                        messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                        ' Size and name come from the side tables as text, in the positions the
                        ' native free-text message uses for them.
                        messagestr = messagestr & newForm.ha_fontsize(TheAnnotation.ID) & Chr(1)
                        messagestr = messagestr & newForm.ha_fontname(TheAnnotation.ID) & Chr(1)
                        messagestr = messagestr & TheFreeText.BorderWidth & Chr(1)
                        ' BorderStyle is appended as it is here, whereas the native free-text
                        ' message converts it with CInt first.
                        messagestr = messagestr & TheFreeText.BorderStyle & Chr(1)
                        messagestr = messagestr & Common.ColorToHext(TheFreeText.BorderColor) & Chr(1) & getIndexID(newForm, TheAnnotation.ID)
                        If b Then sendBroadcastMessage("annotation-freetext-modify", messagestr)
                        If ButtonItem_recaction.Checked Then
                            writeRecData(0, "annotation-freetext-modify," & messagestr & "," & my_room & "," & g_group)
                        End If

                    Else
                        ' Plain stamp messages use the short markup layout: color, opacity, base64
                        ' subject and contents. No icon or IconName is sent.
                        messagestr = ""
                        messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                        messagestr = messagestr & Common.convertRECT2String(TheAnnotation.PDFRectangle)
                        messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                        messagestr = Common.setMessageString(messagestr, TheAnnotation.Opacity)
                        messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFMarkupAnnotation).Subject))
                        messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFAnnotation).Contents))
                        messagestr = messagestr & newForm.PdfFileName & Chr(1)
                        messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                        messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                        If b Then sendBroadcastMessage("annotation-stamp-modify", messagestr)
                        If ButtonItem_recaction.Checked Then
                            writeRecData(0, "annotation-stamp-modify," & messagestr & "," & my_room & "," & g_group)
                        End If
                    End If
                End If
            End If

        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Underline Then
            ' Underlines edit subject, contents, color and opacity. The border, icon, line ending
            ' and font controls are hidden.
            Dim TheAnnotation As PDFUnderlineAnnotation
            Dim k As Integer
            TheAnnotation = annotation

            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Underline
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)

            Common.setOpacity(TheAnnotation.Opacity, frm1)
            frm1.Label_Icon.Visible = False
            frm1.Button_Icon.Visible = False
            frm1.Label_BorderWidth.Visible = False
            frm1.Button_BorderWidth.Visible = False
            frm1.TextBox_BorderWidth.Visible = False
            frm1.ColorPicker_BorderColor.Visible = False
            frm1.Label_BorderColor.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False
            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False

            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True

                newForm.PdfPageView1.BeginContentUpdate()
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                ' Opacity is converted from the percent text, so non-numeric text throws before
                ' Color is written.
                TheAnnotation.Opacity = frm1.TextBox_Opacity.Text.Replace("%", "")
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                TheAnnotation.ModifiedDate = Now
                newForm.PdfPageView1.EndContentUpdate()

                program_change = True
                ' Underlines sync ColorPicker_Line from their color, inside the program_change
                ' window.
                ColorPicker_Line.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
                program_change = False

                Document_Change(True, newForm)
                For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()
                If b Or ButtonItem_recaction.Checked Then
                    messagestr = ""
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    ' The rectangle is read through PDFTextMarkupAnnotation. The fields that
                    ' follow match the highlight layout.
                    messagestr = messagestr & Common.convertRECT2String(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFTextMarkupAnnotation).PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Opacity)
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFMarkupAnnotation).Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFAnnotation).Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    If b Then sendBroadcastMessage("annotation-underline-modify", messagestr)
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-underline-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If


            End If
        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.StrikeOut Then
            ' Strike-out mirrors the underline branch. Only the dialog Type and the command name
            ' differ.
            Dim TheAnnotation As PDFStrikeOutAnnotation
            Dim k As Integer
            TheAnnotation = annotation

            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.StrikeOut
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            Common.setOpacity(TheAnnotation.Opacity, frm1)
            frm1.Label_Icon.Visible = False
            frm1.Button_Icon.Visible = False
            frm1.Label_BorderWidth.Visible = False
            frm1.Button_BorderWidth.Visible = False
            frm1.TextBox_BorderWidth.Visible = False
            frm1.ColorPicker_BorderColor.Visible = False
            frm1.Label_BorderColor.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False

            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False

            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then


                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True

                newForm.PdfPageView1.BeginContentUpdate()
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                TheAnnotation.Opacity = frm1.TextBox_Opacity.Text.Replace("%", "")
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                TheAnnotation.ModifiedDate = Now
                newForm.PdfPageView1.EndContentUpdate()

                program_change = True
                ' Like underlines, strike-outs sync ColorPicker_Line.
                ColorPicker_Line.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
                program_change = False

                Document_Change(True, newForm)
                For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()
                If b Or ButtonItem_recaction.Checked Then
                    messagestr = ""
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    messagestr = messagestr & Common.convertRECT2String(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFTextMarkupAnnotation).PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Opacity)
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFMarkupAnnotation).Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFAnnotation).Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    If b Then sendBroadcastMessage("annotation-strikeout-modify", messagestr)
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-strikeout-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If


            End If
        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Squiggly Then
            ' Squiggly differs from underline and strike-out in one respect: after saving it syncs
            ' no toolbar picker.
            Dim TheAnnotation As PDFSquigglyAnnotation
            Dim k As Integer
            TheAnnotation = annotation

            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Squiggly
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            Common.setOpacity(TheAnnotation.Opacity, frm1)
            frm1.Label_Icon.Visible = False
            frm1.Button_Icon.Visible = False
            frm1.Label_BorderWidth.Visible = False
            frm1.Button_BorderWidth.Visible = False
            frm1.TextBox_BorderWidth.Visible = False
            frm1.ColorPicker_BorderColor.Visible = False
            frm1.Label_BorderColor.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False
            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False

            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True

                newForm.PdfPageView1.BeginContentUpdate()
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                TheAnnotation.Opacity = frm1.TextBox_Opacity.Text.Replace("%", "")
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                TheAnnotation.ModifiedDate = Now
                newForm.PdfPageView1.EndContentUpdate()

                ' With no picker sync, Document_Change follows EndContentUpdate directly.
                Document_Change(True, newForm)
                For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()
                If b Or ButtonItem_recaction.Checked Then
                    messagestr = ""
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    messagestr = messagestr & Common.convertRECT2String(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFTextMarkupAnnotation).PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Opacity)
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFMarkupAnnotation).Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFAnnotation).Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    If b Then sendBroadcastMessage("annotation-squiggly-modify", messagestr)
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-squiggly-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If

            End If
        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Link Then
            ' Links edit contents, border color, border width and their action. There is no
            ' subject, fill color, opacity or icon.
            Dim TheAnnotation As PDFLinkAnnotation
            Dim k As Integer
            TheAnnotation = annotation
            ' When the document's security settings forbid modification, a link without an author
            ' is not opened for editing. The dialog is disposed and nothing changes.
            If Not newForm.PdfDocument1.SecurityManager Is Nothing Then
                If newForm.PdfDocument1.SecurityManager.AllowModifyDocument = False Then
                    If TheAnnotation.Author = "" Then
                        frm1.Dispose()
                        Exit Sub
                    End If
                End If
            End If

            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Link
            ' Subject is not loaded into the dialog, and the save path never writes it for links.
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            ' A link's Color is shown in the border color picker and read back from it on OK.
            frm1.ColorPicker_BorderColor.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            frm1.TextBox_BorderWidth.Text = TheAnnotation.BorderWidth
            Common.setBorderWidth(TheAnnotation.BorderWidth, frm1)

            ' Item n of the page list is page n + 1, so SelectedIndex is the zero-based index into
            ' Pages, used both when loading and when building the GoTo action. IndexOf returns -1
            ' for a page not in the document, which leaves nothing selected.
            frm1.ComboBoxEx_PageNo.Items.Clear()
            Dim i As Integer
            For i = 1 To newForm.PdfDocument1.PageCount
                ' Each item is the TEXT_PAGE resource text followed by the one-based page number.
                frm1.ComboBoxEx_PageNo.Items.Add(My.Resources.TEXT_PAGE + i.ToString)
            Next

            If Not TheAnnotation.Action Is Nothing Then
                Dim URIAction As PDFUriAction
                Dim NavAction As PDFGoToAction
                ' A URI action locks the page option and a GoTo action locks the URL box, so the
                ' dialog opens in the mode of the existing action.
                If TheAnnotation.Action.Type = O2S.Components.PDFView4NET.Actions.PDFActionType.URI Then
                    ' TryCast follows the type check, so the cast succeeds whenever Action.Type
                    ' reports URI.
                    URIAction = TryCast(TheAnnotation.Action, PDFUriAction)
                    frm1.TextBox_URL.Text = URIAction.URI
                    frm1.CheckBoxX_URI.Checked = True
                    frm1.CheckBoxX_Page.Enabled = False
                End If
                If TheAnnotation.Action.Type = O2S.Components.PDFView4NET.Actions.PDFActionType.GoTo Then
                    NavAction = TryCast(TheAnnotation.Action, PDFGoToAction)
                    frm1.ComboBoxEx_PageNo.SelectedIndex = newForm.PdfDocument1.Pages.IndexOf(NavAction.Destination.Page)
                    frm1.CheckBoxX_Page.Checked = True
                    frm1.TextBox_URL.Enabled = False
                End If
            End If
            ' The fill color picker is hidden, because a link's only color is its border.
            frm1.Label_Color.Visible = False
            frm1.ColorPicker_Color.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_Opacity.Visible = False
            frm1.Button_Opacity.Visible = False
            frm1.TextBox_Opacity.Visible = False
            frm1.Label_Icon.Visible = False
            frm1.Button_Icon.Visible = False
            frm1.TextBox_Subject.Visible = False
            frm1.Label_Subject.Visible = False
            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False

            ' Panel_Link holds the URL box, the page list and the two action check boxes.
            frm1.Panel_Link.Visible = True

            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then


                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True


                newForm.PdfPageView1.BeginContentUpdate()
                ' Only Contents is written back from the text fields. The hidden subject box is
                ' ignored.
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_BorderColor.SelectedColor)
                ' Only a positive width is applied; 0 or a negative value keeps the current width.
                ' Text that is not a number makes CDec throw.
                If CDec(frm1.TextBox_BorderWidth.Text) > 0 Then
                    TheAnnotation.BorderWidth = CDec(frm1.TextBox_BorderWidth.Text)
                End If
                ' If both options are checked, the GoTo action wins because it is assigned last.
                ' If neither is checked, the existing action is kept.
                If frm1.CheckBoxX_URI.Checked Then
                    ' The URL is trimmed of surrounding spaces, and a new action object replaces
                    ' whatever action the link had.
                    TheAnnotation.Action = New PDFUriAction(frm1.TextBox_URL.Text.Trim)
                End If
                If frm1.CheckBoxX_Page.Checked Then
                    Dim goAction As New PDFGoToAction()
                    ' The GoTo action gets a fresh page destination pointing at the page chosen in
                    ' the list, used as a zero-based index into Pages.
                    goAction.Destination = New PDFPageDestination()
                    goAction.Destination.Page = newForm.PdfDocument1.Pages(frm1.ComboBoxEx_PageNo.SelectedIndex)
                    TheAnnotation.Action = goAction
                End If
                TheAnnotation.ModifiedDate = Now
                newForm.PdfPageView1.EndContentUpdate()

                Document_Change(True, newForm)
                ' j walks the page's annotation table, while i1 and i2 walk the two levels of
                ' AdvTree2.
                Dim j, i1, i2 As Integer
                For j = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, j).ID = TheAnnotation.ID Then
                        ' Links have no subject in the dialog, so their table row gets an empty
                        ' Subject while Contents is mirrored as usual.
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, j).Subject = ""  '傳subject代表特別處理
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, j).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()

                ' The link tree has two levels, and each child node's Tag holds the annotation
                ' object. The node text is rebuilt from the dialog values, not read back from the
                ' annotation.
                For i1 = 0 To newForm.AdvTree2.Nodes.Count - 1
                    If newForm.AdvTree2.Nodes(i1).Nodes.Count > 0 Then
                        For i2 = 0 To newForm.AdvTree2.Nodes(i1).Nodes.Count - 1
                            ' Equals is called on each child's Tag, so every child node reached
                            ' here must carry one. The match is against this annotation object.
                            If newForm.AdvTree2.Nodes(i1).Nodes(i2).Tag.Equals(TheAnnotation) Then
                                ' convertLinkText receives both check states, the trimmed URL and
                                ' the zero-based page index from the dialog.
                                newForm.AdvTree2.Nodes(i1).Nodes(i2).Text = Common.convertLinkText(frm1.CheckBoxX_URI.Checked, frm1.CheckBoxX_Page.Checked, frm1.TextBox_URL.Text.Trim, frm1.ComboBoxEx_PageNo.SelectedIndex)
                            End If
                        Next
                    End If
                Next
                ' If the link ends up with no action, nothing is sent or recorded, because the
                ' message needs the action type.
                If (b Or ButtonItem_recaction.Checked) AndAlso Not TheAnnotation.Action Is Nothing Then
                    messagestr = ""
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    messagestr = messagestr & Common.convertRECT2String(TheAnnotation.PDFRectangle)
                    ' The action type is sent before its argument so the receiver knows whether
                    ' the next field is a URI or a zero-based page index. This reads Action.Type,
                    ' so the link must have an action by this point.
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Action.Type)
                    If TheAnnotation.Action.Type = O2S.Components.PDFView4NET.Actions.PDFActionType.URI Then
                        Dim URIAction As PDFUriAction
                        URIAction = TryCast(TheAnnotation.Action, PDFUriAction)
                        messagestr = Common.setMessageString(messagestr, URIAction.URI)
                    End If

                    If TheAnnotation.Action.Type = O2S.Components.PDFView4NET.Actions.PDFActionType.GoTo Then
                        Dim NavAction As PDFGoToAction
                        NavAction = TryCast(TheAnnotation.Action, PDFGoToAction)
                        ' The page goes out as a zero-based index, the same numbering as
                        ' ComboBoxEx_PageNo.SelectedIndex.
                        messagestr = Common.setMessageString(messagestr, newForm.PdfDocument1.Pages.IndexOf(NavAction.Destination.Page))
                    End If

                    ' Link messages end with border width, color and base64 contents. They carry
                    ' no subject field.
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.BorderWidth)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Contents))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    If b Then sendBroadcastMessage("annotation-link-modify", messagestr)
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-link-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If
            End If

        ElseIf annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FileAttachment Then
            ' File attachments edit subject, contents, color, icon, file name and description, and
            ' can replace the attached bytes.
            Dim TheAnnotation As PDFFileAttachmentAnnotation
            Dim k As Integer
            TheAnnotation = annotation
            ' A fresh Form2 replaces the one created at the top, so frmForm1 has to be set again
            ' on it.
            frm1.Dispose()
            frm1 = New Form2
            ' Type is set on the new dialog first, before the back reference and the fields.
            frm1.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FileAttachment
            frm1.frmForm1 = Me
            frm1.TextBox_Subject.Text = TheAnnotation.Subject
            frm1.TextBox_Contents.Text = TheAnnotation.Contents
            frm1.Label_CreationDate.Text = TheAnnotation.CreationDate
            frm1.Label_ModifiedDate.Text = TheAnnotation.ModifiedDate
            frm1.TextBox_Author.Text = TheAnnotation.Author
            frm1.ColorPicker_Color.SelectedColor = Common.convertPDFRgbColorToColor(TheAnnotation.Color)
            ' Button_Icon2.Tag holds the current icon. On OK it is read back as the chosen icon.
            frm1.Button_Icon2.Tag = TheAnnotation.Icon

            ' Only these four icons have a matching image. Any other icon leaves the button's
            ' default image.
            If TheAnnotation.Icon = PDFFileAttachmentAnnotationIcon.Graph Then frm1.Button_Icon2.Image = frm1.ButtonItem_Icon2_0.Image
            If TheAnnotation.Icon = PDFFileAttachmentAnnotationIcon.Paperclip Then frm1.Button_Icon2.Image = frm1.ButtonItem_Icon2_1.Image
            If TheAnnotation.Icon = PDFFileAttachmentAnnotationIcon.PushPin Then frm1.Button_Icon2.Image = frm1.ButtonItem_Icon2_2.Image
            If TheAnnotation.Icon = PDFFileAttachmentAnnotationIcon.Tag Then frm1.Button_Icon2.Image = frm1.ButtonItem_Icon2_3.Image

            ' The stored FileName is shown as it is. It may be a bare name, which the save path
            ' then resolves against g_screencapturepath.
            frm1.TextBox_FileName.Text = TheAnnotation.FileName
            frm1.TextBox_Description.Text = TheAnnotation.Description
            frm1.Label_BorderColor.Visible = False
            frm1.ColorPicker_BorderColor.Visible = False
            frm1.Label_LineStart.Visible = False
            frm1.Button_LineStart.Visible = False
            frm1.Label_LineEnd.Visible = False
            frm1.Button_LineEnd.Visible = False
            frm1.Label_Opacity.Visible = False
            frm1.Button_Opacity.Visible = False
            frm1.TextBox_Opacity.Visible = False
            frm1.Button_Icon.Visible = False
            frm1.Label_BorderWidth.Visible = False
            frm1.TextBox_BorderWidth.Visible = False
            frm1.Button_BorderWidth.Visible = False
            ' Panel_FileAtt and Button_Icon2 replace the standard icon button, which stays hidden.
            frm1.Panel_FileAtt.Visible = True
            frm1.Button_Icon2.Visible = True
            frm1.Button_Icon.Visible = False

            frm1.Label_FontName.Visible = False
            frm1.ComboBox_FontName.Visible = False
            frm1.ComboBox_FontSize.Visible = False
            frm1.ColorPicker_FontColor.Visible = False

            If frm1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                newForm.reset_annotation = TheAnnotation
                newForm.reset_annotation_save = TheAnnotation.Clone
                newForm.reset_Type = 4
                ButtonItem_Reset.Enabled = True


                newForm.PdfPageView1.BeginContentUpdate()
                ' This is the only branch that overwrites Author. Every save sets it to
                ' g_iesUserName, whoever created the attachment.
                TheAnnotation.Author = g_iesUserName
                TheAnnotation.Subject = frm1.TextBox_Subject.Text
                TheAnnotation.Contents = frm1.TextBox_Contents.Text
                TheAnnotation.Color = Common.convertColorToPDFRgbColor(frm1.ColorPicker_Color.SelectedColor)
                ' The Tag was loaded from the current icon and is assigned back through implicit
                ' conversion, so it must hold a PDFFileAttachmentAnnotationIcon value.
                TheAnnotation.Icon = frm1.Button_Icon2.Tag
                TheAnnotation.Description = frm1.TextBox_Description.Text

                ' A bare file name is taken from g_screencapturepath, so "a.png" becomes
                ' g_screencapturepath & "a.png". That path has to end with a backslash, both for
                ' this concatenation and for the comparison below, which ignores case. A file
                ' elsewhere is copied into that folder, overwriting any file of the same name, but
                ' its bytes are still read from the original path. An empty name makes
                ' GetDirectoryName throw.
                Dim fname As String = frm1.TextBox_FileName.Text
                If Path.GetDirectoryName(fname).Length = 0 Then
                    fname = g_screencapturepath & fname
                Else
                    If Path.GetDirectoryName(fname).ToLower() & "\" <> g_screencapturepath.ToLower() Then
                        File.Copy(fname, g_screencapturepath & Path.GetFileName(fname), True)
                    End If
                End If

                ' When the file does not exist, the attachment data stays as it was, but FileName
                ' is still changed to the new name below.
                If File.Exists(fname) Then
                    ' The file is opened read-only, sharing read access with other readers.
                    Dim fp As New FileStream(fname, FileMode.Open, FileAccess.Read, FileShare.Read)
                    ' The buffer is sized from the file length, and CInt limits this to files
                    ' under 2 GB.
                    Dim attdata As Byte() = New Byte(CInt(fp.Length) - 1) {}
                    fp.Read(attdata, 0, attdata.Length)
                    fp.Close()
                    fp.Dispose()

                    ' Data is replaced only when the file exists, so a missing file keeps the old
                    ' bytes.
                    TheAnnotation.Data = attdata
                End If
                ' FileName keeps only the name part, so "folder\a.png" is stored as "a.png".
                TheAnnotation.FileName = Path.GetFileName(fname)
                newForm.PdfPageView1.EndContentUpdate()

                Document_Change(True, newForm)
                For k = 0 To newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
                    If newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).ID = TheAnnotation.ID Then
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Subject = TheAnnotation.Subject
                        newForm.all_annotation(newForm.PdfPageView1.PageNumber, k).Contents = TheAnnotation.Contents
                        Exit For
                    End If
                Next
                newForm.ListViewEx_Annotation.Refresh()
                If b Or ButtonItem_recaction.Checked Then
                    messagestr = ""
                    ' File attachment messages carry the color, icon, opacity, base64 subject,
                    ' contents, file name and description, followed by the compressed data.
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Author))
                    messagestr = messagestr & Common.convertRECT2String(TheAnnotation.PDFRectangle)
                    messagestr = Common.setMessageString(messagestr, Common.ColorToHext(TheAnnotation.Color))
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Icon)
                    ' Opacity is sent even though this dialog hides it and the save path never
                    ' writes it.
                    messagestr = Common.setMessageString(messagestr, TheAnnotation.Opacity)
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFMarkupAnnotation).Subject))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(CType(TheAnnotation, O2S.Components.PDFView4NET.Annotations.PDFAnnotation).Contents))
                    ' The file name is reduced to its name part once more before encoding,
                    ' matching what FileName stores.
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(Path.GetFileName(TheAnnotation.FileName)))
                    messagestr = Common.setMessageString(messagestr, Common.EncodeBase64(TheAnnotation.Description))
                    ' The attachment bytes are compressed into the message itself, so the message
                    ' grows with the attached file.
                    messagestr = Common.setMessageString(messagestr, Common.compressData(TheAnnotation.Data))
                    messagestr = messagestr & newForm.PdfFileName & Chr(1)
                    messagestr = messagestr & newForm.PdfPageView1.PageNumber & Chr(1)
                    messagestr = messagestr & getIndexID(newForm, TheAnnotation.ID)
                    If b Then sendBroadcastMessage("annotation-fileattachment-modify", messagestr)
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-fileattachment-modify," & messagestr & "," & my_room & "," & g_group)
                    End If
                End If

            End If
        End If

        ' Every branch ends here except video playback and the locked-link case, which both leave
        ' earlier.
        frm1.Dispose()
    End Sub

End Class
