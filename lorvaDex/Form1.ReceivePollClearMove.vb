Imports WinTab
Imports Microsoft.Win32
Imports System.Net.Sockets
Imports System.Net.IPAddress
Imports System.Security.Cryptography
Imports DevComponents.DotNetBar
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFRender4NET.IO
Imports O2S.Components.PDFView4NET.Annotations
Imports System.Drawing.Printing
Imports Xceed.Zip
Imports Xceed.Zip.ZipArchive
Imports Xceed.FileSystem
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDF4NET

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


    ''' <summary>
    ''' Shows a poll to this user. Field 1 is the question, 2 the number of choices, 3 the time
    ''' limit in seconds, and the choices start at 4. The room and group fields sit after the
    ''' choices, so their positions depend on the choice count. CInt throws on any of these count
    ''' fields that is not a number.
    ''' </summary>
    Private Sub Process_Poll(ByVal newForm As FormDocument, ByVal str_val() As String)

        ' A message with fewer than three fields, or with a negative choice count, is dropped
        ' before any field past index 2 is read.
        If str_val.Length < 3 OrElse CInt(str_val(2)) < 0 Then
            Exit Sub
        End If

        ' Messages with eleven or more fields put the room at count+7 and the group at count+8.
        ' Shorter messages put them one place earlier, at count+6 and count+7.
        If str_val.Length >= 11 Then

            ' Bounds check before indexing. With 3 choices in a long message, the group sits at
            ' 11, so the message needs at least 12 fields. Exactly 11 fields gives 3+8 >= 11 and
            ' the message is dropped.
            If CInt(str_val(2)) + 8 >= str_val.Length Then
                Exit Sub
            End If
            If str_val(CInt(str_val(2)) + 7) <> my_room Then
                Exit Sub
            End If
            ' An empty group reaches every group. Any other group must equal g_group.
            If str_val(CInt(str_val(2)) + 8) <> "" And str_val(CInt(str_val(2)) + 8) <> g_group Then
                Exit Sub
            End If

        Else
            If CInt(str_val(2)) + 7 >= str_val.Length Then
                Exit Sub
            End If
            If str_val(CInt(str_val(2)) + 6) <> my_room Then
                Exit Sub
            End If
            If str_val(CInt(str_val(2)) + 7) <> "" And str_val(CInt(str_val(2)) + 7) <> g_group Then
                Exit Sub
            End If
        End If
        ' Field 0 names the sender shown in the status bar.
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)

        Dim i, select_count, select_time As Integer
        ' A new dialog is built for each poll and disposed after it closes, so no answer state
        ' carries over between polls.
        Dim FormQResponse1 As New FormQResponse
        FormQResponse1.frmForm1 = Me

        ' ans_count holds the raw count even when it is above six. Only six checkboxes exist to
        ' show choices.
        FormQResponse1.ans_count = CInt(str_val(2))
        FormQResponse1.Labelx_Question.Text = DecodeBase64(str_val(1))
        ' All six checkboxes start hidden. Only those the count reaches are shown again below.
        FormQResponse1.CheckBoxX1.Visible = False
        FormQResponse1.CheckBoxX2.Visible = False
        FormQResponse1.CheckBoxX4.Visible = False
        FormQResponse1.CheckBoxX3.Visible = False
        FormQResponse1.CheckBoxX6.Visible = False
        FormQResponse1.CheckBoxX5.Visible = False
        ' timecount starts at 0 and timelimit holds the full seconds value from field 3.
        FormQResponse1.timelimit = CInt(str_val(3))
        FormQResponse1.timecount = 0

        select_count = 0
        select_time = 0

        ' Splits the seconds into minutes and seconds for the label. For 125, integer division
        ' gives 2 and the remainder 125 - 120 gives 5. The "{0,2:00}" format pads the seconds to
        ' two digits, so the label reads "2:05".
        select_count = CInt(str_val(3)) \ 60
        select_time = CInt(str_val(3)) - 60 * select_count
        FormQResponse1.LabelX_Timer.Text = CStr(select_count) & ":" & String.Format("{0,2:00}", select_time)
        ' i walks the choice fields from index 4 and moves on by one for each choice shown. It
        ' ends at 4 plus the smaller of the count and six.
        i = 4
        ' Each block fills one more checkbox when the count exceeds its position. A count of 2
        ' fills only X1 and X2 from fields 4 and 5.
        If CInt(str_val(2)) > 0 Then
            FormQResponse1.CheckBoxX1.Text = DecodeBase64(str_val(i))
            FormQResponse1.CheckBoxX1.Visible = True
            i = i + 1
        End If
        If CInt(str_val(2)) > 1 Then
            FormQResponse1.CheckBoxX2.Text = DecodeBase64(str_val(i))
            FormQResponse1.CheckBoxX2.Visible = True
            i = i + 1
        End If
        If CInt(str_val(2)) > 2 Then
            FormQResponse1.CheckBoxX3.Text = DecodeBase64(str_val(i))
            FormQResponse1.CheckBoxX3.Visible = True
            i = i + 1
        End If
        If CInt(str_val(2)) > 3 Then
            FormQResponse1.CheckBoxX4.Text = DecodeBase64(str_val(i))
            FormQResponse1.CheckBoxX4.Visible = True
            i = i + 1
        End If
        If CInt(str_val(2)) > 4 Then
            FormQResponse1.CheckBoxX5.Text = DecodeBase64(str_val(i))
            FormQResponse1.CheckBoxX5.Visible = True
            i = i + 1
        End If
        If CInt(str_val(2)) > 5 Then
            FormQResponse1.CheckBoxX6.Text = DecodeBase64(str_val(i))
            FormQResponse1.CheckBoxX6.Visible = True
            i = i + 1
        End If
        ' The field at i is skipped and the requester's address is read from i+1. With 3 choices,
        ' i ends at 7 and the address comes from field 8. The earlier bounds check keeps this
        ' index inside the array.
        FormQResponse1.request_ip = str_val(i + 1)

        ' ShowDialog blocks this handler until the user closes the poll. Dispose runs only after
        ' that.
        FormQResponse1.ShowDialog(Me)
        FormQResponse1.Dispose()
    End Sub

    ''' <summary>
    ''' Collects one answer to a poll this machine sent. Field 1 is the choice count, 2 the
    ''' selection, 3 the responder name, 4 the answer time and 5 the requester address. The tallies
    ''' live in form-level arrays that QGraph reads when it draws.
    ''' </summary>
    Private Sub Process_Poll_Response(ByVal newForm As FormDocument, ByVal str_val() As String)

        Dim i, select_pos As Integer
        Dim tmp_select_str() As String
        Dim j As Integer

        ' Fewer than eight fields would leave the room or group index out of range.
        If str_val.Length < 8 Then
            Exit Sub
        End If
        ' Only the machine whose address matches field 5 records the answer. Every other machine
        ' drops it.
        If str_val(5) <> my_ipaddr Then
            Exit Sub
        End If
        ' A message of exactly nine fields carries room and group at 7 and 8. Any other length of
        ' eight or more uses 6 and 7.
        If str_val.Length = 9 Then
            If str_val(7) <> my_room Then
                Exit Sub
            End If
            If str_val(8) <> "" And str_val(8) <> g_group Then
                Exit Sub
            End If
        Else
            If str_val(6) <> my_room Then
                Exit Sub
            End If
            If str_val(7) <> "" And str_val(7) <> g_group Then
                Exit Sub
            End If
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)
        ' The first response creates the graph window and resets the tallies. The init flag marks
        ' that this setup has run.
        If QGraph Is Nothing Then
            QGraph = New FormQGraph
            QGraph.frmForm1 = Me
            QGraph.ListViewEx1.Items.Clear()
            response_count = 0
            ' Tallies are cleared from index 1 up to the choice count, capped at the array's last
            ' index. Index 0 is not reset here.
            For i = 1 To Math.Min(CInt(str_val(1)), response_select.Length - 1)
                response_select(i) = 0
            Next
            QGraph_init_flag = 1
        ElseIf QGraph_init_flag = 0 Then
            ' When the window exists but the flag was cleared, a fresh window is made while
            ' response_count and the per-choice tallies are left as they were.
            QGraph = New FormQGraph
            QGraph.frmForm1 = Me
            QGraph.ListViewEx1.Items.Clear()
            QGraph_init_flag = 1
        End If
        ' A non-empty selection records an answer. An empty selection resets the counts instead.
        If str_val(2).Length > 0 Then
            ' In mode "0" the selection is one index. In any other mode it is a "|"-separated
            ' list. One index out of range rejects the whole response before anything is tallied,
            ' so the tallies never take a partial answer.
            If QGraph_mode = "0" Then
                If Not IsSelectIndex(CInt(str_val(2))) Then
                    Exit Sub
                End If
            Else
                For Each sel_str As String In str_val(2).Split("|"c)
                    If Not IsSelectIndex(CInt(sel_str)) Then
                        Exit Sub
                    End If
                Next
            End If
            ' The per-response arrays grow in blocks of response_array_size. With a size of 50 and
            ' one block, the 51st response raises the block count to 2 and ReDim gives upper bound
            ' 100. Responses are stored from index 1, so slot 0 stays unused.
            If response_count + 1 > response_array_size * response_array_count Then
                response_array_count = response_array_count + 1
                ReDim Preserve response_userselect(response_array_size * response_array_count)
                ReDim Preserve response_username(response_array_size * response_array_count)
                ReDim Preserve response_usertime(response_array_size * response_array_count)
            End If

            ' A single selection adds one to that choice's tally and stores the raw selection
            ' text, the decoded name and the time under the next response number.
            If QGraph_mode = "0" Then
                response_select(CInt(str_val(2))) = response_select(CInt(str_val(2))) + 1
                response_count = response_count + 1
                response_userselect(response_count) = str_val(2)
                response_username(response_count) = DecodeBase64(str_val(3))
                response_usertime(response_count) = str_val(4)
            Else
                ' Each listed index is counted on its own. A repeated index such as "2|2" adds two
                ' to choice 2, and the response count still rises by one.
                tmp_select_str = str_val(2).Split("|"c)
                For j = 0 To tmp_select_str.Length - 1
                    response_select(CInt(tmp_select_str(j))) = response_select(CInt(tmp_select_str(j))) + 1
                Next
                response_count = response_count + 1
                response_userselect(response_count) = str_val(2)
                response_username(response_count) = DecodeBase64(str_val(3))
                response_usertime(response_count) = str_val(4)

            End If
        Else
            ' The reset path clears the response count and the same range of tallies as the
            ' first-response setup.
            response_count = 0
            For i = 1 To Math.Min(CInt(str_val(1)), response_select.Length - 1)
                response_select(i) = 0
            Next
        End If
        ' The choice count is stored at form level after every message, including resets.
        ans_count = CInt(str_val(1))

        ' A hidden window is shown, and a visible one is redrawn with the current response count.
        If QGraph.Visible = False Then
            QGraph.Show(Me)
        Else
            QGraph.DisplayData(response_count)
        End If

        ' The admin display combo picks the screen. Index 0 asks getMonitorPostion, index 1 takes
        ' screen 0, and index 2 takes screen 1, or screen 0 when only one screen exists.
        select_pos = 0
        If ComboBoxItem_AdminDisplay.SelectedIndex = 0 Then
            select_pos = getMonitorPostion()
        End If
        If ComboBoxItem_AdminDisplay.SelectedIndex = 1 Then
            select_pos = 0
        End If
        If ComboBoxItem_AdminDisplay.SelectedIndex = 2 Then
            select_pos = Math.Min(1, System.Windows.Forms.Screen.AllScreens.Length - 1)
        End If

        ' Centers the graph in the chosen screen's working area. For a working area at left 1920
        ' and 1920 wide, with a 600-wide window, Left is 1920 + 960 - 300 = 2580. The position is
        ' set again on every response.
        QGraph.Left = System.Windows.Forms.Screen.AllScreens(select_pos).WorkingArea.Left + System.Windows.Forms.Screen.AllScreens(select_pos).WorkingArea.Width / 2 - QGraph.Width / 2
        QGraph.Top = System.Windows.Forms.Screen.AllScreens(select_pos).WorkingArea.Top + System.Windows.Forms.Screen.AllScreens(select_pos).WorkingArea.Height / 2 - QGraph.Height / 2
    End Sub

    ''' <summary>
    ''' Bounds check used before any tally index is touched. It is false when response_select is
    ''' Nothing, or when the index is negative or past the last slot.
    ''' </summary>
    Private Function IsSelectIndex(ByVal idx As Integer) As Boolean
        Return response_select IsNot Nothing AndAlso idx >= 0 AndAlso idx < response_select.Length
    End Function

    ''' <summary>
    ''' Removes one annotation on request from another user. Field 1 is split by Chr(1): 0 is the
    ''' admin name, 1 the annotation type, 2 to 5 the rectangle, 6 the document, 7 the page and 8 an
    ''' optional sender id.
    ''' </summary>
    Private Sub Process_Control_Clear(ByVal newForm As FormDocument, ByVal str_val() As String)

        Dim tmp_annot_str1 As String
        Dim str_split() As String
        Dim annot_count As Integer
        Dim PDFAnnotation_clear As PDFAnnotation
        Dim PDFAnnotation1 As PDFAnnotation
        Dim PDFRectangle1 As PDFRectangle
        Dim i As Integer
        Dim t_ltx, t_lty, t_rbx, t_rby As Double

        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If str_val(3) <> "" And str_val(3) <> g_group Then
            Exit Sub
        End If

        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)

        ' Unlike the add handlers, no field count is checked here, so a short message throws on
        ' the first missing index.
        tmp_annot_str1 = str_val(1)
        str_split = tmp_annot_str1.Split(Chr(1))

        g_adminname = DecodeBase64(str_split(0))

        ' The incoming form is replaced by the document the message names.
        newForm = change_ActiveDocuemnt(str_split(6))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Exit Sub
        End If

        ' The page is set straight on the view here rather than through change_PageNumber, and
        ' every later lookup uses this page.
        newForm.PdfPageView1.PageNumber = CInt(str_split(7))
        ' With a sender id, the mapped local ID finds the mark on the current page. The map entry
        ' is dropped before the mark is removed. An id that is not mapped removes nothing.
        If str_split.Length > 8 Then
            If newForm.ha_annotation_indexid.ContainsKey(str_split(8)) = True Then
                PDFAnnotation_clear = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(CStr(newForm.ha_annotation_indexid.Item(str_split(8))))
                newForm.ha_annotation_indexid.Remove(str_split(8))
                newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Remove(PDFAnnotation_clear)
            End If
        Else
            ' Without an id, the first mark of the same type whose four corners match after
            ' ToRoundDown at 0 digits is removed. The coordinates are parsed inside the loop, so
            ' an empty page never parses them.
            For i = 0 To newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count - 1
                PDFAnnotation1 = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Item(i)
                PDFRectangle1 = PDFAnnotation1.PDFRectangle
                t_ltx = CDbl(str_split(2))
                t_lty = CDbl(str_split(3))
                t_rbx = CDbl(str_split(4))
                t_rby = CDbl(str_split(5))
                ' This match goes through ToRoundDown instead of the exact Double equality that
                ' the add handlers use for duplicate checks.
                If PDFAnnotation1.Type = CInt(str_split(1)) AndAlso ToRoundDown(PDFRectangle1.LLX, 0) = ToRoundDown(t_ltx, 0) And _
                   ToRoundDown(PDFRectangle1.LLY, 0) = ToRoundDown(t_lty, 0) And ToRoundDown(PDFRectangle1.URX, 0) = ToRoundDown(t_rbx, 0) And _
                   ToRoundDown(PDFRectangle1.URY, 0) = ToRoundDown(t_rby, 0) Then

                    ' The loop stops right after removal. Count was fixed when the loop began, and
                    ' removing shifts the later items.
                    newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Remove(PDFAnnotation1)
                    removeIndexID(newForm, PDFAnnotation1.ID)
                    Exit For

                End If
            Next
        End If

        ' Same delta update as the add handlers, with the count read before save_AnnotationInfo. A
        ' page that goes from 4 marks to 3 lowers the total by 1 and shrinks the virtual list to
        ' match.
        annot_count = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)

        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)

        newForm.all_annotation_total += (newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - annot_count)
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total

    End Sub

    ''' <summary>
    ''' Moves one annotation to a new rectangle read from field 6 onward. Field 0 is the admin name,
    ''' 1 the type, 2 and 3 the old lower-left corner, 12 the page, 13 the subject and 14 the
    ''' document. As in the clear handler, no field count is checked first.
    ''' </summary>
    Private Sub Process_Annotation_Move(ByVal newForm As FormDocument, ByVal str_val() As String)

        Dim tmp_annot_str1 As String
        Dim str_split() As String
        Dim annot_page As Integer
        Dim PDFAnnotation1 As PDFAnnotation
        Dim PDFAnnotation_clear As PDFAnnotation
        Dim i As Integer
        Dim t_ltx, t_lty As Double
        Dim PDFEllipseAnnotation1 As PDFEllipseAnnotation
        Dim PDFFreeTextAnnotation1 As PDFFreeTextAnnotation
        Dim PDFHighlightAnnotation1 As PDFHighlightAnnotation
        Dim PDFInkAnnotation1 As PDFInkAnnotation
        Dim PDFLineAnnotation1 As PDFLineAnnotation
        Dim PDFRectangleAnnotation1 As PDFRectangleAnnotation
        Dim PDFSquigglyAnnotation1 As PDFSquigglyAnnotation
        Dim PDFStampAnnotation1 As PDFStampAnnotation
        Dim PDFStrikeOutAnnotation1 As PDFStrikeOutAnnotation
        Dim PDFTextAnnotation1 As PDFTextAnnotation
        Dim PDFUnderlineAnnotation1 As PDFUnderlineAnnotation
        Dim PDFFileAttachmentAnnotation1 As PDFFileAttachmentAnnotation

        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If str_val(3) <> "" And str_val(3) <> g_group Then
            Exit Sub
        End If

        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION & str_val(0)

        tmp_annot_str1 = str_val(1)
        str_split = tmp_annot_str1.Split(Chr(1))

        ' The document comes from field 14 and the page from field 12. The page changes before the
        ' mark lookup, so the search runs on that page.
        newForm = change_ActiveDocuemnt(str_split(14))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID & str_val(0)
            Exit Sub
        End If
        change_PageNumber(newForm, str_split(12))

        g_adminname = DecodeBase64(str_split(0))

        ' The sender id normally sits at field 15. When field 1 is 8, it sits at 19 instead.
        annot_page = 15
        If CInt(str_split(1)) = 8 Then
            annot_page = 19
        End If

        ' With a mapped id, the mark is found by its local ID and only its rectangle changes. An
        ' unmapped id moves nothing.
        If str_split.Length > annot_page Then

            If newForm.ha_annotation_indexid.ContainsKey(str_split(annot_page)) = True Then
                PDFAnnotation_clear = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(CStr(newForm.ha_annotation_indexid.Item(str_split(annot_page))))
                newForm.PdfPageView1.BeginContentUpdate()
                PDFAnnotation_clear.PDFRectangle = convertStringRECT2(str_split, 6)
                newForm.PdfPageView1.EndContentUpdate()
            End If

        Else

            ' Without an id, the first mark of the message's type that passes the match test for
            ' its kind is moved, and the loop then stops.
            For i = 0 To newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count - 1
                PDFAnnotation1 = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Item(i)
                t_ltx = CDbl(str_split(2))
                t_lty = CDbl(str_split(3))
                ' The type is compared as a Double against field 1, so a non-numeric type field
                ' throws here.
                If PDFAnnotation1.Type = CDbl(str_split(1)) Then
                    If PDFAnnotation1.Type = PDFAnnotationType.Ellipse Then
                        ' This implicit downcast is guarded by the type test just above. Each
                        ' branch then needs the author to equal the name from field 0, and the
                        ' lower-left corner to match after ToRoundDown at 2 digits. The upper
                        ' corner is not compared.
                        PDFEllipseAnnotation1 = PDFAnnotation1
                        If PDFEllipseAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFEllipseAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.Freetext Then
                        PDFFreeTextAnnotation1 = PDFAnnotation1
                        If PDFFreeTextAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFFreeTextAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.Highlight Then
                        PDFHighlightAnnotation1 = PDFAnnotation1
                        If PDFHighlightAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFHighlightAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.Ink Then
                        PDFInkAnnotation1 = PDFAnnotation1
                        If PDFInkAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFInkAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.Line Then
                        PDFLineAnnotation1 = PDFAnnotation1

                        ' Lines are matched by author and decoded subject from field 13, not by
                        ' position, so the first line with that subject from this author moves.
                        If PDFLineAnnotation1.Author = g_adminname And PDFLineAnnotation1.Subject = DecodeBase64(str_split(13)) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFLineAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If

                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.Rectangle Then
                        PDFRectangleAnnotation1 = PDFAnnotation1
                        If PDFRectangleAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFRectangleAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.Squiggly Then
                        PDFSquigglyAnnotation1 = PDFAnnotation1
                        If PDFSquigglyAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFSquigglyAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.Stamp Then
                        PDFStampAnnotation1 = PDFAnnotation1
                        If PDFStampAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFStampAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.StrikeOut Then
                        PDFStrikeOutAnnotation1 = PDFAnnotation1
                        If PDFStrikeOutAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFStrikeOutAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.Text Then
                        PDFTextAnnotation1 = PDFAnnotation1
                        If PDFTextAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFTextAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.Underline Then
                        PDFUnderlineAnnotation1 = PDFAnnotation1
                        If PDFUnderlineAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFUnderlineAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                    If PDFAnnotation1.Type = PDFAnnotationType.Fileattachment Then
                        PDFFileAttachmentAnnotation1 = PDFAnnotation1
                        If PDFFileAttachmentAnnotation1.Author = g_adminname And ToRoundDown(PDFAnnotation1.PDFRectangle.LLX, 2) = ToRoundDown(t_ltx, 2) And ToRoundDown(PDFAnnotation1.PDFRectangle.LLY, 2) = ToRoundDown(t_lty, 2) Then
                            newForm.PdfPageView1.BeginContentUpdate()
                            PDFFileAttachmentAnnotation1.PDFRectangle = convertStringRECT2(str_split, 6)
                            newForm.PdfPageView1.EndContentUpdate()
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        ' Page info is saved again after a move. The mark count does not change, so the total and
        ' the virtual list size are left as they are.
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
    End Sub

End Class
