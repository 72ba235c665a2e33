' Reverses a single pending annotation change on the active PDF document when the Reset ribbon
' button is clicked. The FormDocument fields reset_Type, reset_annotation and
' reset_annotation_save hold that one step, and the handler branches on reset_Type. Type 1 deletes
' the annotation, type 2 rebuilds it as a new object on the current page, type 3 writes back its
' saved rectangle and type 4 writes back its saved properties. After types 2 to 4 the page's
' annotation count is refreshed through save_AnnotationInfo and the virtual annotation list is
' resized to the new total. Every branch clears the record, and the button is then disabled, so
' one click undoes at most one step.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Constants
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports O2S.Components.PDFView4NET.Advanced


Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Runs against the document returned by GetFormDocument and against the page currently shown
    ''' in its PdfPageView1. Any re-created annotation is added to that page, and the counts of that
    ''' page are refreshed.
    ''' </summary>
    Private Sub ButtonItem_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Reset.Click
        ' With no active document there is nothing to revert. The early return also skips the
        ' Enabled = False at the end, so the button keeps its state.
        Dim form_doc As FormDocument = GetFormDocument()
        If form_doc Is Nothing Then
            Return
        End If

        ' Type 1 removes reset_annotation from the document. Every branch ends by setting
        ' reset_Type to 0, so the later If blocks, which test the same field in sequence, cannot
        ' also run in the same click.
        If form_doc.reset_Type = 1 Then
            ' delete_Annotation_Object is given only form_doc, so the annotation to remove is
            ' handed to it through selected_annotation. This assignment must stay before the call.
            form_doc.selected_annotation = form_doc.reset_annotation
            delete_Annotation_Object(form_doc)
            ' Clearing the reference and resetting the type to 0 marks the record as empty, which
            ' also stops the type 2, 3 and 4 tests below from matching.
            form_doc.reset_annotation = Nothing
            form_doc.reset_Type = 0
        End If

        ' Type 2 builds a fresh annotation of the same kind as reset_annotation, copies its fields
        ' one by one and adds it to page PdfPageView1.PageNumber. Kinds not matched below add
        ' nothing, but the count refresh and clearing at the end of the branch still run.
        If form_doc.reset_Type = 2 Then
            ' reset_annotation must be set whenever reset_Type is 2, 3 or 4, because its Type is
            ' read here without a Nothing check. The circle Type value is paired with the
            ' PDFEllipseAnnotation class.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFCircleAnnotation Then
                ' The typed local on the next line is assigned from a PDFAnnotation field with no
                ' explicit cast, which needs Option Strict Off and throws InvalidCastException at
                ' run time if the object is of another class.
                Dim clone_ellipse_annotation As New PDFEllipseAnnotation
                Dim ellipse_annotation As PDFEllipseAnnotation = form_doc.reset_annotation
                clone_ellipse_annotation.Author = ellipse_annotation.Author
                clone_ellipse_annotation.BorderWidth = ellipse_annotation.BorderWidth
                clone_ellipse_annotation.Color = ellipse_annotation.Color
                clone_ellipse_annotation.CreationDate = ellipse_annotation.CreationDate
                clone_ellipse_annotation.Flags = ellipse_annotation.Flags
                clone_ellipse_annotation.InteriorColor = ellipse_annotation.InteriorColor
                clone_ellipse_annotation.ModifiedDate = ellipse_annotation.ModifiedDate
                clone_ellipse_annotation.Opacity = ellipse_annotation.Opacity
                clone_ellipse_annotation.Rotation = ellipse_annotation.Rotation
                clone_ellipse_annotation.Subject = ellipse_annotation.Subject
                ' PDFRectangle carries position and size, so the clone appears on the same spot of
                ' the page as the annotation it replaces.
                clone_ellipse_annotation.PDFRectangle = ellipse_annotation.PDFRectangle
                clone_ellipse_annotation.Contents = ellipse_annotation.Contents
                ' Pages is indexed with PageNumber directly, while the tree labels further down
                ' show PageNumber + 1, so PageNumber is zero-based throughout this handler.
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_ellipse_annotation)
            End If
            ' File attachments copy FileName, Description and Data along with the icon fields, so
            ' the rebuilt attachment keeps the file it carried.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFFileAttachmentAnnotation Then
                Dim clone_attach_annotation As New PDFFileAttachmentAnnotation
                Dim attach_annotation As PDFFileAttachmentAnnotation = form_doc.reset_annotation
                clone_attach_annotation.Author = attach_annotation.Author
                clone_attach_annotation.Color = attach_annotation.Color
                clone_attach_annotation.CreationDate = attach_annotation.CreationDate
                clone_attach_annotation.Flags = attach_annotation.Flags
                clone_attach_annotation.Icon = attach_annotation.Icon
                clone_attach_annotation.ModifiedDate = attach_annotation.ModifiedDate
                clone_attach_annotation.Opacity = attach_annotation.Opacity
                clone_attach_annotation.Rotation = attach_annotation.Rotation
                clone_attach_annotation.PDFRectangle = attach_annotation.PDFRectangle
                clone_attach_annotation.Subject = attach_annotation.Subject
                clone_attach_annotation.Contents = attach_annotation.Contents
                clone_attach_annotation.FileName = attach_annotation.FileName
                clone_attach_annotation.Description = attach_annotation.Description
                clone_attach_annotation.Data = attach_annotation.Data
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_attach_annotation)
            End If
            ' Highlight, squiggly, strikeout and underline markups each copy QuadPoints, the
            ' quadrilaterals that cover the marked text, in addition to the bounding PDFRectangle.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFHighlightAnnotation Then
                Dim clone_highligh_annotation As New PDFHighlightAnnotation
                Dim highligh_annotation As PDFHighlightAnnotation = form_doc.reset_annotation
                clone_highligh_annotation.Author = highligh_annotation.Author
                clone_highligh_annotation.Color = highligh_annotation.Color
                clone_highligh_annotation.CreationDate = highligh_annotation.CreationDate
                clone_highligh_annotation.Flags = highligh_annotation.Flags
                clone_highligh_annotation.ModifiedDate = highligh_annotation.ModifiedDate
                clone_highligh_annotation.Opacity = highligh_annotation.Opacity
                clone_highligh_annotation.QuadPoints = highligh_annotation.QuadPoints
                clone_highligh_annotation.Rotation = highligh_annotation.Rotation
                clone_highligh_annotation.Subject = highligh_annotation.Subject
                clone_highligh_annotation.PDFRectangle = highligh_annotation.PDFRectangle
                clone_highligh_annotation.Contents = highligh_annotation.Contents
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_highligh_annotation)
            End If
            ' Ink annotations keep their strokes in Points, one Double array per stroke, and
            ' InkWidth gives the stroke width.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFInkAnnotation Then
                Dim clone_ink_annotation As New PDFInkAnnotation
                Dim ink_annotation As PDFInkAnnotation = form_doc.reset_annotation
                clone_ink_annotation.Author = ink_annotation.Author
                clone_ink_annotation.InkWidth = ink_annotation.InkWidth
                clone_ink_annotation.Color = ink_annotation.Color
                clone_ink_annotation.CreationDate = ink_annotation.CreationDate
                clone_ink_annotation.Flags = ink_annotation.Flags
                clone_ink_annotation.ModifiedDate = ink_annotation.ModifiedDate
                clone_ink_annotation.Opacity = ink_annotation.Opacity
                clone_ink_annotation.Rotation = ink_annotation.Rotation
                clone_ink_annotation.Subject = ink_annotation.Subject
                clone_ink_annotation.PDFRectangle = ink_annotation.PDFRectangle
                clone_ink_annotation.Contents = ink_annotation.Contents

                ' Strokes are added to the clone's Points list one at a time in their original
                ' order. A source with zero strokes gives a clone with an empty list.
                For i As Integer = 0 To ink_annotation.Points.Count - 1
                    Dim points() As Double = ink_annotation.Points.Item(i)
                    clone_ink_annotation.Points.Add(points)
                Next

                ' The clone is added only after its strokes are filled in, so the annotation joins
                ' the page complete.
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_ink_annotation)
            End If
            ' Line annotations copy both end styles, LineWidth, InteriorColor and LineDirection
            ' besides the common fields.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFLineAnnotation Then
                Dim clone_line_annotation As New PDFLineAnnotation
                Dim line_annotation As PDFLineAnnotation = form_doc.reset_annotation
                clone_line_annotation.Author = line_annotation.Author
                clone_line_annotation.BeginLineStyle = line_annotation.BeginLineStyle
                clone_line_annotation.LineWidth = line_annotation.LineWidth
                clone_line_annotation.Color = line_annotation.Color
                clone_line_annotation.CreationDate = line_annotation.CreationDate
                clone_line_annotation.EndLineStyle = line_annotation.EndLineStyle
                clone_line_annotation.Flags = line_annotation.Flags
                clone_line_annotation.InteriorColor = line_annotation.InteriorColor
                clone_line_annotation.PDFRectangle = line_annotation.PDFRectangle
                clone_line_annotation.LineDirection = line_annotation.LineDirection
                clone_line_annotation.ModifiedDate = line_annotation.ModifiedDate
                clone_line_annotation.Opacity = line_annotation.Opacity
                clone_line_annotation.Rotation = line_annotation.Rotation
                clone_line_annotation.Subject = line_annotation.Subject
                clone_line_annotation.Contents = line_annotation.Contents
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_line_annotation)
            End If
            ' Links are the only kind that also appear in AdvTree2. After the clone is added to
            ' the page, a tree node pointing at it is placed under the group node for the current
            ' page, and that group is created when missing.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFLinkAnnotation Then
                Dim clone_link_annotation As New PDFLinkAnnotation
                Dim link_annotation As PDFLinkAnnotation = form_doc.reset_annotation
                ' Action is copied, so the rebuilt link performs the same action as the one it
                ' replaces.
                clone_link_annotation.Action = link_annotation.Action
                clone_link_annotation.Author = link_annotation.Author
                clone_link_annotation.BorderWidth = link_annotation.BorderWidth
                clone_link_annotation.Color = link_annotation.Color
                clone_link_annotation.CreationDate = link_annotation.CreationDate
                clone_link_annotation.Flags = link_annotation.Flags
                clone_link_annotation.ModifiedDate = link_annotation.ModifiedDate
                clone_link_annotation.Rotation = link_annotation.Rotation
                clone_link_annotation.PDFRectangle = link_annotation.PDFRectangle
                clone_link_annotation.Contents = link_annotation.Contents
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_link_annotation)

                ' is_find records whether the walk below placed the node. find_node keeps the
                ' placed node so it can be selected at the end.
                Dim is_find As Boolean = False
                ' insert_node_index ends as the slot just after the last top-level node visited.
                ' It is used when no group matches or follows the current page, and it stays 0 for
                ' an empty tree.
                Dim insert_node_index As Integer = 0
                Dim find_node As Node = Nothing
                ' Top-level nodes (Level 0) are page groups whose Tag holds a zero-based page
                ' number. The walk takes them to be in ascending page order, so the first Tag
                ' equal to or greater than the current page decides the spot.
                If form_doc.AdvTree2.Nodes.Count > 0 Then
                    For i As Integer = 0 To form_doc.AdvTree2.Nodes.Count - 1
                        ' Worked example: groups tagged 0 and 4 with current page 2. At i = 0,
                        ' insert_node_index becomes 1. At i = 1, Tag 4 > 2, so a new group is
                        ' inserted at index 1, between the other two.
                        If form_doc.AdvTree2.Nodes(i).Level = 0 Then
                            insert_node_index = i + 1
                            ' Tag is an Object, so this comparison with the Integer page number is
                            ' resolved by late binding at run time.
                            If form_doc.AdvTree2.Nodes(i).Tag = form_doc.PdfPageView1.PageNumber Then
                                Dim c_node As New Node
                                ' The child's Tag is the new clone, not reset_annotation, so a
                                ' later selection of this node reaches the annotation that is
                                ' actually on the page.
                                c_node.Tag = clone_link_annotation
                                ' The label is built from reset_annotation. Because Action was
                                ' copied onto the clone, the text matches the restored link.
                                c_node.Text = convertLinkText(form_doc.reset_annotation, form_doc.PdfDocument1)
                                form_doc.AdvTree2.Nodes(i).Nodes.Add(c_node)
                                find_node = c_node
                                is_find = True
                                Exit For
                            ElseIf form_doc.AdvTree2.Nodes(i).Tag > form_doc.PdfPageView1.PageNumber Then
                                Dim c_node As New Node
                                c_node.Tag = clone_link_annotation
                                c_node.Text = convertLinkText(form_doc.reset_annotation, form_doc.PdfDocument1)

                                Dim m_node As New Node
                                m_node.Tag = form_doc.PdfPageView1.PageNumber
                                ' MSG_PAGE is used as a format string with one placeholder, filled
                                ' with the one-based page number. For PageNumber 0 the label shows
                                ' 1.
                                m_node.Text = String.Format(My.Resources.MSG_PAGE, CStr(form_doc.PdfPageView1.PageNumber + 1))
                                ' After Insert, the new group occupies index i and the former node
                                ' moves to i + 1, so Nodes(i) on the next line is the new group.
                                form_doc.AdvTree2.Nodes.Insert(i, m_node)
                                form_doc.AdvTree2.Nodes(i).Nodes.Add(c_node)
                                find_node = c_node
                                is_find = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' No group matched or followed the current page, so a new group goes after the
                ' last top-level node seen. Example: groups tagged 0 and 1 with current page 2
                ' leave insert_node_index at 2, and the group is appended there. With an empty
                ' tree it goes to index 0.
                If Not is_find Then
                    Dim c_node As New Node
                    c_node.Tag = clone_link_annotation
                    c_node.Text = convertLinkText(form_doc.reset_annotation, form_doc.PdfDocument1)

                    Dim m_node As New Node
                    m_node.Tag = form_doc.PdfPageView1.PageNumber
                    m_node.Text = String.Format(My.Resources.MSG_PAGE, CStr(form_doc.PdfPageView1.PageNumber + 1))
                    form_doc.AdvTree2.Nodes.Insert(insert_node_index, m_node)
                    form_doc.AdvTree2.Nodes(insert_node_index).Nodes.Add(c_node)
                    find_node = c_node
                    ' TabItem6 is made visible only on this path, which includes the case of the
                    ' first link placed into an empty tree.
                    form_doc.TabItem6.Visible = True
                End If

                ' Every path that reaches this check has set find_node, so the restored link node
                ' always ends up selected in the tree.
                If find_node IsNot Nothing Then
                    form_doc.AdvTree2.SelectedNode = find_node
                End If
            End If
            ' Rectangles copy the same field set as ellipses, including BorderWidth, InteriorColor
            ' (the fill) and Opacity.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFRectangleAnnotation Then
                Dim clone_rectangle_annotation As New PDFRectangleAnnotation
                Dim rectangle_annotation As PDFRectangleAnnotation = form_doc.reset_annotation
                clone_rectangle_annotation.Author = rectangle_annotation.Author
                clone_rectangle_annotation.BorderWidth = rectangle_annotation.BorderWidth
                clone_rectangle_annotation.Color = rectangle_annotation.Color
                clone_rectangle_annotation.CreationDate = rectangle_annotation.CreationDate
                clone_rectangle_annotation.Flags = rectangle_annotation.Flags
                clone_rectangle_annotation.InteriorColor = rectangle_annotation.InteriorColor
                clone_rectangle_annotation.ModifiedDate = rectangle_annotation.ModifiedDate
                clone_rectangle_annotation.Opacity = rectangle_annotation.Opacity
                clone_rectangle_annotation.Rotation = rectangle_annotation.Rotation
                clone_rectangle_annotation.Subject = rectangle_annotation.Subject
                clone_rectangle_annotation.PDFRectangle = rectangle_annotation.PDFRectangle
                clone_rectangle_annotation.Contents = rectangle_annotation.Contents
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_rectangle_annotation)
            End If
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFSquigglyAnnotation Then
                Dim clone_squiggly_annotation As New PDFSquigglyAnnotation
                Dim squiggly_annotation As PDFSquigglyAnnotation = form_doc.reset_annotation
                clone_squiggly_annotation.Author = squiggly_annotation.Author
                clone_squiggly_annotation.Color = squiggly_annotation.Color
                clone_squiggly_annotation.CreationDate = squiggly_annotation.CreationDate
                clone_squiggly_annotation.Flags = squiggly_annotation.Flags
                clone_squiggly_annotation.ModifiedDate = squiggly_annotation.ModifiedDate
                clone_squiggly_annotation.Opacity = squiggly_annotation.Opacity
                clone_squiggly_annotation.QuadPoints = squiggly_annotation.QuadPoints
                clone_squiggly_annotation.Rotation = squiggly_annotation.Rotation
                clone_squiggly_annotation.Subject = squiggly_annotation.Subject
                clone_squiggly_annotation.PDFRectangle = squiggly_annotation.PDFRectangle
                clone_squiggly_annotation.Contents = squiggly_annotation.Contents
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_squiggly_annotation)
            End If
            ' Stamps copy Icon, IconName and Appearance, so a custom stamp look returns together
            ' with the stamp.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFStampAnnotation Then
                Dim clone_stamp_annotation As New PDFStampAnnotation
                Dim stamp_annotation As PDFStampAnnotation = form_doc.reset_annotation
                clone_stamp_annotation.Author = stamp_annotation.Author
                clone_stamp_annotation.Color = stamp_annotation.Color
                clone_stamp_annotation.CreationDate = stamp_annotation.CreationDate
                clone_stamp_annotation.Flags = stamp_annotation.Flags
                clone_stamp_annotation.Icon = stamp_annotation.Icon
                clone_stamp_annotation.IconName = stamp_annotation.IconName
                clone_stamp_annotation.Appearance = stamp_annotation.Appearance
                clone_stamp_annotation.ModifiedDate = stamp_annotation.ModifiedDate
                clone_stamp_annotation.Opacity = stamp_annotation.Opacity
                clone_stamp_annotation.Rotation = stamp_annotation.Rotation
                clone_stamp_annotation.Subject = stamp_annotation.Subject
                clone_stamp_annotation.PDFRectangle = stamp_annotation.PDFRectangle
                clone_stamp_annotation.Contents = stamp_annotation.Contents
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_stamp_annotation)
            End If
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFStrikeOutAnnotation Then
                Dim clone_strikeout_annotation As New PDFStrikeOutAnnotation
                Dim strikeout_annotation As PDFStrikeOutAnnotation = form_doc.reset_annotation
                clone_strikeout_annotation.Author = strikeout_annotation.Author
                clone_strikeout_annotation.Color = strikeout_annotation.Color
                clone_strikeout_annotation.CreationDate = strikeout_annotation.CreationDate
                clone_strikeout_annotation.Flags = strikeout_annotation.Flags
                clone_strikeout_annotation.ModifiedDate = strikeout_annotation.ModifiedDate
                clone_strikeout_annotation.Opacity = strikeout_annotation.Opacity
                clone_strikeout_annotation.QuadPoints = strikeout_annotation.QuadPoints
                clone_strikeout_annotation.Rotation = strikeout_annotation.Rotation
                clone_strikeout_annotation.Subject = strikeout_annotation.Subject
                clone_strikeout_annotation.PDFRectangle = strikeout_annotation.PDFRectangle
                clone_strikeout_annotation.Contents = strikeout_annotation.Contents
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_strikeout_annotation)
            End If
            ' Text note annotations also copy State besides the icon fields.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFTextAnnotation Then
                Dim clone_text_annotation As New PDFTextAnnotation
                Dim text_annotation As PDFTextAnnotation = form_doc.reset_annotation
                clone_text_annotation.Author = text_annotation.Author
                clone_text_annotation.Color = text_annotation.Color
                clone_text_annotation.CreationDate = text_annotation.CreationDate
                clone_text_annotation.Flags = text_annotation.Flags
                clone_text_annotation.Icon = text_annotation.Icon
                clone_text_annotation.IconName = text_annotation.IconName
                clone_text_annotation.ModifiedDate = text_annotation.ModifiedDate
                clone_text_annotation.Opacity = text_annotation.Opacity
                clone_text_annotation.Rotation = text_annotation.Rotation
                clone_text_annotation.State = text_annotation.State
                clone_text_annotation.Subject = text_annotation.Subject
                clone_text_annotation.PDFRectangle = text_annotation.PDFRectangle
                clone_text_annotation.Contents = text_annotation.Contents
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_text_annotation)
            End If
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFUnderlineAnnotation Then
                Dim clone_underline_annotation As New PDFUnderlineAnnotation
                Dim underline_annotation As PDFUnderlineAnnotation = form_doc.reset_annotation
                clone_underline_annotation.Author = underline_annotation.Author
                clone_underline_annotation.Color = underline_annotation.Color
                clone_underline_annotation.CreationDate = underline_annotation.CreationDate
                clone_underline_annotation.Flags = underline_annotation.Flags
                clone_underline_annotation.ModifiedDate = underline_annotation.ModifiedDate
                clone_underline_annotation.Opacity = underline_annotation.Opacity
                clone_underline_annotation.QuadPoints = underline_annotation.QuadPoints
                clone_underline_annotation.Rotation = underline_annotation.Rotation
                clone_underline_annotation.Subject = underline_annotation.Subject
                clone_underline_annotation.PDFRectangle = underline_annotation.PDFRectangle
                clone_underline_annotation.Contents = underline_annotation.Contents
                form_doc.PdfDocument1.Pages(form_doc.PdfPageView1.PageNumber).Annotations.Add(clone_underline_annotation)
            End If

            ' The remaining steps run for every kind in type 2, matched or not. TabItem2 is shown
            ' and Document_Change is called with True, which happens only in this branch of the
            ' handler.
            form_doc.TabItem2.Visible = True
            Document_Change(True, form_doc)
            ' The page's count is read before save_AnnotationInfo recomputes it, so the difference
            ' is how many entries the page gained. Example: 3 before and 4 after adds 1 to
            ' all_annotation_total.
            Dim last_cnt As Integer = form_doc.all_annotation_cnt(form_doc.PdfPageView1.PageNumber)
            save_AnnotationInfo(form_doc.PdfPageView1.PageNumber, form_doc)
            form_doc.all_annotation_total += (form_doc.all_annotation_cnt(form_doc.PdfPageView1.PageNumber) - last_cnt)
            ' The list view supplies its rows on demand up to VirtualListSize, so this must follow
            ' the new total or rows would be missing or point past the end.
            form_doc.ListViewEx_Annotation.VirtualListSize = form_doc.all_annotation_total
            ' Clearing the record ends type 2 and keeps the type 3 and 4 tests below from
            ' matching.
            form_doc.reset_annotation = Nothing
            form_doc.reset_Type = 0
        End If


        ' Undo of a move or resize: the rectangle saved before it in reset_annotation_save is written
        ' back, and the page's annotation list is refreshed.
        If form_doc.reset_Type = 3 Then
            ' The same annotation object stays on the page and only its rectangle fields are
            ' overwritten. Tree nodes and list entries that refer to it therefore remain valid.
            Dim annotation As PDFAnnotation = form_doc.reset_annotation
            annotation.PDFRectangle.LLX = form_doc.reset_annotation_save.PDFRectangle.LLX
            annotation.PDFRectangle.LLY = form_doc.reset_annotation_save.PDFRectangle.LLY
            annotation.PDFRectangle.URX = form_doc.reset_annotation_save.PDFRectangle.URX
            annotation.PDFRectangle.URY = form_doc.reset_annotation_save.PDFRectangle.URY
            ' Width and Height are written as well, taken from the saved rectangle. For saved
            ' corners (10, 10) and (110, 60) they would normally be 100 and 50.
            annotation.PDFRectangle.Width = form_doc.reset_annotation_save.PDFRectangle.Width
            annotation.PDFRectangle.Height = form_doc.reset_annotation_save.PDFRectangle.Height
            ' The count refresh is the same as in type 2. A move or resize normally leaves the
            ' page count unchanged, so the delta is 0 and the total stays the same.
            Dim last_cnt As Integer = form_doc.all_annotation_cnt(form_doc.PdfPageView1.PageNumber)
            save_AnnotationInfo(form_doc.PdfPageView1.PageNumber, form_doc)
            form_doc.all_annotation_total += (form_doc.all_annotation_cnt(form_doc.PdfPageView1.PageNumber) - last_cnt)
            form_doc.ListViewEx_Annotation.VirtualListSize = form_doc.all_annotation_total
            ' Clearing the record here keeps the type 4 test below from also running on this
            ' click.
            form_doc.reset_annotation = Nothing
            form_doc.reset_Type = 0
        End If

        ' Type 4 reverses a property edit. reset_annotation_save holds the values from before the
        ' edit, and they are copied back onto reset_annotation in place. Both must be of the same
        ' class, because each kind casts both of them.
        If form_doc.reset_Type = 4 Then
            ' PDFRectangle is not part of these copies, so position and size stay as they are.
            ' Geometry is restored only by type 3.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFCircleAnnotation Then
                Dim ellipse_annotation As PDFEllipseAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFEllipseAnnotation = form_doc.reset_annotation
                annotation.Author = ellipse_annotation.Author
                annotation.BorderWidth = ellipse_annotation.BorderWidth
                annotation.Color = ellipse_annotation.Color
                annotation.Contents = ellipse_annotation.Contents
                annotation.CreationDate = ellipse_annotation.CreationDate
                annotation.Flags = ellipse_annotation.Flags
                annotation.InteriorColor = ellipse_annotation.InteriorColor
                annotation.ModifiedDate = ellipse_annotation.ModifiedDate
                annotation.Opacity = ellipse_annotation.Opacity
                annotation.Rotation = ellipse_annotation.Rotation
                annotation.Subject = ellipse_annotation.Subject
            End If
            ' Attachments get Data and FileName back, so the embedded file matches the one held
            ' before the edit.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFFileAttachmentAnnotation Then
                Dim attach_annotation As PDFFileAttachmentAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFFileAttachmentAnnotation = form_doc.reset_annotation
                annotation.Author = attach_annotation.Author
                annotation.Color = attach_annotation.Color
                annotation.Contents = attach_annotation.Contents
                annotation.CreationDate = attach_annotation.CreationDate
                annotation.Data = attach_annotation.Data
                annotation.FileName = attach_annotation.FileName
                annotation.Flags = attach_annotation.Flags
                annotation.Icon = attach_annotation.Icon
                annotation.ModifiedDate = attach_annotation.ModifiedDate
                annotation.Opacity = attach_annotation.Opacity
                annotation.Rotation = attach_annotation.Rotation
                annotation.Subject = attach_annotation.Subject
            End If
            ' Highlights restore their common fields only. QuadPoints and Opacity are not written
            ' in this block, so the marked area stays as it is.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFHighlightAnnotation Then
                Dim highligh_annotation As PDFHighlightAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFHighlightAnnotation = form_doc.reset_annotation
                annotation.Author = highligh_annotation.Author
                annotation.Color = highligh_annotation.Color
                annotation.Contents = highligh_annotation.Contents
                annotation.CreationDate = highligh_annotation.CreationDate
                annotation.Flags = highligh_annotation.Flags
                annotation.ModifiedDate = highligh_annotation.ModifiedDate
                annotation.Rotation = highligh_annotation.Rotation
                annotation.Subject = highligh_annotation.Subject
            End If
            ' Ink restores InkWidth and the common fields. The stroke list in Points is left
            ' untouched.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFInkAnnotation Then
                Dim ink_annotation As PDFInkAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFInkAnnotation = form_doc.reset_annotation
                annotation.Author = ink_annotation.Author
                annotation.Color = ink_annotation.Color
                annotation.Contents = ink_annotation.Contents
                annotation.CreationDate = ink_annotation.CreationDate
                annotation.Flags = ink_annotation.Flags
                annotation.ModifiedDate = ink_annotation.ModifiedDate
                annotation.Rotation = ink_annotation.Rotation
                annotation.Subject = ink_annotation.Subject
                annotation.InkWidth = ink_annotation.InkWidth
            End If
            ' Lines get both end styles, LineWidth, InteriorColor and LineDirection back.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFLineAnnotation Then
                Dim line_annotation As PDFLineAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFLineAnnotation = form_doc.reset_annotation
                annotation.Author = line_annotation.Author
                annotation.Color = line_annotation.Color
                annotation.Contents = line_annotation.Contents
                annotation.CreationDate = line_annotation.CreationDate
                annotation.Flags = line_annotation.Flags
                annotation.ModifiedDate = line_annotation.ModifiedDate
                annotation.Rotation = line_annotation.Rotation
                annotation.Subject = line_annotation.Subject
                annotation.LineWidth = line_annotation.LineWidth
                annotation.BeginLineStyle = line_annotation.BeginLineStyle
                annotation.EndLineStyle = line_annotation.EndLineStyle
                annotation.InteriorColor = line_annotation.InteriorColor
                annotation.LineDirection = line_annotation.LineDirection
            End If
            ' Links restore the common fields and BorderWidth. Action is not written here, and
            ' AdvTree2 is not changed in this branch.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFLinkAnnotation Then
                Dim link_annotation As PDFLinkAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFLinkAnnotation = form_doc.reset_annotation
                annotation.Author = link_annotation.Author
                annotation.Color = link_annotation.Color
                annotation.Contents = link_annotation.Contents
                annotation.CreationDate = link_annotation.CreationDate
                annotation.Flags = link_annotation.Flags
                annotation.ModifiedDate = link_annotation.ModifiedDate
                annotation.Rotation = link_annotation.Rotation
                annotation.BorderWidth = link_annotation.BorderWidth
            End If
            ' Rectangles restore BorderWidth, InteriorColor and Opacity along with the common
            ' fields.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFRectangleAnnotation Then
                Dim rectangle_annotation As PDFRectangleAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFRectangleAnnotation = form_doc.reset_annotation
                annotation.Author = rectangle_annotation.Author
                annotation.Color = rectangle_annotation.Color
                annotation.Contents = rectangle_annotation.Contents
                annotation.CreationDate = rectangle_annotation.CreationDate
                annotation.Flags = rectangle_annotation.Flags
                annotation.ModifiedDate = rectangle_annotation.ModifiedDate
                annotation.Rotation = rectangle_annotation.Rotation
                annotation.BorderWidth = rectangle_annotation.BorderWidth
                annotation.InteriorColor = rectangle_annotation.InteriorColor
                annotation.Opacity = rectangle_annotation.Opacity
                annotation.Subject = rectangle_annotation.Subject
            End If
            ' Squiggly, strikeout and underline markups restore QuadPoints, so the marked text
            ' span returns to its earlier extent.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFSquigglyAnnotation Then
                Dim squiggly_annotation As PDFSquigglyAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFSquigglyAnnotation = form_doc.reset_annotation
                annotation.Author = squiggly_annotation.Author
                annotation.Color = squiggly_annotation.Color
                annotation.Contents = squiggly_annotation.Contents
                annotation.CreationDate = squiggly_annotation.CreationDate
                annotation.Flags = squiggly_annotation.Flags
                annotation.ModifiedDate = squiggly_annotation.ModifiedDate
                annotation.Rotation = squiggly_annotation.Rotation
                annotation.Opacity = squiggly_annotation.Opacity
                annotation.Subject = squiggly_annotation.Subject
                annotation.QuadPoints = squiggly_annotation.QuadPoints
            End If
            ' Stamps get Icon, IconName and Appearance back, so a changed stamp look is reverted
            ' along with its text fields.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFStampAnnotation Then
                Dim stamp_annotation As PDFStampAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFStampAnnotation = form_doc.reset_annotation
                annotation.Author = stamp_annotation.Author
                annotation.Color = stamp_annotation.Color
                annotation.CreationDate = stamp_annotation.CreationDate
                annotation.Flags = stamp_annotation.Flags
                annotation.Icon = stamp_annotation.Icon
                annotation.IconName = stamp_annotation.IconName
                annotation.Appearance = stamp_annotation.Appearance
                annotation.ModifiedDate = stamp_annotation.ModifiedDate
                annotation.Opacity = stamp_annotation.Opacity
                annotation.Rotation = stamp_annotation.Rotation
                annotation.Subject = stamp_annotation.Subject
                annotation.Contents = stamp_annotation.Contents
            End If
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFStrikeOutAnnotation Then
                Dim strikeout_annotation As PDFStrikeOutAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFStrikeOutAnnotation = form_doc.reset_annotation
                annotation.Author = strikeout_annotation.Author
                annotation.Color = strikeout_annotation.Color
                annotation.CreationDate = strikeout_annotation.CreationDate
                annotation.Flags = strikeout_annotation.Flags
                annotation.ModifiedDate = strikeout_annotation.ModifiedDate
                annotation.Opacity = strikeout_annotation.Opacity
                annotation.QuadPoints = strikeout_annotation.QuadPoints
                annotation.Rotation = strikeout_annotation.Rotation
                annotation.Subject = strikeout_annotation.Subject
                annotation.Contents = strikeout_annotation.Contents
            End If
            ' Text notes restore State with the icon fields, so a changed review state reverts
            ' too.
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFTextAnnotation Then
                Dim text_annotation As PDFTextAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFTextAnnotation = form_doc.reset_annotation
                annotation.Author = text_annotation.Author
                annotation.Color = text_annotation.Color
                annotation.CreationDate = text_annotation.CreationDate
                annotation.Flags = text_annotation.Flags
                annotation.Icon = text_annotation.Icon
                annotation.IconName = text_annotation.IconName
                annotation.ModifiedDate = text_annotation.ModifiedDate
                annotation.Opacity = text_annotation.Opacity
                annotation.Rotation = text_annotation.Rotation
                annotation.State = text_annotation.State
                annotation.Subject = text_annotation.Subject
                annotation.Contents = text_annotation.Contents
            End If
            If form_doc.reset_annotation.Type = PDFAnnotationType.PDFUnderlineAnnotation Then
                Dim underline_annotation As PDFUnderlineAnnotation = form_doc.reset_annotation_save
                Dim annotation As PDFUnderlineAnnotation = form_doc.reset_annotation
                annotation.Author = underline_annotation.Author
                annotation.Color = underline_annotation.Color
                annotation.CreationDate = underline_annotation.CreationDate
                annotation.Flags = underline_annotation.Flags
                annotation.ModifiedDate = underline_annotation.ModifiedDate
                annotation.Opacity = underline_annotation.Opacity
                annotation.QuadPoints = underline_annotation.QuadPoints
                annotation.Rotation = underline_annotation.Rotation
                annotation.Subject = underline_annotation.Subject
                annotation.Contents = underline_annotation.Contents
            End If
            ' Unmatched kinds change nothing above, but the counts are still refreshed and the
            ' record is cleared, as in the other branches.
            Dim last_cnt As Integer = form_doc.all_annotation_cnt(form_doc.PdfPageView1.PageNumber)
            save_AnnotationInfo(form_doc.PdfPageView1.PageNumber, form_doc)
            form_doc.all_annotation_total += (form_doc.all_annotation_cnt(form_doc.PdfPageView1.PageNumber) - last_cnt)
            form_doc.ListViewEx_Annotation.VirtualListSize = form_doc.all_annotation_total
            form_doc.reset_annotation = Nothing
            form_doc.reset_Type = 0
        End If
        ' The button is disabled after any branch, and also when reset_Type was already 0. Because
        ' the record holds one step, a second click has nothing to undo, so the button stays off
        ' until it is enabled again.
        ButtonItem_Reset.Enabled = False
    End Sub
End Class
