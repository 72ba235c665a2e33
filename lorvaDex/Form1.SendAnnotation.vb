Imports System.IO
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Actions

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Packs one annotation into a message and, depending on the flags, broadcasts it when
    ''' send_client is set and writes it to the recording when ButtonItem_recaction is checked. The
    ''' message's fields are joined by vbCtrlA in a fixed order for each type, and the annotation ID
    ''' is normally the last field. Fields are positional, so inserting, dropping or reordering one
    ''' shifts every later field for anything that parses the message. When neither flag holds,
    ''' nothing is sent or recorded. The line-width change for lines and the Timer2 start for type 2
    ''' still happen in that case.
    ''' </summary>
    Public Sub AfterAnnotation(ByVal event_annotation As O2S.Components.PDFView4NET.Annotations.PDFAnnotation, ByVal send_client As Boolean, newForm As FormDocument)
        ' Stamps are split further by IconName. "FreeText", "Picture" and "VideoFile" each have
        ' their own layout, and any other name is packed as a plain stamp or paint.
        If event_annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Stamp Then

            ' The assignment narrows PDFAnnotation to PDFStampAnnotation without CType, which VB
            ' accepts only with Option Strict off. The conversion happens at run time, like the
            ' explicit CType calls in the other branches, and o_annot then refers to the same
            ' object as event_annotation.
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation = event_annotation
            Dim o_stamp As O2S.Components.PDFView4NET.Annotations.PDFAnnotationAppearance = o_annot.Appearance

            ' VB's Or evaluates both operands. Under this test the message is built once and then
            ' handed to the broadcast, the recording or both, so one packing serves both outputs.
            ' Within the stamp branch, only the picture, video and paint paths change the message
            ' between those two uses.
            If send_client Or ButtonItem_recaction.Checked Then
                ' Each branch starts from this empty string and adds fields from left to right.
                ' The ID added at the end has no vbCtrlA after it, so splitting the message on
                ' vbCtrlA leaves the ID as the final element.
                Dim message_string As String = ""
                ' The IconName tests run in order, and the first match wins. A stamp whose
                ' IconName is not exactly "FreeText", "Picture" or "VideoFile" falls through to
                ' the generic stamp branch at the end.
                If o_annot.IconName = "FreeText" Then
                    ' For a FreeText stamp, the fields come from the iViewerPDFFreeTextAnnotation
                    ' stored in ha_annotation under this ID, not from the stamp. The creation and
                    ' modified dates are still taken from the stamp.
                    Dim o_free As iViewerPDFFreeTextAnnotation = newForm.ha_annotation.Item(o_annot.ID)

                    ' Author, Subject and Contents pass through EncodeBase64 in every branch that
                    ' carries them. Numbers, dates, colours, IconName, the link URI and the PDF
                    ' file name are appended as they are.
                    message_string = setMessageString(message_string, EncodeBase64(o_free.Author))
                    ' Each colour goes through ColorToHext, so colour fields in every message type
                    ' share whatever text form that helper returns.
                    message_string = setMessageString(message_string, ColorToHext(o_free.Color))
                    ' CType formats dates and numbers using the current culture. The resulting
                    ' text therefore depends on the sending machine's regional settings.
                    message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                    ' Flags is taken from the stored free-text object, while the dates on either
                    ' side come from the stamp. One message therefore mixes values read from two
                    ' different objects.
                    message_string = setMessageString(message_string, CType(o_free.Flags, String))
                    message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                    ' Rotation, Subject and TextColor are also read from o_free. A value changed
                    ' only on the stamp itself does not reach these fields.
                    message_string = setMessageString(message_string, CType(o_free.Rotation, String))
                    message_string = setMessageString(message_string, EncodeBase64(o_free.Subject))
                    ' TextColor sits just before the rectangle here and in the type 2 branch, so
                    ' both free-text layouts keep the same leading field order.
                    message_string = setMessageString(message_string, ColorToHext(o_free.TextColor))
                    ' convertRECTString's result is appended as it is, with no separator added
                    ' here, unlike the fields that go through setMessageString.
                    message_string = message_string & convertRECTString(o_free.PDFRectangle)
                    message_string = setMessageString(message_string, EncodeBase64(o_free.Contents))

                    ' When PdfFileName is not set, only the file-name part of FileName is sent,
                    ' never its directory.
                    If newForm.PdfFileName IsNot Nothing Then
                        message_string = message_string & newForm.PdfFileName & vbCtrlA
                    Else
                        message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                    End If

                    ' The page sent is the one PdfPageView1 shows when this runs. It is not read
                    ' from the annotation.
                    message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                    ' The font size and name come from per-ID tables on the form, not from the
                    ' annotation.
                    message_string = message_string & newForm.ha_fontsize.Item(o_annot.ID) & vbCtrlA
                    ' Values from ha_fontsize and ha_fontname are joined with &, which turns
                    ' whatever each table holds into text before the vbCtrlA that follows.
                    message_string = message_string & newForm.ha_fontname.Item(o_annot.ID) & vbCtrlA
                    message_string = message_string & CType(o_free.BorderWidth, String) & vbCtrlA
                    ' If BorderStyle is an enum, CType to String gives its underlying number, not
                    ' the member name, because VB converts an enum to text through its integer
                    ' value. The same holds for any enum-typed field packed in these messages.
                    message_string = message_string & CType(o_free.BorderStyle, String) & vbCtrlA
                    message_string = message_string & ColorToHext(o_free.BorderColor) & vbCtrlA

                    Dim img_object As O2S.Components.PDFView4NET.Annotations.PDFImageAppearance
                    img_object = CType(o_annot.Appearance, PDFImageAppearance)
                    ' Width and height are sent again as separate fields after the border fields,
                    ' in addition to the rectangle field.
                    message_string = message_string & CType(o_free.PDFRectangle.Width, String) & vbCtrlA
                    ' Apart from this width and height pair, the order matches the type 2
                    ' free-text branch field for field, from Author through the border colour.
                    message_string = message_string & CType(o_free.PDFRectangle.Height, String) & vbCtrlA
                    ' The message ends with o_annot.ID, the same key used above to look up o_free
                    ' and the font tables.
                    message_string = message_string & o_annot.ID
                    ' The broadcast and recording tests are separate Ifs. With send_client set and
                    ' recording checked, both run on the same message_string.
                    If send_client Then
                        ' The message type travels to sendBroadcastMessage as a separate argument.
                        ' The recording instead writes the same type in front of the message,
                        ' followed by a comma.
                        sendBroadcastMessage("annotation-freetext", message_string)
                        ' The status label changes only when the message is broadcast, not when it
                        ' is only recorded.
                        LabelItem_Status.Text = My.Resources.STATUS_SEND_FREETEXT
                    End If


                    If ButtonItem_recaction.Checked Then
                        ' The recording line is the message type, the message, my_room and
                        ' g_group, joined by commas. Inside the message, the fields are separated
                        ' by vbCtrlA.
                        writeRecData(0, "annotation-freetext," & message_string & "," & my_room & "," & g_group)
                    End If

                ElseIf o_annot.IconName = "Picture" Then
                    ' For Picture stamps, ha_annotation holds a path string under the ID. For
                    ' FreeText stamps it holds an iViewerPDFFreeTextAnnotation. What a lookup
                    ' returns therefore depends on the stamp's IconName.
                    Dim o_path As String
                    o_path = newForm.ha_annotation.Item(o_annot.ID)
                    Dim u_path As String
                    ' u_path starts as the stored value, so a stored path that already includes a
                    ' directory is uploaded and copied unchanged.
                    u_path = o_path
                    ' A bare file name with no directory is taken as relative to
                    ' g_screencapturepath. A path that has a directory is used as it is.
                    If Path.GetFileName(o_path) = o_path Then
                        ' The two strings are joined with no separator added, so
                        ' g_screencapturepath has to end with one for the file to land inside it.
                        ' For example, "cap\" and "shot.png" give "cap\shot.png", while "cap" and
                        ' "shot.png" would give "capshot.png".
                        u_path = g_screencapturepath & o_path
                    End If
                    Dim i_path As String
                    ' If the upload returns "", the check below skips the whole message, so
                    ' nothing is sent or recorded for this picture.
                    i_path = uploadFileToServer(u_path)
                    Dim i_path1 As String
                    ' i_path1 defaults to the upload result and is replaced only when recording is
                    ' on. Only the recording step further down reads it.
                    i_path1 = i_path
                    ' writeRecDataFile receives u_path, the local file, not the server path. Its
                    ' return value is what the recorded message shows in place of i_path.
                    If ButtonItem_recaction.Checked Then
                        ' The recording copy is made before the upload result is checked.
                        i_path1 = writeRecDataFile(0, u_path)
                    End If
                    If Not i_path = "" Then
                        ' Picture and VideoFile messages follow the generic stamp's order up to
                        ' the page number. They then add the server path and the bare local file
                        ' name before the ID.
                        message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                        message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                        ' o_annot and event_annotation are the same object, so reading
                        ' CreationDate and ModifiedDate from o_annot gives what the other branches
                        ' read from event_annotation.
                        message_string = setMessageString(message_string, CType(o_annot.CreationDate, String))
                        message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                        ' Both the Icon value and the IconName string are sent. In this branch
                        ' IconName is the literal "Picture", so the field itself shows which stamp
                        ' layout the message uses.
                        message_string = setMessageString(message_string, CType(o_annot.Icon, String))
                        message_string = setMessageString(message_string, o_annot.IconName)
                        message_string = setMessageString(message_string, CType(o_annot.ModifiedDate, String))
                        message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                        message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                        message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                        message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                        message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))
                        If newForm.PdfFileName IsNot Nothing Then
                            message_string = message_string & newForm.PdfFileName & vbCtrlA
                        Else
                            message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                        End If

                        message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                        ' i_path is appended exactly as uploadFileToServer returned it. Any
                        ' vbCtrlA inside that text would move every later field one position
                        ' along.
                        message_string = message_string & i_path & vbCtrlA
                        ' Only the name part of the stored path is sent. For example, a stored
                        ' "shots\a.png" becomes "a.png", and a bare name is sent as stored.
                        message_string = message_string & Path.GetFileName(o_path) & vbCtrlA
                        message_string = message_string & o_annot.ID
                        If send_client Then
                            sendBroadcastMessage("annotation-picture", message_string)
                            LabelItem_Status.Text = My.Resources.STATUS_SEND_PICTURE
                        End If
                        If ButtonItem_recaction.Checked Then
                            ' This runs only after the broadcast, so students receive the upload
                            ' path while the recording gets the path of its own copy. Replace
                            ' swaps every occurrence of i_path in the message, not only the path
                            ' field.
                            message_string = message_string.Replace(i_path, i_path1)
                            writeRecData(0, "annotation-picture," & message_string & "," & my_room & "," & g_group)
                        End If
                    End If
                ElseIf o_annot.IconName = "VideoFile" Then
                    Dim video_name As String
                    Dim v_path As String
                    Dim v_path1 As String

                    ' For VideoFile stamps, the value under the ID is again a path string.
                    ' video_name goes unchanged to both uploadFileToServer and writeRecDataFile,
                    ' and only its file-name part enters the message.
                    video_name = newForm.ha_annotation.Item(o_annot.ID)


                    ' The video path from ha_annotation is uploaded as stored. It does not get the
                    ' g_screencapturepath lookup that the picture branch applies to bare names.
                    v_path = uploadFileToServer(video_name)
                    v_path1 = v_path
                    If ButtonItem_recaction.Checked Then
                        v_path1 = writeRecDataFile(0, video_name)
                    End If
                    ' An empty upload result skips the video message for both the broadcast and
                    ' the recording, as in the picture branch.
                    If Not v_path = "" Then
                        message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                        message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                        message_string = setMessageString(message_string, CType(o_annot.CreationDate, String))
                        message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                        message_string = setMessageString(message_string, CType(o_annot.Icon, String))
                        message_string = setMessageString(message_string, o_annot.IconName)
                        message_string = setMessageString(message_string, CType(o_annot.ModifiedDate, String))
                        message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                        message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                        message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                        message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                        message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))
                        If newForm.PdfFileName IsNot Nothing Then
                            message_string = message_string & newForm.PdfFileName & vbCtrlA
                        Else
                            message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                        End If
                        message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                        ' v_path comes just before the file name, as i_path does for pictures.
                        ' Picture and video messages therefore have the same field count and
                        ' positions.
                        message_string = message_string & v_path & vbCtrlA
                        message_string = message_string & Path.GetFileName(video_name) & vbCtrlA
                        message_string = message_string & o_annot.ID
                        If send_client Then
                            ' Picture and video messages differ only in the message type, the
                            ' IconName field and the status text.
                            sendBroadcastMessage("annotation-video", message_string)
                            LabelItem_Status.Text = My.Resources.STATUS_SEND_VIDEO
                        End If
                        If ButtonItem_recaction.Checked Then
                            ' As with pictures, the recorded copy swaps the upload path for the
                            ' recording's own path, after the broadcast has already gone out.
                            message_string = message_string.Replace(v_path, v_path1)
                            writeRecData(0, "annotation-video," & message_string & "," & my_room & "," & g_group)

                        End If
                    End If
                Else
                    ' Generic stamps share the Picture and VideoFile order up to the page number,
                    ' but they end at the ID, with no server path or file name in between.
                    message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                    message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                    message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                    message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                    message_string = setMessageString(message_string, CType(o_annot.Icon, String))
                    ' IconName also names the PNG looked up below, so it decides whether this
                    ' stamp goes out as "annotation-paint" or as "annotation-stamp".
                    message_string = setMessageString(message_string, o_annot.IconName)
                    message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                    message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                    message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                    message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                    message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                    message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))
                    If newForm.PdfFileName IsNot Nothing Then
                        message_string = message_string & newForm.PdfFileName & vbCtrlA
                    Else
                        message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                    End If
                    message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                    ' For a plain stamp the ID stays the last field. A paint message gets one more
                    ' field after it in the broadcast step below.
                    message_string = message_string & o_annot.ID
                    If send_client Then
                        ' If a PNG named after the icon exists in g_screencapturepath, the stamp
                        ' is sent as a paint instead. Its compressed bytes are appended after the
                        ' ID as an extra last field, and the message type becomes
                        ' "annotation-paint".
                        If System.IO.File.Exists(String.Concat(g_screencapturepath, o_annot.IconName, ".png")) Then
                            Dim newFile As FileStream
                            ' The PNG path is built again in the same way as in the Exists test.
                            ' FileShare.Read lets other code keep reading the file while it is
                            ' open here.
                            newFile = New FileStream(String.Concat(g_screencapturepath, o_annot.IconName, ".png"), FileMode.Open, FileAccess.Read, FileShare.Read)
                            ' A VB array is declared by its upper bound, so the bound is the
                            ' file length minus one and the buffer matches the file exactly.
                            Dim temp_name_content(newFile.Length - 1) As Byte
                            newFile.Read(temp_name_content, 0, temp_name_content.Length)
                            ' The stream is closed before the broadcast, so the file is no longer
                            ' held open while the message is sent.
                            newFile.Close()
                            ' This assignment changes message_string itself. When recording is
                            ' also on, the recorded paint line below therefore includes the
                            ' compressed image after the ID as well.
                            message_string = message_string & vbCtrlA & compressData(temp_name_content)
                            sendBroadcastMessage("annotation-paint", message_string)
                        Else
                            sendBroadcastMessage("annotation-stamp", message_string)
                        End If
                        ' The stamp status text is shown for both paint and plain stamp
                        ' broadcasts.
                        LabelItem_Status.Text = My.Resources.STATUS_SEND_STAMP
                    End If
                    If ButtonItem_recaction.Checked Then
                        ' The PNG is checked again here. The image bytes are appended only inside
                        ' the send_client branch above, so a paint line recorded without a
                        ' broadcast ends at the ID.
                        If System.IO.File.Exists(String.Concat(g_screencapturepath, o_annot.IconName, ".png")) Then
                            ' The recording type comes from a second Exists test made at this
                            ' point, so it follows whether the PNG is present when recording runs,
                            ' not a value kept from the broadcast step.
                            writeRecData(0, "annotation-paint," & message_string & "," & my_room & "," & g_group)
                        Else
                            writeRecData(0, "annotation-stamp," & message_string & "," & my_room & "," & g_group)
                        End If
                    End If
                End If
            End If
        ElseIf event_annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Ink Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFInkAnnotation
            ' CType here, and in the branches that follow, throws at run time if the object is not
            ' of the named class. Each Type value tested must therefore match the class it is cast
            ' to.
            o_annot = CType(event_annotation, PDFInkAnnotation)
            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""
                ' Author is the first field here, as in every branch except links, where the
                ' action fields come before it.
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                ' Ink puts InkWidth second. Rectangles and ellipses put BorderWidth there and
                ' lines put BeginLineStyle there, so the second field means something different
                ' for each message type.
                message_string = setMessageString(message_string, CType(o_annot.InkWidth, String))
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                ' l_string gathers all stroke points into one field, so point arrays of any count
                ' and length take up a single position in the message.
                Dim l_string As String = ""
                ' Each point array becomes its values joined by ";", and the arrays are joined by
                ' "@". For example, arrays {10, 20, 30, 40} and {50, 60} give "10;20;30;40@50;60".
                ' An empty Points list leaves this field empty.
                For i As Integer = 0 To o_annot.Points.Count - 1
                    ' Testing for "" places "@" only between arrays, never before the first one.
                    If l_string <> "" Then
                        l_string = l_string & "@"
                    End If
                    ' Each item of Points is read as a Double array, and its values are written in
                    ' array order without being grouped into pairs.
                    Dim f_point As Double() = o_annot.Points.Item(i)
                    l_string = l_string & CType(f_point(0), String)
                    ' The loop starts at 1 because the first value was already written without a
                    ' leading ";". An array with one value gives just that value: {7} gives "7".
                    For j As Integer = 1 To f_point.Length - 1
                        l_string = l_string & ";" & f_point(j)
                    Next
                Next
                message_string = setMessageString(message_string, l_string)
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)

                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))
                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If

                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                ' The length test below measures the finished message, ID included. A message of
                ' 999 characters is sent inline, and one of 1000 characters goes through the
                ' upload.
                message_string = message_string & o_annot.ID
                ' 1000 characters cap the length of an ink message sent inline. At or above
                ' it, the stroke data is uploaded as a string and only a short reference is
                ' broadcast and recorded.
                If message_string.Length < 1000 Then
                    If send_client Then
                        sendBroadcastMessage("annotation-ink", message_string)
                        LabelItem_Status.Text = My.Resources.STATUS_SENT_PEN
                    End If
                    If ButtonItem_recaction.Checked Then
                        ' For a short stroke, the recording gets the whole message in one line.
                        ' That line has the same form as the one the long-stroke path uploads and
                        ' copies.
                        writeRecData(0, "annotation-ink," & message_string & "," & my_room & "," & g_group)
                    End If
                Else
                    ' i_file holds what uploadStringToServer returns for the "inkfile" upload. It
                    ' becomes the reference sent to clients.
                    Dim i_file As String
                    ' The uploaded text is the full recording line, with the "annotation-ink"
                    ' header, room and group included. Loading that file gives the same line that
                    ' a shorter stroke would have recorded directly.
                    i_file = uploadStringToServer("annotation-ink," & message_string & "," & my_room & "," & g_group, "inkfile")
                    Dim i_file1 As String
                    ' i_file1 starts empty and gets a value only when recording is on.
                    i_file1 = ""
                    If ButtonItem_recaction.Checked Then
                        ' The full recording line is passed to writeRecDataString as well as
                        ' uploaded. The return value later takes the place of i_file in the
                        ' recorded reference line.
                        i_file1 = writeRecDataString(0, "annotation-ink," & message_string & "," & my_room & "," & g_group)
                    End If
                    ' From here on, message_string holds only "inkfile", vbCtrlA and the server
                    ' reference. The stroke data is no longer in it.
                    message_string = "inkfile" & vbCtrlA & i_file
                    If send_client Then
                        ' Clients receive "annotation-ink-file" with a two-field message,
                        ' "inkfile" and the reference, instead of an "annotation-ink" message
                        ' carrying the stroke fields.
                        sendBroadcastMessage("annotation-ink-file", message_string)
                        ' The status text is the same as for a short stroke, so the label does not
                        ' show which of the two paths was taken.
                        LabelItem_Status.Text = My.Resources.STATUS_SENT_PEN
                    End If
                    If ButtonItem_recaction.Checked Then
                        ' Points the recorded reference at the copy stored with the recording
                        ' instead of the server upload. With recording off this line is not
                        ' reached, and i_file1 stays "".
                        message_string = message_string.Replace(i_file, i_file1)
                        ' The recorded line for a long stroke has "annotation-ink-file" as its
                        ' type, so the recording holds a reference line here instead of the stroke
                        ' fields.
                        writeRecData(0, "annotation-ink-file," & message_string & "," & my_room & "," & g_group)
                    End If
                End If
            End If
        ElseIf event_annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Square Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFRectangleAnnotation
            o_annot = CType(event_annotation, PDFRectangleAnnotation)
            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""
                ' Rectangle and ellipse messages use exactly this field order. Only the message
                ' type and the status text differ between them.
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                message_string = setMessageString(message_string, CType(o_annot.BorderWidth, String))
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, ColorToHext(o_annot.InteriorColor))
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))
                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If
                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                message_string = message_string & o_annot.ID
                If send_client Then
                    sendBroadcastMessage("annotation-rectangle", message_string)
                    LabelItem_Status.Text = My.Resources.STATUS_SENT_RECTANGLE
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-rectangle," & message_string & "," & my_room & "," & g_group)
                End If
            End If
        ElseIf event_annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Circle Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFEllipseAnnotation
            o_annot = CType(event_annotation, PDFEllipseAnnotation)
            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""
                ' As for the rectangle, BorderWidth is the second field and InteriorColor the
                ' sixth, and the message ends with the PDF file name, page number and ID.
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                message_string = setMessageString(message_string, CType(o_annot.BorderWidth, String))
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, ColorToHext(o_annot.InteriorColor))
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))
                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If
                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                message_string = message_string & o_annot.ID
                If send_client Then
                    sendBroadcastMessage("annotation-ellipse", message_string)
                    LabelItem_Status.Text = My.Resources.STATUS_SEND_ELLIPSE
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-ellipse," & message_string & "," & my_room & "," & g_group)

                End If
            End If
        ElseIf event_annotation.Type = 2 Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFFreeTextAnnotation
            ' Type is compared with the plain number 2, and the object is then cast to
            ' PDFFreeTextAnnotation, so only annotations of that class may carry this type value.
            o_annot = CType(event_annotation, PDFFreeTextAnnotation)
            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""

                ' Unlike the FreeText stamp, every field here is read from the annotation itself,
                ' with no lookup in ha_annotation. Only the font size and name still come from the
                ' form's tables.
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                message_string = setMessageString(message_string, ColorToHext(o_annot.TextColor))
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))

                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If

                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                ' ha_fontsize and ha_fontname are keyed by the annotation's ID here too, so the
                ' same tables serve both free-text annotations and FreeText stamps.
                message_string = message_string & newForm.ha_fontsize.Item(o_annot.ID) & vbCtrlA
                message_string = message_string & newForm.ha_fontname.Item(o_annot.ID) & vbCtrlA
                message_string = message_string & CType(o_annot.BorderWidth, String) & vbCtrlA
                message_string = message_string & CType(o_annot.BorderStyle, String) & vbCtrlA
                message_string = message_string & ColorToHext(o_annot.BorderColor) & vbCtrlA

                ' This uses the same "annotation-freetext" type as the FreeText stamp, but it has
                ' no width and height fields before the ID. The two messages therefore differ in
                ' field count.
                message_string = message_string & o_annot.ID
                If send_client Then
                    sendBroadcastMessage("annotation-freetext", message_string)
                    ' The status text matches the FreeText stamp's, since both are broadcast under
                    ' "annotation-freetext".
                    LabelItem_Status.Text = My.Resources.STATUS_SEND_FREETEXT
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-freetext," & message_string & "," & my_room & "," & g_group)
                End If
            End If
            ' Timer2 is enabled for every type 2 annotation, whether or not anything was sent or
            ' recorded.
            Timer2.Enabled = True
        ElseIf event_annotation.Type = 15 Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFHighlightAnnotation
            ' Type 15 is cast to PDFHighlightAnnotation. As with type 2, the number and the class
            ' must agree.
            o_annot = CType(event_annotation, PDFHighlightAnnotation)

            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""
                ' Highlight, strikeout and underline messages share this field order. QuadPoints
                ' is the seventh field, between Opacity and Rotation.
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                ' Only the first eight QuadPoints values are sent, which is one quadrilateral, so
                ' the array must hold at least eight values. Any further values are not included.
                message_string = setMessageString(message_string, CType(o_annot.QuadPoints(0), String) & ";" & CType(o_annot.QuadPoints(1), String) & ";" & CType(o_annot.QuadPoints(2), String) & ";" & CType(o_annot.QuadPoints(3), String) & ";" & CType(o_annot.QuadPoints(4), String) & ";" & CType(o_annot.QuadPoints(5), String) & ";" & CType(o_annot.QuadPoints(6), String) & ";" & CType(o_annot.QuadPoints(7), String))
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))
                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If

                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                message_string = message_string & o_annot.ID
                If send_client Then
                    sendBroadcastMessage("annotation-highlight", message_string)
                    LabelItem_Status.Text = My.Resources.STATUS_SEND_HEIGHLIGHT
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-highlight," & message_string & "," & my_room & "," & g_group)
                End If
            End If
        ElseIf event_annotation.Type = 17 Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFStrikeOutAnnotation
            ' Type 17 is cast to PDFStrikeOutAnnotation and packed exactly like the highlight
            ' above. Only the message type and the status text differ.
            o_annot = CType(event_annotation, PDFStrikeOutAnnotation)

            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                ' Same layout as the highlight: eight QuadPoints values joined by ";", and any
                ' further values are not included.
                message_string = setMessageString(message_string, CType(o_annot.QuadPoints(0), String) & ";" & CType(o_annot.QuadPoints(1), String) & ";" & CType(o_annot.QuadPoints(2), String) & ";" & CType(o_annot.QuadPoints(3), String) & ";" & CType(o_annot.QuadPoints(4), String) & ";" & CType(o_annot.QuadPoints(5), String) & ";" & CType(o_annot.QuadPoints(6), String) & ";" & CType(o_annot.QuadPoints(7), String))
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))
                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If
                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                message_string = message_string & o_annot.ID
                If send_client Then
                    sendBroadcastMessage("annotation-strikeout", message_string)
                    LabelItem_Status.Text = My.Resources.STATUS_SEND_STRIKE
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-strikeout," & message_string & "," & my_room & "," & g_group)
                End If
            End If
        ElseIf event_annotation.Type = 16 Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFUnderlineAnnotation
            ' Type 16 is cast to PDFUnderlineAnnotation and packed in the highlight's order.
            o_annot = CType(event_annotation, PDFUnderlineAnnotation)

            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                ' For QuadPoints {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}, this field becomes
                ' "1;2;3;4;5;6;7;8". This is the same single-quadrilateral text the highlight and
                ' strikeout branches produce.
                message_string = setMessageString(message_string, CType(o_annot.QuadPoints(0), String) & ";" & CType(o_annot.QuadPoints(1), String) & ";" & CType(o_annot.QuadPoints(2), String) & ";" & CType(o_annot.QuadPoints(3), String) & ";" & CType(o_annot.QuadPoints(4), String) & ";" & CType(o_annot.QuadPoints(5), String) & ";" & CType(o_annot.QuadPoints(6), String) & ";" & CType(o_annot.QuadPoints(7), String))
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))

                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If

                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                message_string = message_string & o_annot.ID
                If send_client Then
                    sendBroadcastMessage("annotation-underline", message_string)
                    LabelItem_Status.Text = My.Resources.STATUS_SEND_UNDERLINE
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-underline," & message_string & "," & my_room & "," & g_group)
                End If
            End If
        ElseIf event_annotation.Type = 18 Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFSquigglyAnnotation
            ' Type 18 is cast to PDFSquigglyAnnotation.
            o_annot = CType(event_annotation, PDFSquigglyAnnotation)

            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                ' An empty field is placed second, right after Author. The squiggly message
                ' therefore has one field more than highlight, strikeout and underline, and each
                ' later field sits one position further along.
                message_string = setMessageString(message_string, "")
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                message_string = setMessageString(message_string, CType(o_annot.QuadPoints(0), String) & ";" & CType(o_annot.QuadPoints(1), String) & ";" & CType(o_annot.QuadPoints(2), String) & ";" & CType(o_annot.QuadPoints(3), String) & ";" & CType(o_annot.QuadPoints(4), String) & ";" & CType(o_annot.QuadPoints(5), String) & ";" & CType(o_annot.QuadPoints(6), String) & ";" & CType(o_annot.QuadPoints(7), String))
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))

                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If

                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                message_string = message_string & o_annot.ID
                If send_client Then
                    sendBroadcastMessage("annotation-squiggly", message_string)
                    LabelItem_Status.Text = My.Resources.STATUS_SEND_SQUIGGLY
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-squiggly," & message_string & "," & my_room & "," & g_group)
                End If
            End If
        ElseIf event_annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Line Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFLineAnnotation
            o_annot = CType(event_annotation, PDFLineAnnotation)
            ' Unless both line ends have style 5, LineWidth is set to 1 on the annotation object
            ' itself before packing. This happens even when nothing is sent or recorded.
            If o_annot.BeginLineStyle = 5 And o_annot.EndLineStyle = 5 Then
            Else
                ' o_annot refers to the same object as event_annotation, so this assignment
                ' changes the caller's annotation too.
                o_annot.LineWidth = 1
            End If
            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                ' BeginLineStyle is the second field and EndLineStyle the sixth, with LineWidth,
                ' Color and CreationDate between them, so the two line-end styles are not adjacent
                ' in the message.
                message_string = setMessageString(message_string, CType(o_annot.BeginLineStyle, String))
                message_string = setMessageString(message_string, CType(o_annot.LineWidth, String))
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.EndLineStyle, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, ColorToHext(o_annot.InteriorColor))
                message_string = setMessageString(message_string, CType(o_annot.LineDirection, String))
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))

                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If
                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                ' Start and end coordinates follow the page number, start before end and X before
                ' Y.
                message_string = message_string & CType(o_annot.StartPoint.X, String) & vbCtrlA
                message_string = message_string & CType(o_annot.StartPoint.Y, String) & vbCtrlA
                message_string = message_string & CType(o_annot.EndPoint.X, String) & vbCtrlA
                message_string = message_string & CType(o_annot.EndPoint.Y, String) & vbCtrlA
                ' The four coordinates sit between the page number and the ID, so the line message
                ' has four more fields after the page number than most other types.
                message_string = message_string & o_annot.ID
                If send_client Then
                    sendBroadcastMessage("annotation-line", message_string)
                    LabelItem_Status.Text = My.Resources.STATUS_SEND_LINE
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-line," & message_string & "," & my_room & "," & g_group)
                End If
            End If
        ElseIf event_annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Text Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFTextAnnotation
            o_annot = CType(event_annotation, PDFTextAnnotation)
            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, CType(o_annot.Icon, String))
                message_string = setMessageString(message_string, o_annot.IconName)
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                ' State sits between Rotation and Subject. Of the types packed here, only text
                ' annotations carry this field.
                message_string = setMessageString(message_string, CType(o_annot.State, String))
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))

                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If
                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA

                message_string = message_string & o_annot.ID
                If send_client Then
                    sendBroadcastMessage("annotation-text", message_string)
                    LabelItem_Status.Text = My.Resources.STATUS_SEND_TEXT
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-text," & message_string & "," & my_room & "," & g_group)

                End If

            End If
        ElseIf event_annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Link Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFLinkAnnotation
            o_annot = CType(event_annotation, PDFLinkAnnotation)
            If send_client Or ButtonItem_recaction.Checked Then
                Dim message_string As String = ""
                ' The action type comes first because the fields after it depend on it. Type 3
                ' adds the URI, type 1 adds the destination's page index, and any other type adds
                ' nothing. The later fields therefore sit one position apart between these cases.
                message_string = setMessageString(message_string, CType(o_annot.Action.Type, String))
                ' With Action.Type 3, the URI is the second field and Author the third. With type
                ' 1, the page index is second. With any other type, Author follows the action type
                ' directly as the second field.
                If o_annot.Action.Type = 3 Then
                    Dim uri_action As PDFUriAction
                    uri_action = TryCast(o_annot.Action, O2S.Components.PDFView4NET.Actions.PDFUriAction)
                    ' The URI is appended as plain text, not passed through EncodeBase64 like
                    ' Author and Contents.
                    message_string = setMessageString(message_string, uri_action.URI)
                End If
                If o_annot.Action.Type = 1 Then
                    Dim goto_action As PDFGoToAction
                    goto_action = TryCast(o_annot.Action, O2S.Components.PDFView4NET.Actions.PDFGoToAction)
                    ' This is the destination's index in newForm.PdfDocument1.Pages. It is
                    ' separate from the PdfPageView1 page number sent further down.
                    message_string = setMessageString(message_string, CType(newForm.PdfDocument1.Pages.IndexOf(goto_action.Destination.Page), String))
                End If

                ' Links carry a border width but no subject or opacity, unlike most other types.
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                message_string = setMessageString(message_string, CType(o_annot.BorderWidth, String))
                message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                ' The rectangle follows Rotation directly here, since links send no Subject before
                ' it.
                message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))

                If newForm.PdfFileName IsNot Nothing Then
                    message_string = message_string & newForm.PdfFileName & vbCtrlA
                Else
                    message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                End If
                message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA
                message_string = message_string & o_annot.ID
                If send_client Then
                    sendBroadcastMessage("annotation-link", message_string)
                    LabelItem_Status.Text = My.Resources.STATUS_SEND_LINK
                End If
                If ButtonItem_recaction.Checked Then
                    writeRecData(0, "annotation-link," & message_string & "," & my_room & "," & g_group)
                End If
            End If
        ElseIf event_annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FileAttachment Then
            Dim o_annot As O2S.Components.PDFView4NET.Annotations.PDFFileAttachmentAnnotation
            o_annot = CType(event_annotation, PDFFileAttachmentAnnotation)
            If send_client Or ButtonItem_recaction.Checked Then
                Dim i_path As String
                ' Only the file-name part of o_annot.FileName is kept, so the attachment is
                ' written under g_screencapturepath whatever directory the annotation stores.
                i_path = Path.GetFileName(o_annot.FileName)
                ' Without a relay server address, the method shows a message box and stops here.
                ' No file is written, and nothing is sent or recorded.
                If serverRelayURL Is Nothing Or serverRelayURL = "" Then
                    MsgBox(My.Resources.MSG_SETTING_ERR_SERVER, MsgBoxStyle.OkOnly, oTitle)
                    Exit Sub
                End If
                ' The parts are joined without an added separator, as in the picture branch, so
                ' "cap\" and "notes.txt" give "cap\notes.txt".
                i_path = g_screencapturepath & i_path
                Dim newFile As FileStream
                ' FileMode.Create replaces any existing file with this name in
                ' g_screencapturepath. Attachments that share a file name therefore overwrite each
                ' other here.
                newFile = New FileStream(i_path, FileMode.Create, FileAccess.Write)
                ' The attachment's whole Data array is written in one call, so the local file
                ' holds exactly the embedded bytes before it is uploaded.
                newFile.Write(o_annot.Data, 0, o_annot.Data.Length)
                newFile.Close()
                Dim i_path1 As String
                ' The upload reads the file written just above, so the write and close have to
                ' finish first.
                i_path1 = uploadFileToServer(i_path)
                Dim i_path2 As String
                ' i_path2 defaults to the server path and changes only when recording is on.
                i_path2 = i_path1
                If ButtonItem_recaction.Checked Then
                    ' writeRecDataFile gets the same local file that was uploaded, and its return
                    ' value replaces the server path in the recorded line.
                    i_path2 = writeRecDataFile(0, i_path)
                End If
                ' If the upload returns "", no message is built, but the attachment file and any
                ' recording copy have already been written.
                If Not i_path1 = "" Then
                    Dim message_string As String = ""
                    ' The attachment order is Author, Color, CreationDate, Flags, Icon,
                    ' ModifiedDate, Opacity and Rotation. Then come the rectangle, followed by the
                    ' encoded Subject, Contents, file name and Description.
                    message_string = setMessageString(message_string, EncodeBase64(o_annot.Author))
                    message_string = setMessageString(message_string, ColorToHext(o_annot.Color))
                    message_string = setMessageString(message_string, CType(event_annotation.CreationDate, String))
                    message_string = setMessageString(message_string, CType(o_annot.Flags, String))
                    message_string = setMessageString(message_string, CType(o_annot.Icon, String))
                    message_string = setMessageString(message_string, CType(event_annotation.ModifiedDate, String))
                    message_string = setMessageString(message_string, CType(o_annot.Opacity, String))
                    message_string = setMessageString(message_string, CType(o_annot.Rotation, String))
                    message_string = message_string & convertRECTString(o_annot.PDFRectangle)
                    ' In attachments, Subject comes after the rectangle. In the other types,
                    ' Subject comes before it.
                    message_string = setMessageString(message_string, EncodeBase64(o_annot.Subject))
                    message_string = setMessageString(message_string, EncodeBase64(o_annot.Contents))
                    ' Only the file-name part of the attachment's name is sent. The server path
                    ' follows as its own field.
                    message_string = setMessageString(message_string, EncodeBase64(Path.GetFileName(o_annot.FileName)))
                    ' Description is encoded like Subject and Contents, so free text typed into it
                    ' is packed the same way.
                    message_string = setMessageString(message_string, EncodeBase64(o_annot.Description))
                    ' Here the server path comes before the PDF file name. Picture and video
                    ' messages place their server path after the page number instead.
                    message_string = message_string & i_path1 & vbCtrlA
                    If newForm.PdfFileName IsNot Nothing Then
                        message_string = message_string & newForm.PdfFileName & vbCtrlA
                    Else
                        message_string = message_string & Path.GetFileName(newForm.FileName) & vbCtrlA
                    End If
                    message_string = message_string & CType(newForm.PdfPageView1.PageNumber, String) & vbCtrlA

                    message_string = message_string & o_annot.ID
                    If send_client Then
                        ' The "-s" suffix is part of the type string, and the recording below
                        ' writes the same string.
                        sendBroadcastMessage("annotation-fileattachment-s", message_string)
                        LabelItem_Status.Text = My.Resources.STATUS_SEND_FILEATT
                    End If
                    If ButtonItem_recaction.Checked Then
                        ' Swaps the server path for the recording copy's path in the recorded line
                        ' only. This runs after the broadcast, so it replaces every occurrence of
                        ' i_path1.
                        message_string = message_string.Replace(i_path1, i_path2)
                        writeRecData(0, "annotation-fileattachment-s," & message_string & "," & my_room & "," & g_group)
                    End If
                End If
            End If
        End If
    End Sub

End Class
