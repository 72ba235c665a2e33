' Feeds a virtual list view with one row per annotation held in all_annotation, filtered by the
' text in TextBoxX_Fillter. It also forwards mouse-wheel scrolling of the page view when this
' viewer is admin and sync is on. The list handler rebuilds its page and index map on every row
' request, so rows always match the current filter and annotation table. The page column and its
' Tag together locate an annotation: the page is shown 1-based, and the index within that page is
' kept in the Tag. The wheel handler depends on flags in frmForm1 and does nothing while
' g_SyncScroll is set.
Imports System.Net.Sockets

Imports O2S.Components.PDF4NET
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDF4NET.Graphics.Shading

Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.Editors

Partial Public Class FormDocument
    Inherits DevComponents.DotNetBar.Office2007Form

    ''' <summary>
    ''' Holds a bookmark's page number and title together with the tree node that shows it.
    ''' </summary>
    Structure bookmark_item_info
        Public page As Integer
        Public title As String
        Public node As TreeNode
    End Structure

    ''' <summary>
    ''' One annotation as kept in all_annotation(page, index). The list reads Type, Subject,
    ''' Contents, IconName and original from it: Type picks the row icon, and entries with original
    ''' set to True are left out of the list.
    ''' </summary>
    Structure annotation_item_info
        Public ID As String
        Public Type As Integer
        Public Subject As String
        Public Contents As String
        Public IconName As String
        Public original As Boolean
        Public annotation As Object
        Public LLX As Double
        Public LLY As Double
        Public URX As Double
        Public URY As Double
        Public Width As Double
        Public Height As Double

    End Structure

    ''' <summary>
    ''' Runs for each row the virtual list needs and rescans every annotation each time, so rows
    ''' come in page order, then in index order within a page.
    ''' </summary>
    Private Sub ListViewEx_Annotation_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs) Handles ListViewEx_Annotation.RetrieveVirtualItem
        e.Item = New ListViewItem
        Dim sub_item_subject As New ListViewItem.ListViewSubItem
        e.Item.SubItems.Add(sub_item_subject)
        Dim sub_item_pageno As New ListViewItem.ListViewSubItem
        e.Item.SubItems.Add(sub_item_pageno)

        ' Stretches the subject column over the width left by the icon and page columns, less 18
        ' pixels.
        ColumnHeader_Subject.Width = Me.ListViewEx_Annotation.Width - ColumnHeader_Icon.Width - ColumnHeader_PageNo.Width - 18

        ' Parallel arrays: entry k holds the page and the in-page index of the k-th matching
        ' annotation. Each starts with 1001 slots (0 to 1000).
        Dim idx_lpage(1000) As Integer
        Dim idx_lanno(1000) As Integer
        Dim idx_cnt As Integer
        ' Runs from page 0 through PageCount inclusive, so all_annotation_cnt needs a slot at
        ' index PageCount.
        For p = 0 To PdfDocument1.PageCount
            If all_annotation_cnt(p) > 0 Then
                For i = 0 To all_annotation_cnt(p) - 1
                    ' An empty filter keeps every annotation; otherwise Contents must contain the
                    ' filter text, and the match is case-sensitive.
                    If Me.TextBoxX_Fillter.Text = "" OrElse
                       all_annotation(p, i).Contents.IndexOf(Me.TextBoxX_Fillter.Text) >= 0 Then
                        If all_annotation(p, i).original = True Then
                            Continue For
                        End If
                        ' Grows both arrays when they are full while keeping stored entries: at
                        ' idx_cnt 1001 the upper bound becomes 2002.
                        If idx_cnt > UBound(idx_lpage) Then
                            ReDim Preserve idx_lpage(idx_cnt * 2)
                            ReDim Preserve idx_lanno(idx_cnt * 2)
                        End If
                        idx_lpage(idx_cnt) = p
                        idx_lanno(idx_cnt) = i
                        idx_cnt += 1
                    End If
                Next
            End If
        Next
        ' Setting the size here fits the list to the filter's matches. An empty list asks for no
        ' row, so Enter in the filter box first sets the size back to the total.
        Me.ListViewEx_Annotation.VirtualListSize = idx_cnt

        ' A row index at or beyond the match count gets an item with blank columns and no icon.
        If idx_cnt > e.ItemIndex Then
            ' Default row text is "Subject - Contents"; the stamp cases below rebuild it with a
            ' resource prefix in front.
            sub_item_subject.Text = all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Subject + " - " + all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Contents

            ' Each listed Type value maps to one image in the list's image list; a Type not listed
            ' here leaves ImageIndex unset.
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 6 Then
                '----TREE----
                e.Item.ImageIndex = 0
            End If
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 8 Then
                '----RECTANGLE----
                e.Item.ImageIndex = 1
            End If
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 3 Then
                '----TEXT----
                e.Item.ImageIndex = 2

                ' Within Type 3, IconName refines the row: FreeText swaps the icon to 6, and the
                ' three stamp names keep icon 2 but prefix the text with TEXT_STAMP1, TEXT_STAMP2
                ' or TEXT_STAMP3.
                If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).IconName = "FreeText" Then
                    e.Item.ImageIndex = 6
                ElseIf all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).IconName = "telnoNorStamp1" Then
                    sub_item_subject.Text = My.Resources.TEXT_STAMP1 + all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Subject + " - " + all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Contents
                ElseIf all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).IconName = "telnoNorStamp2" Then
                    sub_item_subject.Text = My.Resources.TEXT_STAMP2 + all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Subject + " - " + all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Contents
                ElseIf all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).IconName = "telnoNorStamp3" Then
                    sub_item_subject.Text = My.Resources.TEXT_STAMP3 + all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Subject + " - " + all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Contents
                End If

            End If
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 12 Then
                '----HIGHLIGHT----
                e.Item.ImageIndex = 3
            End If
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 15 Then
                '----CIRCLE----
                e.Item.ImageIndex = 4
            End If
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 7 Then
                '----LINE----
                e.Item.ImageIndex = 5
            End If
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 2 Then
                '----FreeText----
                e.Item.ImageIndex = 6
            End If
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 17 Then
                '----Squiggle----
                e.Item.ImageIndex = 7
            End If
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 1 Then
                '----Pen----
                e.Item.ImageIndex = 8
            End If
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 16 Then
                '----LaseThickness----
                e.Item.ImageIndex = 9
            End If
            If all_annotation(idx_lpage(e.ItemIndex), idx_lanno(e.ItemIndex)).Type = 5 Then
                '----Stamp----
                e.Item.ImageIndex = 10
            End If
            ' Page 0 displays as 1, while Tag keeps the 0-based index of the annotation within
            ' that page.
            sub_item_pageno.Text = idx_lpage(e.ItemIndex) + 1
            sub_item_pageno.Tag = idx_lanno(e.ItemIndex)
        End If
    End Sub

    ''' <summary>
    ''' On each wheel turn this broadcasts the view's scroll position and, when recording is
    ''' checked, also writes it to the recording.
    ''' </summary>
    Private Sub PdfPageView1_MouseWheel1(sender As Object, e As MouseEventArgs) Handles PdfPageView1.MouseWheel
        If frmForm1.g_SyncScroll = True Then Return
        If frmForm1.viewer_admin = True And frmForm1.CheckBoxItem_Sync.Checked = True Then
            If frmForm1.viewer_admin = True And frmForm1.CheckBoxItem_Sync.Checked = True Then
                frmForm1.LabelItem_Status.Text = String.Format(My.Resources.STATUS_VSCROLL, CStr(e.Delta))
                ' The payload is "X,Y,file name", with the position read from PdfPageView1 when
                ' the event fires.
                frmForm1.sendBroadcastMessage("control-scroll", Me.PdfPageView1.ScrollPosition.X & "," & Me.PdfPageView1.ScrollPosition.Y & "," & PdfFileName)
            End If
            If frmForm1.ButtonItem_recaction.Checked = True Then
                ' The recorded line carries the control-scroll tag inside the text and adds the
                ' room and group after the file name.
                frmForm1.writeRecData(0, "control-scroll," & Me.PdfPageView1.ScrollPosition.X & "," & Me.PdfPageView1.ScrollPosition.Y & "," & PdfFileName & "," & frmForm1.my_room & "," & frmForm1.g_group)
            End If
        End If
    End Sub

End Class
