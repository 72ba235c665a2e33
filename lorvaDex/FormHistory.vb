''' <summary>
''' The responses to the last quiz as Form1 collected them (response_* arrays): who answered what
''' and after how many seconds, and the count of each choice. ListResponses also serves FormQGraph.
''' </summary>
Public Class FormHistory

    Public frmForm1 As Form1

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
        Me.Text = My.Resources.TEXT_RESPONSE_HISTORY
    End Sub

    ''' <summary>
    ''' Fills lv with one row per response: number, name, choice titles, seconds.
    ''' </summary>
    Friend Shared Sub ListResponses(ByVal f As Form1, ByVal lv As ListView)
        lv.Items.Clear()
        If lv.Columns.Count = 0 Then
            lv.Columns.Add("No", 40)
            lv.Columns.Add("Name", 120)
            lv.Columns.Add("Answer", 200)
            lv.Columns.Add("Time", 60)
        End If
        For i As Integer = 1 To f.response_count
            Dim ans As String = ""
            For Each s As String In ("" & f.response_userselect(i)).Split("|"c)
                If ans <> "" Then ans = ans & ", "
                ans = ans & choiceTitle(f, CInt(Val(s)))
            Next
            lv.Items.Add(New ListViewItem(New String() {CStr(i), f.response_username(i), ans, f.response_usertime(i)}))
        Next
    End Sub

    Friend Shared Function choiceTitle(ByVal f As Form1, ByVal k As Integer) As String
        If k < f.QGraph_select.Length AndAlso f.QGraph_select(k) <> "" Then Return CStr(k) & ". " & f.QGraph_select(k)
        Return CStr(k)
    End Function

    Public Sub Display_Data()
        Label_Question.Text = frmForm1.QGraph_question
        ListResponses(frmForm1, ListView1)
        Dim total As String = ""
        For k As Integer = 1 To Math.Min(frmForm1.ans_count, frmForm1.response_select.Length - 1)
            total = total & choiceTitle(frmForm1, k) & ": " & frmForm1.response_select(k) & "   "
        Next
        Label_Total.Text = total
    End Sub
End Class
