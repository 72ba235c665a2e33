''' <summary>
''' Runs a quiz for the page shown in the owning FormDocument, one question at a time, reading
''' question data from its arrays indexed by (page, question) and writing each response back into
''' them. Display_Item loads question current_index and records a start time. The next/finish button
''' calls Save_Item, which records the end time, builds the answer string and sets the correct flag,
''' then either advances and redisplays or closes with OK. For image questions, clicks on the
''' picture collect points in ans_point, which Save_Item tests against answer rectangles. Save_Item
''' and the click handler rely on pageno, which only Display_Item sets.
''' </summary>
Public Class FormExam
    Inherits DevComponents.DotNetBar.Office2007Form
    ''' <summary>
    ''' Owning form whose exam_* arrays hold both the questions and the recorded responses; every
    ''' method here reads or writes through it.
    ''' </summary>
    Public frmDocumane As FormDocument
    ''' <summary>
    ''' 1-based index of the question on screen. Only ButtonX2_Click changes it, always by adding
    ''' one, so the form makes a single forward pass through the page's questions.
    ''' </summary>
    Private current_index As Integer = 1
    ''' <summary>
    ''' Page key for the exam arrays, taken as the viewer's PageNumber plus one and refreshed on
    ''' each Display_Item.
    ''' </summary>
    Private pageno As Integer
    ''' <summary>
    ''' Number of points placed on the image for the current image question, from 0 to 5; only
    ''' ans_point(1) to ans_point(point_cnt) are read.
    ''' </summary>
    Private point_cnt As Integer
    ''' <summary>
    ''' Clicked points stored from index 1; index 0 is never used, and index 6 is never written
    ''' because point_cnt stops at 5.
    ''' </summary>
    Private ans_point(6) As Point

    Sub New()
        ' Common.setLocale runs before InitializeComponent, so it is applied before the designer
        ' creates the controls.
        Common.setLocale()
        InitializeComponent()

        '此為設計工具所需的呼叫。
        ' InitializeComponent() 呼叫之後加入任何初始設定。
    End Sub

    Private Sub FormExam_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub FormExam_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The image was loaded from a file by Display_Item. Detaching it before Dispose keeps the
        ' PictureBox from holding a disposed image.
        Dim img As Image = PictureBox1.Image
        PictureBox1.Image = Nothing
        If img IsNot Nothing Then img.Dispose()
    End Sub


    ''' <summary>
    ''' Clears all six choices, then sets up the controls by exam_type: 0 gives radio-style single
    ''' choice, 1 gives checkbox multiple choice and 2 gives an image question. A type other than
    ''' these matches no block, so the controls keep their previous setup apart from the cleared
    ''' checks.
    ''' </summary>
    Public Sub Display_Item()
        pageno = frmDocumane.PdfPageView1.PageNumber + 1
        LabelX_ID.Text = "Q" & current_index
        Me.Text = My.Resources.TEXT_QUIZ & current_index & "/" & frmDocumane.exam_cnt(pageno)
        WebBrowser1.DocumentText = frmDocumane.exam_question(pageno, current_index)
        CheckBoxX1.Checked = False
        CheckBoxX2.Checked = False
        CheckBoxX3.Checked = False
        CheckBoxX4.Checked = False
        CheckBoxX5.Checked = False
        CheckBoxX6.Checked = False
        If frmDocumane.exam_type(pageno, current_index) = 0 Then
            '單選
            ButtonX1.Visible = False

            ' The style is changed on each box and then Refresh is called, so the boxes redraw in
            ' the new style.
            CheckBoxX1.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
            CheckBoxX2.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
            CheckBoxX3.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
            CheckBoxX6.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
            CheckBoxX5.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
            CheckBoxX4.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton

            CheckBoxX1.Refresh()
            CheckBoxX2.Refresh()
            CheckBoxX3.Refresh()
            CheckBoxX4.Refresh()
            CheckBoxX5.Refresh()
            CheckBoxX6.Refresh()


            ' Option 1 is always shown. Option k is shown only when exam_selcount is greater than
            ' k-1; for example, a count of 4 shows options 1 to 4 and hides 5 and 6 with empty
            ' text.
            CheckBoxX1.Visible = True
            LabelX1.Visible = True
            LabelX1.Text = frmDocumane.exam_selectvalue(pageno, current_index, 1)
            If frmDocumane.exam_selcount(pageno, current_index) > 1 Then
                LabelX2.Visible = True
                LabelX2.Text = frmDocumane.exam_selectvalue(pageno, current_index, 2)
                CheckBoxX2.Visible = True
            Else
                LabelX2.Visible = False
                LabelX2.Text = ""
                CheckBoxX2.Visible = False
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 2 Then
                LabelX3.Visible = True
                LabelX3.Text = frmDocumane.exam_selectvalue(pageno, current_index, 3)
                CheckBoxX3.Visible = True
            Else
                LabelX3.Visible = False
                LabelX3.Text = ""
                CheckBoxX3.Visible = False
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 3 Then
                LabelX4.Visible = True
                LabelX4.Text = frmDocumane.exam_selectvalue(pageno, current_index, 4)
                CheckBoxX4.Visible = True
            Else
                LabelX4.Visible = False
                LabelX4.Text = ""
                CheckBoxX4.Visible = False
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 4 Then
                LabelX5.Visible = True
                LabelX5.Text = frmDocumane.exam_selectvalue(pageno, current_index, 5)
                CheckBoxX5.Visible = True
            Else
                LabelX5.Visible = False
                LabelX5.Text = ""
                CheckBoxX5.Visible = False
            End If


            If frmDocumane.exam_selcount(pageno, current_index) > 5 Then
                LabelX6.Visible = True
                LabelX6.Text = frmDocumane.exam_selectvalue(pageno, current_index, 6)
                CheckBoxX6.Visible = True
            Else
                LabelX6.Visible = False
                LabelX6.Text = ""
                CheckBoxX6.Visible = False

            End If
            Panel1.Visible = False
        End If

        If frmDocumane.exam_type(pageno, current_index) = 1 Then
            '複選
            ButtonX1.Visible = False
            ' Same layout as the single-choice block; only the box style differs, so any change to
            ' one block must be made in the other as well.
            CheckBoxX1.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.CheckBox
            CheckBoxX2.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.CheckBox
            CheckBoxX3.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.CheckBox
            CheckBoxX6.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.CheckBox
            CheckBoxX5.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.CheckBox
            CheckBoxX4.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.CheckBox

            CheckBoxX1.Refresh()
            CheckBoxX2.Refresh()
            CheckBoxX3.Refresh()
            CheckBoxX4.Refresh()
            CheckBoxX5.Refresh()
            CheckBoxX6.Refresh()

            CheckBoxX1.Visible = True
            LabelX1.Visible = True
            LabelX1.Text = frmDocumane.exam_selectvalue(pageno, current_index, 1)
            If frmDocumane.exam_selcount(pageno, current_index) > 1 Then
                LabelX2.Visible = True
                LabelX2.Text = frmDocumane.exam_selectvalue(pageno, current_index, 2)
                CheckBoxX2.Visible = True
            Else
                LabelX2.Visible = False
                LabelX2.Text = ""
                CheckBoxX2.Visible = False
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 2 Then
                LabelX3.Visible = True
                LabelX3.Text = frmDocumane.exam_selectvalue(pageno, current_index, 3)
                CheckBoxX3.Visible = True
            Else
                LabelX3.Visible = False
                LabelX3.Text = ""
                CheckBoxX3.Visible = False
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 3 Then
                LabelX4.Visible = True
                LabelX4.Text = frmDocumane.exam_selectvalue(pageno, current_index, 4)
                CheckBoxX4.Visible = True
            Else
                LabelX4.Visible = False
                LabelX4.Text = ""
                CheckBoxX4.Visible = False
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 4 Then
                LabelX5.Visible = True
                LabelX5.Text = frmDocumane.exam_selectvalue(pageno, current_index, 5)
                CheckBoxX5.Visible = True
            Else
                LabelX5.Visible = False
                LabelX5.Text = ""
                CheckBoxX5.Visible = False
            End If


            If frmDocumane.exam_selcount(pageno, current_index) > 5 Then
                LabelX6.Visible = True
                LabelX6.Text = frmDocumane.exam_selectvalue(pageno, current_index, 6)
                CheckBoxX6.Visible = True
            Else
                LabelX6.Visible = False
                LabelX6.Text = ""
                CheckBoxX6.Visible = False
            End If
            Panel1.Visible = False
        End If

        If frmDocumane.exam_type(pageno, current_index) = 2 Then
            '圖形題
            ButtonX1.Visible = True
            CheckBoxX1.Visible = False
            CheckBoxX2.Visible = False
            CheckBoxX3.Visible = False
            CheckBoxX4.Visible = False
            CheckBoxX5.Visible = False
            CheckBoxX6.Visible = False
            LabelX1.Visible = False
            LabelX2.Visible = False
            LabelX3.Visible = False
            LabelX4.Visible = False
            LabelX5.Visible = False
            LabelX6.Visible = False
            Point1.Visible = False
            Point2.Visible = False
            Point3.Visible = False
            Point4.Visible = False
            Point5.Visible = False
            ' Resetting point_cnt and hiding the markers starts the new image question with no
            ' points placed.
            point_cnt = 0
            Panel1.Location = New System.Drawing.Point(12, 185)
            Panel1.Visible = True
            ' The old image is kept and disposed only after the new one is assigned. If FromFile
            ' throws, the old image stays in place.
            Dim oldImg As Image = PictureBox1.Image
            ' The file path is g_ekitpath, a backslash, and the question's image file name. The
            ' picture box takes the image's pixel size, and click coordinates are stored exactly
            ' as the mouse event reports them.
            Dim img1 As Image = Image.FromFile(frmDocumane.frmForm1.g_ekitpath & "\" & frmDocumane.exam_imagefile(pageno, current_index))
            PictureBox1.Width = img1.Width
            PictureBox1.Height = img1.Height
            PictureBox1.Image = img1
            If oldImg IsNot Nothing Then oldImg.Dispose()
        End If
        ' Tag 1 marks the last question. For example, with exam_cnt 3 and current_index 3, the
        ' button becomes Finish and ButtonX2_Click closes the form instead of advancing.
        If current_index = frmDocumane.exam_cnt(pageno) Then
            ButtonX2.Text = My.Resources.TEXT_QUIZ_FINISH
            ButtonX2.Tag = 1
        Else
            ButtonX2.Text = My.Resources.TEXT_QUIZ_NEXT
            ButtonX2.Tag = 0
        End If
        ' The start time is stamped after the question is shown; Save_Item stamps the matching end
        ' time.
        frmDocumane.exam_response_start(pageno, current_index) = Now
    End Sub

    ''' <summary>
    ''' Records the response for the question currently shown. It must run before current_index
    ''' changes, because every array write is keyed by pageno and current_index.
    ''' </summary>
    Private Sub Save_Item()

        frmDocumane.exam_response_end(pageno, current_index) = Now()
        ' The answer and the correct flag are reset first, so building the answer always starts
        ' from an empty string and the flag stays False unless a check below passes.
        frmDocumane.exam_response_ans(pageno, current_index) = ""


        frmDocumane.exam_response_collect(pageno, current_index) = False

        ' Letters a to f are joined with commas in box order, and only for options that exist. For
        ' example, checking boxes 1 and 3 gives "a,c".
        If frmDocumane.exam_type(pageno, current_index) = 0 Or frmDocumane.exam_type(pageno, current_index) = 1 Then
            If (CheckBoxX1.Checked) Then
                frmDocumane.exam_response_ans(pageno, current_index) += "a"
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 1 AndAlso (CheckBoxX2.Checked) Then
                If frmDocumane.exam_response_ans(pageno, current_index) <> "" Then
                    frmDocumane.exam_response_ans(pageno, current_index) += ","
                End If
                frmDocumane.exam_response_ans(pageno, current_index) += "b"
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 2 AndAlso (CheckBoxX3.Checked) Then
                If frmDocumane.exam_response_ans(pageno, current_index) <> "" Then
                    frmDocumane.exam_response_ans(pageno, current_index) += ","
                End If
                frmDocumane.exam_response_ans(pageno, current_index) += "c"
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 3 AndAlso (CheckBoxX4.Checked) Then
                If frmDocumane.exam_response_ans(pageno, current_index) <> "" Then
                    frmDocumane.exam_response_ans(pageno, current_index) += ","
                End If
                frmDocumane.exam_response_ans(pageno, current_index) += "d"
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 4 AndAlso (CheckBoxX5.Checked) Then
                If frmDocumane.exam_response_ans(pageno, current_index) <> "" Then
                    frmDocumane.exam_response_ans(pageno, current_index) += ","
                End If
                frmDocumane.exam_response_ans(pageno, current_index) += "e"
            End If

            If frmDocumane.exam_selcount(pageno, current_index) > 5 AndAlso (CheckBoxX6.Checked) Then
                If frmDocumane.exam_response_ans(pageno, current_index) <> "" Then
                    frmDocumane.exam_response_ans(pageno, current_index) += ","
                End If
                frmDocumane.exam_response_ans(pageno, current_index) += "f"
            End If

            ' The answer counts as correct only on exact string equality, so exam_ans must use the
            ' same lowercase, comma-separated, box-ordered form; "c,a" would not match "a,c".
            If frmDocumane.exam_ans(pageno, current_index) = frmDocumane.exam_response_ans(pageno, current_index) Then
                frmDocumane.exam_response_collect(pageno, current_index) = True
            End If
        ElseIf frmDocumane.exam_type(pageno, current_index) = 2 Then
            ' If no points were placed, the answer stays empty and the flag stays False.
            If point_cnt > 0 Then
                Dim point_ok As Integer = 0
                Dim ar(5) As Common.RECT
                Dim hit(5) As Boolean
                ' Each answer area comes from exam_selectvalue(i) with its "a@" to "e@" prefix
                ' removed, leaving "left,top,right,bottom". For example, "b@10,20,110,80" gives x
                ' from 10 to 110 and y from 20 to 80. The ar array holds indices 0 to 5, so areas
                ' 1 to 5 fit.
                For i As Integer = 1 To frmDocumane.exam_anscount(pageno, current_index)
                    Dim sa As String = ""
                    Dim s() As String
                    If i = 1 Then sa = frmDocumane.exam_selectvalue(pageno, current_index, i).Replace("a@", "")
                    If i = 2 Then sa = frmDocumane.exam_selectvalue(pageno, current_index, i).Replace("b@", "")
                    If i = 3 Then sa = frmDocumane.exam_selectvalue(pageno, current_index, i).Replace("c@", "")
                    If i = 4 Then sa = frmDocumane.exam_selectvalue(pageno, current_index, i).Replace("d@", "")
                    If i = 5 Then sa = frmDocumane.exam_selectvalue(pageno, current_index, i).Replace("e@", "")
                    s = sa.Split(",")
                    ar(i).left = s(0)
                    ar(i).top = s(1)
                    ar(i).right = s(2)
                    ar(i).bottom = s(3)
                Next

                ' Each point is appended as "X,Y", with points separated by ";". For example, two
                ' clicks give "15,30;120,44".
                For i As Integer = 1 To point_cnt
                    If frmDocumane.exam_response_ans(pageno, current_index) <> "" Then
                        frmDocumane.exam_response_ans(pageno, current_index) += ";"
                    End If
                    frmDocumane.exam_response_ans(pageno, current_index) += ans_point(i).X & "," & ans_point(i).Y
                    ' A point scores on the first area that contains it (edges inclusive) and has
                    ' not been hit yet. The hit array stops two points from scoring the same area,
                    ' and Exit For stops one point from scoring twice.
                    For j As Integer = 1 To frmDocumane.exam_anscount(pageno, current_index)
                        If ans_point(i).X >= ar(j).left And ans_point(i).X <= ar(j).right And ans_point(i).Y >= ar(j).top And ans_point(i).Y <= ar(j).bottom And Not hit(j) Then
                            hit(j) = True
                            point_ok += 1
                            Exit For
                        End If
                    Next
                Next

                ' The question is correct only when every area was hit. Clicks are capped at
                ' exam_anscount, so this means each click landed in a different area.
                If point_ok = frmDocumane.exam_anscount(pageno, current_index) Then
                    frmDocumane.exam_response_collect(pageno, current_index) = True
                End If
            End If
        End If
    End Sub

    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        ' Tag 0 saves and moves to the next question. Tag 1 saves the last question and closes
        ' with OK.
        If ButtonX2.Tag = 0 Then
            Save_Item()
            current_index += 1
            Call Display_Item()
        Else
            Save_Item()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Clicks are ignored once five points exist or once the question's answer count is
        ' reached.
        If point_cnt >= 5 Or point_cnt >= frmDocumane.exam_anscount(pageno, current_index) Then Exit Sub
        Dim p As Point = e.Location
        ' The marker is drawn 16 pixels up and to the left of the click, clamped at 0. The
        ' unshifted e.Location is what gets stored and scored.
        p.X -= 16
        If p.X < 0 Then p.X = 0
        p.Y -= 16
        If p.Y < 0 Then p.Y = 0
        point_cnt += 1
        ans_point(point_cnt) = e.Location
        If point_cnt = 1 Then
            ' Each marker is made a child of PictureBox1, so its Location is relative to the image
            ' rather than the form.
            Point1.Parent = PictureBox1
            Point1.Location = p
            Point1.Visible = True
        End If
        If point_cnt = 2 Then
            Point2.Parent = PictureBox1
            Point2.Location = p
            Point2.Visible = True
        End If
        If point_cnt = 3 Then
            Point3.Parent = PictureBox1
            Point3.Location = p
            Point3.Visible = True
        End If
        If point_cnt = 4 Then
            Point4.Parent = PictureBox1
            Point4.Location = p
            Point4.Visible = True
        End If
        If point_cnt = 5 Then
            Point5.Parent = PictureBox1
            Point5.Location = p
            Point5.Visible = True
        End If
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        ' Clears the placed points. ans_point itself is not cleared, but reads are bounded by
        ' point_cnt, so old entries are ignored and then overwritten by new clicks.
        point_cnt = 0
        Point1.Visible = False
        Point2.Visible = False
        Point3.Visible = False
        Point4.Visible = False
        Point5.Visible = False
    End Sub

    Private Sub ButtonX3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX3.Click
        ' Cancelling sets the current question's end time to the Date literal #12:00:00 AM# and
        ' closes with Cancel without calling Save_Item, so no answer or correct flag is recorded
        ' for this question.
        frmDocumane.exam_response_end(pageno, current_index) = #12:00:00 AM#
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
