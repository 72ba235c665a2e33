' Updates the document window's annotation panels after an annotation is added to the current
' page. It marks the document changed and refreshes the annotation tab, bookmark icons and list
' count for that page. It passes the annotation to AfterAnnotation with a sync flag. Link
' annotations also get a node in AdvTree2 under a page node, with page nodes kept in page order.
' It then sets the edit mode and records the annotation for the reset button.
Imports System.Runtime.InteropServices
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports WinTabDotnet.Basic
Imports O2S.Components.PDFView4NET.Interactive
Imports System.Drawing.Printing


Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Public Sub AfterAnnotationAdd(sender As Object, e As AfterAnnotationAddEventArgs, ByVal newForm As FormDocument)

        Document_Change(True, newForm)
        ' The annotation tab is shown only while the current page has at least one annotation, so
        ' it is checked again after every add.
        If newForm.PdfDocument1.Pages.Item(newForm.PdfPageView1.PageNumber).Annotations.Count > 0 Then
            newForm.TabItem2.Visible = True
        Else
            newForm.TabItem2.Visible = False
        End If

        ' Only bookmarks that point at the current page get their icon refreshed, using that
        ' page's new annotation count.
        For i = 0 To newForm.bookmark_count - 1
            If newForm.bookmark_info(i).page = newForm.PdfPageView1.PageNumber Then
                newForm.setTreeIcon(newForm.bookmark_info(i).node, _
                               newForm.PdfDocument1.Pages.Item(newForm.PdfPageView1.PageNumber).Annotations.Count, i)
            End If
        Next

        ' Sync is on only for an admin viewer with the sync box ticked, but a window titled as the
        ' shared page always syncs.
        Dim syncFlag As Boolean = viewer_admin And CheckBoxItem_Sync.Checked
        If newForm.Text = My.Resources.TEXT_SHAREPAGE Then syncFlag = True
        AfterAnnotation(e.Annotation, syncFlag, newForm)

        newForm.ha_annotation_indexid.Add(e.Annotation.ID, e.Annotation.ID)

        ' The page's count is saved before save_AnnotationInfo runs and the total moves by the
        ' difference. For example, a count that goes from 3 to 4 adds 1.
        Dim idx As Integer = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - idx
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total

        If ButtonItem_ViewTab.Checked And newForm.all_annotation_total > 0 Then
            ' The view tab opens only if its splitter is fully collapsed, so a width the user has
            ' set is left alone. For example, a client width of 1110 gives a splitter distance of
            ' 270.
            If newForm.SplitContainer2.SplitterDistance = 0 Then
                newForm.ViewMode = "viewtab"
                newForm.SplitContainer2.SplitterDistance = CInt(0.24324324324324326 * Me.ClientSize.Width)
                newForm.SplitContainer1.SplitterDistance = CInt(newForm.SplitContainer1.Height * 0.7)
                newForm.TabControl1.SelectedTab = newForm.TabItem2
            End If
        End If

        If e.Annotation.Type = PDFAnnotationType.Link Then
            Dim insertFlg As Boolean = False
            Dim insertIDX As Integer = 0
            Dim ret_node As DevComponents.AdvTree.Node = Nothing
            ' Each top-level node's Tag is a page number. insertIDX ends just past the last
            ' top-level node, so a page beyond every existing one is appended.
            If newForm.AdvTree2.Nodes.Count > 0 Then
                For count = 0 To newForm.AdvTree2.Nodes.Count - 1
                    If newForm.AdvTree2.Nodes.Item(count).Level = 0 Then
                        insertIDX = count + 1
                        ' This is an existing page node, so the link goes under it.
                        If newForm.AdvTree2.Nodes.Item(count).Tag = newForm.PdfPageView1.PageNumber Then
                            Dim node2 As New DevComponents.AdvTree.Node
                            node2.Tag = e.Annotation
                            node2.Text = Common.convertLinkText(DirectCast(e.Annotation, PDFLinkAnnotation), newForm.PdfDocument1)
                            newForm.AdvTree2.Nodes.Item(count).Nodes.Add(node2)
                            ret_node = node2
                            insertFlg = True
                            Exit For
                        ElseIf newForm.AdvTree2.Nodes.Item(count).Tag > newForm.PdfPageView1.PageNumber Then
                            Dim node2 As New DevComponents.AdvTree.Node
                            node2.Tag = e.Annotation
                            node2.Text = Common.convertLinkText(DirectCast(e.Annotation, PDFLinkAnnotation), newForm.PdfDocument1)
                            Dim node As New DevComponents.AdvTree.Node
                            node.Tag = newForm.PdfPageView1.PageNumber
                            ' The page label shows PageNumber plus one.
                            node.Text = String.Format(My.Resources.MSG_PAGE, CStr(newForm.PdfPageView1.PageNumber + 1))
                            newForm.AdvTree2.Nodes.Insert(count, node)
                            newForm.AdvTree2.Nodes.Item(count).Nodes.Add(node2)
                            ret_node = node2
                            insertFlg = True
                            Exit For
                        End If
                    End If
                Next
            End If

            ' The link tab is made visible only on this append path.
            If insertFlg = False Then
                Dim node2 As New DevComponents.AdvTree.Node
                node2.Tag = e.Annotation
                node2.Text = Common.convertLinkText(DirectCast(e.Annotation, PDFLinkAnnotation), newForm.PdfDocument1)
                Dim node As New DevComponents.AdvTree.Node
                node.Tag = newForm.PdfPageView1.PageNumber
                node.Text = String.Format(My.Resources.MSG_PAGE, CStr(newForm.PdfPageView1.PageNumber + 1))
                newForm.AdvTree2.Nodes.Insert(insertIDX, node)
                newForm.AdvTree2.Nodes.Item(insertIDX).Nodes.Add(node2)
                ret_node = node2
                newForm.TabItem6.Visible = True
            End If
            If ret_node IsNot Nothing Then newForm.AdvTree2.SelectedNode = ret_node
        End If

        ' The select tool is restored unless repeat mode is on and FA_InsertFalg is false, which
        ' keeps the current tool for another add.
        If newForm.FA_InsertFalg = True Or CheckBoxItem_Repeate.Checked = False Then
            newForm.PdfPageView1.WorkMode = UserInteractiveWorkMode.Select
            Reset_Button_Checked()
            ButtonItem_EditHand.Checked = True
            ButtonItem_EditHand2.Checked = True
            newForm.PdfPageView1.Cursor = Cursors.Default
            newForm.FA_InsertFalg = False
        End If
        ButtonItem_Reset.Enabled = True
        ' The reset button is enabled and the new annotation is stored with reset_Type 1.
        newForm.reset_annotation = e.Annotation
        newForm.reset_Type = 1

    End Sub
End Class
