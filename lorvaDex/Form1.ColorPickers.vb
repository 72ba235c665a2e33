Imports System.IO
Imports lorvaDex.Common
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports System.Net.Sockets
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports EventSource4Net
Imports O2S.Components.PDFRender4NET
Imports System.Security.Permissions
Imports O2S.Components.PDFRender
Imports System.Data.OleDb

Imports VideoGrabberNET4NET
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Drawing.Text
Imports DevComponents.DotNetBar
Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Changes from code are ignored because program_change is set. Otherwise the picked colour
    ''' becomes the default ink colour in every open document window. The Click handler is then run
    ''' so the same colour also goes through that path.
    ''' </summary>
    Private Sub ColorPicker_Line_SelectedColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPicker_Line.SelectedColorChanged

        ' While program_change is set, code that updates the picker itself neither changes the
        ' defaults nor re-runs the Click handler.
        If program_change Then Return

        For Each frm In Me.MdiChildren
            ' Only MDI children named FormDocument are cast to FormDocument. Other child windows
            ' are skipped, so the cast is never tried on them.
            If frm.Name = "FormDocument" Then
                Dim frm1 As FormDocument
                frm1 = frm
                frm1.PdfPageView1.DefaultInkAnnotationColor = ColorPicker_Line.SelectedColor

            End If
        Next


        ' The Click handler is called directly with Nothing for sender and e, so it must not rely
        ' on either argument.
        ColorPicker_Line_Click(Nothing, Nothing)

    End Sub


    ''' <summary>
    ''' Every time the popup opens, the fixed sub-items are relabelled from resources. The Count
    ''' checks keep indexes 7 and 9 from being read when the list is shorter.
    ''' </summary>
    Private Sub ColorPicker_BoxLine_PopupOpen(sender As Object, e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles ColorPicker_BoxLine.PopupOpen
        ColorPicker_BoxLine.SubItems(0).Text = My.Resources.COLORPICKER_1
        If ColorPicker_BoxLine.SubItems.Count > 7 Then
            ColorPicker_BoxLine.SubItems(7).Text = My.Resources.COLORPICKER_2
        End If

        If ColorPicker_BoxLine.SubItems.Count > 9 Then
            ColorPicker_BoxLine.SubItems(9).Text = My.Resources.COLORPICKER_LINE
        End If

        ' The extra button is added only while there are exactly 10 sub-items. After the first
        ' open the count is 11, so later opens relabel the items but add no second button.
        If ColorPicker_BoxLine.SubItems.Count = 10 Then
            ColorPicker_BoxLine_ButtonItem = New ButtonItem()
            ColorPicker_BoxLine_ButtonItem.Text = My.Resources.COLORPICKER_NOLINE
            ColorPicker_BoxLine_ButtonItem.BeginGroup = True
            ColorPicker_BoxLine.SubItems.Add(ColorPicker_BoxLine_ButtonItem)

        End If
    End Sub

    ''' <summary>
    ''' One border colour is shared by rectangles and ellipses, so both defaults are set from this
    ''' picker. The selected annotation is then updated through the Click handler.
    ''' </summary>
    Private Sub ColorPicker_BoxLine_SelectedColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPicker_BoxLine.SelectedColorChanged

        If program_change Then Return
        For Each frm In Me.MdiChildren
            If frm.Name = "FormDocument" Then
                Dim frm1 As FormDocument
                frm1 = frm
                frm1.PdfPageView1.DefaultRectangleAnnotationBorderColor = ColorPicker_BoxLine.SelectedColor
                frm1.PdfPageView1.DefaultEllipseAnnotationBorderColor = ColorPicker_BoxLine.SelectedColor
            End If
        Next


        ColorPicker_BoxLine_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Applies the picked colour to the selected annotation, choosing the property by type.
    ''' Rectangles and ellipses get InteriorColor. Highlight, text and file-attachment annotations
    ''' get Color. Any other type, or no selection, changes nothing and sends nothing.
    ''' </summary>
    Private Sub ColorPicker_BackColor_Click(sender As System.Object, e As System.EventArgs) Handles ColorPicker_BackColor.Click

        If program_change Then Return
        Dim frm As FormDocument
        frm = GetFormDocument()
        If frm Is Nothing Then Return

        Dim bsync As Boolean
        ' Broadcasting needs both viewer_admin and the sync box. Recording depends only on
        ' ButtonItem_recaction, so a message is built when either is on.
        bsync = (viewer_admin And CheckBoxItem_Sync.Checked)

        If Not (frm.selected_annotation Is Nothing) Then


            If frm.selected_annotation.Type = PDFAnnotationType.Rectangle Then
                Dim rectangle_ann As PDFRectangleAnnotation
                rectangle_ann = frm.selected_annotation
                ' The colour change and the ModifiedDate stamp are made between BeginContentUpdate
                ' and EndContentUpdate on the page view.
                frm.PdfPageView1.BeginContentUpdate()
                rectangle_ann.InteriorColor = convertColorToPDFRgbColor(ColorPicker_BackColor.SelectedColor)


                rectangle_ann.ModifiedDate = Now
                frm.PdfPageView1.EndContentUpdate()

                Document_Change(True, frm)

                If bsync Or ButtonItem_recaction.Checked Then

                    Dim messagebuf As String

                    ' Fields are added in a fixed order that the receiver must parse the same way.
                    ' Author, subject and contents are Base64 encoded and the rectangle string is
                    ' appended as is. The file name is followed by Chr(1), and the page number
                    ' comes last with no separator.
                    messagebuf = ""
                    messagebuf = setMessageString(messagebuf, EncodeBase64(rectangle_ann.Author))
                    messagebuf = messagebuf & convertRECT2String(rectangle_ann.PDFRectangle)
                    messagebuf = setMessageString(messagebuf, ColorToHext(rectangle_ann.Color))
                    messagebuf = setMessageString(messagebuf, ColorToHext(rectangle_ann.InteriorColor))

                    messagebuf = setMessageString(messagebuf, rectangle_ann.BorderWidth)

                    messagebuf = setMessageString(messagebuf, rectangle_ann.Opacity)
                    messagebuf = setMessageString(messagebuf, EncodeBase64(rectangle_ann.Subject))
                    messagebuf = setMessageString(messagebuf, EncodeBase64(rectangle_ann.Contents))

                    messagebuf = messagebuf & frm.PdfFileName & Chr(1)
                    messagebuf = messagebuf & frm.PdfPageView1.PageNumber


                    ' The broadcast carries only the message. The recorded line adds the command
                    ' name in front and my_room and g_group after it, all joined by commas.
                    If bsync Then
                        sendBroadcastMessage("annotation-rectangle-modify", messagebuf)
                    End If

                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-rectangle-modify," & messagebuf & "," & my_room & "," & g_group)

                    End If

                End If


            End If


            ' These are separate If blocks rather than ElseIf, but one annotation has one Type, so
            ' at most one block runs for a selection.
            If frm.selected_annotation.Type = PDFAnnotationType.Ellipse Then
                Dim ellipse_ann As PDFEllipseAnnotation
                ellipse_ann = frm.selected_annotation
                frm.PdfPageView1.BeginContentUpdate()
                ellipse_ann.InteriorColor = convertColorToPDFRgbColor(ColorPicker_BackColor.SelectedColor)
                ellipse_ann.ModifiedDate = Now
                frm.PdfPageView1.EndContentUpdate()

                Document_Change(True, frm)


                If bsync Or ButtonItem_recaction.Checked Then

                    Dim messagebuf As String

                    messagebuf = ""
                    messagebuf = setMessageString(messagebuf, EncodeBase64(ellipse_ann.Author))
                    messagebuf = messagebuf & convertRECT2String(ellipse_ann.PDFRectangle)

                    messagebuf = setMessageString(messagebuf, ColorToHext(ellipse_ann.Color))
                    messagebuf = setMessageString(messagebuf, ColorToHext(ellipse_ann.InteriorColor))

                    messagebuf = setMessageString(messagebuf, ellipse_ann.BorderWidth)
                    messagebuf = setMessageString(messagebuf, ellipse_ann.Opacity)

                    messagebuf = setMessageString(messagebuf, EncodeBase64(ellipse_ann.Subject))
                    messagebuf = setMessageString(messagebuf, EncodeBase64(ellipse_ann.Contents))

                    messagebuf = messagebuf & frm.PdfFileName & Chr(1)
                    messagebuf = messagebuf & frm.PdfPageView1.PageNumber

                    If bsync Then
                        sendBroadcastMessage("annotation-ellipse-modify", messagebuf)
                    End If

                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-ellipse-modify," & messagebuf & "," & my_room & "," & g_group)

                    End If

                End If


            End If

            ' A highlight has no interior colour, so the picked colour replaces its main Color.
            ' Its message carries that one colour and no border width.
            If frm.selected_annotation.Type = PDFAnnotationType.Highlight Then
                Dim Highlight_ann As PDFHighlightAnnotation
                Highlight_ann = frm.selected_annotation
                frm.PdfPageView1.BeginContentUpdate()
                Highlight_ann.Color = convertColorToPDFRgbColor(ColorPicker_BackColor.SelectedColor)
                Highlight_ann.ModifiedDate = Now
                frm.PdfPageView1.EndContentUpdate()

                Document_Change(True, frm)


                If bsync Or ButtonItem_recaction.Checked Then

                    Dim messagebuf As String

                    messagebuf = ""
                    messagebuf = setMessageString(messagebuf, EncodeBase64(Highlight_ann.Author))
                    ' PDFRectangle is read through the PDFTextMarkupAnnotation base type.
                    messagebuf = messagebuf & convertRECT2String((CType(Highlight_ann, PDFTextMarkupAnnotation)).PDFRectangle)

                    messagebuf = setMessageString(messagebuf, ColorToHext(Highlight_ann.Color))
                    messagebuf = setMessageString(messagebuf, Highlight_ann.Opacity)

                    messagebuf = setMessageString(messagebuf, EncodeBase64(Highlight_ann.Subject))
                    messagebuf = setMessageString(messagebuf, EncodeBase64(Highlight_ann.Contents))

                    messagebuf = messagebuf & frm.PdfFileName & Chr(1)
                    messagebuf = messagebuf & frm.PdfPageView1.PageNumber

                    If bsync Then
                        sendBroadcastMessage("annotation-highlight-modify", messagebuf)
                    End If


                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-highlight-modify," & messagebuf & "," & my_room & "," & g_group)

                    End If


                End If
            End If


            ' For a text annotation the picked colour sets Color. The message also sends Icon and
            ' IconName, so the receiver can rebuild the icon.
            If frm.selected_annotation.Type = PDFAnnotationType.Text Then
                Dim Text_ann As PDFTextAnnotation
                Text_ann = frm.selected_annotation
                frm.PdfPageView1.BeginContentUpdate()
                Text_ann.Color = convertColorToPDFRgbColor(ColorPicker_BackColor.SelectedColor)

                Text_ann.ModifiedDate = Now
                frm.PdfPageView1.EndContentUpdate()

                Document_Change(True, frm)


                If bsync Or ButtonItem_recaction.Checked Then

                    Dim messagebuf As String

                    messagebuf = ""
                    messagebuf = setMessageString(messagebuf, EncodeBase64(Text_ann.Author))
                    messagebuf = messagebuf & convertRECT2String(Text_ann.PDFRectangle)

                    messagebuf = setMessageString(messagebuf, ColorToHext(Text_ann.Color))
                    messagebuf = setMessageString(messagebuf, Text_ann.Icon)
                    messagebuf = setMessageString(messagebuf, Text_ann.IconName)
                    messagebuf = setMessageString(messagebuf, Text_ann.Opacity)
                    messagebuf = setMessageString(messagebuf, EncodeBase64(Text_ann.Subject))
                    messagebuf = setMessageString(messagebuf, EncodeBase64(Text_ann.Contents))

                    messagebuf = messagebuf & frm.PdfFileName & Chr(1)
                    messagebuf = messagebuf & frm.PdfPageView1.PageNumber


                    If bsync Then
                        sendBroadcastMessage("annotation-text-modify", messagebuf)
                    End If

                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-text-modify," & messagebuf & "," & my_room & "," & g_group)

                    End If


                End If


            End If

            ' A file attachment's message also carries its file name, description and compressed
            ' file data. The message size therefore grows with the attached file, and the full
            ' data is sent even though only the colour changed.
            If frm.selected_annotation.Type = PDFAnnotationType.FileAttachment Then
                Dim FileAttachment_ann As PDFFileAttachmentAnnotation
                FileAttachment_ann = frm.selected_annotation
                frm.PdfPageView1.BeginContentUpdate()
                FileAttachment_ann.Color = convertColorToPDFRgbColor(ColorPicker_BackColor.SelectedColor)

                FileAttachment_ann.ModifiedDate = Now
                frm.PdfPageView1.EndContentUpdate()

                Document_Change(True, frm)


                If bsync Or ButtonItem_recaction.Checked Then

                    Dim messagebuf As String

                    messagebuf = ""
                    messagebuf = setMessageString(messagebuf, EncodeBase64(FileAttachment_ann.Author))
                    messagebuf = messagebuf & convertRECT2String(FileAttachment_ann.PDFRectangle)

                    messagebuf = setMessageString(messagebuf, ColorToHext(FileAttachment_ann.Color))
                    messagebuf = setMessageString(messagebuf, FileAttachment_ann.Icon)
                    messagebuf = setMessageString(messagebuf, FileAttachment_ann.Opacity)
                    messagebuf = setMessageString(messagebuf, EncodeBase64(FileAttachment_ann.Subject))
                    messagebuf = setMessageString(messagebuf, EncodeBase64(FileAttachment_ann.Contents))

                    messagebuf = setMessageString(messagebuf, EncodeBase64(FileAttachment_ann.FileName))
                    messagebuf = setMessageString(messagebuf, EncodeBase64(FileAttachment_ann.Description))
                    ' The attachment's Data goes through compressData before being added as a
                    ' field.
                    messagebuf = setMessageString(messagebuf, compressData(FileAttachment_ann.Data))


                    messagebuf = messagebuf & frm.PdfFileName & Chr(1)
                    messagebuf = messagebuf & frm.PdfPageView1.PageNumber


                    If bsync Then
                        sendBroadcastMessage("annotation-fileattachment-modify", messagebuf)
                    End If

                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "annotation-fileattachment-modify," & messagebuf & "," & my_room & "," & g_group)

                    End If


                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' Same relabelling as the box-line popup. The button added once at a count of 10 uses the
    ''' no-fill text instead of no-line.
    ''' </summary>
    Private Sub ColorPicker_BackColor_PopupOpen(sender As Object, e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles ColorPicker_BackColor.PopupOpen

        ColorPicker_BackColor.SubItems(0).Text = My.Resources.COLORPICKER_1

        If ColorPicker_BackColor.SubItems.Count > 7 Then
            ColorPicker_BackColor.SubItems(7).Text = My.Resources.COLORPICKER_2
        End If

        If ColorPicker_BackColor.SubItems.Count > 9 Then
            ColorPicker_BackColor.SubItems(9).Text = My.Resources.COLORPICKER_LINE
        End If


        If ColorPicker_BackColor.SubItems.Count = 10 Then
            ColorPicker_BackColor_ButtonItem = New ButtonItem()
            ColorPicker_BackColor_ButtonItem.Text = My.Resources.COLORPICKER_NOFILL
            ColorPicker_BackColor_ButtonItem.BeginGroup = True
            ColorPicker_BackColor.SubItems.Add(ColorPicker_BackColor_ButtonItem)
        End If

    End Sub

    ''' <summary>
    ''' Of the defaults, this picker sets only the highlight colour. The Click handler then applies
    ''' the colour to the selected annotation by its type.
    ''' </summary>
    Private Sub ColorPicker_BackColor_SelectedColorChanged(sender As Object, e As System.EventArgs) Handles ColorPicker_BackColor.SelectedColorChanged
        If program_change Then Return
        For Each frm In Me.MdiChildren
            If frm.Name = "FormDocument" Then
                Dim frm1 As FormDocument
                frm1 = frm
                frm1.PdfPageView1.DefaultHighlightAnnotationColor = ColorPicker_BackColor.SelectedColor
            End If
        Next


        ColorPicker_BackColor_Click(Nothing, Nothing)


    End Sub

    ''' <summary>
    ''' ButtonItem_VNC.Checked holds whether sharing is on, and each click flips it. Turning it off
    ''' stops any internal server and broadcasts vnc-off. Turning it on starts the server first,
    ''' then broadcasts vnc-on with this machine's address, the password and the chosen monitor
    ''' index.
    ''' </summary>
    Private Sub ButtonItem_VNC_Click(sender As Object, e As EventArgs) Handles ButtonItem_VNC.Click
        If (ButtonItem_VNC.Checked) Then
            ' The monitor choice is locked while sharing is on, so the index sent in vnc-on stays
            ' the one in use until sharing stops.
            ComboBoxItem_Monitor.Enabled = True
            ButtonItem_VNC.Checked = False
            ButtonItem_VNC.Image = My.Resources.button_vncon


            ' The server form exists only when g_VNCServer_Internal is set. It is stopped,
            ' disposed and cleared, so the next start builds a new form.
            If g_VNCServer_Internal Then
                formVNCServer.AxCSC_ServerXControl1.Stop()
                formVNCServer.Dispose()
                formVNCServer = Nothing

            End If

            sendBroadcastMessage("vnc-off", "")
            LabelItem_Status.Text = My.Resources.MSG_VNC_OFF_SEND & vnc_port

        Else
            ComboBoxItem_Monitor.Enabled = False
            ButtonItem_VNC.Checked = True
            ButtonItem_VNC.Image = My.Resources.button_vncoff


            If g_VNCServer_Internal Then
                ' The password is set on the control before Start, so the server runs with
                ' vnc_password.
                formVNCServer = New FormVNCServer()
                formVNCServer.AxCSC_ServerXControl1.Password = vnc_password
                formVNCServer.AxCSC_ServerXControl1.Start()

            End If

            ' The vnc-on payload is comma separated: address, password, then monitor index. The
            ' status line shows vnc_port.
            sendBroadcastMessage("vnc-on", my_ipaddr & "," & vnc_password & "," & ComboBoxItem_Monitor.SelectedIndex)
            LabelItem_Status.Text = My.Resources.MSG_VNC_ON_SEND & vnc_port

        End If
    End Sub

    ''' <summary>
    ''' Any control level an attendee asks for is granted without a check.
    ''' </summary>
    Private Sub OnControlLevelChangeRequest(ByVal pObjAttendee As Object, ByVal RequestedLevel As RDPCOMAPILib.CTRL_LEVEL)
        Dim attendee As RDPCOMAPILib.IRDPSRAPIAttendee = pObjAttendee
        attendee.ControlLevel = RequestedLevel
    End Sub

    Private Sub OnAttendeeConnected(ByVal pObjAttendee As Object)
        Dim attendee As RDPCOMAPILib.IRDPSRAPIAttendee = pObjAttendee
        ' A newly connected attendee starts with view-only control. More control comes only
        ' through a later request handled above.
        attendee.ControlLevel = RDPCOMAPILib.CTRL_LEVEL.CTRL_LEVEL_VIEW
        Trace.WriteLine("Attendee Connected: " & attendee.RemoteName)
    End Sub

    Private Sub OnAttendeeDisconnected(ByVal pDisconnectInfo As Object)
        Dim discInfo As RDPCOMAPILib.IRDPSRAPIAttendeeDisconnectInfo = pDisconnectInfo
        ' discInfo.Attendee is cast to IRDPSRAPIAttendee to read the name for the trace line.
        Trace.WriteLine("Attendee Disconnected: " & CType(discInfo.Attendee, RDPCOMAPILib.IRDPSRAPIAttendee).RemoteName)

    End Sub

    Private Sub ButtonItem_SendMsg_Click(sender As Object, e As EventArgs) Handles ButtonItem_SendMsg.Click

        ' An empty box sends and records nothing. The text is Base64 encoded, and Base64 output
        ' has no commas, so it cannot break the comma-separated record line.
        If TextBoxItem_Msg.Text <> "" Then
            sendBroadcastMessage("control-msg", EncodeBase64(TextBoxItem_Msg.Text))

            If ButtonItem_recaction.Checked Then
                writeRecData(0, "control-msg," & EncodeBase64(TextBoxItem_Msg.Text) & "," & my_room & "," & g_group)

            End If


        End If

    End Sub


    Private Sub ButtonItem_Preview_Click(sender As Object, e As EventArgs) Handles ButtonItem_Preview.Click
        ' Preview is refused with a message while ButtonItem_QuickSave is enabled. The method
        ' returns before any document or stream is touched.
        If ButtonItem_QuickSave.Enabled Then
            MsgBox(My.Resources.MSG_CONF_PRINTBEFORE, MsgBoxStyle.OkOnly, oTitle)
            Exit Sub


        End If


        Dim frm As FormDocument
        frm = GetFormDocument()
        If frm Is Nothing Then Return

        ' pdfFile is a shared field. Any earlier rendered file is disposed before it is replaced.
        If Not (pdfFile Is Nothing) Then
            pdfFile.Dispose()
        End If
        Dim i As Integer
        ' The current document is saved to memory and reopened with the renderer. The preview
        ' therefore shows the in-memory state, including annotations.
        Dim mstream As New MemoryStream()
        frm.PdfDocument1.Save(mstream)
        pdfFile = O2S.Components.PDFRender4NET.PDFFile.Open(mstream)
        pdfFile.SerialNumber = "YOUR-PDFRENDER4NET-SERIAL"
        PrintPreviewDialog1.Document.DocumentName = String.Format(My.Resources.MSG_PRINTVIEW_EXEC, frm.Text)
        i = getMonitorPostion()

        ' The preview window copies the main window: maximized if it is, otherwise the same
        ' position and size.
        If WindowState = FormWindowState.Maximized Then
            PrintPreviewDialog1.WindowState = FormWindowState.Maximized

        Else
            PrintPreviewDialog1.Left = Me.Left
            PrintPreviewDialog1.Top = Me.Top
            PrintPreviewDialog1.Width = Me.Width
            PrintPreviewDialog1.Height = Me.Height

        End If
        PrintPreviewDialog1.Document.PrinterSettings.PrintRange = PrintRange.AllPages
        ' The print position is reset to 0. printDocument_preview is true only while the modal
        ' dialog is open, because ShowDialog blocks until it closes.
        printDocuemnt_PrintPostion = 0
        printDocument_preview = True
        ' Not the controller a print left: Mono's preview puts its own in place of a plain one only.
        PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController
        PrintPreviewDialog1.ShowDialog(Me)
        printDocument_preview = False
        ' pdfFile is disposed before the memory stream it was opened from. It is then set to
        ' Nothing, so the next preview's disposal check skips it.
        pdfFile.Dispose()
        pdfFile = Nothing
        mstream.Dispose()

    End Sub


    Private Sub PrintDocument1_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' currentPage is zero-based. For a SomePages range starting at FromPage 3 it starts at 2;
        ' for any other range it starts at 0.
        currentPage = If(PrintDocument1.PrinterSettings.PrintRange = PrintRange.SomePages, PrintDocument1.PrinterSettings.FromPage - 1, 0)
        ' Pending window messages are processed before the first page is printed.
        Application.DoEvents()
    End Sub

End Class
