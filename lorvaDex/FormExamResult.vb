Imports System.Windows.Forms
''' <summary>
''' Shows the current page's test results, lets the learner retake the test and writes the results
''' to the history log.
''' </summary>
Public Class FormExamResult
    ''' <summary>
    ''' Document form whose per-page exam arrays every method here reads and writes; it must be set
    ''' before Save_History, Display_Item or the retake button is used, because each of them
    ''' dereferences it without a check.
    ''' </summary>
    Public frmDocumane As FormDocument
    ''' <summary>
    ''' One-based page number used to index the exam arrays, derived from the viewer's zero-based
    ''' PageNumber, so viewer page 0 reads index 1.
    ''' </summary>
    Dim pageno As Integer
    Public mode As Integer


    Public Sub New()

        setLocale()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Appends one line per question of the current page to the document's history log, which
    ''' FormExamReport later splits on commas into eleven fields.
    ''' </summary>
    Public Sub Save_History()
        Dim line As String
        Dim line_mark As String
        Dim i As Integer

        '履歴に保存
        pageno = frmDocumane.PdfPageView1.PageNumber + 1
        ' The second argument True opens the log in append mode and creates it when absent; the
        ' Shift_JIS encoding matches the encoding the report reads with.
        Dim sw As New System.IO.StreamWriter(frmDocumane.frmForm1.g_ekitpath & "\" & frmDocumane.PdfFileName & ".history.log", True, System.Text.Encoding.GetEncoding("shift_jis"))
        ' With exam_cnt at zero no line is written, but the file has still been created, so the
        ' report then finds an empty log and enables its clear button.
        For i = 1 To frmDocumane.exam_cnt(pageno)
            line_mark = ""
            If frmDocumane.exam_response_collect(pageno, i) = True Then
                line_mark = My.Resources.TEXT_MARK
            Else
                line_mark = My.Resources.TEXT_MARK_NO
            End If

            'csvで保存するので回答カンマをコード置換する
            line = pageno & ","
            line = line & frmDocumane.exam_header_start(pageno) & ","
            line = line & frmDocumane.exam_header_end(pageno) & ","
            line = line & frmDocumane.exam_id(pageno, i) & ","
            ' Only question, answer and response get the comma swap; the id, type and header times
            ' go in unchanged, so a comma in any of them would shift the report's fields.
            line = line & frmDocumane.exam_question(pageno, i).Replace(",", ";") & "," ',-->;
            line = line & frmDocumane.exam_ans(pageno, i).Replace(",", ";") & "," ',-->;
            line = line & frmDocumane.exam_type(pageno, i) & ","
            line = line & frmDocumane.exam_response_ans(pageno, i).Replace(",", ";") & "," ',-->;
            line = line & line_mark & ","
            ' Times are written in the current culture's date format, and the report converts them
            ' back with that same format.
            line = line & frmDocumane.exam_response_start(pageno, i) & ","
            line = line & frmDocumane.exam_response_end(pageno, i)
            sw.WriteLine(line)
        Next
        sw.Close()

    End Sub

    Public Sub Display_Item()
        Dim i As Integer

        ' Recomputed here rather than reused, because Save_History may not have run for the page
        ' now shown.
        pageno = frmDocumane.PdfPageView1.PageNumber + 1
        ListViewEx1.Items.Clear()

        ' Only mode 0 fills the list; any other mode leaves it empty.
        If mode = 0 Then
            ' Walks positions 1 to exam_cnt, the same range Save_History writes, so this list
            ' matches the lines just logged.
            For i = 1 To frmDocumane.exam_cnt(pageno)
                Dim item As New ListViewItem


                ' Shows the position on the page, not exam_id.
                item.Text = i

                Dim subitem1 As New ListViewItem.ListViewSubItem
                subitem1.Text = frmDocumane.exam_question(pageno, i)
                item.SubItems.Add(subitem1)

                Dim subitem2 As New ListViewItem.ListViewSubItem
                subitem2.Text = frmDocumane.exam_response_ans(pageno, i)
                item.SubItems.Add(subitem2)

                Dim subitem3 As New ListViewItem.ListViewSubItem
                subitem3.Text = frmDocumane.exam_ans(pageno, i)
                item.SubItems.Add(subitem3)

                Dim subitem4 As New ListViewItem.ListViewSubItem
                ' Same green and red coloring the report uses for its mark column, keeping both
                ' views consistent.
                If frmDocumane.exam_response_collect(pageno, i) = True Then
                    subitem4.Text = My.Resources.TEXT_MARK
                    subitem4.ForeColor = Color.Wheat
                    subitem4.BackColor = Color.Green
                Else
                    subitem4.ForeColor = Color.Wheat
                    subitem4.Text = My.Resources.TEXT_MARK_NO
                    subitem4.BackColor = Color.Red
                End If
                item.SubItems.Add(subitem4)

                Dim subitem5 As New ListViewItem.ListViewSubItem
                Dim stime As Date
                Dim etime As Date
                Dim diff As TimeSpan
                stime = frmDocumane.exam_response_start(pageno, i)
                etime = frmDocumane.exam_response_end(pageno, i)
                diff = etime.Subtract(stime)
                ' Same unpadded format as the report, so 90 seconds shows as "0:1:30".
                subitem5.Text = diff.Hours & ":" & diff.Minutes & ":" & diff.Seconds
                item.SubItems.Add(subitem5)

                Dim subitem6 As New ListViewItem.ListViewSubItem
                ' The explanation is shown only here; Save_History does not write it to the log.
                subitem6.Text = frmDocumane.exam_explian(pageno, i)
                item.SubItems.Add(subitem6)

                ListViewEx1.Items.Add(item)

            Next

        End If
    End Sub

    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        Close()
    End Sub

    ''' <summary>
    ''' Starts a retake: the start time is set, FormExam runs modally and writes answers into the
    ''' shared arrays, and only an OK result sets the end time and appends to the log.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click

        Dim frm As FormExam

        frm = New FormExam
        ' Passing the same document object lets FormExam fill the arrays that Save_History and
        ' Display_Item read afterwards.
        frm.frmDocumane = frmDocumane
        ' The start is stamped before the dialog opens; on cancel both header times go back to
        ' Nothing.
        frmDocumane.exam_header_start(frmDocumane.PdfPageView1.PageNumber + 1) = Now
        frm.Display_Item()

        'フォームが終了したら変更結果を設定
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            frmDocumane.exam_header_end(frmDocumane.PdfPageView1.PageNumber + 1) = Now
            'フォームの参照値を通じて代入されているので何もしなくても値は取得できます。
            Save_History()
            frmDocumane.frmForm1.ButtonItem_SelfTest.Image = frmDocumane.frmForm1.ButtonItem_SelfTest.ImageSmall
        Else
            '設定画面で「キャンセル」されてしまった場合
            frmDocumane.exam_header_start(frmDocumane.PdfPageView1.PageNumber + 1) = Nothing
            frmDocumane.exam_header_end(frmDocumane.PdfPageView1.PageNumber + 1) = Nothing

        End If


        ' Refreshes after both OK and cancel so the list shows the arrays as they now stand.
        Call Display_Item()
        ' Re-enabled on both paths, so the self-test button is usable again whatever the dialog
        ' returned.
        frmDocumane.frmForm1.ButtonItem_SelfTest.Enabled = True
    End Sub


End Class
