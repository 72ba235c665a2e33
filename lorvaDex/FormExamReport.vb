' Shows a PDF document's history as a list grouped by page, read from a
' "<PdfFileName>.history.log" file under frmForm1.g_ekitpath. Display_Data asks frmForm1 for the
' current FormDocument and turns each comma-separated log line into a ListView row with a colored
' mark column. The clear button deletes that log and calls Display_Data again, which then finds no
' file, leaves the list empty and disables the button. frmForm1 must be set before Display_Data is
' called.
Imports System.Windows.Forms
Imports System.Text
Imports System.IO

Public Class FormExamReport
    Public frmForm1 As Form1
    Dim newForm As FormDocument
    ''' <summary>
    ''' Holds the raw text of each log line in read order; indices 0 to 500 hold at most 501 lines.
    ''' </summary>
    Dim rec_line(500) As String
    Dim rec_cnt As Integer

    Public Sub New()
        setLocale()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    Public Sub Display_Data()
        Dim i As Integer


        newForm = frmForm1.GetFormDocument()
        If newForm Is Nothing Then
            Exit Sub
        End If

        ListViewEx1.Items.Clear()
        ListViewEx1.Groups.Clear()

        'ファイルがない場合は表示機能を無効にする
        Dim filename As String = frmForm1.g_ekitpath & "\" & newForm.PdfFileName & ".history.log"
        ' The list was cleared above, so it stays empty when there is no log.
        If System.IO.File.Exists(filename) = False Then
            ButtonX_Clear.Enabled = False

            Exit Sub
        End If
        ButtonX_Clear.Enabled = True

        rec_cnt = 0

        ' Groups are indexed by page minus one, so page 1 uses slot 0.
        Dim group(newForm.PdfDocument1.PageCount + 1) As ListViewGroup

        Dim sr As New StreamReader(frmForm1.g_ekitpath & "\" & newForm.PdfFileName & ".history.log", System.Text.Encoding.GetEncoding("shift_jis"))
        Try

        Do While sr.Peek() >= 0
            rec_line(rec_cnt) = sr.ReadLine
            Dim line As String = rec_line(rec_cnt)

            Dim parts As String() = line.Split(",")
            Dim item As New ListViewItem

            ' The tag is the line's index into rec_line.
            item.Tag = rec_cnt
            item.Text = parts(3)


            Dim page As Integer = CInt(parts(0))
            ' The first line for a page creates its group, with a header built from fields 1 and
            ' 2.
            If group(page - 1) Is Nothing Then
                group(page - 1) = New ListViewGroup()
                group(page - 1).Header = My.Resources.TEXT_PAGE & page & "  " & parts(1) & "～" & parts(2)
                ListViewEx1.Groups.Add(group(page - 1))
            End If
            item.Group = group(page - 1)

            Dim subitem1 As New ListViewItem.ListViewSubItem

            subitem1.Text = parts(4).Replace(";", ",") ';-->,
            item.SubItems.Add(subitem1)

            Dim subitem2 As New ListViewItem.ListViewSubItem

            '保存された値の内部コードを置換
            subitem2.Text = parts(7).Replace(";", ",") ';-->,
            item.SubItems.Add(subitem2)

            Dim subitem3 As New ListViewItem.ListViewSubItem
            subitem3.Text = parts(8)
            '文字色上書き
            If parts(8) = My.Resources.TEXT_MARK Then
                subitem3.BackColor = Color.Green
                subitem3.ForeColor = Color.Wheat
            Else
                subitem3.BackColor = Color.Red
                subitem3.ForeColor = Color.Wheat
            End If

            item.SubItems.Add(subitem3)
            Dim subitem4 As New ListViewItem.ListViewSubItem

            Dim stime As Date
            Dim etime As Date
            Dim diff As TimeSpan
            stime = parts(9)
            etime = parts(10)
            diff = etime.Subtract(stime)
            ' Only the Hours, Minutes and Seconds parts are shown, without padding, so a start of
            ' 10:00:00 and an end of 11:05:03 show as 1:5:3, and whole days are dropped.
            subitem4.Text = diff.Hours & ":" & diff.Minutes & ":" & diff.Seconds
            item.SubItems.Add(subitem4)

            ListViewEx1.Items.Add(item)
            rec_cnt += 1
        Loop
        Finally

        'ファイルを閉じる
        sr.Close()
        End Try
    End Sub


    Private Sub ButtonX_Clear_Click(sender As Object, e As EventArgs) Handles ButtonX_Clear.Click
        Dim ret As MsgBoxResult
        ret = MsgBox(My.Resources.MSG_REST_HISTORY_CONFIRM, MsgBoxStyle.YesNo)
        If ret = MsgBoxResult.Yes Then
            System.IO.File.Delete(frmForm1.g_ekitpath & "\" & newForm.PdfFileName & ".history.log")
            Display_Data()
        End If

    End Sub
End Class
