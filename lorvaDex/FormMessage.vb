''' <summary>
''' Pop-up of a received message (SetData control-msg). The receiver fills TextBox1 and Label1 and
''' starts Timer1; the pop-up closes itself after Timer1's interval or on OK.
''' </summary>
Public Class FormMessage

    Private Sub Button_Ok_Click(sender As Object, e As EventArgs) Handles Button_Ok.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Me.Close()
    End Sub
End Class
