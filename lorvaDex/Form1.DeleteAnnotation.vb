' Deletes the annotation currently selected in the active document window and handles a few
' related toolbar and text-box events. delete_Annotation_Object searches the displayed page's
' annotation collection for the selected annotation. On a match it saves the annotation for Reset,
' records a numeric type code and the rectangle corners, and drops the annotation's index entry
' and any stamp side data before removing it from the page. It then recalculates the page and
' document annotation counts and, depending on the sync and recording toggles, builds a
' "control-clear" message. ButtonItem_Delete_Click only calls it when a document window exists and
' its page has annotations. The remaining handlers open the search tab when sync is off and limit
' the page-number box to digits.
Option Explicit On

Imports System
Imports System.Net.Mime.MediaTypeNames
Imports System.IO
Imports System.Drawing.Printing
Imports System.Resources
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.Rendering
Imports System.Runtime.InteropServices
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDFView4NET.Texts
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports O2S.Components.PDFView4NET.TextMarkups
Imports ViewerXLib
Imports ServerXLib
Imports System.Web

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Works only on the page shown by PdfPageView1, so an annotation selected on another page is
    ''' never found. At most one annotation is deleted per call.
    ''' </summary>
    Sub delete_Annotation_Object(ByVal newForm As FormDocument)
        ' Gets the string returned by removeIndexID for the deleted annotation and is appended
        ' last to the outgoing message. It stays empty when nothing matched.
        Dim seq As String = ""

        ' Lower-left and upper-right corners of the deleted annotation's PDFRectangle, copied
        ' before removal because the object leaves the page afterwards. If no annotation matched,
        ' they stay 0, along with get_type, and the message below is still built from those zeros.
        Dim Lx As Double, Ly As Double, Rx As Double, Ry As Double
        Dim get_type As Integer
        ' Holds the page's annotation count from before save_AnnotationInfo recounts it, so the
        ' difference can be applied to the document total.
        Dim old_annocnt As Integer
        ' The upper bound is fixed when the loop starts. Each branch therefore exits right after
        ' RemoveAt(k), because the collection is now shorter and later indexes could run past its
        ' end.
        For k As Integer = 0 To newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count - 1
            Dim ToFindAnnotation As PDFAnnotation = DirectCast(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFAnnotation)
            ' Matching uses Equals against the viewer's current selection. With no selection, no
            ' branch runs and the page is left unchanged.
            If Not newForm.selected_annotation Is Nothing And ToFindAnnotation.Equals(newForm.selected_annotation) Then
                ' The matched annotation is saved on the form with reset_Type 2 before it is
                ' removed, so the Reset button enabled here still has the object afterwards.
                newForm.reset_annotation = ToFindAnnotation
                newForm.reset_Type = 2
                ButtonItem_Reset.Enabled = True

                ' Every branch follows the same order: cast to the concrete type, read the
                ' rectangle and ID, call removeIndexID, call RemoveAt, then call Document_Change.
                ' Only the type code differs between branches, and Stamp also clears side data.
                If newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.Ellipse Then
                    Dim annot As PDFEllipseAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFEllipseAnnotation)

                    get_type = 7
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    ' removeIndexID is called while the annotation is still on the page, passing
                    ' its ID. Its return value becomes the trailing field of the message.
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    ' Marks the document as modified, and it is called again by the click handler
                    ' after this method returns.
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.FreeText Then
                    Dim annot As PDFFreeTextAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFFreeTextAnnotation)

                    get_type = 2
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.Highlight Then
                    Dim annot As PDFHighlightAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFHighlightAnnotation)
                    get_type = 15
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.Ink Then
                    Dim annot As PDFInkAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFInkAnnotation)
                    get_type = 12
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.Line Then
                    Dim annot As PDFLineAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFLineAnnotation)
                    get_type = 8
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.Link Then
                    Dim annot As PDFLinkAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFLinkAnnotation)
                    get_type = 11
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.Rectangle Then
                    Dim annot As PDFRectangleAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFRectangleAnnotation)
                    get_type = 6
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.Squiggly Then
                    Dim annot As PDFSquigglyAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFSquigglyAnnotation)
                    get_type = 18
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.Stamp Then
                    Dim annot As PDFStampAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFStampAnnotation)
                    get_type = 3
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    ' For stamps, extra data is stored in form hashtables keyed by annotation ID,
                    ' and which tables are involved depends on IconName. Stamps with any other
                    ' icon name leave every hashtable untouched.
                    If annot.IconName = "VideoFile" Then
                        ' For a video stamp, ha_annotation holds a path. Only its file-name part
                        ' is compared with the embedded attachments, so for example
                        ' "C:\clips\a.mp4" matches an attachment named "a.mp4".
                        Dim str As String = CStr(newForm.ha_annotation(annot.ID))
                        For Each file As PDFFileAttachment In newForm.PdfDocument1.FileAttachments
                            If file.FileName = System.IO.Path.GetFileName(str) Then
                                newForm.PdfDocument1.FileAttachments.Remove(file)
                                ' Leaving the loop right after Remove is required, because
                                ' changing FileAttachments while For Each is still enumerating it
                                ' would break the enumeration. Only the first attachment with a
                                ' matching name is removed.
                                Exit For
                            End If
                        Next

                        newForm.ha_annotation.Remove(annot.ID)
                    ElseIf annot.IconName = "Picture" Then
                        newForm.ha_annotation.Remove(annot.ID)
                    ElseIf annot.IconName = "FreeText" Then
                        newForm.ha_annotation.Remove(annot.ID)
                        newForm.ha_fontname.Remove(annot.ID)
                        newForm.ha_fontsize.Remove(annot.ID)
                    End If

                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.StrikeOut Then
                    Dim annot As PDFStrikeOutAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFStrikeOutAnnotation)
                    get_type = 17
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.Text Then
                    Dim annot As PDFTextAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFTextAnnotation)
                    get_type = 1
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.Underline Then
                    Dim annot As PDFUnderlineAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFUnderlineAnnotation)
                    get_type = 16
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                ElseIf newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k).Type = PDFAnnotationType.FileAttachment Then
                    Dim annot As PDFFileAttachmentAnnotation = CType(newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(k), PDFFileAttachmentAnnotation)
                    get_type = 5
                    Lx = annot.PDFRectangle.LLX
                    Ly = annot.PDFRectangle.LLY
                    Rx = annot.PDFRectangle.URX
                    Ry = annot.PDFRectangle.URY
                    seq = removeIndexID(newForm, annot.ID)
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.RemoveAt(k)
                    Document_Change(True, newForm)
                    Exit For
                End If
            End If
        Next

        ' Runs after the loop whether or not anything was deleted.
        newForm.ResetTreeIcon()

        ' The counts must be read before save_AnnotationInfo refreshes them. For example, if the
        ' page count was 5 and is 4 after the save, all_annotation_total goes down by 1. If
        ' nothing was deleted, the difference is 0.
        old_annocnt = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += (newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - old_annocnt)

        ' Only an admin with sync on broadcasts the delete; action recording records it either way.
        If (viewer_admin And CheckBoxItem_Sync.Checked) Or ButtonItem_recaction.Checked Then
            ' Fields are added in a fixed order: base64 user name, type code, LLX, LLY, URX, URY,
            ' file name, page number, seq. This order is the message layout, so change it only
            ' together with whatever parses control-clear messages.
            Dim smsg As String = ""
            smsg = setMessageString(smsg, EncodeBase64(g_username))
            smsg = setMessageString(smsg, get_type)
            smsg = setMessageString(smsg, Lx)
            smsg = setMessageString(smsg, Ly)
            smsg = setMessageString(smsg, Rx)
            smsg = setMessageString(smsg, Ry)
            ' The file name and page number are appended directly, each followed by Chr(1), rather
            ' than passed through setMessageString. seq is added last with no terminator.
            smsg = smsg & CStr(newForm.PdfFileName) & Chr(1)
            smsg = smsg & CStr(newForm.PdfPageView1.PageNumber) & Chr(1)
            smsg = smsg & seq

            ' Broadcasting needs both admin rights and the sync checkbox, independent of whether
            ' actions are being recorded.
            If viewer_admin And CheckBoxItem_Sync.Checked Then
                sendBroadcastMessage("control-clear", smsg)
            End If

            If ButtonItem_recaction.Checked Then
                ' The recorded line starts with the command name and adds the room and group after
                ' the message, separated by commas.
                writeRecData(0, "control-clear," & smsg & "," & my_room & "," & g_group)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Serves both Delete buttons. It does nothing when there is no active document or the shown
    ''' page has no annotations. In that case the broadcast, the count refresh and the status update
    ''' are all skipped.
    ''' </summary>
    Private Sub ButtonItem_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Delete.Click, ButtonItem_Delete2.Click
        Dim newForm As FormDocument = GetFormDocument()

        If newForm Is Nothing Then
            Exit Sub
        End If

        If newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count = 0 Then
            Exit Sub
        End If

        delete_Annotation_Object(newForm)

        ' Marks the document modified even when the page had annotations but none of them was the
        ' selected one.
        Document_Change(True, newForm)

        ' The status text is set after any call that reaches this point, whether or not an
        ' annotation was actually removed.
        LabelItem_Status.Text = My.Resources.STATUS_CLEAR
    End Sub

    ''' <summary>
    ''' Serves both Find Next buttons. While sync is on the button is inert; otherwise it reveals
    ''' the fourth tab of the document window and brings it to the front.
    ''' </summary>
    Private Sub ButtonItem_NextFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_NextFind.Click, ButtonItem_NextFind2.Click
        If CheckBoxItem_Sync.Checked = True Then
            Exit Sub
        End If

        Dim newForm As FormDocument = GetFormDocument()
        If newForm Is Nothing Then
            Exit Sub
        End If

        newForm.TabItem4.Visible = True
        newForm.TabControl1.SelectedTab = newForm.TabItem4
    End Sub

    ''' <summary>
    ''' Filters keystrokes in the page-number box. Backspace is let through first so editing still
    ''' works.
    ''' </summary>
    Private Sub TextBoxItem_currpage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxItem_currpage.KeyPress
        If e.KeyChar = ControlChars.Back Then
            Exit Sub
        End If

        ' Any character outside '0' through '9' is marked handled, which stops it from reaching
        ' the box. This also blocks minus signs and decimal points, so only non-negative whole
        ' numbers can be typed.
        If e.KeyChar < "0"c Or e.KeyChar > "9"c Then
            e.Handled = True
        End If
    End Sub

End Class
