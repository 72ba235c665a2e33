Imports System.Reflection
Imports Microsoft.Win32

''' <summary>Document jobs of the main window and the document window: open, save, close, pages, zoom, full screen, search.</summary>
<Collection("program")>
Public Class DocumentTests

    Private Shared ReadOnly Local As New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing}}

    Private Sub Run(body As String)
        Host.Run(GetType(DocumentTests), body, Local)
    End Sub

    ' The document window's panes: bookmarks, links, attachments.
    <Fact>
    Public Sub NewOpensPdfWithPanes()
        Run(NameOf(NewOpensPdfWithPanesBody))
    End Sub

    Public Shared Sub NewOpensPdfWithPanesBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        Assert.Equal("book.pdf", doc.Text)
        Assert.Equal(3, doc.PdfDocument1.PageCount)
        Assert.Equal(" / 3", f.LabelItem_TotalPage.Text)
        Assert.Equal(1, f.TabStrip1.Tabs.Count)
        Dim marks = doc.PdfBookmarksView1.Nodes
        Assert.Equal({"One", "Three"}, marks.Cast(Of TreeNode).Select(Function(n) n.Text))
        doc.PdfBookmarksView1.SelectedNode = marks(1)
        Assert.Equal(2, doc.PdfPageView1.PageNumber)
        Assert.Equal("Three", f.LabelItem_Status.Text)
        Assert.True(doc.TabItem6.Visible)
        doc.TabControl1.SelectedTab = doc.TabItem6
        Dim link = doc.AdvTree2.Nodes(0).Nodes(0)
        doc.AdvTree2.SelectedNode = link
        Assert.Equal(0, doc.PdfPageView1.PageNumber)
        Assert.Equal("notes.txt", doc.PdfFileAttachmentsView1.Items(0).Text)
    End Sub


    ' Drag and drop and the recent-file buttons; a file already open is activated, a missing one or a name not single-byte reported, none listed twice.
    <Fact>
    Public Sub RecentAndDroppedFilesOpen()
        Run(NameOf(RecentAndDroppedFilesOpenBody))
    End Sub

    Public Shared Sub RecentAndDroppedFilesOpenBody_Prepare(key As RegistryKey)
        key.SetValue("FileList1", Path.Combine(Host.Work, "gone.pdf"))
    End Sub

    Public Shared Sub RecentAndDroppedFilesOpenBody(f As lorvaDex.Form1)
        Dim shown As String = Nothing
        Host.OnDialog = Sub(d)
                            shown = Message(d)
                            d.DialogResult = DialogResult.OK
                        End Sub
        f.ButtonItem_File1.RaiseClick()
        Assert.NotNull(shown)
        ' New refuses a name that is not single-byte.
        shown = Nothing
        Dim wide As String = Path.Combine(Host.Work, "eKitPath", "資料.pdf")
        File.Copy(Copy("slides.pdf"), wide)
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then Choose(d, wide) Else shown = Message(d) : d.DialogResult = DialogResult.OK
                        End Sub
        f.ButtonItem_New.RaiseClick()
        Assert.NotNull(shown)
        Assert.Empty(f.MdiChildren)
        ' A file outside the temp folder goes into the recent list (a copy beside the test program).
        Dim book As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "recent.pdf")
        File.Copy(Copy("book.pdf"), book, True)
        Drop(f, book)
        Assert.Equal(book, f.GetFormDocument().FileName)
        Assert.Equal({"recent.pdf", "recent.pdf"}, {f.GetFormDocument().Text, f.GetFormDocument().PdfFileName})
        Assert.Equal(3, f.GetFormDocument().PdfDocument1.PageCount)
        Assert.Equal({"&1 recent.pdf", "gone.pdf"}, {f.ButtonItem_File1.Text, f.ButtonItem_File2.Text})
        f.ButtonItem_Close.RaiseClick()
        Assert.Empty(f.MdiChildren)
        f.ButtonItem_File1.RaiseClick()
        f.ButtonItem_File1.RaiseClick()
        Assert.Equal(1, f.MdiChildren.Length)
        Assert.Equal(book, f.GetFormDocument().FileName)
        Assert.Equal({"&1 recent.pdf", "gone.pdf"}, {f.ButtonItem_File1.Text, f.ButtonItem_File2.Text})
        ' A PDF dropped beside another open document is saved under its own name.
        Dim dropped As String = Path.Combine(Host.Work, "dropped.pdf")
        File.Copy(Copy("slides.pdf"), dropped)
        Drop(f, dropped)
        f.GetFormDocument().RichTextBox1.Text = "dropped note"
        Host.OnDialog = Sub(d) d.DialogResult = If(TypeOf d Is lorvaDex.DialogLogin, DialogResult.Cancel, DialogResult.OK)
        f.ButtonItem_Save.RaiseClick()
        Assert.Contains("FileName=""dropped.pdf""", File.ReadAllText(Path.ChangeExtension(dropped, ".xml")))
        ' A PDF whose extension is upper case opens when dropped, and again from the recent list.
        Dim upper As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UPPER.PDF")
        File.Copy(Copy("book.pdf"), upper, True)
        Drop(f, upper)
        Assert.Equal(upper, f.GetFormDocument().FileName)
        f.ButtonItem_Close.RaiseClick()
        f.ButtonItem_File1.RaiseClick()
        Assert.Equal(upper, f.GetFormDocument().FileName)
    End Sub

    ' Notes saved to the local XML (the login is declined), the document closed, the XML opened again and dropped.
    <Fact>
    Public Sub SavedNotesOpenAgain()
        Run(NameOf(SavedNotesOpenAgainBody))
    End Sub

    Public Shared Sub SavedNotesOpenAgainBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        doc.RichTextBox1.Text = "first note"
        f.ButtonItem_Right.RaiseClick()
        doc.RichTextBox1.Text = "second note"
        Assert.True(f.ButtonItem_QuickSave.Enabled)
        Host.OnDialog = Sub(d) d.DialogResult = If(TypeOf d Is lorvaDex.DialogLogin, DialogResult.Cancel, DialogResult.None)
        f.ButtonItem_QuickSave.RaiseClick()
        Assert.False(f.ButtonItem_QuickSave.Enabled)
        Dim xml As String = Path.Combine(Host.Work, "eKitPath", "book.xml")
        Assert.Contains(">second note</telnoNorView_Notes>", File.ReadAllText(xml))
        f.ButtonItem_Close.RaiseClick()
        Assert.Empty(f.MdiChildren)
        Host.OnDialog = Sub(d) Choose(d, xml)
        f.ButtonItem_Open.RaiseClick()
        doc = f.GetFormDocument()
        Assert.Equal(3, doc.PdfDocument1.PageCount)
        Assert.Equal({"first note", "second note"}, {doc.notes_text(0), doc.notes_text(1)})
        Assert.Equal("first note", doc.RichTextBox1.Text)
        ' Dropped on the window, the XML opens the same way.
        f.ButtonItem_Close.RaiseClick()
        Drop(f, xml)
        Assert.Equal("second note", f.GetFormDocument().notes_text(1))
    End Sub

    ' Opening an XML: a file that is not an annotation XML is refused; a PDF not in eKitPath is asked for.
    <Fact>
    Public Sub OpenChecksXmlAndAsksForPdf()
        Run(NameOf(OpenChecksXmlAndAsksForPdfBody))
    End Sub

    Public Shared Sub OpenChecksXmlAndAsksForPdfBody(f As lorvaDex.Form1)
        Dim other As String = Path.Combine(Host.Work, "other.xml")
        File.WriteAllText(other, "<root><item/></root>")
        Dim shown As New List(Of String)
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then Choose(d, other) Else shown.Add(Message(d)) : d.DialogResult = DialogResult.OK
                        End Sub
        f.ButtonItem_Open.RaiseClick()
        Assert.Single(shown)
        Assert.Empty(f.MdiChildren)
        ' Dropped on the window, a file that is not well-formed XML is passed over.
        File.WriteAllText(other, "<root><item>")
        Drop(f, other)
        Assert.Empty(f.MdiChildren)
        Dim xml As String = Path.Combine(Host.Work, "moved.xml")
        File.WriteAllText(xml, "<telnoNorView_View FileName=""moved.pdf"" CourseID="""" PageCount=""3""><telnoNorView_Page page=""3""><telnoNorView_Annotations /><telnoNorView_Notes>kept</telnoNorView_Notes></telnoNorView_Page></telnoNorView_View>")
        Dim pdf As String = Path.Combine(Host.Work, "moved.pdf")
        File.Copy(Copy("book.pdf"), pdf)
        Dim files As New Queue(Of String)({xml, pdf})
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then Choose(d, files.Dequeue()) Else shown.Add(Message(d)) : d.DialogResult = DialogResult.Yes
                        End Sub
        f.ButtonItem_Open.RaiseClick()
        Assert.Equal(2, shown.Count)
        Dim doc = f.GetFormDocument()
        Assert.Equal(pdf, doc.PdfDocument1.FilePath)
        Assert.Equal("kept", doc.notes_text(2))
        ' Saved while a PDF opened with New is open too, the XML keeps its PDF's name.
        Open(f, "slides.pdf")
        doc.Activate()
        doc.RichTextBox1.Text = "moved note"
        Host.OnDialog = Sub(d) d.DialogResult = If(TypeOf d Is lorvaDex.DialogLogin, DialogResult.Cancel, DialogResult.OK)
        f.ButtonItem_Save.RaiseClick()
        Assert.Contains("FileName=""moved.pdf""", File.ReadAllText(doc.xmlFileName))
    End Sub

    ' The protected PDF copy (NewPDFasSave) beside the XML; not over a PDF that is open, none of a PDF that forbids edits.
    <Fact>
    Public Sub SaveWritesProtectedCopy()
        Run(NameOf(SaveWritesProtectedCopyBody))
    End Sub

    Public Shared Sub SaveWritesProtectedCopyBody_Prepare(key As RegistryKey)
        key.SetValue("NewPDFasSave", "1")
    End Sub

    Public Shared Sub SaveWritesProtectedCopyBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        doc.RichTextBox1.Text = "note"
        Dim target As String = doc.FileName
        Dim shown As New List(Of String)
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then
                                Choose(d, target)
                            ElseIf TypeOf d Is lorvaDex.DialogLogin Then
                                d.DialogResult = DialogResult.Cancel
                            Else
                                shown.Add(Message(d)) : d.DialogResult = DialogResult.OK
                            End If
                        End Sub
        f.ButtonItem_Save.RaiseClick()
        Assert.Single(shown)
        Assert.DoesNotContain("/Encrypt", File.ReadAllText(target))
        target = Path.Combine(Host.Work, "savePath", "copy.pdf")
        f.ButtonItem_Save.RaiseClick()
        Assert.Single(shown)
        Assert.Contains("/Encrypt", File.ReadAllText(target))
        Assert.Contains(">note</telnoNorView_Notes>", File.ReadAllText(Path.ChangeExtension(doc.FileName, ".xml")))
        ' The copy of a PDF without security allows printing only; saving it makes no further copy, the XML is still written.
        f.ButtonItem_New.RaiseClick()
        Dim copy = f.GetFormDocument()
        Assert.Equal({True, False}, {copy.PdfDocument1.SecurityManager.AllowPrint, copy.PdfDocument1.SecurityManager.AllowInteractiveEdit})
        copy.RichTextBox1.Text = "copy note"
        f.ButtonItem_Save.RaiseClick()
        Assert.Equal(2, shown.Count)
        Assert.Contains(">copy note<", File.ReadAllText(Path.ChangeExtension(target, ".xml")))
    End Sub

    ' QuickSaveAll saves every changed document; autosave keeps a copy in the temp folder; closing asks to save.
    <Fact>
    Public Sub QuickSaveAllAutosaveAndCloseQuestion()
        Run(NameOf(QuickSaveAllAutosaveAndCloseQuestionBody))
    End Sub

    Public Shared Sub QuickSaveAllAutosaveAndCloseQuestionBody(f As lorvaDex.Form1)
        Dim book = Open(f, "book.pdf")
        Dim slides = Open(f, "slides.pdf")
        book.RichTextBox1.Text = "book note"
        slides.RichTextBox1.Text = "slides note"
        Host.OnDialog = Sub(d) d.DialogResult = DialogResult.Cancel
        f.ButtonItem_QuickSaveAll.RaiseClick()
        Assert.Contains(">book note<", File.ReadAllText(Path.ChangeExtension(book.FileName, ".xml")))
        Assert.Contains(">slides note<", File.ReadAllText(Path.ChangeExtension(slides.FileName, ".xml")))
        Assert.False(f.ButtonItem_QuickSaveAll.Enabled)
        slides.RichTextBox1.Text = "autosaved"
        Assert.True(slides.Timer1.Enabled)
        slides.Timer1.Interval = 50
        Host.Pump(300)
        Dim note As String = Path.Combine(Path.GetTempPath(), "slides.note")
        Assert.Contains(">autosaved<", File.ReadAllText(note))
        Assert.True(File.Exists(Path.ChangeExtension(note, ".sav")))
        File.Delete(note)
        File.Delete(Path.ChangeExtension(note, ".sav"))
        f.ButtonItem_Close.RaiseClick()
        Assert.Equal(2, f.MdiChildren.Length)
        Host.OnDialog = Sub(d) d.DialogResult = If(TypeOf d Is lorvaDex.DialogLogin, DialogResult.Cancel, DialogResult.Yes)
        f.ButtonItem_Close.RaiseClick()
        Assert.Single(f.MdiChildren)
        Assert.Contains(">autosaved<", File.ReadAllText(Path.ChangeExtension(slides.FileName, ".xml")))
    End Sub

    ' Tabs switch documents, windows tile and maximise, the view modes stay with their document, Close closes.
    <Fact>
    Public Sub TabsWindowsViewModesAndClose()
        Run(NameOf(TabsWindowsViewModesAndCloseBody))
    End Sub

    Public Shared Sub TabsWindowsViewModesAndCloseBody(f As lorvaDex.Form1)
        Dim book = Open(f, "book.pdf")
        Dim slides = Open(f, "slides.pdf")
        Assert.Equal(2, f.TabStrip1.Tabs.Count)
        f.ButtonItem_Window.RaiseClick()
        Assert.True(f.ButtonItem_Window.Checked)
        Assert.Equal(FormWindowState.Normal, slides.WindowState)
        f.ButtonItem_Window.RaiseClick()
        Assert.Equal(FormWindowState.Maximized, slides.WindowState)
        f.TabStrip1.SelectedTabIndex = 0
        Host.Pump(200)
        Assert.Same(book, f.ActiveMdiChild)
        Assert.Equal(" / 3", f.LabelItem_TotalPage.Text)
        f.ButtonItem_ViewPdf.RaiseClick()
        Assert.True(book.SplitContainer1.SplitterDistance > book.SplitContainer1.Height * 0.8)
        f.TabStrip1.SelectedTabIndex = 1
        Host.Pump(200)
        Assert.True(f.ButtonItem_ViewTab.Checked)
        f.ButtonItem_ViewNote.RaiseClick()
        Assert.Equal(slides.SplitContainer2.Panel1MinSize, slides.SplitContainer2.SplitterDistance)
        f.TabStrip1.SelectedTabIndex = 0
        Host.Pump(200)
        Assert.True(f.ButtonItem_ViewPdf.Checked)
        Assert.False(f.ButtonItem_ViewNote.Checked)
        f.ButtonItem_Close.RaiseClick()
        Host.Pump(200)
        Assert.Equal(1, f.TabStrip1.Tabs.Count)
        Assert.Same(slides, f.ActiveMdiChild)
    End Sub

    ' Arrows, the page box and the page view's keys move pages, each page keeping its note.
    <Fact>
    Public Sub PagesMoveAndKeepTheirNotes()
        Run(NameOf(PagesMoveAndKeepTheirNotesBody))
    End Sub

    Public Shared Sub PagesMoveAndKeepTheirNotesBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        Dim v = doc.PdfPageView1
        Assert.False(f.ButtonItem_Left.Enabled)
        doc.RichTextBox1.Text = "one"
        f.ButtonItem_Right.RaiseClick()
        Assert.Equal({"1", "2"}, {CStr(v.PageNumber), f.TextBoxItem_currpage.Text})
        doc.RichTextBox1.Text = "two"
        f.TextBoxItem_currpage.Text = "3"
        Key(f.TextBoxItem_currpage.TextBox, Keys.Enter)
        Assert.Equal(2, v.PageNumber)
        Assert.False(f.ButtonItem_Right.Enabled)
        ' The page box takes digits only; a number past the end shows the last page and stays.
        Dim letter As New KeyPressEventArgs("x"c)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.TextBoxItem_currpage.TextBox, {letter})
        Assert.True(letter.Handled)
        f.TextBoxItem_currpage.Text = "9"
        Key(f.TextBoxItem_currpage.TextBox, Keys.Enter)
        Assert.Equal({"2", "3"}, {CStr(v.PageNumber), f.TextBoxItem_currpage.Text})
        ' Pasted text that is not a number leaves the page as it is and shows its number again.
        f.TextBoxItem_currpage.Text = "p2"
        Key(f.TextBoxItem_currpage.TextBox, Keys.Enter)
        Assert.Equal({"2", "3"}, {CStr(v.PageNumber), f.TextBoxItem_currpage.Text})
        ' PageUp and PageDown on the page view each move one page.
        Key(v, Keys.PageUp)
        Assert.Equal(1, v.PageNumber)
        Key(v, Keys.PageDown)
        Assert.Equal(2, v.PageNumber)
        Key(v, Keys.Left)
        Assert.Equal({"1", "2", "two"}, {CStr(v.PageNumber), f.TextBoxItem_currpage.Text, doc.RichTextBox1.Text})
        f.ButtonItem_Left.RaiseClick()
        Assert.Equal("one", doc.RichTextBox1.Text)
        Assert.Equal({"one", "two"}, doc.notes_text.Take(2))
    End Sub

    ' 100 %, fit page, fit width, the zoom slider, one or two columns, the page turned by 90 degrees and back.
    <Fact>
    Public Sub ZoomLayoutAndRotation()
        Run(NameOf(ZoomLayoutAndRotationBody))
    End Sub

    Public Shared Sub ZoomLayoutAndRotationBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        Dim v = doc.PdfPageView1
        f.ButtonItem_PageLayout_100.RaiseClick()
        Assert.Equal(100, v.Zoom)
        Assert.Equal("100%", f.SliderItem_Zoom.Text)
        f.ButtonItem_Pagelayout.RaiseClick()
        ' A point is 4/3 of a pixel at 100 %.
        Assert.True(842 * v.Zoom / 75 <= v.ClientSize.Height)
        f.ButtonItem_Pagelayout_Width.RaiseClick()
        Assert.InRange(595 * v.Zoom / 75, v.ClientSize.Width * 0.9, v.ClientSize.Width)
        f.SliderItem_Zoom.Value = 60
        Assert.Equal(60, v.Zoom)
        f.ButtonItem_Layout2.RaiseClick()
        Assert.Equal(O2S.Components.PDFView4NET.PDFPageDisplayLayout.ContinuousDoublePage, v.PageDisplayLayout)
        f.ButtonItem_Layout1.RaiseClick()
        Assert.Equal(O2S.Components.PDFView4NET.PDFPageDisplayLayout.SinglePage, v.PageDisplayLayout)
        f.CheckBoxItem_Rotate90.Checked = True
        Assert.Equal(90, CInt(doc.PdfDocument1.Pages(0).Rotation))
        f.CheckBoxItem_Rotate90.Checked = False
        Assert.Equal(0, CInt(doc.PdfDocument1.Pages(0).Rotation))
    End Sub

    ' FormFull: full screen and the slide show page on their own and with the document, show the pointer, and close on Escape.
    <Fact>
    Public Sub FullScreenAndSlideShow()
        Run(NameOf(FullScreenAndSlideShowBody))
    End Sub

    Public Shared Sub FullScreenAndSlideShowBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        f.ButtonItem_Pointer.RaiseClick()
        Dim seen As New List(Of String)
        Host.OnDialog = Sub(d)
                            Dim full = CType(d, lorvaDex.FormFull)
                            Assert.Equal(Screen.PrimaryScreen.Bounds, full.Bounds)
                            Key(full, Keys.Right)
                            ' PageUp and PageDown on the page view each move one page, in both windows.
                            Key(full.PdfPageView1, Keys.Prior)
                            Key(full.PdfPageView1, Keys.Next)
                            Dim up = GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance)
                            up.Invoke(full.PdfPageView1, {New MouseEventArgs(MouseButtons.Left, 1, 100, 200, 0)})
                            seen.Add(full.PdfPageView1.PageNumber & "," & doc.PdfPageView1.PageNumber & "," & full.pointerimg.Left & "," & full.pointerimg.Top)
                            Key(full.PdfPageView1, Keys.Escape)
                        End Sub
        f.ButtonItem_FullScreen.RaiseClick()
        f.ButtonItem_ShowSlide.RaiseClick()
        Assert.Equal({"1,1,81,200", "2,2,81,200"}, seen)
    End Sub

    ' Find, find again, clear; the search tab lists the hits by page; selected text and a part of the page text are copied.
    <Fact>
    Public Sub SearchSelectAndCopyText()
        Run(NameOf(SearchSelectAndCopyTextBody))
    End Sub

    Public Shared Sub SearchSelectAndCopyTextBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        Dim v = doc.PdfPageView1
        f.TextBoxItem_FindString.Text = "apple"
        f.ButtonItem_Find.RaiseClick()
        f.ButtonItem_Find.RaiseClick()
        Assert.Equal(1, v.PageNumber)
        f.ButtonItem_ClsFind.RaiseClick()
        f.ButtonItem_Find.RaiseClick()
        Assert.Equal(1, v.PageNumber)
        f.ButtonItem_NextFind.RaiseClick()
        Assert.Same(doc.TabItem4, doc.TabControl1.SelectedTab)
        doc.TextBox_Text.Text = "apple"
        doc.Button_Find.PerformClick()
        Assert.Equal({"One", "1"}, {doc.AdvTree1.Nodes(0).Text, CStr(doc.AdvTree1.Nodes(1).Tag)})
        Assert.Equal(1, v.PageNumber)
        doc.AdvTree1.SelectedNode = doc.AdvTree1.Nodes(0).Nodes(0)
        Assert.Equal(0, v.PageNumber)
        f.ButtonItem_SelectText.RaiseClick()
        Drag(v, v.ConvertPDFPointToScreenPoint(New O2S.Components.PDFView4NET.PDFPoint(73, 768)), v.ConvertPDFPointToScreenPoint(New O2S.Components.PDFView4NET.PDFPoint(150, 768)))
        Key(v, Keys.Control Or Keys.C)
        Assert.StartsWith("Chapter", Clipboard.GetText())
        Host.OnDialog = Sub(d)
                            Dim x = CType(d, lorvaDex.FormExtract)
                            Assert.Equal("Chapter one: the apple tree", x.TextBox_Extract.Text.Trim())
                            x.TextBox_Extract.Select(8, 3)
                            x.Button_Copy.PerformClick()
                        End Sub
        f.ButtonItem_Copy.RaiseClick()
        Assert.Equal("one", Clipboard.GetText())
    End Sub

    ' FormDocument: a click on a link jumps to its page or to the document it names; FormPassword opens an encrypted PDF.
    <Fact>
    Public Sub LinksJumpAndPasswordOpens()
        Run(NameOf(LinksJumpAndPasswordOpensBody))
    End Sub

    Public Shared Sub LinksJumpAndPasswordOpensBody(f As lorvaDex.Form1)
        Dim slides = Open(f, "slides.pdf")
        Dim doc = Open(f, "book.pdf")
        Dim v = doc.PdfPageView1
        f.ButtonItem_Hand.RaiseClick()
        doc.RichTextBox1.Text = "before the jump"
        Dim link As Point = v.ConvertPDFPointToScreenPoint(New O2S.Components.PDFView4NET.PDFPoint(150, 715))
        Drag(v, link, link)
        Assert.Equal({"2", "3", "before the jump"}, {CStr(v.PageNumber), f.TextBoxItem_currpage.Text, doc.notes_text(0)})
        f.ButtonItem_Left.RaiseClick()
        f.ButtonItem_Hand.RaiseClick()
        Drag(v, link, link)
        Assert.Same(slides, f.ActiveMdiChild)
        Dim answers As New Queue(Of String)({"wrong", "secret"})
        Host.OnDialog = Sub(d)
                            CType(d, lorvaDex.FormPassword).TextBoxX1.Text = answers.Dequeue()
                            d.DialogResult = DialogResult.OK
                        End Sub
        Dim locked = Open(f, "locked.pdf", False)
        Assert.Equal(3, locked.PdfDocument1.PageCount)
        Assert.Empty(answers)
        Dim shown As String = Nothing
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.FormPassword Then d.DialogResult = DialogResult.No Else shown = Message(d) : d.DialogResult = DialogResult.OK
                        End Sub
        locked.Close()
        locked = Open(f, "locked.pdf", False)
        Assert.NotNull(shown)
        Assert.Equal(0, locked.PdfDocument1.PageCount)
    End Sub



    ' Printing is refused while unsaved; then all pages, rendered by the PDFRender4NET stand-in with the notes beside them (PrintMode 1), or a range of them, go to a file.
    <Fact>
    Public Sub PrintRendersPagesWithNotes()
        Run(NameOf(PrintRendersPagesWithNotesBody))
    End Sub

    Public Shared Sub PrintRendersPagesWithNotesBody_Prepare(key As RegistryKey)
        key.SetValue("PrintMode", 1)
    End Sub

    Public Shared Sub PrintRendersPagesWithNotesBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        doc.RichTextBox1.Text = "Remember"
        Dim shown As New List(Of String)
        Dim ps As String = Path.Combine(Host.Work, "printed.ps")
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.DialogLogin Then
                                d.DialogResult = DialogResult.Cancel
                            ElseIf d.GetType().Name = "MessageBoxForm" Then
                                shown.Add(Message(d)) : d.DialogResult = DialogResult.Yes
                            ElseIf d.Controls.OfType(Of ComboBox).Any(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown) Then
                                Choose(d, ps)
                            Else
                                Dim inside = d.Controls.OfType(Of GroupBox)().SelectMany(Function(g) g.Controls.Cast(Of Control)).ToArray()
                                inside.OfType(Of CheckBox)().First(Function(c) c.Text.StartsWith("Print to")).Checked = True
                                If ps.EndsWith("2.ps") Then
                                    inside.OfType(Of RadioButton)().First(Function(c) c.Text = "Pa&ges").Checked = True
                                    Dim range = inside.OfType(Of TextBox)().ToArray()
                                    range(0).Text = "2" : range(1).Text = "3"
                                End If
                                d.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                            End If
                        End Sub
        f.ButtonItem_Print.RaiseClick()
        Assert.Single(shown)
        Assert.False(File.Exists(ps))
        f.ButtonItem_Save.RaiseClick()
        f.ButtonItem_Print.RaiseClick()
        Assert.Equal(2, shown.Count)
        Dim pages = Printed(ps)
        Assert.Equal(3, pages.Length)
        Assert.Contains("Chapterone", pages(0))
        Assert.Contains("Remember", pages(0))
        Assert.Contains("mountain", pages(2))
        ' Pages 2 to 3: two sheets, the first of them page 2.
        ps = Path.Combine(Host.Work, "printed2.ps")
        f.ButtonItem_Print.RaiseClick()
        pages = Printed(ps)
        Assert.Equal(2, pages.Length)
        Assert.StartsWith("Chaptertwo", pages(0))
    End Sub

    ' The print preview draws every page through the program's own PrintPage; print and preview, taking turns in
    ' one session, each do their own: Print sends one job to the printer (the queue PDF), the preview none.
    <Fact>
    Public Sub PreviewShowsPages()
        Run(NameOf(PreviewShowsPagesBody))
    End Sub

    Public Shared Sub PreviewShowsPagesBody(f As lorvaDex.Form1)
        Open(f, "book.pdf")
        Dim pages As Integer = 0
        AddHandler f.PrintDocument1.PrintPage, Sub(s, e) pages += 1
        Dim shown As Boolean = False
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.DialogLogin Then
                                d.DialogResult = DialogResult.Cancel
                            ElseIf d.GetType().Name = "MessageBoxForm" Then
                                d.DialogResult = DialogResult.Yes
                            ElseIf TypeOf d Is PrintPreviewDialog AndAlso Not shown Then
                                shown = True
                                ' the preview draws its pages in the background; a slow machine takes longer than a second
                                Host.Pump(10000, Function() pages >= 3)
                                d.Close()
                            ElseIf Not TypeOf d Is PrintPreviewDialog Then
                                d.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                            End If
                        End Sub
        f.ButtonItem_Save.RaiseClick()
        For turn As Integer = 1 To 2
            Dim jobs As Integer = PrintJobs()
            f.ButtonItem_Print.RaiseClick()
            Assert.Equal(jobs + 1, PrintJobs())
            shown = False : pages = 0
            f.ButtonItem_Preview.RaiseClick()
            Assert.True(shown)
            Assert.Equal(3, pages)
            Assert.Equal(jobs + 1, PrintJobs())
        Next
    End Sub

    ''' <summary>How many jobs the print queue PDF has had.</summary>
    Private Shared Function PrintJobs() As Integer
        Dim p = Process.Start(New ProcessStartInfo("lpstat", "-W all -o PDF") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim lines = p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
        p.WaitForExit()
        Return lines
    End Function

    ''' <summary>The text shown on each page of a printed PostScript file.</summary>
    Private Shared Function Printed(ps As String) As String()
        Return File.ReadAllText(ps).Split({"%%Page:"}, StringSplitOptions.None).Skip(1).Select(Function(p) String.Concat(Text.RegularExpressions.Regex.Matches(p, "\((.*?)\)").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value))).ToArray()
    End Function

    ' FormFileShow: a picture the presenter shows (annotation-showfile) fills the student's screen; Escape or annotation-showend closes it.
    <Fact>
    Public Sub PictureShownFullScreen()
        Host.Run(GetType(DocumentTests), NameOf(PictureShownFullScreenBody))
    End Sub

    Public Shared Sub PictureShownFullScreenBody_Prepare(key As RegistryKey)
        Dim seen As New HashSet(Of Form)
        Host.OnDialog = Sub(d)
                            If Not seen.Add(d) Then Return
                            If TypeOf d Is lorvaDex.DialogLogin Then
                                CType(d, lorvaDex.DialogLogin).TextBox_LoginID.Text = "student1"
                                CType(d, lorvaDex.DialogLogin).TextBox_Password.Text = "student1"
                                d.BeginInvoke(New Action(AddressOf CType(d, lorvaDex.DialogLogin).Button1.PerformClick))
                            ElseIf TypeOf d Is lorvaDex.FormServerList Then
                                CType(d, lorvaDex.FormServerList).ListViewEx1.Items(0).Selected = True
                                d.BeginInvoke(New Action(AddressOf CType(d, lorvaDex.FormServerList).ButtonX_OK.PerformClick))
                            Else
                                d.DialogResult = If(TypeOf d Is lorvaDex.DialogEnroll, DialogResult.Cancel, DialogResult.Yes)
                            End If
                        End Sub
    End Sub

    Public Shared Sub PictureShownFullScreenBody(f As lorvaDex.Form1)
        ' The presenter's picture, put on the relay as a client uploads it.
        Dim png As New MemoryStream()
        Using b As New Bitmap(40, 20)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim head = Text.Encoding.ASCII.GetBytes("--b" & vbCrLf & "Content-Disposition: form-data; name=""room""" & vbCrLf & vbCrLf & "R1" & vbCrLf & "--b" & vbCrLf & "Content-Disposition: form-data; name=""upfile""; filename=""pic.png""" & vbCrLf & "Content-Type: image/png" & vbCrLf & vbCrLf)
        Using c As New Net.WebClient()
            c.Headers.Add("Content-Type", "multipart/form-data; boundary=b")
            c.UploadData(f.serverRelayURL & "/upload.php", head.Concat(png.ToArray()).Concat(Text.Encoding.ASCII.GetBytes(vbCrLf & "--b--" & vbCrLf)).ToArray())
        End Using
        Dim show = Function(line As String) As lorvaDex.FormFileShow
                       Using c As New Net.WebClient()
                           c.UploadValues(f.serverMessage_URL & "?mode=send&from=T001&to=R1", New Specialized.NameValueCollection From {{"xml", line}})
                       End Using
                       Host.Pump(5000, Function() Application.OpenForms.OfType(Of lorvaDex.FormFileShow).Any() Xor line.StartsWith("annotation-showend"))
                       Return Application.OpenForms.OfType(Of lorvaDex.FormFileShow).FirstOrDefault()
                   End Function
        Dim url = f.serverRelayURL & "/getfile.php?room=R1&file=pic.png"
        Dim fs = show("annotation-showfile," & url & ",R1,")
        Assert.Equal(Screen.PrimaryScreen.Bounds, fs.Bounds)
        Assert.Equal(New Size(40, 20), fs.PictureBox1.Image.Size)
        Assert.Equal(New Size(fs.Height * 2, fs.Height), fs.PictureBox1.Size)
        Key(fs, Keys.Escape)
        Host.Pump(200)
        Assert.True(fs.IsDisposed)
        show("annotation-showfile," & url & ",R1,")
        Assert.Null(show("annotation-showend,,R1,"))
    End Sub

    ' FormDocument's panes follow the page and its note: thumbnails (Thumbnail option), bookmark icons; the note's cut and paste menu.
    <Fact>
    Public Sub PanesFollowPageAndNote()
        Run(NameOf(PanesFollowPageAndNoteBody))
    End Sub

    Public Shared Sub PanesFollowPageAndNoteBody_Prepare(key As RegistryKey)
        key.SetValue("Thumbnail", "True")
    End Sub

    Public Shared Sub PanesFollowPageAndNoteBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        Dim marks = doc.PdfBookmarksView1.Nodes
        Assert.True(doc.TabItem5.Visible)
        Assert.Equal({2, 0}, {marks(0).ImageIndex, marks(1).ImageIndex})
        doc.RichTextBox1.Text = "apple note"
        f.ButtonItem_Right.RaiseClick()
        f.ButtonItem_Right.RaiseClick()
        Assert.Equal({2}, doc.PdfPageThumbnailView1.SelectedPages)
        doc.RichTextBox1.Text = "mountain note"
        Assert.Equal({4, 6}, {marks(0).ImageIndex, marks(1).ImageIndex})
        ' A bookmark that opens a web link takes no icon slot; the others keep theirs.
        CType(marks(0).Tag, O2S.Components.PDFView4NET.PDFBookmark).Action = New O2S.Components.PDFView4NET.Actions.PDFUriAction("http://example.com/")
        doc.BuildBookmarkIcon()
        Assert.Equal({1, 2}, {doc.bookmark_count, doc.bookmark_info(0).page})
        doc.RichTextBox1.Select(0, 9)
        ' Mono's clipboard gives no data object while it is empty, which the menu's Opening does not expect.
        Clipboard.SetText("x")
        doc.ContextMenuStrip2.Show(doc.RichTextBox1, Point.Empty)
        Assert.True(doc.ToolStripMenuItem_Cut.Enabled)
        doc.ToolStripMenuItem_Cut.PerformClick()
        doc.RichTextBox1.Select(doc.RichTextBox1.TextLength, 0)
        doc.ToolStripMenuItem_Past.PerformClick()
        doc.ContextMenuStrip2.Close()
        Assert.Equal("notemountain", doc.notes_text(2).Trim())
    End Sub

    ' FormDocument's annotation list shows the document's annotations and filters them by their text on Enter.
    <Fact>
    Public Sub AnnotationListFilters()
        Run(NameOf(AnnotationListFiltersBody))
    End Sub

    Public Shared Sub AnnotationListFiltersBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        Dim v = doc.PdfPageView1
        For Each t In {"apple pie", "pear tart"}
            f.ButtonItem_Freetext.RaiseClick()
            Drag(v, New Point(100, 300), New Point(200, 340))
            Dim box = v.Controls.OfType(Of TextBox)().Single()
            box.Text = t
            Key(box, Keys.Escape)
        Next
        doc.TabControl1.SelectedTab = doc.TabItem2
        Dim list = doc.ListViewEx_Annotation
        Host.Pump(300)
        Assert.Equal(2, list.VirtualListSize)
        Dim filter = Sub(t As String)
                         doc.TextBoxX_Fillter.Text = t
                         GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(doc.TextBoxX_Fillter, {New KeyEventArgs(Keys.Enter)})
                         Host.Pump(300)
                     End Sub
        filter("pear")
        Assert.Equal(1, list.VirtualListSize)
        Assert.EndsWith("pear tart", list.Items(0).SubItems(1).Text)
        ' A word that matches nothing empties the list; the box cleared, Enter lists all again.
        filter("plum")
        Assert.Equal(0, list.VirtualListSize)
        filter("")
        Assert.Equal(2, list.VirtualListSize)
    End Sub

    ' The annotation total counts every page: a rectangle on page 1 (beside its link) and one on page 3, then page 3 cleared.
    <Fact>
    Public Sub AnnotationTotalCountsEveryPage()
        Run(NameOf(AnnotationTotalCountsEveryPageBody))
    End Sub

    Public Shared Sub AnnotationTotalCountsEveryPageBody(f As lorvaDex.Form1)
        Dim doc = Open(f, "book.pdf")
        f.ButtonItem_Rectangle.RaiseClick()
        Drag(doc.PdfPageView1, New Point(100, 300), New Point(200, 340))
        f.ButtonItem_Right.RaiseClick()
        f.ButtonItem_Right.RaiseClick()
        f.ButtonItem_Rectangle.RaiseClick()
        Drag(doc.PdfPageView1, New Point(100, 300), New Point(200, 340))
        Assert.Equal({3, 3}, {doc.all_annotation_total, doc.ListViewEx_Annotation.VirtualListSize})
        f.ButtonItem_Clear.RaiseClick()
        Assert.Equal(2, doc.all_annotation_total)
    End Sub

    ''' <summary>Opens a PDF of tests/data or the server stand-in's data from eKitPath with the New button.</summary>
    Private Shared Function Open(f As lorvaDex.Form1, name As String, Optional answer As Boolean = True) As lorvaDex.FormDocument
        Dim pdf As String = Copy(name)
        Dim other = Host.OnDialog
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then Choose(d, pdf) Else other(d)
                        End Sub
        f.ButtonItem_New.RaiseClick()
        Host.Pump(300)
        Return f.GetFormDocument()
    End Function

    ''' <summary>Copies a PDF of tests/data or of the server stand-in's data into eKitPath.</summary>
    Private Shared Function Copy(name As String) As String
        Dim target As String = Path.Combine(Host.Work, "eKitPath", name)
        Dim data As String = Path.Combine(Host.Root, "tests", "data", name)
        If Not File.Exists(data) Then data = Directory.GetFiles(Path.Combine(Host.Root, "stubs", "Server", "data", "docs"), name, SearchOption.AllDirectories)(0)
        File.Copy(data, target, True)
        Return target
    End Function

    ''' <summary>Sends a key as the control receives it.</summary>
    Private Shared Sub Key(c As Control, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(k)})
    End Sub

    ''' <summary>Drops a file on the main window.</summary>
    Private Shared Sub Drop(f As Form, file As String)
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {file}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        GetType(Form).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {e})
    End Sub

    ''' <summary>Drags the mouse over a control from one point to another.</summary>
    Private Shared Sub Drag(c As Control, a As Point, b As Point)
        For Each m In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
            Dim p As Point = If(m = "OnMouseDown", a, b)
            GetType(Control).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
        Next
    End Sub

    ''' <summary>The text of Mono's message box.</summary>
    Private Shared Function Message(d As Form) As String
        Return CStr(d.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d))
    End Function


End Class
