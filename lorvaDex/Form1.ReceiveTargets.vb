Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Web

Imports System.IO
Imports Microsoft.Win32
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations

Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


    Private Sub Process_Annotation_Fileattachment_Modify(newForm As FormDocument, str_val As String())
        ' Messages addressed to another room are dropped before any state is touched.
        If str_val(2) <> my_room Then
            Return
        End If

        ' An empty group field reaches every group in the room; a non-empty one must equal g_group
        ' exactly. Both operands of And are always evaluated here.
        If str_val(3) <> "" And str_val(3) <> g_group Then
            Return
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION.ToString + str_val(0)
        Dim freetext_string As String = str_val(1)
        Dim separator As Char() = {Chr(1)}
        ' The payload fields, by index, are: 0 author (base64), 1-4 rectangle corners, 5 color, 6
        ' icon, 7 opacity, 8 subject, 9 contents, 10 file name, 11 description, 12 compressed file
        ' data, 13 document file name, 14 page number, and an optional key at 15. With fewer than
        ' 15 fields, the indexing below throws IndexOutOfRangeException.
        Dim temp As String() = freetext_string.Split(separator)

        Dim str_adminname As String
        Dim dLLX As Double, dLLY As Double, dURX As Double, dURY As Double
        Dim str_index As String

        Dim current_annot As PDFFileAttachmentAnnotation = Nothing

        str_index = temp(13)
        ' The incoming newForm argument is replaced by the document that matches field 13.
        ' Switching documents first stores the current page's note text, so this must run before
        ' the page change below.
        newForm = change_ActiveDocuemnt(str_index)

        ' If no open document has that file name, the status shows the invalid-message text and
        ' nothing else changes.
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID.ToString + str_val(0)
            Return
        End If
        ' The page is switched before the lookup because both lookup paths search only the page
        ' that PdfPageView1 currently shows.
        change_PageNumber(newForm, temp(14))

        str_adminname = DecodeBase64(temp(0))
        ' findAnnotation matches on Author = g_adminname, so this global must be set before that
        ' call. It also stays set after this method returns.
        g_adminname = str_adminname
        Dim b_array As String

        ' A sixteenth field is a key into ha_annotation_indexid, which maps it to the local
        ' annotation ID. An unknown key leaves current_annot as Nothing, so the message changes
        ' nothing.
        If temp.Length > 15 Then
            If newForm.ha_annotation_indexid.ContainsKey(temp(15)) Then
                current_annot = newForm.PdfDocument1.Pages.Item(newForm.PdfPageView1.PageNumber).Annotations.FindByID(newForm.ha_annotation_indexid.Item(temp(15)))
            End If
        Else

            ' Without a key, the rectangle strings are converted implicitly to Double. They are
            ' then matched against existing annotations at two-decimal precision.
            dLLX = temp(1)
            dLLY = temp(2)
            dURX = temp(3)
            dURY = temp(4)
            current_annot = DirectCast(findAnnotation(newForm, dLLX, dLLY, dURX, dURY, PDFAnnotationType.FileAttachment), PDFFileAttachmentAnnotation)

        End If

        ' If no annotation was found, the message has no effect beyond the status text set above.
        If Not current_annot Is Nothing Then

            ' BeginContentUpdate pairs with EndContentUpdate below, so every property change on
            ' the annotation falls inside one update.
            newForm.PdfPageView1.BeginContentUpdate()
            ' An empty color field keeps the current color. Every other field is overwritten
            ' unconditionally, so the sender has to send all of them.
            If temp(5) <> "" Then
                current_annot.Color = ColorToRGB(temp(5))
            End If

            current_annot.Icon = temp(6)
            current_annot.Opacity = temp(7)
            current_annot.Subject = DecodeBase64(temp(8))
            current_annot.Contents = DecodeBase64(temp(9))

            current_annot.FileName = DecodeBase64(temp(10))
            current_annot.Description = DecodeBase64(temp(11))
            b_array = temp(12)

            ' Field 12 goes through decompressData. The resulting bytes become both the embedded
            ' data and the copy written to disk.
            Dim imgbyte As Byte() = decompressData(b_array)

            current_annot.Data = imgbyte

            ' Only the file-name part of FileName is used, so any directory in the payload is
            ' dropped and the copy lands under g_screencapturepath. That path is concatenated
            ' directly, so it needs its own trailing separator.
            If IO.File.Exists(g_screencapturepath & IO.Path.GetFileName(current_annot.FileName)) = True Then
                IO.File.Delete(g_screencapturepath & IO.Path.GetFileName(current_annot.FileName))
            End If
            ' FileMode.Create would truncate an existing file anyway; the Delete above makes sure
            ' the file is created fresh.
            Dim stream As System.IO.FileStream = New System.IO.FileStream(g_screencapturepath & IO.Path.GetFileName(current_annot.FileName), System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Dim binaryWriter As System.IO.BinaryWriter = New System.IO.BinaryWriter(stream)
            ' The Finally closes the BinaryWriter, which also closes its FileStream, even when
            ' Write throws.
            Try
                binaryWriter.Write(imgbyte, 0, imgbyte.Length)
            Finally
                binaryWriter.Close()
            End Try


            ' ModifiedDate takes the local time of receipt, not a time from the payload.
            current_annot.ModifiedDate = Now
            newForm.PdfPageView1.EndContentUpdate()

            ' The document is marked changed and admin_annotation is set only when an annotation
            ' was actually updated.
            Document_Change(True, newForm)
            newForm.admin_annotation = True
        End If


    End Sub
    ''' <summary>
    ''' CInt throws InvalidCastException for non-numeric text. The value is used unchanged, so it
    ''' must already use PdfPageView1's zero-based numbering, which the page buttons display as
    ''' PageNumber + 1. For example, "0" selects the first page. The page is assigned only when it
    ''' differs, which avoids re-setting the same page.
    ''' </summary>
    Private Sub change_PageNumber(newForm As FormDocument, str_page_no As String)
        If newForm.PdfPageView1.PageNumber <> CInt(str_page_no) Then
            newForm.PdfPageView1.PageNumber = CInt(str_page_no)
        End If

    End Sub
    ''' <summary>
    ''' Finds the open FormDocument whose PDF has the same file name as pdffilename, selects its tab
    ''' and returns it, or returns Nothing. Only the file-name part is compared, so C:\a\x.pdf and
    ''' D:\b\x.pdf match each other. The first match in MdiChildren order wins.
    ''' </summary>
    Public Function change_ActiveDocuemnt(pdffilename As String) As FormDocument
        Dim bEditingMinutes As Boolean = False
        ' While the minutes form is the active child, the tab selection below is skipped so the
        ' minutes stay in front.
        If Me.ActiveMdiChild IsNot Nothing AndAlso Me.ActiveMdiChild.Name = "FormMinutes" Then
            bEditingMinutes = True
        End If

        ' Before any switch, the current document's note text for its shown page is saved, using
        ' the same steps as the page buttons, so edits in RichTextBox1 are kept.
        Dim currentFormDocument As FormDocument = GetFormDocument()
        If currentFormDocument IsNot Nothing Then
            If currentFormDocument.notes_text(currentFormDocument.PdfPageView1.PageNumber) <> currentFormDocument.RichTextBox1.Text Then
                currentFormDocument.notes_text(currentFormDocument.PdfPageView1.PageNumber) = currentFormDocument.RichTextBox1.Text

                ' The creation date is set only the first time a page gets notes; the modified
                ' date is renewed on every change.
                If currentFormDocument.notes_creationDate(currentFormDocument.PdfPageView1.PageNumber) = "" Then
                    currentFormDocument.notes_creationDate(currentFormDocument.PdfPageView1.PageNumber) = Now.ToString(My.Resources.FORMAT_LONG_DATE)
                End If

                currentFormDocument.notes_modifiedDate(currentFormDocument.PdfPageView1.PageNumber) = Now.ToString(My.Resources.FORMAT_LONG_DATE)

            End If
        End If

        Dim newForm As FormDocument = Nothing

        Dim iPo As Integer = 0
        ' iPo counts every MDI child, not only FormDocument ones, so iPo - 1 is the child's
        ' position in MdiChildren. Selecting that tab index relies on TabStrip1 listing its tabs
        ' in the same order.
        For Each mdichildForm As Form In Me.MdiChildren
            iPo = iPo + 1
            If mdichildForm.Name = "FormDocument" Then
                Dim fdForm As FormDocument = DirectCast(mdichildForm, FormDocument)

                Dim str_index As String
                ' PdfFileName is preferred; FileName is used when PdfFileName is Nothing.
                If Not fdForm.PdfFileName Is Nothing Then
                    str_index = fdForm.PdfFileName
                Else
                    str_index = fdForm.FileName
                End If

                If IO.Path.GetFileName(str_index).ToString = IO.Path.GetFileName(pdffilename).ToString Then

                    If bEditingMinutes = False Then
                        TabStrip1.SelectedTabIndex = iPo - 1
                    End If

                    newForm = fdForm
                    Exit For
                End If
            End If
        Next
        ' When the separate viewer held in full exists and is not disposed, it is pointed at the
        ' found document and page, so both views show the same content.
        If Not newForm Is Nothing Then
            If Not full Is Nothing Then
                If full.IsDisposed = False Then
                    full.PdfPageView1.Document = newForm.PdfPageView1.Document
                    full.PdfPageView1.PageNumber = newForm.PdfPageView1.PageNumber
                End If

            End If
        End If
        Return newForm
    End Function
    ''' <summary>
    ''' Truncates dValue toward zero to iDigits decimals. With 2 digits, 12.3456 gives
    ''' Floor(1234.56)/100 = 12.34, and -12.3456 gives Ceiling(-1234.56)/100 = -12.34. Zero takes
    ''' the Ceiling branch and stays 0.
    ''' </summary>
    Private Function ToRoundDown(dValue As Double, iDigits As Integer) As Double
        Dim dCoef As Double = System.Math.Pow(10, iDigits)

        If dValue > 0 Then
            Return System.Math.Floor(dValue * dCoef) / dCoef
        Else
            Return System.Math.Ceiling(dValue * dCoef) / dCoef
        End If
    End Function
    ''' <summary>
    ''' Returns the first annotation on the shown page that has the requested type, has Author equal
    ''' to g_adminname, and has all four rectangle corners equal after truncation to two decimals;
    ''' otherwise returns Nothing. Because of the truncation, 100.129 and 100.121 both become 100.12
    ''' and match, while 100.129 and 100.131 do not.
    ''' </summary>
    Private Function findAnnotation(newForm As FormDocument, LLX As Double, LLY As Double, URX As Double, URY As Double, Type As PDFAnnotationType) As PDFAnnotation
        ' On a page with no annotations Count - 1 is -1, so the loop body never runs and Nothing
        ' is returned.
        Dim iCount As Integer = newForm.PdfDocument1.Pages.Item(newForm.PdfPageView1.PageNumber).Annotations.Count - 1
        For i As Integer = 0 To iCount
            Dim annotation As PDFAnnotation = newForm.PdfDocument1.Pages.Item(newForm.PdfPageView1.PageNumber).Annotations.Item(i)
            ' Each block tests both the requested Type and the annotation's own type, so at most
            ' one block applies to a given annotation. A type with no block of its own never
            ' matches.
            If annotation.Type = Type And Type = PDFAnnotationType.Text Then
                Dim textAnnot As PDFTextAnnotation = DirectCast(annotation, PDFTextAnnotation)
                If textAnnot.Author = g_adminname And ToRoundDown(textAnnot.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(textAnnot.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(textAnnot.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(textAnnot.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If

            If annotation.Type = Type And Type = PDFAnnotationType.Ellipse Then
                Dim Ellipse As PDFEllipseAnnotation = DirectCast(annotation, PDFEllipseAnnotation)
                If Ellipse.Author = g_adminname And ToRoundDown(Ellipse.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(Ellipse.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(Ellipse.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(Ellipse.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If

            If annotation.Type = Type And Type = PDFAnnotationType.Image Then
                Dim Image As PDFStampAnnotation = DirectCast(annotation, PDFStampAnnotation)
                If Image.Author = g_adminname And ToRoundDown(Image.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(Image.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(Image.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(Image.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If
            ' Besides author and position, this block also requires IconName to be "FreeText", the
            ' name given to the stamps that carry free text.
            If annotation.Type = Type And Type = PDFAnnotationType.FreeText Then
                Dim freetext As PDFStampAnnotation = DirectCast(annotation, PDFStampAnnotation)
                If freetext.Author = g_adminname And ToRoundDown(freetext.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(freetext.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(freetext.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(freetext.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then

                    If freetext.IconName = "FreeText" Then
                        Return annotation
                    End If
                End If
            End If
            If annotation.Type = Type And Type = PDFAnnotationType.Highlight Then
                Dim Highlight As PDFHighlightAnnotation = DirectCast(annotation, PDFHighlightAnnotation)
                If Highlight.Author = g_adminname And ToRoundDown(Highlight.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(Highlight.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(Highlight.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(Highlight.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If
            If annotation.Type = Type And Type = PDFAnnotationType.Ink Then
                Dim Ink As PDFInkAnnotation = DirectCast(annotation, PDFInkAnnotation)
                If Ink.Author = g_adminname And ToRoundDown(Ink.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(Ink.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(Ink.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(Ink.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If
            If annotation.Type = Type And Type = PDFAnnotationType.Line Then
                Dim Line As PDFLineAnnotation = DirectCast(annotation, PDFLineAnnotation)
                If Line.Author = g_adminname And ToRoundDown(Line.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(Line.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(Line.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(Line.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If

            If annotation.Type = Type And Type = PDFAnnotationType.Link Then
                Dim Link As PDFLinkAnnotation = DirectCast(annotation, PDFLinkAnnotation)
                If Link.Author = g_adminname And ToRoundDown(Link.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(Link.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(Link.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(Link.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If
            If annotation.Type = Type And Type = PDFAnnotationType.Rectangle Then
                Dim rectannotation As PDFRectangleAnnotation = DirectCast(annotation, PDFRectangleAnnotation)
                If rectannotation.Author = g_adminname And ToRoundDown(rectannotation.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(rectannotation.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(rectannotation.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(rectannotation.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If
            If annotation.Type = Type And Type = PDFAnnotationType.Squiggly Then
                Dim squiggly As PDFSquigglyAnnotation = DirectCast(annotation, PDFSquigglyAnnotation)
                If squiggly.Author = g_adminname And ToRoundDown(squiggly.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(squiggly.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(squiggly.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(squiggly.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If
            If annotation.Type = Type And Type = PDFAnnotationType.StrikeOut Then
                Dim strikeout As PDFStrikeOutAnnotation = DirectCast(annotation, PDFStrikeOutAnnotation)
                If strikeout.Author = g_adminname And ToRoundDown(strikeout.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(strikeout.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(strikeout.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(strikeout.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If
            If annotation.Type = Type And Type = PDFAnnotationType.Underline Then
                Dim underline As PDFUnderlineAnnotation = DirectCast(annotation, PDFUnderlineAnnotation)
                If underline.Author = g_adminname And ToRoundDown(underline.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(underline.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(underline.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(underline.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If
            If annotation.Type = Type And Type = PDFAnnotationType.FileAttachment Then
                Dim att As PDFFileAttachmentAnnotation = DirectCast(annotation, PDFFileAttachmentAnnotation)
                If att.Author = g_adminname And ToRoundDown(att.PDFRectangle.LLX, 2) = ToRoundDown(LLX, 2) And ToRoundDown(att.PDFRectangle.LLY, 2) = ToRoundDown(LLY, 2) And ToRoundDown(att.PDFRectangle.URX, 2) = ToRoundDown(URX, 2) And ToRoundDown(att.PDFRectangle.URY, 2) = ToRoundDown(URY, 2) Then
                    Return annotation
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Decrypts a base64 string with DES. Key and IV are both derived from the UTF-8 bytes of key
    ''' through ResizeBytesArray, so they are always identical. The decrypted bytes are read back as
    ''' UTF-8 text. Invalid base64 throws FormatException before any decryption starts.
    ''' </summary>
    Public Shared Function DecryptString(ByVal str As String, ByVal key As String) As String
        Dim cryptProvider As New DESCryptoServiceProvider()

        Dim bKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)

        ' DES keys and IVs are 8 bytes long, so the key bytes are fitted to that length.
        cryptProvider.Key = ResizeBytesArray(bKey, cryptProvider.Key.Length)
        cryptProvider.IV = ResizeBytesArray(bKey, cryptProvider.IV.Length)

        Dim bDatas As Byte() = Convert.FromBase64String(str)

        Dim stream As New MemoryStream(bDatas)
        Dim transform As ICryptoTransform = cryptProvider.CreateDecryptor()
        Dim stream2 As New CryptoStream(stream, transform, CryptoStreamMode.Read)
        Dim reader As New StreamReader(stream2, System.Text.Encoding.UTF8)
        Dim str2 As String = reader.ReadToEnd()

        reader.Close()
        stream2.Close()
        stream.Close()

        Return str2
    End Function
    ''' <summary>
    ''' Returns exactly newSize bytes. Input of newSize bytes or fewer is copied to the front and
    ''' the rest stays zero. Longer input is folded by XOR-ing each byte into position x mod
    ''' newSize. For example, with newSize 8 and 10 input bytes, positions 0-7 receive bytes 0-7,
    ''' then byte 8 is XORed into position 0 and byte 9 into position 1.
    ''' </summary>
    Private Shared Function ResizeBytesArray(ByVal bytes As Byte(), ByVal newSize As Integer) As Byte()
        Dim newBytes As Byte() = New Byte(newSize - 1) {}

        If bytes.Length <= newSize Then

            For x As Integer = 0 To bytes.Length - 1
                newBytes(x) = bytes(x)
            Next x
        Else

            Dim offset As Integer = 0

            For x As Integer = 0 To bytes.Length - 1

                newBytes(offset) = Convert.ToByte(newBytes(offset) Xor bytes(x))
                offset += 1

                ' wrap around
                If offset >= newBytes.Length Then
                    offset = 0
                End If
            Next x
        End If

        Return newBytes
    End Function
    ''' <summary>
    ''' Reuses the Save button's handler, passing that button as sender and no event args.
    ''' </summary>
    Private Sub ButtonItem_QuickSave_Click(sender As System.Object, e As System.EventArgs) Handles ButtonItem_QuickSave.Click
        ButtonItem_Save_Click(ButtonItem_Save, Nothing)
    End Sub
    ''' <summary>
    ''' Moves the active document back one page. An empty page box ends the handler before any
    ''' document lookup.
    ''' </summary>
    Private Sub ButtonItem_Left_Click(sender As System.Object, e As System.EventArgs) Handles ButtonItem_Left.Click
        If TextBoxItem_currpage.Text = "" Then
            Return
        End If
        Dim newForm As FormDocument = GetFormDocument()

        If newForm Is Nothing Then
            Return
        End If

        ' The notes of the current page are stored before the page changes. This handler writes
        ' dates in the literal format yyyy/MM/dd HH:mm:ss.
        If newForm.notes_text(newForm.PdfPageView1.PageNumber) <> newForm.RichTextBox1.Text Then
            newForm.notes_text(newForm.PdfPageView1.PageNumber) = newForm.RichTextBox1.Text

            If newForm.notes_creationDate(newForm.PdfPageView1.PageNumber) = "" Then
                newForm.notes_creationDate(newForm.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
            End If

            newForm.notes_modifiedDate(newForm.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")

        End If

        newForm.PdfPageView1.GoToPrevPage()
        ' After the move, the notes box is loaded with the stored notes of the new page.
        newForm.RichTextBox1.Text = newForm.notes_text(newForm.PdfPageView1.PageNumber)

        LabelItem_TotalPage.Text = " / " + newForm.PdfDocument1.PageCount.ToString
        ' PageNumber is zero-based, so the box shows it plus one: page index 0 appears as "1" next
        ' to " / PageCount".
        TextBoxItem_currpage.Text = (newForm.PdfPageView1.PageNumber + 1).ToString
        ' Forces a full garbage collection after each page change.
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Follows the same steps as ButtonItem_Left_Click but moves forward one page and writes dates
    ''' in the FORMAT_LONG_DATE resource format.
    ''' </summary>
    Private Sub ButtonItem_Right_Click(sender As System.Object, e As System.EventArgs) Handles ButtonItem_Right.Click
        If TextBoxItem_currpage.Text = "" Then
            Return
        End If

        Dim newForm As FormDocument = GetFormDocument()

        If newForm Is Nothing Then
            Return
        End If

        If newForm.notes_text(newForm.PdfPageView1.PageNumber) <> newForm.RichTextBox1.Text Then
            newForm.notes_text(newForm.PdfPageView1.PageNumber) = newForm.RichTextBox1.Text

            If newForm.notes_creationDate(newForm.PdfPageView1.PageNumber) = "" Then
                newForm.notes_creationDate(newForm.PdfPageView1.PageNumber) = Now.ToString(My.Resources.FORMAT_LONG_DATE)
            End If

            newForm.notes_modifiedDate(newForm.PdfPageView1.PageNumber) = Now.ToString(My.Resources.FORMAT_LONG_DATE)

        End If

        newForm.PdfPageView1.GoToNextPage()
        newForm.RichTextBox1.Text = newForm.notes_text(newForm.PdfPageView1.PageNumber)

        LabelItem_TotalPage.Text = " / " + newForm.PdfDocument1.PageCount.ToString
        TextBoxItem_currpage.Text = (newForm.PdfPageView1.PageNumber + 1).ToString
        GC.Collect()


    End Sub


    ''' <summary>
    ''' Turns off the free-text, fusen and pointer modes and unchecks each tool button listed here,
    ''' so none of them stays selected.
    ''' </summary>
    Public Sub Reset_Button_Checked()
        g_freetextmode = False
        g_fusenmode = False

        ButtonItem_EditHand.Checked = False
        ButtonItem_EditHand2.Checked = False

        ButtonItem_Hand.Checked = False
        ButtonItem_Hand2.Checked = False

        ButtonItem_HieghLight.Checked = False
        ButtonItem_HieghLight2.Checked = False
        ButtonItem_PaintInLine.Checked = False

        ButtonItem_Text2.Checked = False
        ButtonItem_Link.Checked = False

        ButtonItem_Pen.Checked = False
        ButtonItem_Pen2.Checked = False
        ButtonItem_Line.Checked = False
        ButtonItem_Rectangle.Checked = False
        ButtonItem_Rectangle2.Checked = False
        ButtonItem_Ellipse.Checked = False

        ButtonItem_Ellipse2.Checked = False
        ButtonItem_Text.Checked = False
        ButtonItem_ArrowLine.Checked = False

        ButtonItem_ArrowLine2.Checked = False
        ButtonItem_Stamp.Checked = False
        ButtonItem_Strike.Checked = False
        ButtonItem_Paint.Checked = False
        ButtonItem_Underline.Checked = False
        ButtonItem_FileAtt.Checked = False
        ButtonItem_SelectText.Checked = False
        ButtonItem_Freetext.Checked = False
        ButtonItem_Picture.Checked = False
        ButtonItem_Video.Checked = False
        ButtonItem_Fusen.Checked = False
        ButtonItem_ConnectLine.Checked = False

        ButtonItem_Pointer.Checked = False


        ButtonItem_Stamp1.Checked = False
        ButtonItem_Stamp2.Checked = False
        ButtonItem_Stamp3.Checked = False


        g_pointermode = False


        ' The flags and buttons are reset even when no document is open; resetPointer runs only
        ' when GetFormDocument returns a form.
        Dim newForm As FormDocument = GetFormDocument()

        If newForm Is Nothing Then
            Return
        End If

        resetPointer(False, newForm)


    End Sub

End Class
