' Full-screen PDF page viewer on a chosen monitor that mirrors a document window, newForm. It
' opens at the active MDI child's page. Page keys move the page here and copy the new page number
' back to newForm. When Form1 is the viewer admin and sync is checked, Escape broadcasts a return
' to normal screen. In that mode, clicks in pointer mode place a pointer image and broadcast its
' PDF coordinates, and resetPointer removes the image and broadcasts the reset.
Imports System.Windows.Forms
Public Class FormFull
    Public frmForm1 As Form1
    Public Screen_No As Integer
    ''' <summary>
    ''' Page moves are written back to this window, and the pointer broadcasts read its document and
    ''' file name, so it must be set when sync is on.
    ''' </summary>
    Public newForm As FormDocument
    Private mouse_down_x As Integer
    Private mouse_down_y As Integer
    ''' <summary>
    ''' Created on the first click in pointer mode and removed again by resetPointer.
    ''' </summary>
    Public pointerimg As PictureBox = Nothing

    Public Sub New()
        Common.setLocale()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()
    End Sub

    Private Sub FormFull_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        PdfPageView1.Document = Nothing

    End Sub

    Private Sub FormFull_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Handles the KeyDown Event
        If (e.KeyCode = Keys.Escape) Then
            ' Escape Key
            If frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked Then
                ' Only the admin with sync on tells the other viewers to leave full screen, before
                ' this window closes.
                frmForm1.sendBroadcastMessage("control-normalscreen", Nothing)
            End If
            Me.Close()
        End If
        ' Keys.Next is Page Down; Return and Right also advance one page.
        If e.KeyCode = Keys.Next Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Return Then
            Me.PdfPageView1.GoToNextPage()
            ' Keeps the source document window on the same page, so leaving full screen shows the
            ' page reached here.
            If newForm IsNot Nothing Then newForm.PdfPageView1.PageNumber = Me.PdfPageView1.PageNumber
        End If
        ' Keys.Prior is Page Up.
        If e.KeyCode = Keys.Prior Or e.KeyCode = Keys.Left Then
            Me.PdfPageView1.GoToPrevPage()
            If newForm IsNot Nothing Then newForm.PdfPageView1.PageNumber = Me.PdfPageView1.PageNumber
        End If
    End Sub

    Private Sub FormFull_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.PdfPageView1.Width = ClientSize.Width
        Me.PdfPageView1.Height = ClientSize.Height
    End Sub

    ''' <summary>
    ''' Repeats the form's key handling, because the page view receives the keys while it has focus.
    ''' </summary>
    Private Sub PdfPageView1_KeyDown(sender As Object, e As KeyEventArgs) Handles PdfPageView1.KeyDown
        ' Handles the KeyDown Event
        If (e.KeyCode = Keys.Escape) Then
            If frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked Then
                frmForm1.sendBroadcastMessage("control-normalscreen", Nothing)
            End If
            Me.Close()
        End If
        If e.KeyCode = Keys.Next Or e.KeyCode = Keys.Return Or e.KeyCode = Keys.Right Then
            Me.PdfPageView1.GoToNextPage()
            If newForm IsNot Nothing Then newForm.PdfPageView1.PageNumber = Me.PdfPageView1.PageNumber
        End If
        If e.KeyCode = Keys.Prior Or e.KeyCode = Keys.Left Then
            Me.PdfPageView1.GoToPrevPage()
            If newForm IsNot Nothing Then newForm.PdfPageView1.PageNumber = Me.PdfPageView1.PageNumber
        End If
    End Sub

    Private Sub FormFull_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Dim activeMdiChild As FormDocument = DirectCast(Me.frmForm1.ActiveMdiChild, FormDocument)
        ' If no child is active, the view keeps its own page number.
        If activeMdiChild IsNot Nothing Then Me.PdfPageView1.PageNumber = activeMdiChild.PdfPageView1.PageNumber

        ' Screen_No must be a valid index into Screen.AllScreens.
        Me.Bounds = Screen.AllScreens(Screen_No).Bounds

        Me.Left = Screen.AllScreens(Screen_No).Bounds.Left
        Me.Top = Screen.AllScreens(Screen_No).Bounds.Top
        Me.Width = Screen.AllScreens(Screen_No).Bounds.Width
        Me.Height = Screen.AllScreens(Screen_No).Bounds.Height
    End Sub

    Private Sub PdfPageView1_MouseUp(sender As Object, e As MouseEventArgs) Handles PdfPageView1.MouseUp
        Dim point1 As Point
        If frmForm1.g_pointermode = True Then
            If pointerimg Is Nothing Then
                pointerimg = New PictureBox()
                pointerimg.SizeMode = PictureBoxSizeMode.StretchImage
                pointerimg.Image = My.Resources.Pointing
                ' The image is 43 by 50 pixels, and its top-left corner sits 19 pixels left of the
                ' click.
                pointerimg.Width = 43
                pointerimg.Height = 50
                pointerimg.BackColor = Color.Transparent
                Me.PdfPageView1.Controls.Add(pointerimg)
            End If
            pointerimg.Left = e.X - 19
            pointerimg.Top = e.Y

            ' point1 uses the same offset as the image, so the broadcast position matches the
            ' image's top-left corner.
            point1.X = e.X - 19
            point1.Y = e.Y
            Dim pt = Me.PdfPageView1.ConvertScreenPointToPDFPoint(point1)
            If frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked Then
                Dim data As String = ""
                data &= pt.X
                data &= ","
                ' Sends page height minus the PDF y; e.g. a page height of 792 and pt.Y of 700
                ' send 92. The page is looked up in newForm's document by the current page number.
                data &= Me.newForm.PdfDocument1.Pages(Me.PdfPageView1.PageNumber).Height - pt.Y
                data &= ","
                data &= Me.PdfPageView1.PageNumber
                data &= ","
                data &= Me.newForm.PdfFileName
                ' The payload is "x,y,page,file".
                frmForm1.sendBroadcastMessage("control-pointer-set", data)
                frmForm1.LabelItem_Status.Text = My.Resources.MSG_POINTER_SEND
            End If

        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no pointer image is shown.
    ''' </summary>
    Public Sub resetPointer(call_message As Boolean)
        If pointerimg IsNot Nothing Then
            Me.PdfPageView1.Controls.Remove(pointerimg)
            pointerimg.Dispose()
            pointerimg = Nothing

            ' When call_message is True, only the local image is removed and nothing is broadcast.
            If call_message Then
                Return
            End If

            If frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked Then
                Dim data As String = ""
                ' The reset payload is "page,file", as the set payload is "x,y,page,file".
                data &= Me.PdfPageView1.PageNumber
                data &= ","
                data &= Me.newForm.PdfFileName
                frmForm1.sendBroadcastMessage("control-pointer-reset", data)
                frmForm1.LabelItem_Status.Text = My.Resources.MSG_RESTPOINTER_SEND
            End If
        End If
    End Sub
End Class
