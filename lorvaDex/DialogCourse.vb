' Shows a course picker built from parallel course tables that the caller fills, and narrows the
' list to the selected room and to courses on or after the chosen date. Two handlers rebuild the
' list with the same filter: one when the room changes and one when the date text changes. A
' double-click copies the chosen course's values into the owning Form1 and closes the dialog with
' OK. The caller must set frmForm1 and the tables before the list is first built.
Imports System.IO
Imports System.Windows.Forms
Imports System.xml


Public Class DialogCourse

    Public frmForm1 As Form1
    Public st As Stream

    ''' <summary>
    ''' The tbl_ arrays run in parallel, so one index names one course in every array; the loops
    ''' read indexes 1 through tbl_cnt and never read index 0.
    ''' </summary>
    Public tbl_roomid() As String
    Public tbl_courseid() As String
    Public tbl_coursename() As String
    Public tbl_coursedate() As String
    Public tbl_coursestart() As String
    Public tbl_courseend() As String
    Public tbl_provider() As String
    ''' <summary>
    ''' This is the highest index that is filled; when it is 0 the loops do not run and the list
    ''' stays empty.
    ''' </summary>
    Public tbl_cnt As Integer
    ''' <summary>
    ''' When True, the date handler returns at once, so code can set the date without rebuilding the
    ''' list; the room handler ignores this flag.
    ''' </summary>
    Public program_flag As Boolean

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ListViewEx1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewEx1.DoubleClick
        Dim index As Integer
        If ListViewEx1.SelectedItems.Count > 0 Then
            ' Tag holds the table index stored when the row was built, so the row still maps to
            ' its course after filtering.
            index = ListViewEx1.SelectedItems(0).Tag

            frmForm1.g_courseid = tbl_courseid(index)
            frmForm1.g_coursename = tbl_coursename(index)
            frmForm1.g_coursedate = tbl_coursedate(index)
            frmForm1.g_coursestart = tbl_coursestart(index)
            frmForm1.g_courseend = tbl_courseend(index)
            ' Room and provider are copied only for the three meeting viewer types, so other types
            ' keep their earlier values.
            If (frmForm1.g_viewertype = Form1.ViewerType.Meeting) Or (frmForm1.g_viewertype = Form1.ViewerType.Meeting_Easy) Or (frmForm1.g_viewertype = Form1.ViewerType.Meeting_SuperEasy) Then
                frmForm1.my_room = tbl_roomid(index)
                frmForm1.g_provider = tbl_provider(index)
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub ComboBoxEx_Room_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx_Room.SelectedIndexChanged
        Dim i As Integer
        Dim my_room As String = ""

        If ComboBoxEx_Room.SelectedItem Is Nothing Then
            Return
        End If

        ' The combo item's Tag holds the room id, and an empty id shows every room.
        my_room = CStr(CType(ComboBoxEx_Room.SelectedItem, DevComponents.DotNetBar.ComboBoxItem).Tag)

        Dim my_date As String = ""

        If DateTimeInput_Start.Text <> "" Then
            ' The date is compared as text, so order is correct only when tbl_coursedate uses the
            ' same fixed-width year/month/day layout; for example "2024/03/09" < "2024/03/10".
            my_date = DateTimeInput_Start.Value.ToString("yyyy/MM/dd")
        End If

        ' 一覧のクリア
        ListViewEx1.Items.Clear()

        ' 一覧の設定

        For i = 1 To tbl_cnt

            Dim target As Boolean = False

            ' 部屋が対象か
            If my_room = "" Then
                target = True
            ElseIf tbl_roomid(i) = my_room Then
                target = True
            End If

            If my_date <> "" Then
                ' A course earlier than the chosen date is hidden even if its room matches, and a
                ' course on the same day is kept.
                If tbl_coursedate(i) < my_date Then
                    target = False
                End If
            End If

            If target Then

                Dim ListItem_new As New System.Windows.Forms.ListViewItem

                ListItem_new.Text = tbl_courseid(i)
                ListItem_new.Tag = i
                ListItem_new.SubItems.Add(tbl_coursename(i))
                ' Parse uses the current culture and throws if the stored date cannot be read.
                Dim dtm_ As DateTime = DateTime.Parse(tbl_coursedate(i))
                ' A non-empty g_Locale joins the start and end times with a hyphen; otherwise they
                ' are joined with a full-width tilde.
                If frmForm1.g_Locale <> "" Then
                    ListItem_new.SubItems.Add(dtm_.ToShortDateString + " " + tbl_coursestart(i) + "-" + tbl_courseend(i))
                Else
                    ListItem_new.SubItems.Add(dtm_.ToShortDateString + " " + tbl_coursestart(i) + "～" + tbl_courseend(i))
                End If
                ListViewEx1.Items.Add(ListItem_new)
            End If

        Next

    End Sub

    Private Sub DateTimeInput_Start_TextChanged(sender As System.Object, e As System.EventArgs) Handles DateTimeInput_Start.TextChanged

        If program_flag Then Return

        Dim i As Integer

        Dim my_room As String = ""
        ' Here, when no room is selected, every room is shown instead of the handler returning.
        If Not ComboBoxEx_Room.SelectedItem Is Nothing Then
            my_room = CType(ComboBoxEx_Room.SelectedItem, DevComponents.DotNetBar.ComboBoxItem).Tag
        End If

        Dim my_date As String = ""

        If DateTimeInput_Start.Text <> "" Then
            my_date = DateTimeInput_Start.Value.ToString("yyyy/MM/dd")
        End If

        ' 一覧のクリア
        ListViewEx1.Items.Clear()

        ' 一覧の設定

        For i = 1 To tbl_cnt

            Dim target As Boolean = False

            ' 部屋が対象か
            If my_room = "" Then
                target = True
            ElseIf tbl_roomid(i) = my_room Then
                target = True
            End If

            If my_date <> "" Then
                If tbl_coursedate(i) < my_date Then
                    target = False
                End If
            End If

            If target Then
                Dim ListItem_new As New System.Windows.Forms.ListViewItem

                ListItem_new.Text = tbl_courseid(i)
                ListItem_new.Tag = i
                ListItem_new.SubItems.Add(tbl_coursename(i))
                Dim dtm_ As DateTime = DateTime.Parse(tbl_coursedate(i))
                If frmForm1.g_Locale <> "" Then
                    ListItem_new.SubItems.Add(dtm_.ToShortDateString + " " + tbl_coursestart(i) + "-" + tbl_courseend(i))
                Else
                    ListItem_new.SubItems.Add(dtm_.ToShortDateString + " " + tbl_coursestart(i) + "～" + tbl_courseend(i))
                End If
                ListViewEx1.Items.Add(ListItem_new)
            End If

        Next

    End Sub
End Class
