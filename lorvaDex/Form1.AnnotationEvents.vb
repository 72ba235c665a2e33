Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Registers a hot key and hands back the id and the LParam that WM_HOTKEY carries for it: the
    ''' modifier flags in the low word and the virtual key in the high word.
    ''' </summary>
    Public Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal key As Keys, ByVal modifiers As KeyModifiers, ByRef id As Integer, ByRef lParam As IntPtr) As Boolean
        ' The key goes in the high word and the modifier flags in the low word. For example,
        ' Keys.F1 (112) with a modifier value of 2 gives (112 << 16) Or 2, which is &H700002.
        lParam = New IntPtr((CInt(key) << 16) Or CInt(modifiers))
        ' Overload resolution picks the four-argument API declaration here, not this method. A
        ' nonzero return means the key was registered.
        Return RegisterHotKey(hWnd, id, CInt(modifiers), CInt(key)) <> 0
    End Function

    Private Sub TabStrip1_SelectedTabChanged64(sender As Object, e As DevComponents.DotNetBar.TabStripTabChangedEventArgs)
        ' This forwards to the main tab handler, so both wirings share one implementation.
        TabStrip1_SelectedTabChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Clicks the given screen point, so that the page view drops the annotation it has just
    ''' selected.
    ''' </summary>
    Private Sub sendDummyPoint(ByVal pt As System.Drawing.Point)
        Dim inputs(2) As INPUT
        Dim bounds As Rectangle = Screen.PrimaryScreen.Bounds
        For i As Integer = 0 To 2
            inputs(i).type = INPUT_MOUSE
            ' SendInput absolute coordinates are normalized to 0..65535 across the primary screen.
            ' For example, x = 960 on a 1920-wide screen gives 960 * 65535 / 1919, which CInt
            ' rounds to 32785.
            inputs(i).ki.dx = CInt(pt.X * 65535 / (bounds.Width - 1))
            inputs(i).ki.dy = CInt(pt.Y * 65535 / (bounds.Height - 1))
        Next
        ' The move, press and release go in one SendInput call, so they are queued in that order
        ' with nothing in between.
        inputs(0).ki.dwFlags = MOUSE_MOVED Or MOUSEEVENTF_ABSOLUTE
        inputs(1).ki.dwFlags = MOUSEEVENTF_LEFTDOWN Or MOUSEEVENTF_ABSOLUTE
        inputs(2).ki.dwFlags = MOUSEEVENTF_LEFTUP Or MOUSEEVENTF_ABSOLUTE
        SendInput(inputs.Length, inputs, Marshal.SizeOf(GetType(INPUT)))
    End Sub

    ''' <summary>
    ''' Only an exact MIME match counts, for example "image/png". Nothing comes back when no encoder
    ''' matches, so callers must test for it.
    ''' </summary>
    Public Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        For Each codec As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
            If codec.MimeType = mimeType Then Return codec
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Gives a new annotation the stamp chosen on the ribbon, the arrow end of the arrow tool, the
    ''' painted image to attach and the default colours and widths of the options.
    ''' </summary>
    Public Sub BeforeAnnotationAdd(sender As Object, e As BeforeAnnotationAddEventArgs, ByVal newForm As FormDocument)
        ' The author is set before the type checks, so every annotation gets it, including types
        ' no branch below touches.
        e.Annotation.Author = g_username
        If e.Annotation.Type = PDFAnnotationType.Stamp Then
            Dim stamp As PDFStampAnnotation = e.Annotation
            Dim custom As Integer = -1
            ' A custom stamp mode becomes its offset from telnoNorStamp1 plus one, so
            ' telnoNorStamp1 gives 1.
            If g_stampmode = PDFStampAnnotationIcon.telnoNorStamp1 Or g_stampmode = PDFStampAnnotationIcon.telnoNorStamp2 Or g_stampmode = PDFStampAnnotationIcon.telnoNorStamp3 Then
                custom = g_stampmode - PDFStampAnnotationIcon.telnoNorStamp1 + 1
            ElseIf CInt(ButtonItem_Stamp_List.Tag) >= 14 Then
                custom = CInt(ButtonItem_Stamp_List.Tag) - 13
            Else
                stamp.Icon = CType(ButtonItem_Stamp_List.Tag, PDFStampAnnotationIcon)
            End If
            If custom > 0 Then
                ' The images array holds the three custom buttons' small images, so custom must be
                ' 1 to 3 to index it.
                Dim images() As Image = {ButtonItem_custom1.ImageSmall, ButtonItem_custom2.ImageSmall, ButtonItem_custom3.ImageSmall}
                stamp.IconName = "telnoNorStamp" & custom
                stamp.Appearance = New PDFImageAppearance(CType(images(custom - 1), Bitmap))
                stamp.Icon = PDFStampAnnotationIcon.Custom
            End If
            stamp.Subject = My.Resources.TEXT_STAMP
        ElseIf e.Annotation.Type = PDFAnnotationType.Line Then
            Dim line As PDFLineAnnotation = e.Annotation
            ' Stored colours are hex without the leading '#'. For example, "FF0000" becomes
            ' "#FF0000". An empty setting keeps the library's colour, while the width is always
            ' applied.
            If g_Default_Line_Color <> "" Then line.Color = convertColorToPDFRgbColor(ColorTranslator.FromHtml("#" & g_Default_Line_Color))
            line.LineWidth = g_Default_Line_Width
            ' Either arrow button gives the line an open-arrow end and the arrow subject.
            If ButtonItem_ArrowLine.Checked Or ButtonItem_ArrowLine2.Checked Then
                line.EndLineStyle = PDFLineEndingStyle.OpenArrow
                line.Subject = My.Resources.TEXT_ARROWLINE
            Else
                line.Subject = My.Resources.TEXT_LINE
            End If
        ElseIf e.Annotation.Type = PDFAnnotationType.FileAttachment And newForm.FA_InsertFalg Then
            ' The painted image that Dialog2 placed on the page (ButtonItem_Paint_Click).
            Dim att As PDFFileAttachmentAnnotation = e.Annotation
            ' Data is read from disk at FA_FileName when the annotation is added.
            ' File.ReadAllBytes throws if that file is gone, and the exception leaves this
            ' handler.
            att.FileName = newForm.FA_FileName
            att.Description = newForm.FA_Description
            att.Contents = newForm.FA_Contents
            att.Data = File.ReadAllBytes(newForm.FA_FileName)
        ElseIf e.Annotation.Type = PDFAnnotationType.Underline And g_Default_UnderLine_Color <> "" Then
            ' Underline and strike-out get a colour only when the setting is non-empty. Otherwise
            ' no branch matches and the annotation keeps its own colour.
            CType(e.Annotation, PDFUnderlineAnnotation).Color = convertColorToPDFRgbColor(ColorTranslator.FromHtml("#" & g_Default_UnderLine_Color))
        ElseIf e.Annotation.Type = PDFAnnotationType.StrikeOut And g_Default_StrikeOut_Color <> "" Then
            CType(e.Annotation, PDFStrikeOutAnnotation).Color = convertColorToPDFRgbColor(ColorTranslator.FromHtml("#" & g_Default_StrikeOut_Color))
        End If
    End Sub

    Public Sub AfterAnnotationMove(sender As Object, e As AfterAnnotationMoveEventArgs, ByVal newForm As FormDocument)
        ' Move and resize share one path and differ only in the command name passed as kind.
        AfterAnnotationChange("annotation-move", e.Annotation, e.OldRectangle, newForm)
    End Sub

    Public Sub AfterAnnotationResize(sender As Object, e As AfterAnnotationResizeEventArgs, ByVal newForm As FormDocument)
        AfterAnnotationChange("annotation-resize", e.Annotation, e.OldRectangle, newForm)
    End Sub

    ''' <summary>
    ''' Sends a moved or resized annotation in the layout Process_Annotation_Move reads: author,
    ''' type, the old and the new rectangle, creation and modified dates, page, subject, file name, then
    ''' the line's end points for a line, and the annotation ID last.
    ''' </summary>
    Private Sub AfterAnnotationChange(ByVal kind As String, ByVal annotation As PDFAnnotation, ByVal oldRectangle As PDFRectangle, ByVal newForm As FormDocument)
        ' The change flag and page info are saved before the sync check, so local state updates
        ' even when nothing is sent or recorded.
        Document_Change(True, newForm)
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        ' The method leaves here unless admin sync or recording is on.
        If Not (viewer_admin And CheckBoxItem_Sync.Checked) And Not ButtonItem_recaction.Checked Then Exit Sub

        Dim message_string As String = ""
        ' Author and subject pass through EncodeBase64, while numbers and dates go in as plain
        ' text.
        message_string = setMessageString(message_string, EncodeBase64(annotation.Author))
        ' The type is sent as its integer value, not its name.
        message_string = setMessageString(message_string, CType(CInt(annotation.Type), String))
        message_string = message_string & convertRECT2String(oldRectangle)
        message_string = message_string & convertRECT2String(annotation.PDFRectangle)
        message_string = setMessageString(message_string, CType(annotation.CreationDate, String))
        message_string = setMessageString(message_string, CType(annotation.ModifiedDate, String))
        message_string = setMessageString(message_string, CType(newForm.PdfPageView1.PageNumber, String))
        message_string = setMessageString(message_string, EncodeBase64(annotation.Subject))
        ' PdfFileName is used when set. Otherwise only the name part of FileName is sent, so
        ' "C:\docs\a.pdf" becomes "a.pdf".
        If newForm.PdfFileName IsNot Nothing Then
            message_string = message_string & newForm.PdfFileName & vbCtrlA
        Else
            message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
        End If
        ' End points appear only for lines, so the reader must check the type field before it
        ' knows where the ID sits.
        If annotation.Type = PDFAnnotationType.Line Then
            Dim line As PDFLineAnnotation = annotation
            message_string = message_string & line.StartPoint.X & vbCtrlA & line.StartPoint.Y & vbCtrlA & line.EndPoint.X & vbCtrlA & line.EndPoint.Y & vbCtrlA
        End If
        ' The ID has no trailing vbCtrlA, so it is the final field.
        message_string = message_string & annotation.ID
        If viewer_admin And CheckBoxItem_Sync.Checked Then
            sendBroadcastMessage(kind, message_string)
        End If
        If ButtonItem_recaction.Checked Then
            ' The recording line puts the command before the message and appends room and group,
            ' separated by commas.
            writeRecData(0, kind & "," & message_string & "," & my_room & "," & g_group)
        End If
    End Sub

    ''' <summary>
    ''' Saves a picture of the screen in the capture folder: the primary monitor (mode 1), the
    ''' second monitor (2), the window that was in front (3) or the page area of the document (4).
    ''' </summary>
    Private Sub ButtonItem_ScreenShot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_ScreenShot.Click
        Try
            Dim area As Rectangle = Screen.PrimaryScreen.Bounds
            ' Mode 2 keeps the primary bounds when only one screen is attached.
            If g_screencapturemode = "2" And Screen.AllScreens.Length > 1 Then
                area = Screen.AllScreens(1).Bounds
            ElseIf g_screencapturemode = "3" Then
                Dim r As RECT
                ' Without a remembered window handle, mode 3 captures this form. A failed lookup
                ' or a zero-width rectangle falls back to the form's bounds.
                If screenshort_hwnd = IntPtr.Zero Then screenshort_hwnd = Me.Handle
                If GetWindowRect(screenshort_hwnd, r) <> 0 AndAlso r.right > r.left Then
                    area = Rectangle.FromLTRB(r.left, r.top, r.right, r.bottom)
                Else
                    area = Me.Bounds
                End If
            ElseIf g_screencapturemode = "4" Then
                Dim doc As FormDocument = GetFormDocument()
                If doc Is Nothing Then
                    area = Me.Bounds
                Else
                    ' The page view's client area is converted to screen coordinates, so only the
                    ' document page area is captured.
                    area = doc.PdfPageView1.RectangleToScreen(doc.PdfPageView1.ClientRectangle)
                End If
            End If
            ' The handle is cleared after each capture, so the next mode-3 capture uses a handle
            ' set after this one, or this form.
            screenshort_hwnd = IntPtr.Zero
            ' The path is joined without a separator, so g_screencapturepath must end with one.
            ' The 14-digit stamp has one-second resolution, so two captures in the same second
            ' share a name.
            Dim capture_file As String = g_screencapturepath & "capture" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".png"
            Using bmp As New Bitmap(area.Width, area.Height)
                Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                    ' The screen area is copied to the bitmap's origin at its full size.
                    g.CopyFromScreen(area.Location, Point.Empty, area.Size)
                End Using
                bmp.Save(capture_file, ImageFormat.Png)
            End Using
            LabelItem_Status.Text = My.Resources.STATUS_CAPTURE & capture_file
        Catch ex As Exception
            MsgBox(My.Resources.MSG_CAPTURE_ERR & ex.Message, MsgBoxStyle.OkOnly, oTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Shares this screen with the students by remote desktop: the invitation's connection string
    ''' reaches them in rdo-on, and rdp-off closes their viewers.
    ''' </summary>
    Private Sub ButtonItem_RDP_Click(sender As Object, e As EventArgs) Handles ButtonItem_RDP.Click
        If ButtonItem_RDP.Checked Then
            ButtonItem_RDP.Checked = False
            ' Closing the session before the broadcast ends sharing locally, even if rdp-off never
            ' arrives.
            m_pRdpSession.Close()
            m_pRdpSession = Nothing
            sendBroadcastMessage("rdp-off", "")
            LabelItem_Status.Text = My.Resources.MSG_RDP_OFF_SEND
        Else
            m_pRdpSession = New RDPCOMAPILib.RDPSession()
            AddHandler m_pRdpSession.OnAttendeeConnected, AddressOf OnAttendeeConnected
            AddHandler m_pRdpSession.OnAttendeeDisconnected, AddressOf OnAttendeeDisconnected
            AddHandler m_pRdpSession.OnControlLevelChangeRequest, AddressOf OnControlLevelChangeRequest
            m_pRdpSession.Open()
            ' The arguments are the authorization string, the group name, an empty password and an
            ' attendee limit of 64.
            Dim invitation As RDPCOMAPILib.IRDPSRAPIInvitation = m_pRdpSession.Invitations.CreateInvitation(oTitle, g_group, "", 64)
            ButtonItem_RDP.Checked = True
            ' The payload is the selected monitor index, a comma, then the invitation's connection
            ' string.
            sendBroadcastMessage("rdo-on", ComboBoxItem_Monitor.SelectedIndex & "," & invitation.ConnectionString)
            LabelItem_Status.Text = My.Resources.MSG_RDP_ON_SEND
        End If
    End Sub

    ' The in-line paint overlay follows the window, once it has moved (Mono raises Move before).
    Private Sub Form1_MoveResize(sender As Object, e As EventArgs) Handles Me.Move, Me.Resize
        ' The overlay is touched only while it exists and is not disposed. BeginInvoke runs
        ' setFormInit after this event returns.
        If Tablet IsNot Nothing AndAlso Not Tablet.IsDisposed Then
            BeginInvoke(New MethodInvoker(AddressOf Tablet.setFormInit))
        End If
    End Sub

End Class
