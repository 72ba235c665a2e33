Imports System.Runtime.InteropServices
Imports System.IO
Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports System.Linq
Imports System.Text
Imports System.Text.Encoding
Imports System.Xml
Imports System.Timers
Imports O2S.Components.PDFView4NET

Imports Xceed.Zip
Imports Xceed.Compression
Imports Xceed.FileSystem
Imports Xceed.Compression.Formats

Imports System.Windows.Forms

Partial Public Class Form1
    Inherits Office2007RibbonForm

    ''' <summary>
    ''' Builds per-page quiz tables from the PDF's XML attachments and earlier results from a
    ''' history log, then shows the self-test dialogs for the current page. The tables are filled
    ''' only once per document, guarded by exam_extract, so later calls for other pages reuse them.
    ''' Pages are indexed as PdfPageView1.PageNumber + 1 throughout.
    ''' </summary>
    Public Sub exam_display(ByVal newForm As FormDocument)
        If newForm.exam_extract = False Then
            ' VB bounds are inclusive, so page slots run from 0 to PageCount + 1, item slots from
            ' 0 to 100 and choice slots from 0 to 10.
            Dim pagecnt As Integer = newForm.PdfDocument1.PageCount + 1
            ReDim newForm.exam_cnt(pagecnt)
            ReDim newForm.exam_id(pagecnt, 100)
            ReDim newForm.exam_type(pagecnt, 100)
            ReDim newForm.exam_question(pagecnt, 100)
            ReDim newForm.exam_selcount(pagecnt, 100)
            ReDim newForm.exam_anscount(pagecnt, 100)
            ReDim newForm.exam_ans(pagecnt, 100)
            ReDim newForm.exam_selectvalue(pagecnt, 100, 10)
            ReDim newForm.exam_explian(pagecnt, 100)
            ReDim newForm.exam_imagefile(pagecnt, 100)
            ReDim newForm.exam_response_ans(pagecnt, 100)
            ReDim newForm.exam_response_collect(pagecnt, 100)
            ReDim newForm.exam_response_start(pagecnt, 100)
            ReDim newForm.exam_response_end(pagecnt, 100)
            ReDim newForm.exam_header_start(pagecnt)
            ReDim newForm.exam_header_end(pagecnt)
            ' The flag is set before parsing, so this block runs only once per document even when
            ' no attachment holds a quiz.
            newForm.exam_extract = True
            If newForm.PdfDocument1.FileAttachments.Count > 0 Then
                For strloop = 0 To newForm.PdfDocument1.FileAttachments.Count - 1
                    Dim attachment = newForm.PdfDocument1.FileAttachments.Item(strloop)
                    ' The match is case-sensitive, so only names ending in lowercase ".jpg" or
                    ' ".png" are saved, and IsPlainFileName skips names that carry folder parts.
                    If attachment.FileName.EndsWith(".jpg") Or attachment.FileName.EndsWith(".png") Then
                        If IsPlainFileName(attachment.FileName) Then
                            attachment.Save(g_ekitpath & attachment.FileName)
                        End If
                    End If
                    If attachment.FileName.EndsWith(".xml") Then
                        ' The page comes from the attachment name: "quiz_3.xml" gives "3", which
                        ' is converted to an integer wherever it indexes the arrays.
                        Dim pageidx As String = System.IO.Path.GetFileNameWithoutExtension(attachment.FileName).Replace("quiz_", "")
                        Dim fileSize As Integer = attachment.Size
                        Dim tempStream As New System.IO.MemoryStream(fileSize)
                        attachment.Save(tempStream)
                        tempStream.Position = 0
                        Dim strmReader As New System.IO.StreamReader(tempStream)
                        Dim dataBuffer As String = strmReader.ReadToEnd()
                        Dim settings As New XmlReaderSettings()
                        ' DTDs are ignored rather than processed, so a DOCTYPE does not stop the
                        ' read.
                        settings.DtdProcessing = DtdProcessing.Ignore
                        Dim reader = XmlReader.Create(New System.IO.StringReader(dataBuffer), settings)
                        Dim isXMLExamSelect As Boolean = False
                        Dim isXMLExamAnswer As Boolean = False
                        reader.Read()         'Read the start of the document
                        Do While (Not reader.EOF)
                            ' Each item element starts a new question. The count goes up before
                            ' use, so the first item of a page lands at index 1 and slot 0 stays
                            ' unused. Both flags are reset so the item's next mattext is taken as
                            ' the question text.
                            If reader.Name = "item" And reader.NodeType = XmlNodeType.Element Then
                                newForm.exam_cnt(pageidx) += 1
                                newForm.exam_id(pageidx, newForm.exam_cnt(pageidx)) = reader.GetAttribute("ident")
                                newForm.exam_selcount(pageidx, newForm.exam_cnt(pageidx)) = 0
                                newForm.exam_anscount(pageidx, newForm.exam_cnt(pageidx)) = 0
                                newForm.exam_ans(pageidx, newForm.exam_cnt(pageidx)) = ""
                                isXMLExamSelect = False
                                isXMLExamAnswer = False
                            End If
                            ' response_lid marks the switch from question text to choices. Single
                            ' gives type 0 and Multiple gives type 1, and a later render_hotspot
                            ' in the same item overrides either with type 2.
                            If reader.Name = "response_lid" And reader.NodeType = XmlNodeType.Element Then
                                If reader.GetAttribute("rcardinality") = "Single" Then
                                    newForm.exam_type(pageidx, newForm.exam_cnt(pageidx)) = 0
                                End If
                                If reader.GetAttribute("rcardinality") = "Multiple" Then
                                    newForm.exam_type(pageidx, newForm.exam_cnt(pageidx)) = 1
                                End If
                                isXMLExamSelect = True
                            End If
                            ' An Ellipse label adds a choice straight from its text, numbered from
                            ' 1 in the same sequence as mattext choices.
                            If reader.Name = "response_label" And reader.NodeType = XmlNodeType.Element Then
                                If reader.GetAttribute("rarea") = "Ellipse" Then
                                    newForm.exam_selcount(pageidx, newForm.exam_cnt(pageidx)) += 1
                                    newForm.exam_selectvalue(pageidx, newForm.exam_cnt(pageidx), newForm.exam_selcount(pageidx, newForm.exam_cnt(pageidx))) = reader.ReadString
                                End If
                            End If
                            If reader.Name = "matimage" And reader.NodeType = XmlNodeType.Element Then
                                newForm.exam_imagefile(pageidx, newForm.exam_cnt(pageidx)) = reader.GetAttribute("uri")
                            End If
                            If reader.Name = "render_hotspot" And reader.NodeType = XmlNodeType.Element Then
                                newForm.exam_type(pageidx, newForm.exam_cnt(pageidx)) = 2
                            End If
                            If reader.Name = "itemfeedback" And reader.NodeType = XmlNodeType.Element Then
                                isXMLExamAnswer = True
                            End If
                            ' Correct answers are joined with commas. For example, "A" then "C"
                            ' gives "A,C" with anscount 2.
                            If reader.Name = "varequal" And reader.NodeType = XmlNodeType.Element Then
                                Dim valBuffer As String = reader.ReadString
                                If newForm.exam_ans(pageidx, newForm.exam_cnt(pageidx)) <> "" Then
                                    newForm.exam_ans(pageidx, newForm.exam_cnt(pageidx)) += ","
                                End If
                                newForm.exam_ans(pageidx, newForm.exam_cnt(pageidx)) += valBuffer
                                newForm.exam_anscount(pageidx, newForm.exam_cnt(pageidx)) += 1
                            End If
                            ' What a mattext fills depends on where it sits in the item: before
                            ' response_lid it is the question, after it a choice, and after
                            ' itemfeedback the explanation, which each later mattext overwrites.
                            If reader.Name = "mattext" And reader.NodeType = XmlNodeType.Element Then
                                If isXMLExamSelect = True Then
                                    If isXMLExamAnswer = True Then
                                        newForm.exam_explian(pageidx, newForm.exam_cnt(pageidx)) = reader.ReadString
                                    Else
                                        newForm.exam_selcount(pageidx, newForm.exam_cnt(pageidx)) += 1
                                        newForm.exam_selectvalue(pageidx, newForm.exam_cnt(pageidx), newForm.exam_selcount(pageidx, newForm.exam_cnt(pageidx))) = reader.ReadString
                                    End If
                                Else
                                    newForm.exam_question(pageidx, newForm.exam_cnt(pageidx)) = reader.ReadString
                                End If
                            End If
                            ' ReadString leaves the reader past the element's text, so this step
                            ' moves on from that point.
                            reader.Read()        'Read/step to the next node
                        Loop
                        tempStream.Close()
                    End If
                Next
            End If


            ' The log is named after the PDF plus ".history.log" and is read as Shift_JIS text.
            If System.IO.File.Exists(g_ekitpath & "\" & newForm.PdfFileName + ".history.log") Then
                Using reader As New System.IO.StreamReader(g_ekitpath & "\" & newForm.PdfFileName + ".history.log", Encoding.GetEncoding("shift_jis"))
                Do While reader.Peek() >= 0
                    Dim strBuffer As String = reader.ReadLine()
                    ' Field 0 is the page, 1 and 2 are the test's start and end, 3 is the item id,
                    ' 7 is the given answer with ";" turned into commas, 8 is the correctness
                    ' mark, and 9 and 10 are the item's start and end. Other fields are not read.
                    Dim output As String() = strBuffer.Split(New Char() {","c})
                    Dim intidx As Integer = output(0)
                    newForm.exam_header_start(intidx) = output(1)
                    newForm.exam_header_end(intidx) = output(2)
                    ' A log line is matched to an item on its page by id, and the first match
                    ' wins. A line whose id matches nothing still sets the page's header times.
                    For intloop = 1 To newForm.exam_cnt(intidx)
                        If newForm.exam_id(intidx, intloop) = output(3) Then
                            newForm.exam_response_ans(intidx, intloop) = output(7).Replace(";", ",")
                            If output(8) = My.Resources.TEXT_MARK Then
                                newForm.exam_response_collect(intidx, intloop) = True
                            Else
                                newForm.exam_response_collect(intidx, intloop) = False
                            End If
                            newForm.exam_response_start(intidx, intloop) = output(9)
                            newForm.exam_response_end(intidx, intloop) = output(10)
                            Exit For
                        End If
                    Next
                Loop
                reader.Close()
                End Using
            End If
        End If

        ' The self-test button is enabled only when the current page has at least one item.
        If newForm.exam_cnt(newForm.PdfPageView1.PageNumber + 1) > 0 Then
            Dim newForm1 As New FormExam()
            Dim newForm2 As New FormExamResult()
            '======================================
            '自己試験モードの場合のみ実行
            '======================================
            If newForm.exam_header_start(newForm.PdfPageView1.PageNumber + 1) = Nothing Then
                ' Both dialogs get this document so they can read and write its tables.
                newForm1.frmDocumane = newForm
                newForm2.frmDocumane = newForm
                '試験モード
                newForm2.mode = 0
                ' The start is stamped before the dialog opens, so it covers the time spent
                ' answering.
                newForm.exam_header_start(newForm.PdfPageView1.PageNumber + 1) = Now
                'ダイアログを表示する
                newForm1.Display_Item()
                ' Only OK stamps the end and saves the history. Cancelling clears both times so
                ' the page can be taken again. The result dialog is shown in both cases.
                If newForm1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    newForm.exam_header_end(newForm.PdfPageView1.PageNumber + 1) = Now
                    newForm2.Save_History()
                    ButtonItem_SelfTest.Image = ButtonItem_SelfTest.ImageSmall
                Else
                    newForm.exam_header_start(newForm.PdfPageView1.PageNumber + 1) = Nothing
                    newForm.exam_header_end(newForm.PdfPageView1.PageNumber + 1) = Nothing
                End If
                newForm2.Display_Item()
                newForm2.ShowDialog(Me)
            Else
                ButtonItem_SelfTest.Image = ButtonItem_SelfTest.ImageSmall
            End If
            ButtonItem_SelfTest.Enabled = True
        Else
            ButtonItem_SelfTest.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Accepts only a bare file name. For example, "a.png" passes, while "sub\a.png" fails because
    ''' the separator is an invalid file-name character. Empty names fail too.
    ''' </summary>
    Private Shared Function IsPlainFileName(ByVal name As String) As Boolean
        If String.IsNullOrEmpty(name) Then Return False
        If name.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) >= 0 Then Return False
        Return System.IO.Path.GetFileName(name) = name
    End Function

    ''' <summary>
    ''' Records whether a document has unsaved changes and keeps the save buttons and the autosave
    ''' timer in step with that.
    ''' </summary>
    Public Sub Document_Change(ByVal flag As Boolean, ByVal newForm As FormDocument)
        '文書変更の場合の処理
        newForm.DocumentChange = flag
        ButtonItem_QuickSave.Enabled = flag
        If flag = True Then
            ButtonItem_QuickSaveAll.Enabled = flag
        Else
            ButtonItem_QuickSaveAll.Enabled = flag
            ' When this document becomes unchanged, Save All stays enabled if any open document
            ' window still has changes.
            For Each fChild As Form In Me.MdiChildren()
                If fChild.Name = "FormDocument" Then
                    Dim docForm As FormDocument = fChild
                    If docForm.DocumentChange = True Then
                        ButtonItem_QuickSaveAll.Enabled = True
                        Exit For
                    End If
                End If
            Next
        End If

        ButtonItem_Save.Enabled = flag
        ' Reset is only disabled here and never enabled. Clearing the flag also turns off
        ' admin_annotation.
        If flag = False Then ButtonItem_Reset.Enabled = flag
        If flag = False Then newForm.admin_annotation = False
        If flag Then
            ' The setting is in minutes. For example, 5 gives 5 * 60 * 1000 = 300000 ms.
            newForm.Timer1.Interval = g_AutoSave_Interval * 60 * 1000
            newForm.Timer1.Enabled = True
        Else
            newForm.Timer1.Enabled = False
        End If
    End Sub

End Class
