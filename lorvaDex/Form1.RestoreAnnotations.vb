Imports System.Math
Imports System.IO
Imports System.Xml
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Actions
Imports O2S.Components.PDFView4NET.Graphics
Imports O2S.Components.PDFView4NET.Graphics.Fonts
Imports O2S.Components.PDFRender4NET
Imports DevComponents.AdvTree
Imports DevComponents.Editors
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Web

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Rebuilds a PDF form's annotations, page notes, attachments and link tree from an XML file.
    ''' It returns False only when it stops early: the document is already open in another window,
    ''' or the user declines or cancels locating the PDF. It first offers to clear annotations
    ''' already on the loaded PDF, then reads the XML once in document order. The telnoNorView_View
    ''' element chooses and loads the PDF and sizes the per-page arrays, and each telnoNorView_Page
    ''' sets the page that nested elements use. Each telnoNorView_Annotation is rebuilt by its Type,
    ''' and stamps, pictures and file attachments are finished by a following data element through
    ''' shared locals.
    ''' </summary>
    Function restoreAnnotation(ByVal newForm As FormDocument, ByVal xml_filename As String, ByVal filename As String) As Boolean
        ' j_page holds the 1-based number from the telnoNorView_Page element being read, and every
        ' per-page index below is j_page - 1; for example page="3" addresses notes arrays and
        ' Pages at index 2.
        Dim j_page As Integer
        ' Counts every telnoNorView_Annotation element, whatever its Type and whether or not it
        ' ends up on a page, and is only written to the closing trace message.
        Dim j_objcnt As Integer

        ' pdf_Attachment, pdf_stamp, s_Attachment and stop_action outlive one pass of the read
        ' loop: an annotation element fills them and a later StampImage, PictureImage or
        ' AttachmentPage element reads them to finish that same annotation.
        Dim pdf_Attachment As PDFFileAttachmentAnnotation = Nothing
        Dim pdf_stamp As PDFStampAnnotation = Nothing
        ' Starts with 8 slots, but StrikeOut and Underline re-create it at the parsed length
        ' before each use.
        Dim g_qu_arr(7) As Double
        Dim a_op() As String
        ' Set only by the blank-page pre-pass; it is the page count used when a missing blank PDF
        ' has to be generated.
        Dim pdf_note_text_cnt As Integer = 0
        Dim s_Attachment As String = ""
        Dim pdf_link As PDFLinkAnnotation
        Dim stop_action As String = ""

        Dim annotation_exits As Boolean = False

        ' Scans the loaded PDF for any annotation that is not a link with an empty Author; the
        ' first one found sets annotation_exits and both loops exit. A page holding only
        ' authorless links therefore counts as having none, while one highlight anywhere is
        ' enough.
        For j As Integer = 0 To newForm.PdfDocument1.PageCount - 1
            If newForm.PdfDocument1.Pages(j).Annotations.Count > 0 Then
                For k As Integer = 0 To newForm.PdfDocument1.Pages(j).Annotations.Count - 1
                    If newForm.PdfDocument1.Pages(j).Annotations.Item(k).Type = PDFAnnotationType.Link Then
                        pdf_link = CType(newForm.PdfDocument1.Pages(j).Annotations.Item(k), PDFLinkAnnotation)
                        ' Continue For here continues the inner k loop, moving on to the page's
                        ' next annotation.
                        If pdf_link.Author = "" Then
                            Continue For
                        End If
                    End If
                    annotation_exits = True
                    Exit For
                Next
                If annotation_exits Then
                    Exit For
                End If
            End If
        Next
        If annotation_exits Then
            ' The dialog result picks one of three paths: Cancel returns True at once with nothing
            ' restored, Yes removes every annotation (authorless links included) before restoring,
            ' and any other result keeps the existing annotations and adds the restored ones
            ' beside them.
            Dim win As New DialogSync
            ' The meeting viewer types only change the dialog's title text; the choices offered
            ' stay the same.
            If g_viewertype = ViewerType.Meeting Or g_viewertype = ViewerType.Meeting_Easy Or g_viewertype = ViewerType.Meeting_SuperEasy Then
                win.Text = My.Resources.TITLE_ACTION_MEETING
            End If
            win.CheckBoxX1.Checked = True
            Dim result As System.Windows.Forms.DialogResult = win.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.Cancel Then
                ' This return comes before the wait cursor is set, so unlike the later early
                ' returns there is no cursor to reset.
                Return True
            End If
            If result = Windows.Forms.DialogResult.Yes Then
                For j As Integer = 0 To newForm.PdfDocument1.PageCount - 1
                    If newForm.PdfDocument1.Pages(j).Annotations.Count > 0 Then
                        ' Removing from the last index down keeps the indexes still to visit
                        ' valid; counting up would skip whichever annotation slides into a freed
                        ' slot. With 3 annotations the calls are RemoveAt(2), RemoveAt(1),
                        ' RemoveAt(0).
                        For k As Integer = newForm.PdfDocument1.Pages(j).Annotations.Count - 1 To 0 Step -1
                            newForm.PdfDocument1.Pages(j).Annotations.RemoveAt(k)
                        Next
                    End If
                Next
            End If
        End If

        ' The wait cursor stays until one of the returns below, each of which resets it to Default
        ' first.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim fontstream1 As FileStream
        Dim reader As XmlTextReader
        Dim FS_pdfImage As FileStream
        Dim pdf_hi As PDFHighlightAnnotation
        Dim pdf_line As PDFLineAnnotation
        Dim PT_start As PDFPoint
        Dim PT_end As PDFPoint
        Dim pdf_rec As PDFRectangleAnnotation
        Dim pdf_text As PDFTextAnnotation
        Dim pdf_freetext As iViewerPDFFreeTextAnnotation
        Dim pdf_freetext2 As PDFFreeTextAnnotation
        Dim pdf_trueType As O2S.Components.PDFView4NET.Graphics.Fonts.TrueTypeFont
        Dim fam_font1 As String

        Dim siz_font1 As Integer

        Dim pdf_strikeout As PDFStrikeOutAnnotation
        Dim pdf_underline As PDFUnderlineAnnotation

        Dim pdf_goto As PDFGoToAction
        Dim pdf_uri As PDFUriAction

        Dim pdf_Ellipse As PDFEllipseAnnotation
        Dim pdf_Ink As PDFInkAnnotation

        Dim pdf_image As PDFImageAppearance

        ' A GC.GetTotalMemory baseline taken at the start of each FreeText element, so the trace
        ' messages report how much memory that element added.
        Dim g_total As Long

        j_objcnt = 0

        ' For blank-page XML files a separate first pass reads every telnoNorView_Page element and
        ' keeps its page attribute; the last one wins, so pages numbered 1, 2, 3 leave
        ' pdf_note_text_cnt at 3, the number of A4 pages generated if the PDF is missing.
        If xml_filename.EndsWith("_whitepage.xml") Or xml_filename.EndsWith("_whiteshare.xml") Then
            Dim reader1 As XmlTextReader
            reader1 = New XmlTextReader(xml_filename)
            ' With no resolver the reader does not fetch external DTDs or entities named in the
            ' file; the main reader below is set the same way.
            reader1.XmlResolver = Nothing
            While (reader1.Read())
                If reader1.NodeType = XmlNodeType.Element Then
                    If reader1.Name = "telnoNorView_Page" Then
                        reader1.ReadAttributeValue()
                        pdf_note_text_cnt = CInt(reader1.GetAttribute("page"))
                    End If
                End If
            End While
            ' Closed before the main reader opens the same file, which therefore starts again from
            ' the top.
            reader1.Close()
        End If

        ' The two trace messages bracket the main pass with millisecond timestamps.
        Trace.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 注釈処理開始 ")
        reader = New XmlTextReader(xml_filename)
        reader.XmlResolver = Nothing
        While (reader.Read())
            ' At a page's end tag every element nested in that page has been handled, so
            ' save_AnnotationInfo records the finished page at index j_page - 1.
            If reader.NodeType = XmlNodeType.EndElement Then
                If reader.Name = "telnoNorView_Page" Then
                    save_AnnotationInfo(j_page - 1, newForm)
                End If
                ' At the View end tag the per-page counts kept in all_annotation_cnt are summed,
                ' e.g. counts 2, 0 and 5 give 7, and the virtual list view is sized to that total.
                If reader.Name = "telnoNorView_View" Then
                    newForm.all_annotation_total = 0
                    For j As Integer = 0 To newForm.PdfDocument1.PageCount - 1
                        newForm.all_annotation_total += newForm.all_annotation_cnt(j)
                    Next
                    newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total
                End If
            End If
            If reader.NodeType = XmlNodeType.Element Then
                If reader.Name = "telnoNorView_View" Then
                    reader.ReadAttributeValue()
                    ' CourseSchID and CourseID go into globals; CourseID also names the fallback
                    ' subfolder used just below.
                    g_courseschid = reader.GetAttribute("CourseSchID")
                    g_courseid = reader.GetAttribute("CourseID")
                    ' When the caller passes a file name, this whole lookup and load is skipped
                    ' and the form keeps whatever document it has; only an empty name lets the
                    ' XML's FileName attribute decide which PDF is used.
                    If filename = "" Then
                        filename = reader.GetAttribute("FileName")
                        g_filename = g_ekitpath & filename
                        ' The course subfolder is chosen when the file is absent from g_ekitpath
                        ' and the folder exists, without checking that the file is inside it; a
                        ' path that is still missing is dealt with further down.
                        If Not File.Exists(g_filename) And Directory.Exists(g_ekitpath & g_courseid) Then
                            g_filename = g_ekitpath & g_courseid & "\" & filename
                        End If
                        ' In course mode g_pdffiles and g_tempfiles are read as parallel lists
                        ' sharing an index: a match for filename at index j in g_pdffiles makes
                        ' g_tempfiles(j) the path to open, and only the first match is used.
                        If g_opencourse Then
                            If g_tempfiles.Count > 0 Then
                                For j As Integer = 0 To g_tempfiles.Count - 1
                                    If g_pdffiles(j) = filename Then
                                        Dim exist_flag As Boolean = False
                                        ' Only child windows named "FormDocument" are compared,
                                        ' using their full FileName against the temp path.
                                        For Each f As Form In Me.MdiChildren
                                            If f.Name = "FormDocument" Then
                                                Dim child As FormDocument = CType(f, FormDocument)
                                                If child.FileName = g_tempfiles(j) Then
                                                    exist_flag = True
                                                    child.Activate()
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                        ' If that temp file is already shown, the existing window
                                        ' is activated, this new form is hidden, and False tells
                                        ' the caller that nothing was restored into it.
                                        If exist_flag Then
                                            newForm.Hide()
                                            reader.Close()
                                            Cursor.Current = System.Windows.Forms.Cursors.Default
                                            Return False
                                        End If
                                        g_filename = CStr(g_tempfiles(j))
                                        Exit For
                                    End If
                                Next
                            End If
                        Else
                            Dim bExist As Boolean = False
                            ' Outside course mode windows are matched by file name alone, so a PDF
                            ' with the same name in another folder also counts as open; for
                            ' example a\x.pdf and b\x.pdf both match "x.pdf".
                            For Each f As FormDocument In Me.MdiChildren
                                If Path.GetFileName(f.FileName) = filename Then
                                    bExist = True
                                    f.Activate()
                                    Exit For
                                End If
                            Next
                            ' Same early exit as in course mode: the open window is activated,
                            ' this form hidden and False returned.
                            If bExist Then
                                newForm.Hide()
                                reader.Close()
                                Cursor.Current = System.Windows.Forms.Cursors.Default
                                Return False
                            End If
                        End If
                        ' A missing PDF is handled in two ways: names ending in _whitepage.pdf or
                        ' _whiteshare.pdf, in any letter case through ToLower, are generated as
                        ' blank documents, and any other name makes the user locate the file.
                        If Not File.Exists(g_filename) Then
                            If g_filename.ToLower.EndsWith("_whitepage.pdf") Or g_filename.ToLower.EndsWith("_whiteshare.pdf") Then
                                Dim newpage As O2S.Components.PDF4NET.PDFPage
                                ' The blank document gets pdf_note_text_cnt A4 pages, each with a
                                ' bold black bookmark whose text is LABEL_PAGE formatted with the
                                ' 1-based page number and which points to page i - 1.
                                Dim pdfDoc As New O2S.Components.PDF4NET.PDFDocument

                                pdfDoc.SerialNumber = "YOUR-PDF4NET-SERIAL-NUMBER"
                                For i As Integer = 1 To pdf_note_text_cnt
                                    newpage = pdfDoc.AddPage
                                    newpage.Size = O2S.Components.PDF4NET.PDFPageSize.A4

                                    Dim pdf_bookmark As O2S.Components.PDF4NET.PDFBookmark
                                    pdf_bookmark = CreateBookmark(String.Format(My.Resources.LABEL_PAGE, i), New O2S.Components.PDF4NET.Graphics.PDFRgbColor(Drawing.Color.Black), PDFBookmarkDisplayStyle.Bold, pdfDoc.Pages(i - 1))
                                    pdfDoc.Bookmarks.Add(pdf_bookmark)

                                Next
                                ' The generated file is saved to g_filename first, so that
                                ' FilePath below opens it from disk like any other PDF.
                                pdfDoc.Save(g_filename)
                                pdfDoc = Nothing
                                newForm.PdfDocument1.FilePath = g_filename
                                ' Must follow the FilePath assignment, because PageCount comes
                                ' from the newly opened document. Each array gets upper bound
                                ' PageCount + 1, so a 3-page document has indexes 0 to 4, two
                                ' beyond the last page index. ReDim without Preserve drops what
                                ' the form held before; all_annotation has annotation_max_table as
                                ' its second bound, and bookmark_info always gets 1001 slots.
                                ReDim newForm.notes_text(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.notes_creationDate(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.notes_modifiedDate(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.page_Rotation(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.all_annotation(newForm.PdfDocument1.PageCount + 1, annotation_max_table)
                                ReDim newForm.all_annotation_cnt(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.bookmark_info(1000)
                            Else
                                ' Answering No returns False without opening any PDF; Yes goes on
                                ' to a file dialog seeded with the name from the XML.
                                If MessageBox.Show(String.Format(My.Resources.MSG_PDFNOTFOUND, filename), oTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                    reader.Close()
                                    Cursor.Current = System.Windows.Forms.Cursors.Default
                                    Return False
                                End If
                                OpenFileDialog1.FileName = filename
                                OpenFileDialog1.Title = My.Resources.OPENDIALOG2
                                OpenFileDialog1.Filter = My.Resources.OPENDIALOG2_FILLTER
                                ' Cancelling the dialog also returns False.
                                If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
                                    reader.Close()
                                    Cursor.Current = System.Windows.Forms.Cursors.Default
                                    Return False
                                End If
                                ' The g_tempfiles entry that held the old path is replaced by the
                                ' chosen one, so later lookups through that entry find the
                                ' relocated file; only the first equal entry changes.
                                For j As Integer = 0 To g_tempfiles.Count - 1
                                    If g_tempfiles.Item(j).Equals(g_filename) Then
                                        g_tempfiles.Item(j) = OpenFileDialog1.FileName
                                        Exit For
                                    End If
                                Next
                                g_filename = OpenFileDialog1.FileName
                                newForm.PdfDocument1.FilePath = OpenFileDialog1.FileName
                                ' Same array sizing as for a generated blank document, now from
                                ' the page count of the file the user picked.
                                ReDim newForm.notes_text(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.notes_creationDate(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.notes_modifiedDate(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.page_Rotation(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.all_annotation(newForm.PdfDocument1.PageCount + 1, annotation_max_table)
                                ReDim newForm.all_annotation_cnt(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.bookmark_info(1000)
                            End If
                        Else
                            ' An existing file is only opened when the form has no document yet; a
                            ' form that already has a FilePath keeps its document and its per-page
                            ' arrays untouched.
                            If newForm.PdfDocument1.FilePath Is Nothing OrElse newForm.PdfDocument1.FilePath = "" Then
                                newForm.PdfDocument1.FilePath = g_filename
                                ReDim newForm.notes_text(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.notes_creationDate(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.notes_modifiedDate(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.page_Rotation(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.all_annotation(newForm.PdfDocument1.PageCount + 1, annotation_max_table)
                                ReDim newForm.all_annotation_cnt(newForm.PdfDocument1.PageCount + 1)
                                ReDim newForm.bookmark_info(1000)
                            End If
                        End If
                    End If

                    ' A non-empty By attribute replaces the global user name, and a missing one
                    ' leaves it alone: GetAttribute returns Nothing for an absent attribute, and
                    ' VB compares Nothing as equal to "".
                    newForm.Text = reader.GetAttribute("Title")
                    If reader.GetAttribute("By") <> "" Then
                        g_username = reader.GetAttribute("By")
                    End If

                    ' A PageCount that differs from the loaded PDF only produces a warning;
                    ' restoring carries on regardless.
                    If reader.GetAttribute("PageCount") <> "" Then
                        If newForm.PdfDocument1.PageCount <> CInt(reader.GetAttribute("PageCount")) Then
                            MessageBox.Show(My.Resources.MSG_ERR_NOTCOMPATIBLE, oTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
                If reader.Name = "telnoNorView_Page" Then
                    reader.ReadAttributeValue()
                    ' Every element nested in this page uses this number until the next
                    ' telnoNorView_Page element changes it.
                    j_page = CInt(reader.GetAttribute("page"))
                End If
                If reader.Name = "telnoNorView_Notes" Then
                    reader.ReadAttributeValue() 'Read the attributes.
                    ' Notes dates are stored as the strings found in the file, without being
                    ' parsed.
                    If reader.GetAttribute("CreationDate") <> "" Then
                        newForm.notes_creationDate(j_page - 1) = reader.GetAttribute("CreationDate")
                    End If
                    If reader.GetAttribute("ModifiedDate") <> "" Then
                        newForm.notes_modifiedDate(j_page - 1) = reader.GetAttribute("ModifiedDate")
                    End If
                    ' The element's text becomes the page's notes; only page 1 is shown in the
                    ' text box at once, and the others wait in notes_text for the refresh at the
                    ' end.
                    newForm.notes_text(j_page - 1) = reader.ReadString()
                    If j_page = 1 Then newForm.RichTextBox1.Text = newForm.notes_text(j_page - 1)
                End If

                If reader.Name = "telnoNorView_Attachment" Then
                    reader.ReadAttributeValue() 'Read the attributes.
                    Dim newAttachment As PDFFileAttachment = New PDFFileAttachment()
                    ' Only the file-name part of FileName is used, so any folder stored in the XML
                    ' is dropped before writing under g_screencapturepath.
                    Dim s_file_name As String = reader.GetAttribute("FileName")
                    newAttachment.Description = reader.GetAttribute("Description")
                    newAttachment.CreationDate = CDate(reader.GetAttribute("CreationDate"))
                    newAttachment.ModDate = CDate(reader.GetAttribute("ModifiedDate"))
                    ' The element body is base64; the decoded bytes go to disk, where
                    ' FileMode.Create overwrites an older copy, and also become the attachment's
                    ' Data.
                    Dim ba As Byte() = Convert.FromBase64String(reader.ReadString())
                    Dim fs As New FileStream(g_screencapturepath & Path.GetFileName(s_file_name), FileMode.Create, FileAccess.Write)
                    Dim bw As New BinaryWriter(fs)
                    bw.Write(ba, 0, ba.Length)
                    bw.Close()
                    newAttachment.Data = ba
                    newAttachment.FileName = Path.GetFileName(s_file_name)
                    newForm.PdfDocument1.FileAttachments.Add(newAttachment)
                End If
                If reader.Name = "telnoNorView_Annotation" Then
                    ' Counted before the Type is checked, so elements with an unknown Type are
                    ' counted but otherwise ignored.
                    j_objcnt = j_objcnt + 1
                    ' Types are compared exactly, letter case included. Each branch builds the
                    ' annotation from attributes, takes Contents from the element text, records
                    ' the ID in ha_annotation_indexid as both key and value, and adds the
                    ' annotation to page j_page - 1, except where noted.
                    If reader.GetAttribute("Type") = "Highlight" Then
                        reader.ReadAttributeValue()

                        pdf_hi = New PDFHighlightAnnotation
                        pdf_hi.Author = reader.GetAttribute("Author")
                        ' An empty or missing Color leaves the annotation's default color in
                        ' place; every Color, InteriorColor, TextColor and BorderColor check below
                        ' works the same way.
                        If reader.GetAttribute("Color") <> "" Then
                            pdf_hi.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If
                        pdf_hi.CreationDate = CDate(reader.GetAttribute("CreationDate"))
                        ' CType turns the attribute text into the enum through its numeric value,
                        ' so Flags, Rotation, Icon and State must be stored as numbers, not member
                        ' names.
                        pdf_hi.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_hi.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_hi.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        ' QuadPoints is a comma-separated list, e.g. "10,700,90,700,10,690,90,690"
                        ' becomes an 8-element array; the array is sized from the split, so any
                        ' count is accepted here.
                        Dim s_word As String = reader.GetAttribute("QuadPoints")
                        a_op = s_word.Split(","c)
                        Dim hi_qu_arr(a_op.Length - 1) As Double

                        For j As Integer = 0 To a_op.Length - 1
                            hi_qu_arr(j) = CDbl(a_op(j))
                        Next
                        pdf_hi.QuadPoints = hi_qu_arr
                        pdf_hi.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_hi.Subject = reader.GetAttribute("Subject")
                        ' convertXMLRECT is handed the reader itself, so it has to run while the
                        ' reader is still on this element.
                        pdf_hi.PDFRectangle = convertXMLRECT(reader)
                        pdf_hi.Contents = reader.ReadString()
                        newForm.ha_annotation_indexid.Add(pdf_hi.ID, pdf_hi.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_hi)

                    ElseIf reader.GetAttribute("Type") = "Line" Then
                        reader.ReadAttributeValue()

                        pdf_line = New PDFLineAnnotation
                        pdf_line.Author = reader.GetAttribute("Author")

                        pdf_line.BeginLineStyle = setLineEndingStyle(reader.GetAttribute("BeginLineStyle"))
                        ' Line puts Border into LineWidth, while Rectangle and Ellipse put it into
                        ' BorderWidth and Ink into InkWidth.
                        pdf_line.LineWidth = CDbl(reader.GetAttribute("Border"))
                        If reader.GetAttribute("Color") <> "" Then
                            pdf_line.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If
                        pdf_line.CreationDate = CDate(reader.GetAttribute("CreationDate"))

                        pdf_line.EndLineStyle = setLineEndingStyle(reader.GetAttribute("EndLineStyle"))
                        pdf_line.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        If reader.GetAttribute("InteriorColor") <> "" Then
                            pdf_line.InteriorColor = ColorToRGB(reader.GetAttribute("InteriorColor"))
                        End If
                        pdf_line.PDFRectangle = convertXMLRECT(reader)
                        pdf_line.LineDirection = setLineDirection(reader.GetAttribute("LineDirection"))

                        pdf_line.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_line.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        pdf_line.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)

                        pdf_line.Subject = reader.GetAttribute("Subject")
                        PT_start = New PDFPoint()
                        PT_end = New PDFPoint()
                        ' End points are set only when StartPointX is present, and the other three
                        ' coordinates are then read without their own check; otherwise the line
                        ' keeps the points it was created with.
                        If reader.GetAttribute("StartPointX") <> "" Then
                            PT_start.X = CDbl(reader.GetAttribute("StartPointX"))
                            PT_start.Y = CDbl(reader.GetAttribute("StartPointY"))
                            PT_end.X = CDbl(reader.GetAttribute("EndPointX"))
                            PT_end.Y = CDbl(reader.GetAttribute("EndPointY"))
                            pdf_line.SetLinePoints(PT_start, PT_end)
                        End If

                        pdf_line.Contents = reader.ReadString()
                        newForm.ha_annotation_indexid.Add(pdf_line.ID, pdf_line.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_line)

                    ElseIf reader.GetAttribute("Type") = "Rectangle" Then
                        reader.ReadAttributeValue()

                        pdf_rec = New PDFRectangleAnnotation
                        pdf_rec.Author = reader.GetAttribute("Author")

                        pdf_rec.BorderWidth = CDbl(reader.GetAttribute("Border"))
                        If reader.GetAttribute("Color") <> "" Then
                            pdf_rec.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If
                        pdf_rec.CreationDate = CDate(reader.GetAttribute("CreationDate"))
                        pdf_rec.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        If reader.GetAttribute("InteriorColor") <> "" Then
                            CType(pdf_rec, PDFSCAnnotation).InteriorColor = ColorToRGB(reader.GetAttribute("InteriorColor"))
                        End If
                        pdf_rec.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_rec.Opacity = CDbl(reader.GetAttribute("Opacity"))

                        pdf_rec.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_rec.Subject = reader.GetAttribute("Subject")
                        CType(pdf_rec, PDFSCAnnotation).PDFRectangle = convertXMLRECT(reader)

                        pdf_rec.Contents = reader.ReadString()
                        newForm.ha_annotation_indexid.Add(pdf_rec.ID, pdf_rec.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_rec)

                    ElseIf reader.GetAttribute("Type") = "Text" Then
                        Dim newIcon As PDFTextAnnotationIcon

                        reader.ReadAttributeValue()
                        pdf_text = New PDFTextAnnotation
                        pdf_text.Author = reader.GetAttribute("Author")
                        If reader.GetAttribute("Color") <> "" Then
                            pdf_text.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If
                        pdf_text.CreationDate = CDate(reader.GetAttribute("CreationDate"))
                        pdf_text.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_text.IconName = reader.GetAttribute("IconName")
                        ' Icon is taken from the numeric Icon attribute and IconName from its own
                        ' attribute; both are kept on the annotation.
                        newIcon = CType(reader.GetAttribute("Icon"), PDFTextAnnotationIcon)
                        pdf_text.Icon = newIcon
                        pdf_text.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_text.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        pdf_text.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_text.State = CType(reader.GetAttribute("State"), PDFTextAnnotationState)
                        pdf_text.Subject = reader.GetAttribute("Subject")

                        pdf_text.PDFRectangle = convertXMLRECT(reader)
                        pdf_text.Contents = reader.ReadString()
                        newForm.ha_annotation_indexid.Add(pdf_text.ID, pdf_text.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_text)

                    ElseIf reader.GetAttribute("Type") = "FreeText" Then
                        ' FreeText never reaches the page as a free-text annotation: its
                        ' attributes are read into an iViewerPDFFreeTextAnnotation, rendered to a
                        ' bitmap, and that bitmap becomes the image of a Custom stamp, which is
                        ' what the page receives.
                        g_total = GC.GetTotalMemory(False)
                        reader.ReadAttributeValue()
                        pdf_freetext = New iViewerPDFFreeTextAnnotation
                        ' The FreeText trace messages report memory growth since g_total at each
                        ' stage, using GetTotalMemory(False) so no collection is forced while
                        ' measuring.
                        Trace.WriteLine("FreeText0 memory=" + CStr(GC.GetTotalMemory(False) - g_total) + " total=" + CStr(GC.GetTotalMemory(False)))
                        pdf_freetext.Author = reader.GetAttribute("Author")
                        If reader.GetAttribute("Color") <> "" Then
                            pdf_freetext.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If
                        pdf_freetext.CreationDate = CDate(reader.GetAttribute("CreationDate"))

                        pdf_freetext.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_freetext.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))

                        pdf_freetext.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_freetext.Subject = reader.GetAttribute("Subject")
                        If reader.GetAttribute("TextColor") <> "" Then
                            pdf_freetext.TextColor = ColorToRGB(reader.GetAttribute("TextColor"))
                        End If

                        ' Without FontName or FontSize the text is drawn in the PRINT_FONT
                        ' resource at size 10.
                        fam_font1 = My.Resources.PRINT_FONT
                        siz_font1 = 10
                        If reader.GetAttribute("FontName") <> "" Then
                            fam_font1 = reader.GetAttribute("FontName")
                        End If
                        If reader.GetAttribute("FontSize") <> "" Then
                            siz_font1 = CInt(reader.GetAttribute("FontSize"))
                        End If
                        ' A missing Border means width 0, which skips the outline below and starts
                        ' the text at (0, 0).
                        If reader.GetAttribute("Border") <> "" Then
                            pdf_freetext.BorderWidth = CInt(reader.GetAttribute("Border"))
                        Else
                            pdf_freetext.BorderWidth = 0
                        End If

                        If reader.GetAttribute("BorderStyle") <> "" Then
                            pdf_freetext.BorderStyle = CType(reader.GetAttribute("BorderStyle"), PDFBorderStyle)
                        End If
                        If reader.GetAttribute("BorderColor") <> "" Then
                            pdf_freetext.BorderColor = ColorToRGB(reader.GetAttribute("BorderColor"))
                        End If

                        pdf_freetext.PDFRectangle = convertXMLRECT(reader)
                        pdf_freetext.Contents = reader.ReadString()
                        Trace.WriteLine("FreeText1 memory=" + CStr(GC.GetTotalMemory(False) - g_total) + " total=" + CStr(GC.GetTotalMemory(False)))
                        ' The stamp copies author, dates, flags, subject, contents, rotation and
                        ' rectangle from the free-text object; its Opacity is fixed at 1.0, since
                        ' no Opacity is read for FreeText.
                        pdf_stamp = New PDFStampAnnotation

                        pdf_stamp.Author = pdf_freetext.Author
                        pdf_stamp.CreationDate = pdf_freetext.CreationDate

                        pdf_stamp.Icon = PDFStampAnnotationIcon.Custom
                        pdf_stamp.ModifiedDate = pdf_freetext.ModifiedDate
                        pdf_stamp.Flags = pdf_freetext.Flags
                        pdf_stamp.Opacity = 1.0
                        pdf_stamp.Subject = pdf_freetext.Subject
                        pdf_stamp.Contents = pdf_freetext.Contents
                        pdf_stamp.Rotation = pdf_freetext.Rotation
                        pdf_stamp.PDFRectangle = pdf_freetext.PDFRectangle

                        Dim gra_image As System.Drawing.Graphics
                        Dim img_back As Image
                        Dim bmp_height As Integer
                        Dim bmp_width As Integer

                        ' Bitmap pixels are the rectangle size divided by 0.7, e.g. a 140 by 70
                        ' rectangle gives 200 by 100. For any rotation other than none or the
                        ' literal 180, width and height swap, so the same rectangle gives 100 by
                        ' 200.
                        If pdf_stamp.Rotation = PDFRotationMode.None Or pdf_stamp.Rotation = 180 Then
                            bmp_width = CInt(pdf_stamp.PDFRectangle.Width / 0.7)
                            bmp_height = CInt(pdf_stamp.PDFRectangle.Height / 0.7)
                        Else
                            bmp_height = CInt(pdf_stamp.PDFRectangle.Width / 0.7)
                            bmp_width = CInt(pdf_stamp.PDFRectangle.Height / 0.7)
                        End If

                        pdf_image = New PDFImageAppearance
                        img_back = New Bitmap(bmp_width, bmp_height)
                        gra_image = System.Drawing.Graphics.FromImage(img_back)
                        ' The text brush comes from TextColor, the background fill from Color, and
                        ' the outline from BorderColor or else black.
                        Dim text_brush As New SolidBrush(convertPDFRgbColorToColor(pdf_freetext.TextColor))

                        ' Text starts BorderWidth pixels in from the top-left, inside the outline.
                        ' The Point overload of DrawString does not wrap, so long lines are cut
                        ' off at the bitmap edge and only embedded line breaks start new lines.
                        Dim text_point As New Point
                        text_point.X = CInt(pdf_freetext.BorderWidth)
                        text_point.Y = CInt(pdf_freetext.BorderWidth)

                        ' Without a Color the background stays as the new bitmap's transparent
                        ' pixels.
                        If pdf_freetext.Color IsNot Nothing Then
                            Dim backbrush As New SolidBrush(convertPDFRgbColorToColor(CType(pdf_freetext.Color, PDFRgbColor)))
                            gra_image.FillRectangle(backbrush, 0, 0, bmp_width, bmp_height)
                            backbrush.Dispose()
                        End If
                        Dim font_stamp1 As New Font(fam_font1, siz_font1, FontStyle.Regular)
                        gra_image.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                        gra_image.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                        gra_image.DrawString(pdf_freetext.Contents, font_stamp1, text_brush, text_point)
                        text_brush.Dispose()

                        ' The outline is inset by the border width on every side: a 200 by 100
                        ' bitmap with border 2 is outlined at (2, 2) with size 196 by 96.
                        If CInt(pdf_freetext.BorderWidth) > 0 Then
                            Dim PenColor1 As System.Drawing.Color = Drawing.Color.Black
                            If pdf_freetext.BorderColor IsNot Nothing Then
                                PenColor1 = convertPDFRgbColorToColor(CType(pdf_freetext.BorderColor, PDFRgbColor))
                            End If
                            Dim MyPen As New Pen(PenColor1, CInt(pdf_freetext.BorderWidth))
                            gra_image.DrawRectangle(MyPen, CInt(pdf_freetext.BorderWidth), CInt(pdf_freetext.BorderWidth), bmp_width - (CInt(pdf_freetext.BorderWidth) * 2), bmp_height - (CInt(pdf_freetext.BorderWidth) * 2))
                            MyPen.Dispose()
                        End If
                        ' The bitmap becomes the stamp's image appearance, and IconName "FreeText"
                        ' is what distinguishes these stamps from the other stamp types.
                        pdf_image.Image = CType(img_back, Drawing.Bitmap)
                        pdf_stamp.Appearance = pdf_image
                        pdf_stamp.IconName = "FreeText"
                        Trace.WriteLine("FreeText2 memory=" + CStr(GC.GetTotalMemory(False) - g_total) + " total=" + CStr(GC.GetTotalMemory(False)))

                        newForm.ha_annotation_indexid.Add(pdf_stamp.ID, pdf_stamp.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_stamp)
                        Trace.WriteLine("FreeText3 memory=" + CStr(GC.GetTotalMemory(False) - g_total) + " total=" + CStr(GC.GetTotalMemory(False)))

                        ' Keyed by the stamp's ID, ha_annotation keeps the free-text object, while
                        ' ha_fontname and ha_fontsize keep the font name and the size as a string,
                        ' so the text settings survive though only the stamp is on the page. For
                        ' Video and Picture stamps ha_annotation holds file paths, so its values
                        ' are of mixed types.
                        newForm.ha_annotation.Add(pdf_stamp.ID, pdf_freetext)
                        newForm.ha_fontname.Add(pdf_stamp.ID, fam_font1)
                        newForm.ha_fontsize.Add(pdf_stamp.ID, CStr(siz_font1))

                        ' The GDI font, graphics and bitmap are disposed once the stamp is on the
                        ' page and stored, and GC.Collect runs before the last memory trace
                        ' message.
                        font_stamp1.Dispose()
                        font_stamp1 = Nothing
                        gra_image.Dispose()
                        gra_image = Nothing
                        img_back.Dispose()
                        img_back = Nothing
                        pdf_image = Nothing

                        GC.Collect()
                        Trace.WriteLine("FreeText memory=" + CStr(GC.GetTotalMemory(False) - g_total) + " total=" + CStr(GC.GetTotalMemory(False)))
                    ElseIf reader.GetAttribute("Type") = "FreeTextx" Then
                        reader.ReadAttributeValue()

                        ' Unlike FreeText, FreeTextx becomes a real PDFFreeTextAnnotation whose
                        ' font is a TrueTypeFont built from a GDI font of the given name and size.
                        pdf_freetext2 = New PDFFreeTextAnnotation
                        pdf_freetext2.Author = reader.GetAttribute("Author")

                        If reader.GetAttribute("Color") <> "" Then
                            pdf_freetext2.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If

                        pdf_freetext2.CreationDate = CDate(reader.GetAttribute("CreationDate"))

                        pdf_freetext2.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_freetext2.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))

                        pdf_freetext2.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_freetext2.Subject = reader.GetAttribute("Subject")
                        If reader.GetAttribute("TextColor") <> "" Then
                            pdf_freetext2.TextColor = ColorToRGB(reader.GetAttribute("TextColor"))
                        End If

                        fam_font1 = My.Resources.PRINT_FONT
                        siz_font1 = 10
                        If reader.GetAttribute("FontName") <> "" Then
                            fam_font1 = reader.GetAttribute("FontName")
                        End If
                        If reader.GetAttribute("FontSize") <> "" Then
                            siz_font1 = CInt(reader.GetAttribute("FontSize"))
                        End If

                        If reader.GetAttribute("Border") <> "" Then
                            pdf_freetext2.BorderWidth = CInt(reader.GetAttribute("Border"))
                        Else
                            pdf_freetext2.BorderWidth = 0
                        End If
                        If reader.GetAttribute("BorderStyle") <> "" Then
                            pdf_freetext2.BorderStyle = CType(reader.GetAttribute("BorderStyle"), PDFBorderStyle)
                        End If
                        If reader.GetAttribute("BorderColor") <> "" Then
                            pdf_freetext2.BorderColor = ColorToRGB(reader.GetAttribute("BorderColor"))
                        End If

                        pdf_freetext2.PDFRectangle = convertXMLRECT(reader)
                        pdf_freetext2.Contents = reader.ReadString()
                        Dim pdf_font1 As New Font(fam_font1, siz_font1, FontStyle.Regular)
                        pdf_trueType = New O2S.Components.PDFView4NET.Graphics.Fonts.TrueTypeFont(pdf_font1, False, True)

                        pdf_freetext2.Font = pdf_trueType
                        newForm.ha_annotation_indexid.Add(pdf_freetext2.ID, pdf_freetext2.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_freetext2)
                        ' save_AnnotationInfo runs for this page as soon as the annotation is
                        ' added, on top of the run at the page's end tag.
                        save_AnnotationInfo(j_page - 1, newForm)

                        ' The same TrueTypeFont is assigned a second time, bracketed by the page
                        ' view's BeginContentUpdate and EndContentUpdate.
                        newForm.PdfPageView1.BeginContentUpdate()
                        pdf_freetext2.Font = pdf_trueType
                        newForm.PdfPageView1.EndContentUpdate()
                    ElseIf reader.GetAttribute("Type") = "Stamp" Then
                        ' change_flag records that the stamp received one of the three built-in
                        ' images.
                        Dim change_flag As Boolean = False
                        reader.ReadAttributeValue()
                        pdf_stamp = New PDFStampAnnotation
                        pdf_stamp.Author = reader.GetAttribute("Author")

                        If reader.GetAttribute("Color") <> "" Then
                            pdf_stamp.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If

                        pdf_stamp.CreationDate = CDate(reader.GetAttribute("CreationDate"))

                        pdf_stamp.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_stamp.Icon = CType(reader.GetAttribute("Icon"), PDFStampAnnotationIcon)
                        pdf_stamp.IconName = reader.GetAttribute("IconName")
                        ' stop_action keeps the name and s_Attachment its file-name part, so a
                        ' following telnoNorView_StampImage can write the image under that name
                        ' and restore IconName afterwards.
                        stop_action = pdf_stamp.IconName
                        s_Attachment = Path.GetFileName(pdf_stamp.IconName)
                        ' The three built-in stamp names take their image from the small image of
                        ' the matching ribbon button and are switched to a Custom icon; IconName
                        ' is set again after Icon, so the stamp still carries the name read from
                        ' the file.
                        If pdf_stamp.IconName = "telnoNorStamp1" Then
                            pdf_stamp.Appearance = New PDFImageAppearance(CType(ButtonItem_custom1.ImageSmall, Bitmap))
                            pdf_stamp.Icon = PDFStampAnnotationIcon.Custom
                            pdf_stamp.IconName = reader.GetAttribute("IconName")
                            change_flag = True
                        ElseIf pdf_stamp.IconName = "telnoNorStamp2" Then
                            pdf_stamp.Appearance = New PDFImageAppearance(CType(ButtonItem_custom2.ImageSmall, Bitmap))
                            pdf_stamp.Icon = PDFStampAnnotationIcon.Custom
                            pdf_stamp.IconName = reader.GetAttribute("IconName")
                            change_flag = True
                        ElseIf pdf_stamp.IconName = "telnoNorStamp3" Then
                            pdf_stamp.Appearance = New PDFImageAppearance(CType(ButtonItem_custom3.ImageSmall, Bitmap))
                            pdf_stamp.Icon = PDFStampAnnotationIcon.Custom
                            pdf_stamp.IconName = reader.GetAttribute("IconName")
                            change_flag = True
                        End If

                        pdf_stamp.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_stamp.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        pdf_stamp.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_stamp.Subject = reader.GetAttribute("Subject")
                        pdf_stamp.PDFRectangle = convertXMLRECT(reader)
                        pdf_stamp.Contents = reader.ReadString()
                        ' Read from the stamp: ReadString has moved the reader past its attributes.
                        If CInt(pdf_stamp.Icon) <> 14 Or change_flag Then
                            newForm.ha_annotation_indexid.Add(pdf_stamp.ID, pdf_stamp.ID)
                            newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_stamp)
                        End If
                    ElseIf reader.GetAttribute("Type") = "Picture" Then
                        ' Picture stamps are never added here; the following
                        ' telnoNorView_PictureImage element supplies the image and adds them.
                        ' s_Attachment comes from the FileName attribute, not from IconName as it
                        ' does for Stamp.
                        Dim change_flag As Boolean = False
                        reader.ReadAttributeValue()
                        pdf_stamp = New PDFStampAnnotation
                        pdf_stamp.Author = reader.GetAttribute("Author")

                        If reader.GetAttribute("Color") <> "" Then
                            pdf_stamp.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If

                        pdf_stamp.CreationDate = CDate(reader.GetAttribute("CreationDate"))

                        pdf_stamp.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_stamp.Icon = CType(reader.GetAttribute("Icon"), PDFStampAnnotationIcon)
                        pdf_stamp.IconName = reader.GetAttribute("IconName")
                        stop_action = pdf_stamp.IconName
                        s_Attachment = Path.GetFileName(reader.GetAttribute("FileName"))

                        pdf_stamp.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_stamp.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        pdf_stamp.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_stamp.Subject = reader.GetAttribute("Subject")
                        pdf_stamp.PDFRectangle = convertXMLRECT(reader)
                        pdf_stamp.Contents = reader.ReadString()
                    ElseIf reader.GetAttribute("Type") = "Video" Then
                        ' Video stamps are added at once with the videoblack resource image as
                        ' their appearance.
                        Dim change_flag As Boolean = False
                        reader.ReadAttributeValue()
                        pdf_stamp = New PDFStampAnnotation
                        Dim imgVideo As PDFImageAppearance
                        imgVideo = New PDFImageAppearance()
                        imgVideo.Image = CType(My.Resources.videoblack, Bitmap)
                        pdf_stamp.Appearance = imgVideo
                        pdf_stamp.Author = reader.GetAttribute("Author")

                        If reader.GetAttribute("Color") <> "" Then
                            pdf_stamp.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If

                        pdf_stamp.CreationDate = CDate(reader.GetAttribute("CreationDate"))

                        pdf_stamp.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_stamp.Icon = CType(reader.GetAttribute("Icon"), PDFStampAnnotationIcon)
                        pdf_stamp.IconName = reader.GetAttribute("IconName")
                        stop_action = pdf_stamp.IconName
                        s_Attachment = Path.GetFileName(reader.GetAttribute("FileName"))

                        pdf_stamp.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_stamp.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        pdf_stamp.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_stamp.Subject = reader.GetAttribute("Subject")
                        pdf_stamp.PDFRectangle = convertXMLRECT(reader)
                        pdf_stamp.Contents = reader.ReadString()
                        newForm.ha_annotation_indexid.Add(pdf_stamp.ID, pdf_stamp.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_stamp)
                        ' ha_annotation maps the stamp ID to g_screencapturepath plus the
                        ' file-name part of the FileName attribute.
                        newForm.ha_annotation.Add(pdf_stamp.ID, g_screencapturepath & s_Attachment)
                    ElseIf reader.GetAttribute("Type") = "StrikeOut" Then
                        reader.ReadAttributeValue()

                        pdf_strikeout = New PDFStrikeOutAnnotation
                        pdf_strikeout.Author = reader.GetAttribute("Author")
                        If reader.GetAttribute("Color") <> "" Then
                            pdf_strikeout.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If
                        pdf_strikeout.CreationDate = CDate(reader.GetAttribute("CreationDate"))
                        pdf_strikeout.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_strikeout.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_strikeout.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        Dim s_word As String = reader.GetAttribute("QuadPoints")
                        a_op = s_word.Split(","c)
                        ' ReDim makes g_qu_arr a new array each time, so the array given to an
                        ' earlier StrikeOut or Underline is not the one refilled for the next.
                        ReDim g_qu_arr(a_op.Length - 1)

                        For j As Integer = 0 To a_op.Length - 1
                            g_qu_arr(j) = CDbl(a_op(j))
                        Next
                        pdf_strikeout.QuadPoints = g_qu_arr
                        pdf_strikeout.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)

                        pdf_strikeout.Subject = reader.GetAttribute("Subject")

                        pdf_strikeout.PDFRectangle = convertXMLRECT(reader)
                        pdf_strikeout.Contents = reader.ReadString()
                        newForm.ha_annotation_indexid.Add(pdf_strikeout.ID, pdf_strikeout.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_strikeout)
                    ElseIf reader.GetAttribute("Type") = "Underline" Then
                        reader.ReadAttributeValue()

                        pdf_underline = New PDFUnderlineAnnotation
                        pdf_underline.Author = reader.GetAttribute("Author")

                        If reader.GetAttribute("Color") <> "" Then
                            pdf_underline.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If

                        pdf_underline.CreationDate = CDate(reader.GetAttribute("CreationDate"))
                        pdf_underline.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_underline.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_underline.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        Dim s_word As String = reader.GetAttribute("QuadPoints")
                        a_op = s_word.Split(","c)
                        ReDim g_qu_arr(a_op.Length - 1)

                        For j As Integer = 0 To a_op.Length - 1
                            g_qu_arr(j) = CDbl(a_op(j))
                        Next
                        pdf_underline.QuadPoints = g_qu_arr
                        pdf_underline.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_underline.Subject = reader.GetAttribute("Subject")

                        pdf_underline.PDFRectangle = convertXMLRECT(reader)
                        pdf_underline.Contents = reader.ReadString()
                        newForm.ha_annotation_indexid.Add(pdf_underline.ID, pdf_underline.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_underline)
                    ElseIf reader.GetAttribute("Type") = "Link" Then
                        reader.ReadAttributeValue()
                        pdf_link = New PDFLinkAnnotation
                        ' Action_Type "1" makes a go-to action to the 1-based page Action_Page,
                        ' e.g. 5 targets Pages(4), and "3" makes a URI action; these are the only
                        ' action kinds built.
                        If reader.GetAttribute("Action_Type") = "1" Then
                            pdf_goto = New PDFGoToAction
                            pdf_goto.Destination = New PDFPageDestination
                            Dim goto_page As Integer = CInt(reader.GetAttribute("Action_Page")) - 1
                            pdf_goto.Destination.Page = newForm.PdfDocument1.Pages(goto_page)
                            pdf_link.Action = pdf_goto
                        End If
                        If reader.GetAttribute("Action_Type") = "3" Then
                            pdf_link.Action = New PDFUriAction(reader.GetAttribute("Action_URI"))
                        End If

                        pdf_link.Author = reader.GetAttribute("Author")
                        ' A Border of zero or less leaves the default border width; CDec is used
                        ' only for this comparison.
                        If CDec(reader.GetAttribute("Border")) > 0 Then
                            pdf_link.BorderWidth = CDbl(reader.GetAttribute("Border"))
                        End If

                        If reader.GetAttribute("Color") <> "" Then
                            pdf_link.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If

                        pdf_link.CreationDate = CDate(reader.GetAttribute("CreationDate"))
                        pdf_link.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_link.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_link.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)

                        pdf_link.PDFRectangle = convertXMLRECT(reader)
                        pdf_link.Contents = reader.ReadString()
                        newForm.ha_annotation_indexid.Add(pdf_link.ID, pdf_link.ID)

                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_link)
                        ' The link tree's top-level nodes stand for pages, tagged with 0-based
                        ' page indexes in ascending order. The link goes under the first node
                        ' whose tag equals this page, or under a new page node inserted before the
                        ' first node with a greater tag, which keeps the order. Example: with
                        ' nodes tagged 0 and 3, a link on page 3 (index 2) inserts a new page node
                        ' at position 1.
                        Dim link_added As Boolean = False
                        For i As Integer = 0 To newForm.AdvTree2.Nodes.Count - 1
                            If newForm.AdvTree2.Nodes(i).Level = 0 Then
                                If newForm.AdvTree2.Nodes(i).Tag = j_page - 1 Then
                                    Dim advnode1 As New Node()
                                    advnode1.Tag = pdf_link
                                    ' Node text names the target: LABEL_JUMPPAGE plus the 1-based
                                    ' target page (IndexOf + 1), or LABEL_JUMPURL plus the URI.
                                    If pdf_link.Action.Type = PDFActionType.GoTo Then
                                        pdf_goto = TryCast(pdf_link.Action, PDFGoToAction)
                                        advnode1.Text = My.Resources.LABEL_JUMPPAGE & CStr(newForm.PdfDocument1.Pages.IndexOf(pdf_goto.Destination.Page) + 1)
                                        advnode1.Tag = pdf_link
                                    End If
                                    If pdf_link.Action.Type = PDFActionType.URI Then
                                        pdf_uri = TryCast(pdf_link.Action, PDFUriAction)
                                        advnode1.Text = My.Resources.LABEL_JUMPURL & pdf_uri.Uri
                                    End If
                                    newForm.AdvTree2.Nodes(i).Nodes.Add(advnode1)
                                    link_added = True
                                    Exit For
                                Else
                                    If newForm.AdvTree2.Nodes(i).Tag > j_page - 1 Then
                                        Dim advnode1 As New Node()
                                        advnode1.Tag = pdf_link
                                        If pdf_link.Action.Type = PDFActionType.GoTo Then
                                            pdf_goto = TryCast(pdf_link.Action, PDFGoToAction)
                                            advnode1.Text = My.Resources.LABEL_JUMPPAGE & CStr(newForm.PdfDocument1.Pages.IndexOf(pdf_goto.Destination.Page) + 1)
                                            advnode1.Tag = pdf_link
                                        End If
                                        If pdf_link.Action.Type = PDFActionType.URI Then
                                            pdf_uri = TryCast(pdf_link.Action, PDFUriAction)
                                            advnode1.Text = My.Resources.LABEL_JUMPURL & pdf_uri.Uri
                                        End If
                                        Dim pageNode As New Node()
                                        pageNode.Tag = j_page - 1

                                        pageNode.Text = String.Format(My.Resources.MSG_PAGE, CStr(j_page))
                                        newForm.AdvTree2.Nodes.Insert(i, pageNode)
                                        newForm.AdvTree2.Nodes(i).Nodes.Add(advnode1)
                                        link_added = True
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        ' When no node is at or after this page, a new page node is appended at
                        ' the end and TabItem6 is made visible.
                        If Not link_added Then
                            Dim advnode1 As New Node()
                            advnode1.Tag = pdf_link
                            If pdf_link.Action.Type = PDFActionType.GoTo Then
                                pdf_goto = TryCast(pdf_link.Action, PDFGoToAction)
                                advnode1.Text = My.Resources.LABEL_JUMPPAGE & CStr(newForm.PdfDocument1.Pages.IndexOf(pdf_goto.Destination.Page) + 1)
                            End If
                            If pdf_link.Action.Type = PDFActionType.URI Then
                                pdf_uri = TryCast(pdf_link.Action, PDFUriAction)
                                advnode1.Text = My.Resources.LABEL_JUMPURL & pdf_uri.Uri
                            End If
                            Dim pageNode As New Node()
                            pageNode.Tag = j_page - 1
                            pageNode.Text = String.Format(My.Resources.MSG_PAGE, CStr(j_page))
                            newForm.AdvTree2.Nodes.Add(pageNode)
                            pageNode.Nodes.Add(advnode1)
                            newForm.TabItem6.Visible = True
                        End If
                    ElseIf reader.GetAttribute("Type") = "Ellipse" Then
                        reader.ReadAttributeValue()

                        pdf_Ellipse = New PDFEllipseAnnotation
                        pdf_Ellipse.Author = reader.GetAttribute("Author")

                        CType(pdf_Ellipse, PDFSCAnnotation).BorderWidth = CDbl(reader.GetAttribute("Border"))
                        If reader.GetAttribute("Color") <> "" Then
                            pdf_Ellipse.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If
                        pdf_Ellipse.CreationDate = CDate(reader.GetAttribute("CreationDate"))
                        pdf_Ellipse.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        If reader.GetAttribute("InteriorColor") <> "" Then
                            CType(pdf_Ellipse, PDFSCAnnotation).InteriorColor = CType(ColorToRGB(reader.GetAttribute("InteriorColor")), PDFRgbColor)
                        End If
                        pdf_Ellipse.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_Ellipse.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        pdf_Ellipse.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_Ellipse.Subject = reader.GetAttribute("Subject")
                        CType(pdf_Ellipse, PDFSCAnnotation).PDFRectangle = convertXMLRECT(reader)
                        pdf_Ellipse.Contents = reader.ReadString()
                        newForm.ha_annotation_indexid.Add(pdf_Ellipse.ID, pdf_Ellipse.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_Ellipse)
                    ElseIf reader.GetAttribute("Type") = "Ink" Then
                        Dim myPointArray() As String
                        Dim below_doublearray() As Double
                        reader.ReadAttributeValue()

                        pdf_Ink = New PDFInkAnnotation
                        pdf_Ink.Author = reader.GetAttribute("Author")

                        pdf_Ink.InkWidth = CDbl(reader.GetAttribute("Border"))
                        If reader.GetAttribute("Color") <> "" Then
                            pdf_Ink.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If
                        pdf_Ink.CreationDate = CDate(reader.GetAttribute("CreationDate"))

                        pdf_Ink.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_Ink.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_Ink.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        pdf_Ink.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_Ink.Subject = reader.GetAttribute("Subject")
                        pdf_Ink.PDFRectangle = convertXMLRECT(reader)

                        ' Points holds strokes separated by ";" and coordinates within a stroke
                        ' separated by ","; "10,20,30,40;50,60" gives two strokes, {10,20,30,40}
                        ' and {50,60}, each added as its own array. ReDim makes a new array per
                        ' stroke, so the strokes do not share storage.
                        Dim s_word As String = reader.GetAttribute("Points")

                        Dim larray() As String

                        larray = s_word.Split(";"c)
                        For x As Integer = 0 To larray.Length - 1
                            myPointArray = larray(x).Split(","c)
                            ReDim below_doublearray(myPointArray.Length - 1)
                            For x2 As Integer = 0 To myPointArray.Length - 1
                                below_doublearray(x2) = CDbl(myPointArray(x2))
                            Next

                            pdf_Ink.Points.Add(below_doublearray)

                        Next
                        pdf_Ink.Contents = reader.ReadString()
                        newForm.ha_annotation_indexid.Add(pdf_Ink.ID, pdf_Ink.ID)
                        newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_Ink)
                    ElseIf reader.GetAttribute("Type") = "FileAttachment" Then
                        ' The file attachment annotation is only built here; the following
                        ' telnoNorView_AttachmentPage element gives it Data and puts it on the
                        ' page, with pdf_Attachment carrying it across.
                        reader.ReadAttributeValue()

                        pdf_Attachment = New PDFFileAttachmentAnnotation
                        pdf_Attachment.Author = reader.GetAttribute("Author")

                        If reader.GetAttribute("Color") <> "" Then
                            pdf_Attachment.Color = ColorToRGB(reader.GetAttribute("Color"))
                        End If
                        pdf_Attachment.CreationDate = CDate(reader.GetAttribute("CreationDate"))
                        pdf_Attachment.Description = reader.GetAttribute("Description")
                        pdf_Attachment.Flags = CType(reader.GetAttribute("Flags"), PDFAnnotationFlags)
                        pdf_Attachment.Icon = CType(reader.GetAttribute("Icon"), PDFFileAttachmentAnnotationIcon)
                        ' FileName is kept as stored, while the copy written to disk later uses
                        ' only its file-name part.
                        pdf_Attachment.FileName = reader.GetAttribute("FileName")
                        pdf_Attachment.ModifiedDate = CDate(reader.GetAttribute("ModifiedDate"))
                        pdf_Attachment.Opacity = CDbl(reader.GetAttribute("Opacity"))
                        pdf_Attachment.Rotation = CType(reader.GetAttribute("Rotation"), PDFRotationMode)
                        pdf_Attachment.Subject = reader.GetAttribute("Subject")

                        pdf_Attachment.PDFRectangle = convertXMLRECT(reader)
                        pdf_Attachment.Contents = reader.ReadString()

                    End If
                End If
                ' The base64 body becomes the attachment's Data, then the annotation is added and
                ' the page saved at once. The bytes are also written to g_screencapturepath under
                ' the attachment's file name, replacing any file already there.
                If reader.Name = "telnoNorView_AttachmentPage" Then

                    Dim ba As Byte() = Convert.FromBase64String(reader.ReadString())
                    pdf_Attachment.Data = ba
                    newForm.ha_annotation_indexid.Add(pdf_Attachment.ID, pdf_Attachment.ID)
                    newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_Attachment)
                    save_AnnotationInfo(j_page - 1, newForm)

                    If IO.File.Exists(g_screencapturepath & Path.GetFileName(pdf_Attachment.FileName)) Then
                        IO.File.Delete(g_screencapturepath & Path.GetFileName(pdf_Attachment.FileName))
                    End If
                    fontstream1 = New FileStream(g_screencapturepath & Path.GetFileName(pdf_Attachment.FileName), FileMode.Create, FileAccess.Write)
                    Dim writer As New BinaryWriter(fontstream1)
                    writer.Write(ba, 0, ba.Length)
                    writer.Close()
                End If
                ' Completes the stamp held back by the Stamp branch: the image bytes are written
                ' under s_Attachment, loaded back as the appearance, IconName is restored from
                ' stop_action, and the stamp is added to the current page.
                If reader.Name = "telnoNorView_StampImage" Then
                    Dim ba As Byte() = Convert.FromBase64String(reader.ReadString())
                    If IO.File.Exists(g_screencapturepath & s_Attachment) Then
                        IO.File.Delete(g_screencapturepath & s_Attachment)
                    End If
                    FS_pdfImage = New FileStream(g_screencapturepath & s_Attachment, FileMode.Create, FileAccess.Write)
                    Dim writer As New BinaryWriter(FS_pdfImage)
                    writer.Write(ba, 0, ba.Length)
                    writer.Close()
                    Dim pageimg As Image
                    ' Image.FromFile keeps the file open until the image is disposed, which is
                    ' what the Dispose after the appearance is built releases.
                    pageimg = Image.FromFile(g_screencapturepath & s_Attachment)
                    pdf_stamp.Appearance = New PDFImageAppearance(CType(pageimg, Bitmap))
                    pdf_stamp.IconName = stop_action
                    newForm.ha_annotation_indexid.Add(pdf_stamp.ID, pdf_stamp.ID)
                    newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_stamp)
                    pageimg.Dispose()
                End If
                ' Finishes a Picture stamp the same way, except that IconName becomes "Picture"
                ' and ha_annotation maps its ID to the written image path.
                If reader.Name = "telnoNorView_PictureImage" Then
                    Dim ba As Byte() = Convert.FromBase64String(reader.ReadString())
                    If IO.File.Exists(g_screencapturepath & s_Attachment) Then
                        IO.File.Delete(g_screencapturepath & s_Attachment)
                    End If
                    FS_pdfImage = New FileStream(g_screencapturepath & s_Attachment, FileMode.Create, FileAccess.Write)
                    Dim writer As New BinaryWriter(FS_pdfImage)
                    writer.Write(ba, 0, ba.Length)
                    writer.Close()
                    Dim pageimg As Image
                    pageimg = Image.FromFile(g_screencapturepath & s_Attachment)
                    pdf_stamp.Appearance = New PDFImageAppearance(CType(pageimg, Bitmap))
                    pdf_stamp.IconName = "Picture"
                    newForm.ha_annotation_indexid.Add(pdf_stamp.ID, pdf_stamp.ID)
                    newForm.PdfDocument1.Pages(j_page - 1).Annotations.Add(pdf_stamp)
                    newForm.ha_annotation.Add(pdf_stamp.ID, g_screencapturepath & s_Attachment)
                    pageimg.Dispose()
                End If

            End If

        End While
        reader.Close()
        Trace.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 注釈処理完了 " + CStr(j_objcnt))

        ' Timer1_Tick is called directly with no sender or event arguments, running its handler
        ' once right away instead of waiting for the timer.
        newForm.Timer1_Tick(Nothing, Nothing)
        ' The notes box is reloaded from notes_text, indexed directly by the page view's
        ' PageNumber; this replaces the page-1 notes written into it earlier.
        newForm.RichTextBox1.Text = newForm.notes_text(newForm.PdfPageView1.PageNumber)
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ' True is also returned when the file held no annotation elements, or only ones of unknown
        ' Type.
        Return True
    End Function

End Class
