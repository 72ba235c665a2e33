''' <summary>
''' The teacher composes a single-answer question with 2 to 6 choices and a time limit, and sends
''' it as pooling: b64(question),n,seconds,b64(choice 1..n),mode,teacher IP,b64(teacher), to which
''' sendBroadcastMessage adds room and group (Form1.Process_Poll reads this layout).
''' </summary>
Public Class FormQuize

    Public frmForm1 As Form1
    ''' <summary>
    ''' Six boxes, indices 0 to 5, created in code rather than by the designer.
    ''' </summary>
    Private choice(5) As TextBox

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
        For i As Integer = 0 To 5
            choice(i) = New TextBox()
            ' The boxes are stacked 26 pixels apart, starting at y = 110.
            choice(i).Location = New Point(10, 110 + i * 26)
            choice(i).Size = New Size(360, 20)
            Me.Controls.Add(choice(i))
        Next
    End Sub

    Private Sub Button_Send_Click(sender As Object, e As EventArgs) Handles Button_Send.Click
        If TextBox_Question.Text = "" Then
            MsgBox(My.Resources.MSG_TITLE_REQ, , frmForm1.oTitle)
            Exit Sub
        End If
        Dim n As Integer = 0
        Dim answers As String = ""
        For i As Integer = 0 To 5
            ' Empty boxes are skipped and the filled ones are numbered one after another, so
            ' filling boxes 1, 3 and 4 sends choices 1 to 3; QGraph_select is filled from index 1.
            If choice(i).Text <> "" Then
                n = n + 1
                frmForm1.QGraph_select(n) = choice(i).Text
                ' Each entry begins with a comma, so the choices follow the seconds field directly
                ' in the payload.
                answers = answers & "," & Common.EncodeBase64(choice(i).Text)
            End If
        Next
        If n < 2 Then
            MsgBox(My.Resources.MSG_ERR_ADD_MUST2, , frmForm1.oTitle)
            Exit Sub
        End If
        ' A new question clears the previous answers.
        frmForm1.QGraph_question = TextBox_Question.Text
        frmForm1.QGraph_mode = "0"
        frmForm1.ans_count = n
        frmForm1.response_count = 0
        ' Every slot is zeroed, including the unused index 0 and the slots beyond n.
        Array.Clear(frmForm1.response_select, 0, frmForm1.response_select.Length)
        ' The open graph is redrawn with a count of 0 so it does not keep showing the previous
        ' question.
        If Not frmForm1.QGraph Is Nothing AndAlso frmForm1.QGraph.Visible Then frmForm1.QGraph.DisplayData(0)

        Dim payload As String = Common.EncodeBase64(TextBox_Question.Text) & "," & n & "," & CInt(NumericUpDown_Time.Value) & answers & "," & frmForm1.QGraph_mode & "," & frmForm1.my_ipaddr & "," & Common.EncodeBase64("" & frmForm1.g_iesUserName)
        frmForm1.sendBroadcastMessage("pooling", payload)
        If frmForm1.ButtonItem_recaction.Checked Then
            frmForm1.writeRecData(0, "pooling," & payload & "," & frmForm1.my_room & "," & frmForm1.g_group)
        End If
        ' Setting DialogResult closes the form when it is shown as a dialog; the early exits above
        ' leave it open so the user can correct the input.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
