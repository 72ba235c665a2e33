Imports System.ComponentModel
Imports System.IO
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Text
Imports Xceed.Compression.Formats
Imports DevComponents.DotNetBar

Partial Public Class FormDocument
    Inherits DevComponents.DotNetBar.Office2007Form


#Region "p_Exited"

    ''' <summary>
    ''' Raised by each paint-tool process started in this file. SynchronizingObject = Me makes it
    ''' run on the form's thread, where the Application.DoEvents calls in the waiting loops let it
    ''' execute and end those loops.
    ''' </summary>
    Private Sub p_Exited(ByVal sender As Object, ByVal e As System.EventArgs)
        p_ExitFlag = True
    End Sub

#End Region


#Region "ToolStripMenuItem_DeleteFile_Click Event"

    ''' <summary>
    ''' Acts on whichever tab is selected. On the attachments tab it removes the selected file
    ''' attachment from the document; on the annotation tree tab it removes the selected annotation
    ''' node and the annotation itself.
    ''' </summary>
    Private Sub ToolStripMenuItem_DeleteFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_DeleteFile.Click

        If TabControl1.SelectedTab.Equals(TabItem3) Then
            If PdfFileAttachmentsView1.SelectedItems.Count > 0 Then
                If MsgBox(My.Resources.MSG_CONF_DEL_ATT, vbOKCancel, frmForm1.oTitle) = MsgBoxResult.Ok Then
                    If PdfFileAttachmentsView1.SelectedFileAttachment IsNot Nothing Then
                        ' Only the file name part is kept, so the local copy is looked up in the
                        ' screen-capture folder whatever folder the attachment recorded.
                        Dim strFileName As String = IO.Path.GetFileName(PdfFileAttachmentsView1.SelectedFileAttachment.FileName)
                        If IO.File.Exists(frmForm1.g_screencapturepath & strFileName) Then
                            ' A failed delete of the local copy is ignored, and the attachment is
                            ' still removed from the document below.
                            Try
                                IO.File.Delete(frmForm1.g_screencapturepath & strFileName)
                            Catch ex As Exception
                            End Try
                        End If
                        ' Removal does not depend on a local copy existing; Document_Change is
                        ' then called with True and this form.
                        PdfDocument1.FileAttachments.Remove(PdfFileAttachmentsView1.SelectedFileAttachment)
                        frmForm1.Document_Change(True, Me)
                    End If
                End If
            End If
        End If

        If TabControl1.SelectedTab.Equals(TabItem6) Then

            ' Level 0 nodes are page entries and only their children stand for annotations, so a
            ' page node or an empty selection ends the handler here.
            If AdvTree2.SelectedNode Is Nothing OrElse AdvTree2.SelectedNode.Level = 0 Then
                Exit Sub
            End If
            selected_annotation = CType(AdvTree2.SelectedNode.Tag, PDFAnnotation)

            Dim p_node As DevComponents.AdvTree.Node = AdvTree2.SelectedNode.Parent

            ' The parent node's Tag holds the page number, and the view is switched to that page
            ' before delete_Annotation_Object is called with this form.
            PdfPageView1.PageNumber = p_node.Tag

            program_change = True
            AdvTree2.SelectedNode.Remove()

            ' A page node left with no children is removed too, so deleting the last annotation of
            ' a page also drops its page entry.
            If p_node.Nodes.Count = 0 Then
                p_node.Remove()
            End If

            frmForm1.delete_Annotation_Object(Me)
            program_change = False
        End If

    End Sub

#End Region

#Region "ToolStripMenuItem_EditFile_Click Event"

    ''' <summary>
    ''' On the attachments tab an AVI is opened with its associated program, and any other
    ''' attachment goes through the paint tool as a BMP and is stored back as PNG bytes. On the
    ''' annotation tree tab the selected annotation is handed to the double-click handler.
    ''' </summary>
    Private Sub ToolStripMenuItem_EditFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_EditFile.Click

        If TabControl1.SelectedTab.Equals(TabItem3) Then
            If Me.PdfFileAttachmentsView1.SelectedFileAttachment Is Nothing Then Exit Sub
            ' The AVI is opened from its screen-capture copy only when that copy exists; either
            ' way the handler ends here.
            If IO.Path.GetExtension(Me.PdfFileAttachmentsView1.SelectedFileAttachment.FileName).ToLower = ".avi" Then
                Dim S_FileName As String = frmForm1.g_screencapturepath & IO.Path.GetFileName(Me.PdfFileAttachmentsView1.SelectedFileAttachment.FileName)
                If IO.File.Exists(S_FileName) Then
                    Dim myProcess As New Process()
                    myProcess.StartInfo.FileName = S_FileName
                    myProcess.Start()
                End If
                Exit Sub
            End If

            Dim Pre_Name2 As String = IO.Path.GetFileName(Me.PdfFileAttachmentsView1.SelectedFileAttachment.FileName)
            ' Replace removes ".png" anywhere in the name, not only at the end: "shot.png" gives
            ' "shot", while "note.jpg" stays "note.jpg" and yields the paths "note.jpg.png" and
            ' "note.jpg.bmp".
            Pre_Name2 = Pre_Name2.Replace(".png", "")

            Dim png_path As String = frmForm1.g_screencapturepath & Pre_Name2 & ".png"
            Dim bmp_path As String = frmForm1.g_screencapturepath & Pre_Name2 & ".bmp"

            ' The attachment bytes are written under the .png name whatever their real format.
            ' Bitmap then decodes them by content, and the BMP copy is what the paint tool opens.
            ' FileMode.Create overwrites an earlier copy.
            Dim outFile As New IO.FileStream(png_path, FileMode.Create, FileAccess.Write, IO.FileShare.Write)
            outFile.Write(Me.PdfFileAttachmentsView1.SelectedFileAttachment.Data, 0, Me.PdfFileAttachmentsView1.SelectedFileAttachment.Data.Length)
            outFile.Close()

            Dim myBitmap = New Bitmap(png_path)
            myBitmap.Save(bmp_path, Drawing.Imaging.ImageFormat.Bmp)
            myBitmap.Dispose()

            ' The BMP's write time is taken before the tool starts, so an unchanged time
            ' afterwards shows the tool was closed without saving.
            Dim l_check_dt As Date
            l_check_dt = IO.File.GetLastWriteTime(bmp_path)

            p_ExitFlag = False

            Dim edit_Process As Process

            ' If starting the paint tool fails, for example because of a bad g_PaintPath, the
            ' Catch deletes the BMP and reports the error.
            Try
                edit_Process = Process.Start(frmForm1.g_PaintPath, Chr(34) & bmp_path & Chr(34))
                edit_Process.EnableRaisingEvents = True
                edit_Process.SynchronizingObject = Me
                AddHandler edit_Process.Exited, AddressOf p_Exited

                ' The loop polls every 200 ms. DoEvents keeps the form responsive and lets
                ' p_Exited run on this thread; without it the flag could not change and the loop
                ' would not end.
                While Not p_ExitFlag
                    Application.DoEvents()
                    Threading.Thread.Sleep(200)
                End While
                edit_Process.Close()
            Catch ex As Exception
                IO.File.Delete(bmp_path)
                MsgBox(My.Resources.MSG_ERR_PAINTTOOL, vbOKOnly, frmForm1.oTitle)
                Exit Sub
            End Try

            ' With an unchanged write time, the temporary BMP is removed and the attachment keeps
            ' its old data and description.
            If l_check_dt = IO.File.GetLastWriteTime(bmp_path) Then
                IO.File.Delete(bmp_path)
                Exit Sub
            End If

            Dim dialog2 As New Dialog2

            dialog2.TextBoxX1.Text = Pre_Name2
            dialog2.TextBoxX1.ReadOnly = True
            dialog2.TextBoxX2.Text = Me.PdfFileAttachmentsView1.SelectedFileAttachment.Description

            If dialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then

            End If


            ' TextBoxX1 was filled with Pre_Name2 and made read-only, so this is the same PNG path
            ' as above.
            png_path = frmForm1.g_screencapturepath & dialog2.TextBoxX1.Text & ".png"

            Dim myEncoderParameters = New Drawing.Imaging.EncoderParameters(1)
            Dim myEncoderParameter As New Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CLng(frmForm1.img_qty))
            myEncoderParameters.Param(0) = myEncoderParameter
            Dim jgpEncoder As System.Drawing.Imaging.ImageCodecInfo = frmForm1.GetEncoderInfo("image/jpeg")

            ' The edited BMP is saved over the PNG copy, and the whole PNG is then read back as
            ' the new attachment bytes.
            myBitmap = New Bitmap(bmp_path)
            myBitmap.Save(png_path, Drawing.Imaging.ImageFormat.Png)
            myBitmap.Dispose()

            Dim pictureFileStream As New FileStream(png_path, FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
            ' The upper bound is Length - 1, so a 2048-byte file gives indices 0 to 2047 and
            ' exactly fills the array.
            Dim pictureByte(0 To CInt(pictureFileStream.Length) - 1) As Byte
            pictureFileStream.Read(pictureByte, 0, CInt(pictureByte.Length))
            pictureFileStream.Close()

            ' Data, description and modification date are replaced together. The BMP is deleted
            ' only after this step, and the PNG copy stays in the screen-capture folder.
            Me.PdfFileAttachmentsView1.SelectedFileAttachment.Data = pictureByte
            Me.PdfFileAttachmentsView1.SelectedFileAttachment.Description = dialog2.TextBoxX2.Text
            Me.PdfFileAttachmentsView1.SelectedFileAttachment.ModDate = Now()

            frmForm1.Document_Change(True, Me)
            dialog2.Dispose()
            IO.File.Delete(bmp_path)

        End If


        If TabControl1.SelectedTab.Equals(TabItem6) Then

            ' Only level 1 nodes hold an annotation in their Tag. selected_annotation is set first
            ' because the double-click handler receives Nothing for both arguments.
            If AdvTree2.SelectedNode IsNot Nothing AndAlso AdvTree2.SelectedNode.Level = 1 Then
                selected_annotation = CType(AdvTree2.SelectedNode.Tag, PDFAnnotation)
                PdfPageView1_AnnotationDoubleClick(Nothing, Nothing)
            End If

        End If

    End Sub

#End Region

    Private Sub FormDocument_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If frmForm1 Is Nothing Then Exit Sub
    End Sub

    Private Sub SplitContainer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved, SplitContainer2.SplitterMoved
        If frmForm1 Is Nothing Then Exit Sub
    End Sub

#Region "ToolStripMenuItem_Edit_Click Event"

    ''' <summary>
    ''' Edits the image of the selected file-attachment annotation in the paint tool and writes the
    ''' result back in the file's own format. The bytes are then stored in the annotation, and the
    ''' change is broadcast or recorded.
    ''' </summary>
    Private Sub ToolStripMenuItem_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Edit.Click

        Dim Sync_Mode As Boolean = frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked
        If selected_annotation.Type = 5 Then '  PDFFileAttachmentAnnotation
            Dim note As PDFFileAttachmentAnnotation = DirectCast(selected_annotation, PDFFileAttachmentAnnotation)

            ' The author becomes the current user before any check, so it changes even when the
            ' edit is later refused or abandoned.
            note.Author = frmForm1.g_iesUserName

            Dim g_path As String
            Dim Pre_Name As String = IO.Path.GetFileName(note.FileName)
            g_path = frmForm1.g_screencapturepath & Pre_Name
            ' Only BMP, PNG, JPG and GIF names pass; any other extension shows a message and
            ' leaves the annotation's file untouched.
            If Not IO.Path.GetExtension(Pre_Name).ToLower = ".bmp" And
                            Not IO.Path.GetExtension(Pre_Name).ToLower = ".png" And
                            Not IO.Path.GetExtension(Pre_Name).ToLower = ".jpg" And
                            Not IO.Path.GetExtension(Pre_Name).ToLower = ".gif" Then
                MsgBox(My.Resources.MSG_ONLYEDIT_IMAGE, vbOKOnly, frmForm1.oTitle)
                Exit Sub
            End If
            ' The paint tool always gets a BMP. A JPG, GIF or PNG is converted to a copy with
            ' ".bmp" appended, so "cap.png" gives "cap.png.bmp", while a BMP is opened in place.
            If IO.Path.GetExtension(Pre_Name).ToLower = ".jpg" Or
                IO.Path.GetExtension(Pre_Name).ToLower = ".gif" Or
                IO.Path.GetExtension(Pre_Name).ToLower = ".png" Then
                ' Image.FromFile needs the screen-capture copy to exist; a missing file throws
                ' here.
                Dim img As Image = Image.FromFile(frmForm1.g_screencapturepath & Pre_Name)
                g_path = frmForm1.g_screencapturepath & Pre_Name & ".bmp"
                img.Save(g_path, Drawing.Imaging.ImageFormat.Bmp)
                img.Dispose()
            End If

            Dim l_check_dt As Date
            ' Baseline for detecting whether the tool saved, as in the attachment edit above.
            l_check_dt = IO.File.GetLastWriteTime(g_path)
            p_ExitFlag = False

            Dim edit_Process As Process

            Try
                edit_Process = Process.Start(frmForm1.g_PaintPath, Chr(34) & g_path & Chr(34))
                edit_Process.EnableRaisingEvents = True
                edit_Process.SynchronizingObject = Me
                AddHandler edit_Process.Exited, AddressOf p_Exited

                While Not p_ExitFlag
                    Application.DoEvents()
                    Threading.Thread.Sleep(200)
                End While
                edit_Process.Close()
            Catch ex As Exception
                IO.File.Delete(g_path)
                MsgBox(My.Resources.MSG_ERR_PAINTTOOL, vbOKOnly, frmForm1.oTitle)
                Exit Sub
            End Try

            ' If the tool saved nothing, the working file is deleted and the annotation keeps its
            ' old data.
            If l_check_dt = IO.File.GetLastWriteTime(g_path) Then
                IO.File.Delete(g_path)
                Exit Sub
            End If

            PdfPageView1.BeginContentUpdate()

            Dim p_path As String = frmForm1.g_screencapturepath & Pre_Name

            ' The edited BMP is converted back over the original name in its original format. For
            ' a BMP, g_path already equals p_path, so none of these branches runs.
            If IO.Path.GetExtension(Pre_Name).ToLower = ".jpg" Then
                Dim p_img As Image = Image.FromFile(g_path)
                p_img.Save(p_path, Drawing.Imaging.ImageFormat.Jpeg)
                p_img.Dispose()
            End If

            If IO.Path.GetExtension(Pre_Name).ToLower = ".gif" Then
                Dim p_img As Image = Image.FromFile(g_path)
                p_img.Save(p_path, Drawing.Imaging.ImageFormat.Gif)
                p_img.Dispose()
            End If

            If IO.Path.GetExtension(Pre_Name).ToLower = ".png" Then
                Dim p_img As Image = Image.FromFile(g_path)
                p_img.Save(p_path, Drawing.Imaging.ImageFormat.Png)
                p_img.Dispose()
            End If

            ' If the file is absent the annotation keeps its old data, but the file name below is
            ' still set.
            If IO.File.Exists(p_path) Then
                Dim pictureFileStream As New FileStream(p_path, FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                Dim pictureByte(0 To CInt(pictureFileStream.Length) - 1) As Byte
                pictureFileStream.Read(pictureByte, 0, CInt(pictureByte.Length))
                pictureFileStream.Close()
                note.Data = pictureByte
            End If

            ' FileName is reset to the bare name, dropping any folder part the annotation held.
            note.FileName = Pre_Name

            PdfPageView1.EndContentUpdate()

            ' The modify message lists author, rectangle, color, icon, opacity, subject, contents,
            ' file name, description and compressed data, followed by the PDF file name and page
            ' number separated by Chr(1). It is broadcast in sync mode and recorded with room and
            ' group when the record button is checked.
            If Sync_Mode Or frmForm1.ButtonItem_recaction.Checked Then
                Dim str As String = ""
                str = Common.setMessageString(str, Common.EncodeBase64(note.Author))
                ' The rectangle text is appended as convertRECT2String returns it, without going
                ' through setMessageString.
                str = str & Common.convertRECT2String(note.PDFRectangle)
                str = Common.setMessageString(str, Common.ColorToHext(note.Color))
                str = Common.setMessageString(str, CStr(CInt(note.Icon)))
                str = Common.setMessageString(str, CStr(note.Opacity))
                str = Common.setMessageString(str, Common.EncodeBase64(note.Subject))
                str = Common.setMessageString(str, Common.EncodeBase64(note.Contents))
                str = Common.setMessageString(str, Common.EncodeBase64(note.FileName))
                str = Common.setMessageString(str, Common.EncodeBase64(note.Description))
                str = Common.setMessageString(str, Common.compressData(note.Data))
                str = str & PdfFileName & Chr(1)
                str = str & PdfPageView1.PageNumber

                If Sync_Mode Then
                    frmForm1.sendBroadcastMessage("annotation-fileattachment-modify", str)
                End If
                If frmForm1.ButtonItem_recaction.Checked Then
                    frmForm1.writeRecData(0, "annotation-fileattachment-modify," & str & "," & frmForm1.my_room & "," & frmForm1.g_group)
                End If

            End If

        End If

    End Sub

#End Region

    ''' <summary>
    ''' A text selection clears selected_annotation and switches the view to the text context menu,
    ''' so the copy items work from selected_text.
    ''' </summary>
    Private Sub PdfPageView1_AfterTextSelect(ByVal sender As System.Object, ByVal e As O2S.Components.PDFView4NET.AfterTextSelectEventArgs) Handles PdfPageView1.AfterTextSelect

        selected_text = e.TextSelection
        selected_annotation = Nothing

        PdfPageView1.ContextMenuStrip = ContextMenuStrip4

    End Sub

#Region "ToolStripMenuItem_EditCopy_Click Event"

    ''' <summary>
    ''' Copies only the plain text of the last selection; with no selection nothing happens.
    ''' </summary>
    Private Sub ToolStripMenuItem_EditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_EditCopy.Click

        If selected_text IsNot Nothing Then
            Clipboard.SetDataObject(selected_text.Text)
            frmForm1.LabelItem_Status.Text = My.Resources.STATUS_CLIPBOARD_COPY
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Opens the image of the selected stamp annotation in the paint tool and turns its white
    ''' pixels transparent. The result replaces the stamp's appearance image, and the change is
    ''' broadcast or recorded.
    ''' </summary>
    Private Sub ToolStripMenuItem_EditEdit_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim Sync_Mode As Boolean = frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked
        Dim note As PDFStampAnnotation

        Dim g_path As String
        Dim g_name As String

        ' The temporary name is "file" plus the current time to the second, in the ekit folder, so
        ' two edits within the same second share one path.
        g_name = "file" & DateTime.Now.ToString("yyyyMMddHHmmss")
        g_path = frmForm1.g_ekitpath & g_name & ".bmp"

        If selected_annotation IsNot Nothing Then
            ' Any type other than 3 is left alone. The casts below expect a stamp with an image
            ' appearance, and DirectCast throws for any other appearance.
            If selected_annotation.Type = 3 Then
                note = DirectCast(selected_annotation, PDFStampAnnotation)


                Dim appearance As PDFImageAppearance = DirectCast(note.Appearance, PDFImageAppearance)

                ' The appearance image is copied into a new Bitmap and saved as the BMP the tool
                ' edits.
                Dim image1 As Image = New Bitmap(appearance.Image)
                image1.Save(g_path, Drawing.Imaging.ImageFormat.Bmp)
                image1.Dispose()

                Dim l_check_dt As Date
                l_check_dt = IO.File.GetLastWriteTime(g_path)
                p_ExitFlag = False

                Dim edit_Process As Process

                Try
                    edit_Process = Process.Start(frmForm1.g_PaintPath, Chr(34) & g_path & Chr(34))
                    edit_Process.EnableRaisingEvents = True
                    edit_Process.SynchronizingObject = Me
                    AddHandler edit_Process.Exited, AddressOf p_Exited

                    While Not p_ExitFlag
                        Application.DoEvents()
                        Threading.Thread.Sleep(200)
                    End While
                    edit_Process.Close()
                Catch ex As Exception
                    IO.File.Delete(g_path)
                    MsgBox(My.Resources.MSG_ERR_PAINTTOOL, vbOKOnly, frmForm1.oTitle)
                    Exit Sub
                End Try

                If l_check_dt = IO.File.GetLastWriteTime(g_path) Then
                    IO.File.Delete(g_path)
                    Exit Sub
                End If

                ' The PNG sits next to the BMP, with only the extension changed.
                Dim p_path As String = IO.Path.ChangeExtension(g_path, ".png")

                Dim bmp As New Bitmap(g_path)
                ' MakeTransparent turns every pure white pixel transparent, so white areas left by
                ' the tool show the page beneath the stamp.
                bmp.MakeTransparent(Color.White)
                bmp.Save(p_path, Drawing.Imaging.ImageFormat.Png)
                bmp.Dispose()

                IO.File.Delete(g_path)

                PdfPageView1.BeginContentUpdate()

                note.ModifiedDate = Now()
                ' The PNG is read fully into memory and the Bitmap is built from a MemoryStream,
                ' so the file is not held open and can be deleted at the end of the handler.
                appearance.Image = New Bitmap(New MemoryStream(IO.File.ReadAllBytes(p_path)))
                note.Appearance = appearance

                PdfPageView1.EndContentUpdate()
                frmForm1.Document_Change(True, Me)

                ' The stamp message carries fewer fields than the attachment one: author,
                ' rectangle, color, opacity, subject and contents, then file name and page. The
                ' image itself is not sent.
                If Sync_Mode Or frmForm1.ButtonItem_recaction.Checked Then
                    Dim str As String = ""
                    str = Common.setMessageString(str, Common.EncodeBase64(note.Author))
                    str = str & Common.convertRECT2String(note.PDFRectangle)
                    str = Common.setMessageString(str, Common.ColorToHext(note.Color))
                    str = Common.setMessageString(str, CStr(note.Opacity))
                    str = Common.setMessageString(str, Common.EncodeBase64(note.Subject))
                    str = Common.setMessageString(str, Common.EncodeBase64(note.Contents))
                    str = str & PdfFileName & Chr(1)
                    str = str & PdfPageView1.PageNumber
                    If Sync_Mode Then
                        frmForm1.sendBroadcastMessage("annotation-stamp-modify", str)
                    End If
                    If frmForm1.ButtonItem_recaction.Checked Then
                        frmForm1.writeRecData(0, "annotation-stamp-modify," & str & "," & frmForm1.my_room & "," & frmForm1.g_group)
                    End If
                End If

                IO.File.Delete(p_path)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Right-clicking an annotation records it as selected and shows the annotation menu; Preview
    ''' is offered only for file attachments.
    ''' </summary>
    Private Sub PdfPageView1_AnnotationContextMenu(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AnnotationContextMenuEventArgs) Handles PdfPageView1.AnnotationContextMenu
        If e.Annotation IsNot Nothing Then
            selected_annotation = e.Annotation
            PdfPageView1.ContextMenuStrip = ContextMenuStrip1
            If e.Annotation.Type = PDFAnnotationType.PDFFileAttachmentAnnotation Then 'File Attatch
                ToolStripMenuItem_Preview.Visible = True
            Else
                ToolStripMenuItem_Preview.Visible = False
            End If
        End If
    End Sub

#Region "ToolStripMenuItem_TextCopy_Click Event"

    Private Sub ToolStripMenuItem_TextCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_TextCopy.Click

        If selected_text IsNot Nothing Then
            Clipboard.SetDataObject(selected_text.Text)
            frmForm1.LabelItem_Status.Text = My.Resources.STATUS_CLIPBOARD_COPY
        End If

    End Sub

#End Region

#Region "ToolStripMenuItem_Preview_Click"

    ''' <summary>
    ''' Shows the local copy of the selected file attachment. Images open in a dialog sized to the
    ''' picture, PDFs open through the main form's new-document path, and other files open with
    ''' their associated program.
    ''' </summary>
    Private Sub ToolStripMenuItem_Preview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_Preview.Click

        ' The cast expects a file attachment; the annotation context menu handler makes this item
        ' visible only for those.
        sv_FileAttachmentAnnotation = DirectCast(selected_annotation, PDFFileAttachmentAnnotation)
        Dim S_FileName As String = frmForm1.g_screencapturepath & IO.Path.GetFileName(sv_FileAttachmentAnnotation.FileName)

        ' Without a local copy in the screen-capture folder the click does nothing.
        If IO.File.Exists(S_FileName) Then
            If IO.Path.GetExtension(S_FileName).ToLower() = ".jpg" Or
                IO.Path.GetExtension(S_FileName).ToLower() = ".png" Or
                IO.Path.GetExtension(S_FileName).ToLower() = ".gif" Or
                IO.Path.GetExtension(S_FileName).ToLower() = ".bmp" Then
                Dim dialog3 As New Form3
                dialog3.frmForm1 = frmForm1
                dialog3.Screen_NO = frmForm1.getMonitorPostion()
                ' The image is detached from the PictureBox before it is disposed, so the dialog
                ' is never left holding a disposed image.
                Dim c_image As Image = Image.FromFile(S_FileName)
                dialog3.PictureBox1.Image = c_image
                dialog3.PictureBox1.Width = c_image.Width
                dialog3.PictureBox1.Height = c_image.Height

                dialog3.Text = My.Resources.TITLE_FILEATT & " [" & sv_FileAttachmentAnnotation.FileName & "]"
                dialog3.ShowDialog(Me)

                dialog3.PictureBox1.Image = Nothing
                c_image.Dispose()
                dialog3.Dispose()
            ElseIf IO.Path.GetExtension(S_FileName).ToLower() = ".pdf" Then

                ' The main form's file name fields, title and preview_click are set before
                ' ButtonItem_New_Click is called with Nothing arguments.
                frmForm1.g_pdf_filename = S_FileName
                frmForm1.g_filename = S_FileName
                frmForm1.g_title = String.Format(My.Resources.TEXT_FILEATT2, IO.Path.GetFileName(S_FileName))
                frmForm1.preview_click = True

                frmForm1.ButtonItem_New_Click(Nothing, Nothing)

            Else
                Try
                    ' WaitForExit blocks the UI thread until the opened program closes; any
                    ' exception shows the no-preview message.
                    Dim myProcess As Process = Process.Start(S_FileName)
                    myProcess.WaitForExit()
                    myProcess.Close()
                Catch ex As Exception
                    MsgBox(My.Resources.MSG_ERR_NOPREVIEW, vbOKOnly, frmForm1.oTitle)
                End Try
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' CInt rounds the zoom to the nearest whole number, with halves going to even: 137.5 gives
    ''' 138, shown as "138%".
    ''' </summary>
    Private Sub PdfPageView1_ZoomChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PdfPageView1.ZoomChanged
        If frmForm1 Is Nothing Then Exit Sub
        frmForm1.SliderItem_Zoom.Value = CInt(PdfPageView1.Zoom)
        frmForm1.SliderItem_Zoom.Text = frmForm1.SliderItem_Zoom.Value & "%"
    End Sub

    ''' <summary>
    ''' Disabling itself first makes the timer fire once per enabling. It then sends two window
    ''' messages, 513 and then 514, to the page view with wParam 1 and lParam 0.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        Dim MyHandle As IntPtr
        Dim MyValue As String
        MyHandle = PdfPageView1.Handle
        MyValue = CStr(0)
        Common.SendMessage(MyHandle, 513, 1, CInt(MyValue))
        Common.SendMessage(MyHandle, 514, 1, CInt(MyValue))
    End Sub

    Private Sub PdfPageView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PdfPageView1.MouseDown

        ' msg_mousedown enables drag scrolling in MouseMove and is cleared again in MouseUp.
        frmForm1.msg_mousedown = True

        ' The sticky note takes its text in the same edit box as the free text.
        If frmForm1.g_freetextmode Or frmForm1.g_fusenmode Then
            ' The edit box is built and its handlers attached only once. A box still holding text
            ' is first committed through the LostFocus handler with Nothing for e, which creates
            ' the annotation but keeps the box for reuse.
            If txtlbl Is Nothing Then
                txtlbl = New TextBox()
                AddHandler txtlbl.LostFocus, AddressOf TextBox_LostFocus
                AddHandler txtlbl.KeyDown, AddressOf TextBox_KeyDown
            Else
                If txtlbl.Text <> "" Then
                    TextBox_LostFocus(txtlbl, Nothing)
                End If
            End If
            txtlbl.Text = ""
            txtlbl.Visible = True
            txtlbl.Parent = PdfPageView1
            txtlbl.Left = e.X
            txtlbl.Top = e.Y
            ' The size starts at zero; MouseMove and MouseUp set it from the drag.
            txtlbl.Width = 0
            txtlbl.Height = 0
            txtlbl.BorderStyle = BorderStyle.FixedSingle
            txtlbl.Font = New Font(My.Resources.PRINT_FONT, 10.0F, FontStyle.Regular)
            txtlbl.Multiline = True
            ' The box keeps its kind (1 free text, 2 sticky note): the tool may be reset before it is committed.
            txtlbl.Tag = If(frmForm1.g_fusenmode, 2, 1)
            PdfPageView1.Controls.Add(txtlbl)
            lbl_flag = True
        End If

        ' The press point becomes the top-left corner of the picture or video stamp placed on
        ' MouseUp.
        If frmForm1.g_picturemode Or frmForm1.g_videomode Then
            mouse_down_x = e.X
            mouse_down_y = e.Y
        End If


        If frmForm1.g_fusenmode Then
            ' A sticky note also gets a new label on each press, which shows the frame during the
            ' drag; MouseUp disposes it.
            lbl = New Label()
            lbl.Visible = True
            lbl.Parent = PdfPageView1
            lbl.Left = e.X
            lbl.Top = e.Y
            lbl.Width = 0
            lbl.Height = 0
            lbl.BorderStyle = BorderStyle.FixedSingle
            lbl.Font = New Font(My.Resources.PRINT_FONT, 10.0F, FontStyle.Regular)
            lbl.BackColor = Color.Transparent
            PdfPageView1.Controls.Add(lbl)
            lbl_flag = True
        End If

        ' In the hand tool, the press point is the anchor for drag scrolling.
        If PdfPageView1.WorkMode = UserInteractiveWorkMode.HandAnnotation Then
            mouse_down_x = e.X
            mouse_down_y = e.Y
        End If

    End Sub

    Private Sub PdfPageView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PdfPageView1.MouseMove

        If frmForm1.g_freetextmode And lbl_flag And Not txtlbl Is Nothing Then

            ' Width and height run from the box's top-left corner to the pointer, so left 100 and
            ' pointer X 250 give width 150.
            txtlbl.Width = e.X - txtlbl.Left
            txtlbl.Height = e.Y - txtlbl.Top


        End If

        If frmForm1.g_fusenmode And lbl_flag Then

            ' For a sticky note only the label is resized while dragging; the text box takes its
            ' size on MouseUp.
            lbl.Width = e.X - lbl.Left
            lbl.Height = e.Y - lbl.Top

        End If

        '--- mouse move ---
        If frmForm1.msg_mousedown And PdfPageView1.WorkMode = UserInteractiveWorkMode.HandAnnotation Then

            ' Scrolling moves opposite to the drag, and a vertical change of more than 10 px takes
            ' priority over horizontal. A 15 px downward move from scroll position 300 gives 285.
            ' Horizontal moves count double, so 12 px right from 200 gives 176.
            Dim m_x As Integer = e.X
            Dim m_y As Integer = e.Y

            Dim mouse_variation_x As Integer = m_x - mouse_down_x
            Dim mouse_variation_y As Integer = m_y - mouse_down_y

            If mouse_variation_y > 10 Or mouse_variation_y < -10 Then
                Dim pos_y As Integer = GetScrollPos(PdfPageView1.Handle, 1) - mouse_variation_y

                If SetScrollPos(PdfPageView1.Handle, 1, pos_y, True) <> -1 Then
                    ' The new position goes in the high word of wParam (65536 * pos), with the
                    ' scroll code in the low word. The message is posted only when SetScrollPos
                    ' does not return -1.
                    PostMessageA(PdfPageView1.Handle, WM_VSCROLL, SB_THUMBPOSITION + (65536 * pos_y), 0)
                End If
            ElseIf mouse_variation_x > 10 Or mouse_variation_x < -10 Then
                Dim pos_x As Integer = GetScrollPos(PdfPageView1.Handle, 0) - (mouse_variation_x * 2)

                If SetScrollPos(PdfPageView1.Handle, 0, pos_x, True) <> -1 Then
                    PostMessageA(PdfPageView1.Handle, WM_HSCROLL, SB_THUMBPOSITION + (65536 * pos_x), 0)
                End If
            End If

            ' The anchor moves to the current point on every move event, so each step is measured
            ' from the last event, and steps of 10 px or less do not scroll.
            mouse_down_x = e.X
            mouse_down_y = e.Y

        End If

    End Sub

End Class
