' Clears the annotations on the page currently shown in the active document and then brings the
' document's bookkeeping and any collaborators up to date. The handler works in two phases. It
' first walks the page's annotations and collects the ones to delete, asking the user at most
' once, and only if an annotation by another author is found. It then removes the collected
' annotations, recounts the page's annotations, adjusts the running total behind the annotation
' list view and refreshes the bookmark icons. Last, it may broadcast the clear and record it.
Imports O2S.Components.PDFView4NET.Annotations

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


    ''' <summary>
    ''' Runs for both clear buttons. When called with a Nothing sender, it skips the prompt and
    ''' matches annotations against the admin name instead of the current user.
    ''' </summary>
    Private Sub ButtonItem_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Clear.Click, ButtonItem_Clear2.Click

        ' With no active document, or with a page that already has no annotations, the handler
        ' returns before touching counts, status or broadcasts.
        Dim curDoc As FormDocument = GetFormDocument()

        If curDoc Is Nothing Then
            Return
        End If
        If curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Count = 0 Then
            Return
        End If

        ' The default rule deletes only annotations whose Author equals the current user. yesToAll
        ' widens this to every handled type once the user answers Yes, and confirm makes sure the
        ' question is asked at most once per click.
        Dim username As String = g_username
        Dim yesToAll As Boolean = False
        Dim confirm As Boolean = True
        Dim pageno As Integer = curDoc.PdfPageView1.PageNumber
        ' In the Nothing-sender path, confirm starts False, so yesToAll can never become True.
        ' Only annotations authored by g_adminname are collected, and the user is never asked.
        If sender Is Nothing Then
            username = g_adminname
            confirm = False
        End If
        ' Annotations are only gathered here and removed after the loop. The loop indexes the live
        ' collection, and an Exit Sub on Cancel then leaves the page untouched.
        Dim delArray As New ArrayList()

        ' Only the listed annotation types are considered. An annotation of any other type is
        ' never collected and survives the clear.
        For annoi As Integer = 0 To curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Count - 1
            If curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi).Type = PDFAnnotationType.Ellipse Then
                ' Each branch casts to the concrete type and reads Author through
                ' PDFMarkupAnnotation, or directly where the type exposes it. Apart from Link,
                ' every branch applies the same prompt-and-collect rule.
                Dim curAnnot As PDFEllipseAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFEllipseAnnotation)
                ' The first annotation by someone else triggers the single prompt. Every
                ' annotation checked before it belonged to the user and is already collected.
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        ' Cancel aborts the whole clear. Yes collects all remaining handled
                        ' annotations regardless of author. No keeps yesToAll False, so later
                        ' annotations by others are skipped silently, because confirm is already
                        ' False.
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                ' Example: on a page with annotations by the user, by B and by the user, the
                ' prompt appears at B's annotation. Yes collects all three, No collects the first
                ' and third, and Cancel collects none.
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.FreeText Then
                ' FreeText exposes Author directly, so no cast to PDFMarkupAnnotation is needed
                ' here. The rule is unchanged.
                Dim curAnnot As PDFFreeTextAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFFreeTextAnnotation)
                If curAnnot.Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or curAnnot.Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.Highlight Then
                Dim curAnnot As PDFHighlightAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFHighlightAnnotation)
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.Ink Then
                Dim curAnnot As PDFInkAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFInkAnnotation)
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.Line Then
                Dim curAnnot As PDFLineAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFLineAnnotation)
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.Link Then
                ' Link annotations are the one exception to the shared rule.
                Dim curAnnot As PDFLinkAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFLinkAnnotation)
                ' A link with an empty Author never triggers the prompt. It is still collected
                ' only if yesToAll is already True or its Author equals username.
                If curAnnot.Author <> "" And curAnnot.Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or curAnnot.Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.Rectangle Then
                Dim curAnnot As PDFRectangleAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFRectangleAnnotation)
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.Squiggly Then
                Dim curAnnot As PDFSquigglyAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFSquigglyAnnotation)
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.Stamp Then
                Dim curAnnot As PDFStampAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFStampAnnotation)
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.StrikeOut Then
                Dim curAnnot As PDFStrikeOutAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFStrikeOutAnnotation)
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.Text Then
                Dim curAnnot As PDFTextAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFTextAnnotation)
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.Underline Then
                Dim curAnnot As PDFUnderlineAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFUnderlineAnnotation)
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If

            ElseIf curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi).Type = PDFAnnotationType.FileAttachment Then
                Dim curAnnot As PDFFileAttachmentAnnotation = CType(curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Item(annoi), PDFFileAttachmentAnnotation)
                If CType(curAnnot, PDFMarkupAnnotation).Author <> username Then
                    If confirm Then
                        confirm = False
                        Dim res As MsgBoxResult = MsgBox(My.Resources.MSG_CONF_DELALL, MsgBoxStyle.YesNoCancel, oTitle)
                        If res = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf res = MsgBoxResult.Yes Then
                            yesToAll = True
                        End If
                    End If
                End If
                If yesToAll Or CType(curAnnot, PDFMarkupAnnotation).Author = username Then
                    Call delArray.Add(curDoc.PdfDocument1.Pages.Item(curDoc.PdfPageView1.PageNumber).Annotations.Item(annoi))
                End If
            End If
        Next

        ' Each collected annotation is first dropped from the document's index by its ID and then
        ' removed from the page, working from the last collected entry back to the first.
        If delArray.Count > 0 Then
            For annoi As Integer = delArray.Count - 1 To 0 Step -1
                removeIndexID(curDoc, CType(delArray.Item(annoi), PDFAnnotation).ID)
                curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Remove(CType(delArray.Item(annoi), PDFAnnotation))
            Next
        End If
        ' Runs whenever the page had annotations, even if nothing was collected because No matched
        ' nothing or the admin path found no admin annotations.
        Document_Change(True, curDoc)
        ' temp_cnt keeps the page's count from before save_AnnotationInfo recalculates it. The
        ' difference is then applied to the document-wide total.
        Dim temp_cnt As Integer = curDoc.all_annotation_cnt(pageno)
        save_AnnotationInfo(pageno, curDoc)
        ' Example: a total of 20 and a page count of 5 before, with 2 after saving, gives a total
        ' of 20 + (2 - 5) = 17.
        curDoc.all_annotation_total = curDoc.all_annotation_total + (curDoc.all_annotation_cnt(pageno) - temp_cnt)
        ' The annotation list is virtual, so its size must follow the adjusted total, or it would
        ' show rows for annotations that no longer exist.
        curDoc.ListViewEx_Annotation.VirtualListSize = curDoc.all_annotation_total
        ' Every bookmark pointing at this page gets its tree icon updated with the page's new
        ' annotation count.
        For bm_i As Integer = 0 To curDoc.bookmark_count - 1
            If curDoc.bookmark_info(bm_i).page = pageno Then
                curDoc.setTreeIcon(curDoc.bookmark_info(bm_i).node, curDoc.PdfDocument1.Pages.Item(pageno).Annotations.Count, bm_i)
            End If
        Next
        LabelItem_Status.Text = My.Resources.STATUS_CLEAR

        ' The sender id is the Base64 of the UTF-8 bytes of g_username, even when the admin path
        ' did the matching.
        Dim cursid As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(g_username))
        ' Only an admin viewer with sync turned on broadcasts the clear. The payload is the id,
        ' page number and PDF file name, joined by commas.
        If viewer_admin And CheckBoxItem_Sync.Checked Then
            sendBroadcastMessage("control-allclear", cursid & "," & pageno & "," & curDoc.PdfFileName)
        End If
        If ButtonItem_recaction.Checked Then
            ' The recorded entry repeats the broadcast fields and appends my_room and g_group, so
            ' it is written whenever action recording is checked, independent of the sync setting.
            Dim recstr As String = "control-allclear" & "," & cursid & "," & pageno & "," & curDoc.PdfFileName & "," & my_room & "," & g_group
            writeRecData(0, recstr)
        End If
    End Sub

End Class
