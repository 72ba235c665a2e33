Imports System.Reflection
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Graphics

''' <summary>The annotation tools, from the ribbon and the mouse to the saved file read back.</summary>
<Collection("program")>
Public Class AnnotationTests

    ''' <summary>
    ''' Settings that every body here starts from, handed to Host.Run together with the body's name.
    ''' OpenCourse and autoconfig are given "0", and server_url is given no value at all.
    ''' </summary>
    Private Shared ReadOnly Local As New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing}}

    ''' <summary>
    ''' Each Fact names its body with NameOf, so the body is found by its string name on this type.
    ''' Every body named here is Public Shared and takes the Form1 it works on.
    ''' </summary>
    Private Shared Sub Run(body As String)
        Host.Run(GetType(AnnotationTests), body, Local)
    End Sub

    ''' <summary>Works offline and opens a copy of the sample PDF from the kit folder, as a recent-file entry does.</summary>
    Private Shared Function Open(f As lorvaDex.Form1) As lorvaDex.FormDocument
        ' Syncing with the server is switched off before the document opens, so the open and every
        ' later save happen with sync off.
        f.g_Save_ServerSync = False
        ' This is the default handler for the whole test. Any dialog that appears is printed with
        ' the text of its controls and its private msgbox_text field (if that type has one), then
        ' cancelled, so the body goes on. Bodies that expect a dialog replace this handler before
        ' the step that shows it.
        Host.OnDialog = Sub(d)
                            Console.WriteLine("unexpected " & d.Text & ": " & String.Join(" ", d.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & CStr(If(d.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(d), "")))
                            d.DialogResult = DialogResult.Cancel
                        End Sub
        ' The copy overwrites, so a copy left by an earlier test is replaced. Each test then
        ' starts from the unannotated sample.
        Dim pdf As String = Path.Combine(f.g_ekitpath, "intro.pdf")
        File.Copy(Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C001", "intro.pdf"), pdf, True)
        ' The recent-file entry opens whatever path sits in its Tag. Setting the Tag and raising
        ' Click opens the copy just as a user's click would.
        f.ButtonItem_File1.Tag = pdf
        f.ButtonItem_File1.RaiseClick()
        ' The window is given time to appear before GetFormDocument is asked for the document
        ' window.
        Host.Pump(300)
        Return f.GetFormDocument()
    End Function

    ''' <summary>
    ''' The control's protected mouse handler is called by reflection with a left-button event, so
    ''' no real input device is needed. GetMethod also finds the protected handler that the control
    ''' inherits from Control.
    ''' </summary>
    Private Shared Sub Mouse(v As Control, name As String, p As Point, Optional clicks As Integer = 1)
        v.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(v, {New MouseEventArgs(MouseButtons.Left, clicks, p.X, p.Y, 0)})
    End Sub

    ''' <summary>
    ''' The result is used as page-view client coordinates. Mouse events take it as it is, and the
    ''' xdotool step turns it into screen coordinates with PointToScreen.
    ''' </summary>
    Private Shared Function At(d As lorvaDex.FormDocument, x As Double, y As Double) As Point
        Return d.PdfPageView1.ConvertPDFPointToScreenPoint(New PDFPoint(x, y))
    End Function

    ''' <summary>Drags the mouse over the page view between two page points, as the user draws.</summary>
    Private Shared Sub Drag(d As lorvaDex.FormDocument, x1 As Double, y1 As Double, x2 As Double, y2 As Double)
        Dim v = d.PdfPageView1
        ' Page points are mapped once. Everything after this works in view pixels.
        Dim a = At(d, x1, y1), b = At(d, x2, y2)
        Mouse(v, "OnMouseDown", a)
        ' Four evenly spaced moves end exactly on b. For a.X = 100 and b.X = 300 the moves land at
        ' 150, 200, 250 and 300. The integer division \ truncates each step.
        For i As Integer = 1 To 4
            Mouse(v, "OnMouseMove", New Point(a.X + (b.X - a.X) * i \ 4, a.Y + (b.Y - a.Y) * i \ 4))
        Next
        ' The button comes up at the end point, and Pump then lets the tool finish its work on the
        ' page.
        Mouse(v, "OnMouseUp", b)
        Host.Pump(200)
    End Sub

    Private Shared Sub Click(d As lorvaDex.FormDocument, x As Double, y As Double, Optional clicks As Integer = 1)
        Dim p = At(d, x, y)
        ' A click is a press and release at the same point. With clicks = 2, one double-click
        ' event follows that single pair; any other value gives a plain click.
        Mouse(d.PdfPageView1, "OnMouseDown", p)
        Mouse(d.PdfPageView1, "OnMouseUp", p)
        If clicks = 2 Then Mouse(d.PdfPageView1, "OnMouseDoubleClick", p, 2)
        Host.Pump(200)
    End Sub

    ''' <summary>Saves with the ribbon's Save, closes the window and reopens the saved XML from the recent list.</summary>
    Private Shared Function SaveAndReopen(f As lorvaDex.Form1) As lorvaDex.FormDocument
        Dim d = f.GetFormDocument()
        ' The XML path is read before saving, because the window is closed and then reopened from
        ' that path.
        Dim xml As String = d.xmlFileName
        f.ButtonItem_Save.RaiseClick()
        Assert.True(File.Exists(xml), "no XML saved")
        ' After a successful Save the document must no longer count as changed.
        Assert.False(d.DocumentChange)
        d.Close()
        Host.Pump(300)
        ' The second recent-file entry is used here, while Open uses the first; either one opens
        ' the path placed in its Tag.
        f.ButtonItem_File2.Tag = xml
        f.ButtonItem_File2.RaiseClick()
        Host.Pump(300)
        ' The returned window is the reopened document. Its annotations come back from the saved
        ' XML, so assertions made after this check only what survived the round trip.
        Return f.GetFormDocument()
    End Function

    Private Shared Function Annots(d As lorvaDex.FormDocument) As PDFAnnotationCollection
        ' Only the first page is ever drawn on or checked in these tests.
        Return d.PdfDocument1.Pages(0).Annotations
    End Function

    Private Shared Sub Near(expected As Double, actual As Double)
        ' Positions pass through whole pixels on the way in and out, so a tolerance of 3 points is
        ' allowed. An expected value of 300 accepts anything from 297 to 303.
        Assert.InRange(actual, expected - 3, expected + 3)
    End Sub

    Private Shared Function Rgb(c As PDFDeviceColor) As Color
        ' Colours are compared through ToArgb after the program's own conversion from the PDF
        ' colour.
        Return lorvaDex.Common.convertPDFRgbColorToColor(c)
    End Function

    <Fact>
    Public Sub Markup()
        Run(NameOf(MarkupBody))
    End Sub

    Public Shared Sub MarkupBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_HieghLight.RaiseClick()
        ' Each markup tool gets its own band of the page, so each band makes one separate
        ' annotation.
        Drag(d, 60, 760, 300, 740)
        f.ButtonItem_Strike.RaiseClick()
        Drag(d, 60, 700, 300, 690)
        f.ButtonItem_Underline.RaiseClick()
        Drag(d, 60, 650, 300, 640)
        Assert.Equal(3, Annots(d).Count)
        ' the line colour of the ribbon recolours the selected underline
        f.ButtonItem_EditHand.RaiseClick()
        ' Annotations are kept in the order they were made, so index 2 is the underline drawn
        ' last.
        Dim u = Annots(d)(2).PDFRectangle
        ' Clicking the centre of its rectangle with the edit hand selects the underline.
        Click(d, (u.LLX + u.URX) / 2, (u.LLY + u.URY) / 2)
        ' Only SelectedColor is set, with no click on the picker. Changing the value alone has to
        ' recolour the selection, as the assertion after the reload shows.
        f.ColorPicker_Line.SelectedColor = Color.Green
        d = SaveAndReopen(f)
        Assert.Equal(Color.Green.ToArgb(), Rgb(CType(Annots(d)(2), PDFUnderlineAnnotation).Color).ToArgb())
        Assert.Equal({PDFAnnotationType.Highlight, PDFAnnotationType.StrikeOut, PDFAnnotationType.Underline}, Annots(d).Cast(Of PDFAnnotation).Select(Function(a) a.Type).ToArray())
        Assert.Equal(d.PdfPageView1.DefaultHighlightAnnotationColor.ToArgb(), Rgb(CType(Annots(d)(0), PDFHighlightAnnotation).Color).ToArgb())
        ' Eight numbers are four x,y corners, so the strike-out drag made exactly one
        ' quadrilateral.
        Assert.Equal(8, CType(Annots(d)(1), PDFTextMarkupAnnotation).QuadPoints.Length)
        ' QuadPoints(1) is the y of the first corner. The highlight and the underline were drawn
        ' in different bands, so these values differ.
        Assert.NotEqual(CType(Annots(d)(0), PDFTextMarkupAnnotation).QuadPoints(1), CType(Annots(d)(2), PDFTextMarkupAnnotation).QuadPoints(1))
    End Sub

    <Fact>
    Public Sub Pen()
        Run(NameOf(PenBody))
    End Sub

    Public Shared Sub PenBody(f As lorvaDex.Form1)
        ' the free-line width of the options
        f.g_Default_FreeLine_Width = 8
        Dim d = Open(f)
        f.ButtonItem_Pen.RaiseClick()
        Drag(d, 100, 500, 200, 400)
        ' a long stroke goes to the relay server as a file, and its name is sent
        f.g_recfile = Path.Combine(Host.Work, "actions.rec")
        f.ButtonItem_recaction.RaiseClick()
        f.ButtonItem_Pen.RaiseClick()
        ' Two hundred moves, one pixel apart in x, with a sine swing of up to 20 pixels in y, make
        ' a stroke long enough to be sent as a file.
        Dim a = At(d, 100, 300)
        Mouse(d.PdfPageView1, "OnMouseDown", a)
        For i As Integer = 1 To 200
            Mouse(d.PdfPageView1, "OnMouseMove", New Point(a.X + i, a.Y + CInt(20 * Math.Sin(i / 10))))
        Next
        Mouse(d.PdfPageView1, "OnMouseUp", New Point(a.X + 200, a.Y))
        f.ButtonItem_recaction.RaiseClick()
        ' The message carries only the file name inkfile, and the relay server holds the stroke
        ' itself, which starts with annotation-ink.
        Assert.Contains("|0|annotation-ink-file,inkfile", File.ReadAllText(f.g_recfile))
        Assert.StartsWith("annotation-ink,", Relayed(f, "inkfile"))
        ' The first ink annotation is the short four-move drag made before recording began.
        Dim ink = Annots(SaveAndReopen(f)).OfType(Of PDFInkAnnotation).First()
        ' Points(0) holds x,y pairs. Drag's press, four moves and release (which lands on the last
        ' move's point) are expected to give 5 pairs, that is 10 numbers.
        Assert.Equal(5, ink.Points(0).Length \ 2)
        Near(100, ink.Points(0)(0))
        ' Index 9 is the last y, which is the drag's end y of 400.
        Near(400, ink.Points(0)(9))
        Assert.Equal(8, ink.InkWidth)
    End Sub

    <Fact>
    Public Sub Lines()
        Run(NameOf(LinesBody))
    End Sub

    Public Shared Sub LinesBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_Line.RaiseClick()
        Drag(d, 100, 500, 300, 500)
        f.ButtonItem_ArrowLine.RaiseClick()
        Drag(d, 100, 400, 300, 300)
        Dim lines = Annots(SaveAndReopen(f)).OfType(Of PDFLineAnnotation).ToList()
        Assert.Equal(2, lines.Count)
        ' Lines keep their creation order: the plain line has no ending, and the arrow line has an
        ' open arrow.
        Assert.Equal(PDFLineEndingStyle.None, lines(0).EndLineStyle)
        Assert.Equal(PDFLineEndingStyle.OpenArrow, lines(1).EndLineStyle)
        ' The arrow line's end point is where the drag ended, at (300, 300).
        Near(300, lines(1).EndPoint.Y)
        Near(300, lines(1).EndPoint.X)
    End Sub

    <Fact>
    Public Sub Rectangle()
        Run(NameOf(RectangleBody))
    End Sub

    Public Shared Sub RectangleBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_Rectangle.RaiseClick()
        Drag(d, 100, 700, 200, 600)
        Dim r = Annots(SaveAndReopen(f)).OfType(Of PDFRectangleAnnotation).Single()
        ' Dragging from (100, 700) to (200, 600) gives a lower-left x of 100 and an upper-right y
        ' of 700, so drawing from top-left to bottom-right is normalised.
        Near(100, r.PDFRectangle.LLX)
        Near(700, r.PDFRectangle.URY)
        ' With no colour chosen, the rectangle keeps the page view's default border colour.
        Assert.Equal(d.PdfPageView1.DefaultRectangleAnnotationBorderColor.ToArgb(), Rgb(r.Color).ToArgb())
    End Sub

    <Fact>
    Public Sub Ellipse()
        Run(NameOf(EllipseBody))
    End Sub

    Public Shared Sub EllipseBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_Ellipse.RaiseClick()
        Drag(d, 100, 300, 250, 200)
        Dim r = Annots(SaveAndReopen(f)).OfType(Of PDFEllipseAnnotation).Single()
        ' The drag from (100, 300) to (250, 200) gives URX = 250 and LLY = 200.
        Near(250, r.PDFRectangle.URX)
        Near(200, r.PDFRectangle.LLY)
    End Sub

    <Fact>
    Public Sub Texts()
        Run(NameOf(TextsBody))
    End Sub

    ''' <summary>Types into the edit box that the page view shows and leaves it with Escape.</summary>
    Private Shared Sub Type(d As lorvaDex.FormDocument, text As String)
        ' The last TextBox is taken, since it is the one the tool just added to the page view.
        Dim box = d.PdfPageView1.Controls.OfType(Of TextBox)().Last()
        box.Text = text
        ' Escape is fed to OnKeyDown and then OnLeave is called, both by reflection as Mouse does,
        ' so the box ends its edit without real focus changes.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(Keys.Escape)})
        GetType(Control).GetMethod("OnLeave", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {EventArgs.Empty})
        Host.Pump(200)
    End Sub

    Public Shared Sub TextsBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_Text.RaiseClick()
        Drag(d, 100, 700, 250, 650)
        Type(d, "note one")
        f.ButtonItem_Freetext.RaiseClick()
        Drag(d, 100, 500, 250, 450)
        Type(d, "free two")
        f.ButtonItem_Fusen.RaiseClick()
        Drag(d, 100, 300, 250, 250)
        Type(d, "sticky three")
        ' Each of the three tools has made exactly one annotation before any other tool is chosen.
        Assert.Equal(3, Annots(d).Count)
        ' the sticky note's drag frame is gone once its box is drawn
        Assert.Empty(d.PdfPageView1.Controls.OfType(Of Label)())
        ' another tool ends the sticky note mode: drawing opens no more edit boxes
        f.ButtonItem_Rectangle.RaiseClick()
        ' The rectangle's drag lies below the three text boxes, so it cannot hit any of them.
        Drag(d, 300, 200, 400, 100)
        Assert.Empty(d.PdfPageView1.Controls.OfType(Of TextBox)())
        ' the free text's properties
        f.ButtonItem_Hand.RaiseClick()
        ' With the hand tool, double-clicking a box opens Form2. This handler types new contents
        ' and confirms.
        Host.OnDialog = Sub(dlg)
                            CType(dlg, lorvaDex.Form2).TextBox_Contents.Text = "free edited"
                            dlg.DialogResult = DialogResult.OK
                        End Sub
        ' (175, 475) is the centre of the free-text box drawn between (100, 450) and (250, 500).
        Click(d, 175, 475, 2)
        Host.OnDialog = Sub(dlg)
                            CType(dlg, lorvaDex.Form2).TextBox_Contents.Text = "note edited"
                            dlg.DialogResult = DialogResult.OK
                        End Sub
        ' (175, 675) is the centre of the note drawn between (100, 650) and (250, 700).
        Click(d, 175, 675, 2)
        d = SaveAndReopen(f)
        Dim texts = Annots(d).Cast(Of PDFAnnotation).Select(Function(a) a.Contents).ToArray()
        ' The fourth entry is the rectangle drawn later, whose contents are empty. The sticky note
        ' keeps its typed text because it was not edited.
        Assert.Equal({"note edited", "free edited", "sticky three", ""}, texts)
        Near(250, Annots(d)(1).PDFRectangle.URX)
        Near(250, Annots(d)(2).PDFRectangle.LLY)
        ' each box kept its kind after the tool fell back to the hand
        Assert.Equal({lorvaDex.My.Resources.TEXT_FREETEXT & "2", lorvaDex.My.Resources.TEXT_STICKY_SUBJECT & "3"}, {Annots(d)(1).Subject, Annots(d)(2).Subject})
    End Sub

    <Fact>
    Public Sub Link()
        Run(NameOf(LinkBody))
    End Sub

    Public Shared Sub LinkBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_Link.RaiseClick()
        Drag(d, 100, 700, 200, 650)
        ' Drawing a link adds one node to the link tree.
        Assert.Equal(1, d.AdvTree2.Nodes.Count)
        Dim l = Annots(SaveAndReopen(f)).OfType(Of PDFLinkAnnotation).Single()
        ' The document window is fetched again because SaveAndReopen gave a new one and only its
        ' annotations were taken.
        d = f.GetFormDocument()
        Near(200, l.PDFRectangle.URX)
        ' The link's go-to action points at the first page of the reopened document itself.
        Assert.Same(d.PdfDocument1.Pages(0), CType(l.Action, Actions.PDFGoToAction).Destination.Page)
        ' Reopening does not add a second node for the same link.
        Assert.Equal(1, d.AdvTree2.Nodes.Count)
        ' its properties make it a web link
        f.ButtonItem_EditHand.RaiseClick()
        Host.OnDialog = Sub(dlg)
                            Dim p = CType(dlg, lorvaDex.Form2)
                            p.CheckBoxX_Page.Checked = False
                            p.CheckBoxX_URI.Checked = True
                            p.TextBox_URL.Text = "https://example.org/"
                            dlg.DialogResult = DialogResult.OK
                        End Sub
        ' (150, 675) is the centre of the link drawn from (100, 700) to (200, 650). The double
        ' click opens its properties, where the handler swaps the page target for a URI.
        Click(d, 150, 675, 2)
        l = Annots(SaveAndReopen(f)).OfType(Of PDFLinkAnnotation).Single()
        Assert.Equal("https://example.org/", CType(l.Action, Actions.PDFUriAction).URI)
        ' a link to another open document switches to it
        d = f.GetFormDocument()
        ' The action is set directly on the object in memory. The bare name slides.pdf matches the
        ' file name of the document opened next.
        l.Action = New Actions.PDFUriAction("slides.pdf")
        Dim slides As String = Path.Combine(f.g_ekitpath, "slides.pdf")
        File.Copy(Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C001", "slides.pdf"), slides, True)
        f.ButtonItem_File3.Tag = slides
        f.ButtonItem_File3.RaiseClick()
        Host.Pump(300)
        ' The first document is brought back to the front before its link is followed.
        d.Activate()
        Host.Pump(200)
        f.ButtonItem_Hand.RaiseClick()
        Assert.Same(d, f.GetFormDocument())
        ' A single click with the hand tool follows the link, and the active window becomes the
        ' one whose PdfFileName is slides.pdf.
        Click(d, 150, 675)
        Assert.Equal("slides.pdf", f.GetFormDocument().PdfFileName)
    End Sub

    <Fact>
    Public Sub Stamps()
        Run(NameOf(StampsBody))
    End Sub

    Public Shared Sub StampsBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        ' The Draft button picks the stamp's icon, and Stamp then places it at the next click.
        f.ButtonItem_Draft.RaiseClick()
        f.ButtonItem_Stamp.RaiseClick()
        Click(d, 100, 700)
        f.ButtonItem_custom2.RaiseClick()
        f.ButtonItem_Stamp.RaiseClick()
        Click(d, 100, 400)
        ' Stamp3 places on the next click without Stamp being pressed first.
        f.ButtonItem_Stamp3.RaiseClick()
        Click(d, 300, 200)
        d = SaveAndReopen(f)
        Dim st = Annots(d).OfType(Of PDFStampAnnotation).ToList()
        Assert.Equal(3, st.Count)
        ' Stamps keep their placement order. The two custom stamps carry IconName values, and the
        ' first stamp carries the Draft icon.
        Assert.Equal("telnoNorStamp3", st(2).IconName)
        Assert.Equal(PDFStampAnnotationIcon.Draft, st(0).Icon)
        Assert.Equal("telnoNorStamp2", st(1).IconName)
        Near(100, st(1).PDFRectangle.LLX)
        Near(400, st(1).PDFRectangle.URY)
    End Sub

    Private Shared Function Relayed(f As lorvaDex.Form1, name As String) As String
        Using c As New Net.WebClient()
            ' The relay server's getfile.php is asked for the named file in this form's room. Its
            ' body comes back as a string.
            Return c.DownloadString(f.serverRelayURL & "/getfile.php?room=" & f.my_room & "&file=" & name)
        End Using
    End Function

    <Fact>
    Public Sub Attachment()
        Run(NameOf(AttachmentBody))
    End Sub

    Public Shared Sub AttachmentBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        Dim file As String = Path.Combine(Host.Work, "memo.txt")
        IO.File.WriteAllText(file, "attached memo")
        ' Every dialog in this body, the file chooser among them, is answered through Choose with
        ' the memo's path.
        Host.OnDialog = Sub(dlg) Choose(dlg, file)
        f.g_recfile = Path.Combine(Host.Work, "actions.rec")
        f.ButtonItem_recaction.RaiseClick()
        f.ButtonItem_FileAtt.RaiseClick()
        Click(d, 300, 500)
        f.ButtonItem_recaction.RaiseClick()
        ' the file went to the relay server and its address is sent
        Assert.Contains("|0|annotation-fileattachment-s,", IO.File.ReadAllText(f.g_recfile))
        Assert.Equal("attached memo", Relayed(f, "memo.txt"))
        d = SaveAndReopen(f)
        Dim a = Annots(d).OfType(Of PDFFileAttachmentAnnotation).Single()
        Assert.Equal("memo.txt", Path.GetFileName(a.FileName))
        ' The embedded data is decoded as ASCII back to the text written above.
        Assert.Equal("attached memo", System.Text.Encoding.ASCII.GetString(a.Data))
        Near(300, a.PDFRectangle.LLX)
        ' Its new description in Form2; closing asks to save it (Yes), and it is saved
        f.ButtonItem_EditHand.RaiseClick()
        ' Cancel in its properties leaves its author as it was
        a.Author = "Teacher Tanaka"
        Host.OnDialog = Sub(dlg) dlg.DialogResult = DialogResult.Cancel
        ' A double click at the centre of the attachment opens its properties, and this handler
        ' cancels them.
        Click(d, (a.PDFRectangle.LLX + a.PDFRectangle.URX) / 2, (a.PDFRectangle.LLY + a.PDFRectangle.URY) / 2, 2)
        Assert.Equal("Teacher Tanaka", a.Author)
        ' The XML path is kept now, because the window is closed below without pressing Save.
        Dim xml = d.xmlFileName, asked = False
        ' Form2 gets the new description. Any other dialog, which here is the question asked on
        ' closing, is noted and answered Yes.
        Host.OnDialog = Sub(dlg)
                            If TypeOf dlg Is lorvaDex.Form2 Then
                                CType(dlg, lorvaDex.Form2).TextBox_Description.Text = "the memo"
                                dlg.DialogResult = DialogResult.OK
                            Else
                                asked = True
                                dlg.DialogResult = DialogResult.Yes
                            End If
                        End Sub
        Click(d, (a.PDFRectangle.LLX + a.PDFRectangle.URX) / 2, (a.PDFRectangle.LLY + a.PDFRectangle.URY) / 2, 2)
        ' Confirming the properties replaces the author set above with g_iesUserName.
        Assert.Equal({"the memo", f.g_iesUserName}, {a.Description, a.Author})
        d.Close()
        Host.Pump(300)
        ' The question must have been asked on closing. Its Yes answer alone saved the description
        ' that the reopened file shows.
        Assert.True(asked)
        f.ButtonItem_File2.Tag = xml
        f.ButtonItem_File2.RaiseClick()
        Host.Pump(300)
        Assert.Equal("the memo", Annots(f.GetFormDocument()).OfType(Of PDFFileAttachmentAnnotation).Single().Description)
    End Sub

    <Fact>
    Public Sub PictureVideo()
        Run(NameOf(PictureVideoBody))
    End Sub

    Public Shared Sub PictureVideoBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        Dim png As String = Path.Combine(Host.Work, "pic.png"), avi As String = Path.Combine(Host.Work, "clip.avi")
        ' A blank 60 by 40 picture is used; its width of 60 is checked after the reload.
        Using b As New Bitmap(60, 40)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        ' Four bytes stand for the video file. Only those bytes are compared later, so no real
        ' video is needed.
        File.WriteAllBytes(avi, {1, 2, 3, 4})
        Host.OnDialog = Sub(dlg) Choose(dlg, png)
        f.g_recfile = Path.Combine(Host.Work, "actions.rec")
        f.ButtonItem_recaction.RaiseClick()
        f.ButtonItem_Picture.RaiseClick()
        Click(d, 300, 600)
        f.ButtonItem_recaction.RaiseClick()
        Assert.Contains("|0|annotation-picture,", File.ReadAllText(f.g_recfile))
        ' The picture sent to the relay must match the local file when both are read as text.
        Assert.Equal(File.ReadAllText(png), Relayed(f, "pic.png"))
        ' The handler is switched before the video tool, so its chooser returns the clip.
        Host.OnDialog = Sub(dlg) Choose(dlg, avi)
        f.ButtonItem_Video.RaiseClick()
        Click(d, 100, 300)
        ' Enter in the empty filter box lists both stamps
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d.TextBoxX_Fillter, {New KeyEventArgs(Keys.Enter)})
        ' Both the picture and the video are stamps, and the list holds exactly these two.
        Assert.Equal(2, d.ListViewEx_Annotation.VirtualListSize)
        d = SaveAndReopen(f)
        Dim st = Annots(d).OfType(Of PDFStampAnnotation).ToList()
        ' The two stamps are told apart only by IconName, in placement order.
        Assert.Equal({"Picture", "VideoFile"}, st.Select(Function(s) s.IconName).ToArray())
        Near(300, st(0).PDFRectangle.LLX)
        Near(600, st(0).PDFRectangle.URY)
        ' The picture stamp's appearance keeps the source image, and its width is 60.
        Assert.Equal(60, CType(st(0).Appearance, PDFImageAppearance).Image.Width)
        Near(100, st(1).PDFRectangle.LLX)
        ' a double click plays the video restored beside the captures
        Click(d, 120, 280, 2)
        ' Exactly one video window must be open after the double click.
        Dim player = Application.OpenForms.OfType(Of lorvaDex.FormVideoPlay)().Single()
        Assert.Equal("clip.avi", player.Label_File.Text)
        ' The video's bytes come back out of the reloaded document into the capture folder
        ' unchanged.
        Assert.Equal({1, 2, 3, 4}, File.ReadAllBytes(Path.Combine(f.g_screencapturepath, "clip.avi")).Select(Function(x) CInt(x)).ToArray())
    End Sub

    <Fact>
    Public Sub Pointer()
        Run(NameOf(PointerBody))
    End Sub

    Public Shared Sub PointerBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_Pointer.RaiseClick()
        Click(d, 200, 400)
        Dim p = At(d, 200, 400)
        ' The pointer image sits 19 pixels left of the clicked point at the same height. A click
        ' mapped to (300, 200) puts it at (281, 200).
        Assert.Equal(New Point(p.X - 19, p.Y), d.pointerimg.Location)
        Assert.Contains(d.pointerimg, d.PdfPageView1.Controls.Cast(Of Control))
        f.ButtonItem_Hand.RaiseClick()
        ' Leaving the pointer tool for the hand clears pointerimg.
        Assert.Null(d.pointerimg)
    End Sub

    <Fact>
    Public Sub EditAnnotation()
        Run(NameOf(EditAnnotationBody))
    End Sub

    Public Shared Sub EditAnnotationBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_Rectangle.RaiseClick()
        Drag(d, 100, 700, 200, 600)
        f.ButtonItem_EditHand.RaiseClick()
        ' move it 50 points to the right
        Drag(d, 150, 650, 200, 650)
        Dim r = Annots(d).OfType(Of PDFRectangleAnnotation).Single()
        Near(150, r.PDFRectangle.LLX)
        ' and drag its corner out to 300, 550
        Drag(d, 249, 601, 300, 550)
        Near(300, r.PDFRectangle.URX)
        ' properties, recorded as the message that is sent
        f.g_recfile = Path.Combine(Host.Work, "actions.rec")
        f.ButtonItem_recaction.RaiseClick()
        Host.OnDialog = Sub(dlg)
                            Dim p = CType(dlg, lorvaDex.Form2)
                            p.TextBox_Contents.Text = "edited"
                            ' Border colour and width are also set here. Both are checked only
                            ' after the reload.
                            p.ColorPicker_BorderColor.SelectedColor = Color.Blue
                            p.TextBox_BorderWidth.Text = "3"
                            dlg.DialogResult = DialogResult.OK
                        End Sub
        Click(d, 170, 650, 2)
        Assert.Equal("edited", r.Contents)
        f.ButtonItem_recaction.RaiseClick()
        ' The property edit is recorded as a modify message for the rectangle.
        Assert.Contains("|0|annotation-rectangle-modify,", File.ReadAllText(f.g_recfile))
        ' the fill colour from the ribbon goes to the selected annotation
        f.ColorPicker_BackColor.SelectedColor = Color.Lime
        ' Here the picker is also clicked after its colour is set. The interior colour Lime is
        ' checked after the reload.
        f.ColorPicker_BackColor.RaiseClick()
        ' a locked page selects nothing
        f.CheckBoxItem_LockItem.Checked = True
        Click(d, 170, 650)
        ' With the lock on, a click on the rectangle leaves no selection.
        Assert.Null(d.selected_annotation)
        ' nor moves under a real drag (xdotool): the click that it sends through the X server drops the view's selection
        d.PdfPageView1.ScrollPosition = New Point(0, 200)
        Host.Pump(300)
        ' xdotool works in screen coordinates, so the two page points are turned from view pixels
        ' to screen points.
        Dim a = d.PdfPageView1.PointToScreen(At(d, 170, 650)), b = d.PdfPageView1.PointToScreen(At(d, 250, 650))
        Dim xdo = Process.Start("xdotool", $"mousemove {a.X} {a.Y} mousedown 1 sleep 0.5 mousemove {b.X} {b.Y} sleep 0.3 mouseup 1 sleep 0.3")
        ' The UI keeps pumping while xdotool runs, so the program handles its press, moves and
        ' release as they come.
        Do Until xdo.HasExited
            Host.Pump(100)
        Loop
        r = Annots(SaveAndReopen(f)).OfType(Of PDFRectangleAnnotation).Single()
        ' LLX is still 150 and LLY is still 550 from the corner drag, so neither the locked click
        ' nor the real drag moved the rectangle.
        Near(150, r.PDFRectangle.LLX)
        Near(550, r.PDFRectangle.LLY)
        Assert.Equal("edited", r.Contents)
        Assert.Equal(3, r.BorderWidth)
        Assert.Equal(Color.Blue.ToArgb(), Rgb(r.Color).ToArgb())
        Assert.Equal(Color.Lime.ToArgb(), Rgb(r.InteriorColor).ToArgb())
    End Sub

    <Fact>
    Public Sub DeleteClearUndo()
        Run(NameOf(DeleteClearUndoBody))
    End Sub

    Public Shared Sub DeleteClearUndoBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_Rectangle.RaiseClick()
        Drag(d, 100, 700, 200, 600)
        f.ButtonItem_Ellipse.RaiseClick()
        Drag(d, 100, 400, 200, 300)
        f.ButtonItem_EditHand.RaiseClick()
        ' undo of a property edit
        Host.OnDialog = Sub(dlg)
                            CType(dlg, lorvaDex.Form2).TextBox_Contents.Text = "changed"
                            dlg.DialogResult = DialogResult.OK
                        End Sub
        ' (150, 650) is the centre of the rectangle drawn from (100, 700) to (200, 600).
        Click(d, 150, 650, 2)
        Assert.Equal("changed", Annots(d)(0).Contents)
        f.ButtonItem_Reset.RaiseClick()
        ' Reset undoes the last change, which was the property edit, and the contents go back to
        ' empty.
        Assert.Equal("", Annots(d)(0).Contents)
        Click(d, 150, 650)
        ' The rectangle is selected first, so Delete removes it and leaves only the ellipse.
        f.ButtonItem_Delete.RaiseClick()
        Assert.Equal(PDFAnnotationType.Ellipse, Annots(d).Cast(Of PDFAnnotation).Single().Type)
        f.ButtonItem_Reset.RaiseClick()
        Assert.Equal(2, Annots(d).Count)
        ' Reset also puts the count in all_annotation_cnt(0) back to 2.
        Assert.Equal(2, d.all_annotation_cnt(0))
        ' a link deleted from its node in the link tree and put back by Reset: its node deletes it again
        f.ButtonItem_Link.RaiseClick()
        Drag(d, 300, 700, 400, 650)
        ' The tab holding the link tree is selected before its menu items are used.
        d.TabControl1.SelectedTab = d.TabItem6
        d.ToolStripMenuItem_DeleteFile.PerformClick()
        f.ButtonItem_Reset.RaiseClick()
        ' Reset puts the deleted link back, so there are three annotations again.
        Assert.Equal(3, Annots(d).Count)
        ' The restored link's node still deletes it, bringing the count back to two.
        d.ToolStripMenuItem_DeleteFile.PerformClick()
        Assert.Equal(2, Annots(d).Count)
        ' with no node selected, Delete and Edit on the tree do nothing
        d.AdvTree2.SelectedNode = Nothing
        d.ToolStripMenuItem_DeleteFile.PerformClick()
        d.ToolStripMenuItem_EditFile.PerformClick()
        Assert.Equal(2, Annots(d).Count)
        ' Every annotation here was made in this session, and Clear removes all of them.
        f.ButtonItem_Clear.RaiseClick()
        Assert.Equal(0, Annots(d).Count)
        Assert.Equal(0, Annots(SaveAndReopen(f)).Count)
    End Sub

    <Fact>
    Public Sub PaintProgram()
        Run(NameOf(PaintProgramBody))
    End Sub

    Public Shared Sub PaintProgramBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        ' The name dialog gets "drawing" with both boxes checked and is confirmed through its OK
        ' button.
        Host.OnDialog = Sub(dlg)
                            Dim p = CType(dlg, lorvaDex.Dialog2)
                            p.TextBoxX1.Text = "drawing"
                            p.CheckBox_InFile.Checked = True
                            p.CheckBox_InPage.Checked = True
                            p.ButtonX_OK.PerformClick()
                        End Sub
        f.ButtonItem_Paint.RaiseClick()
        ' The click on the page places the drawing at (300, 500).
        Click(d, 300, 500)
        d = SaveAndReopen(f)
        Dim a = Annots(d).OfType(Of PDFFileAttachmentAnnotation).Single()
        Assert.Equal("drawing.png", Path.GetFileName(a.FileName))
        Near(300, a.PDFRectangle.LLX)
        ' Besides the annotation on the page, the drawing becomes one of the document's own
        ' attachments.
        Assert.Equal("drawing.png", d.PdfDocument1.FileAttachments.Cast(Of PDFFileAttachment).Single().FileName)
        ' the paint program drew its red frame on the blank page
        Using img As New Bitmap(New MemoryStream(a.Data))
            ' A red pixel at (10, 300) and a white one at (100, 20) are expected in the saved
            ' drawing.
            Assert.Equal(Color.Red.ToArgb(), img.GetPixel(10, 300).ToArgb())
            Assert.Equal(Color.White.ToArgb(), img.GetPixel(100, 20).ToArgb())
        End Using
        ' With a lab window active the comment tools stay on; Paint has no document and does nothing.
        Dim lab As New lorvaDex.FormVLAB With {.MdiParent = f, .frmForm1 = f}
        lab.Show()
        Assert.Same(lab, f.ActiveMdiChild)
        Assert.True(f.RibbonBar_Comment.Enabled)
        f.ButtonItem_Paint.RaiseClick()
        ' Paint with no document writes no .bmp into the capture folder.
        Assert.Empty(Directory.GetFiles(f.g_screencapturepath, "*.bmp"))
    End Sub

    <Fact>
    Public Sub Tablet()
        Run(NameOf(TabletBody))
    End Sub

    Public Shared Sub TabletBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_PaintInLine.RaiseClick()
        ' Exactly one tablet window opens, and the strokes go to its PictureBox.
        Dim pb = Application.OpenForms.OfType(Of lorvaDex.FormTablet)().Single().PictureBox1
        ' The line drawn from (20, 20) to (120, 80) passes through (70, 50), where a black pixel
        ' is checked after the reload.
        Mouse(pb, "OnMouseDown", New Point(20, 20))
        Mouse(pb, "OnMouseMove", New Point(120, 80))
        Mouse(pb, "OnMouseUp", New Point(120, 80))
        ' The overlay lies on the page view, where its picture goes, and follows the main window when it
        ' moves or changes size; its picture keeps its size.
        Assert.Equal(d.PdfPageView1.PointToScreen(Point.Empty), pb.FindForm().Location)
        ' The width is kept so the saved picture can be checked to have the same size after the
        ' window moves.
        Dim width As Integer = pb.Width
        f.WindowState = FormWindowState.Normal
        f.SetBounds(60, 50, 950, 700)
        Host.Pump(300)
        Assert.Equal(d.PdfPageView1.PointToScreen(Point.Empty), pb.FindForm().Location)
        ' The text tool writes HI at the sixth font size where the mouse goes down, at (200, 100).
        f.ButtonItem_Paint_Text.RaiseClick()
        f.TextBoxItem_Text.Text = "HI"
        f.ComboBoxItem_Paint_FontSize.SelectedIndex = 5
        Mouse(pb, "OnMouseDown", New Point(200, 100))
        f.ButtonItem_Paint_Close.RaiseClick()
        ' Closing the tablet removes its window and leaves a single stamp on the page.
        Assert.Empty(Application.OpenForms.OfType(Of lorvaDex.FormTablet)())
        Dim st = Annots(d).OfType(Of PDFStampAnnotation).Single()
        Dim name As String = st.IconName
        st = Annots(SaveAndReopen(f)).OfType(Of PDFStampAnnotation).Single()
        ' The stamp's IconName survives the save and reload.
        Assert.Equal(name, st.IconName)
        Dim img = CType(st.Appearance, PDFImageAppearance).Image
        Assert.Equal(width, img.Width)
        Assert.Equal(Color.Black.ToArgb(), img.GetPixel(70, 50).ToArgb())
        ' Somewhere in the box from 200 to 239 in x and 100 to 129 in y, at least one pixel is not
        ' fully transparent, which is where the text went.
        Assert.Contains(Enumerable.Range(200, 40).SelectMany(Function(x) Enumerable.Range(100, 30).Select(Function(y) img.GetPixel(x, y).A)), Function(a) a > 0)
    End Sub

    ' ---- FormDocument: the annotation's context menu and the Delete key ----
    <Fact>
    Public Sub ContextMenu()
        Run(NameOf(ContextMenuBody))
    End Sub

    Public Shared Sub ContextMenuBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        f.ButtonItem_Rectangle.RaiseClick()
        Drag(d, 100, 700, 200, 600)
        f.ButtonItem_Ellipse.RaiseClick()
        Drag(d, 100, 400, 200, 300)
        f.ButtonItem_EditHand.RaiseClick()
        ' A single click selects the rectangle for the menu items that follow.
        Click(d, 150, 650)
        Host.OnDialog = Sub(dlg)
                            CType(dlg, lorvaDex.Form2).TextBox_Contents.Text = "from the menu"
                            dlg.DialogResult = DialogResult.OK
                        End Sub
        ' Properties from the context menu opens Form2 for the selection, and the handler sets its
        ' contents.
        d.ToolStripMenuItem_Property.PerformClick()
        f.g_recfile = Path.Combine(Host.Work, "actions.rec")
        f.ButtonItem_recaction.RaiseClick()
        ' SendTo sends the selected rectangle while recording. The message carries its contents in
        ' Base64.
        d.ToolStripMenuItem_SendTo.PerformClick()
        Click(d, 150, 350)
        ' (150, 350) lies in the ellipse. The Delete key is fed to the page view's own OnKeyDown,
        ' so only the selected ellipse goes.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(d.PdfPageView1, {New KeyEventArgs(Keys.Delete)})
        Assert.Equal(1, Annots(d).Count)
        f.ButtonItem_recaction.RaiseClick()
        ' with sync off the delete is recorded too
        Dim sent = File.ReadAllText(f.g_recfile)
        Assert.Contains("|0|annotation-rectangle,", sent)
        Assert.Contains(lorvaDex.Common.EncodeBase64("from the menu"), sent)
        ' The deletion is recorded as a control-clear message.
        Assert.Contains("|0|control-clear,", sent)
        Dim r = Annots(SaveAndReopen(f)).OfType(Of PDFRectangleAnnotation).Single()
        Assert.Equal("from the menu", r.Contents)
    End Sub

    ' ---- FormDocument: attachments edited in the paint program, previewed and deleted ----
    <Fact>
    Public Sub Attachments()
        Run(NameOf(AttachmentsBody))
    End Sub

    Public Shared Sub AttachmentsBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        Host.OnDialog = Sub(dlg)
                            Dim p = CType(dlg, lorvaDex.Dialog2)
                            p.TextBoxX1.Text = "drawing"
                            p.CheckBox_InFile.Checked = True
                            p.CheckBox_InPage.Checked = True
                            ' Here the dialog is confirmed by setting DialogResult, not by
                            ' clicking OK as in the paint body.
                            dlg.DialogResult = DialogResult.OK
                        End Sub
        f.ButtonItem_Paint.RaiseClick()
        Click(d, 300, 500)
        Dim att = d.PdfDocument1.FileAttachments.Cast(Of PDFFileAttachment).Single()
        ' Placing the drawing also selects its document attachment in the attachments view.
        Assert.Same(att, d.PdfFileAttachmentsView1.SelectedFileAttachment)
        ' edit: the paint program opens it, Dialog2 takes the new description
        Host.OnDialog = Sub(dlg)
                            CType(dlg, lorvaDex.Dialog2).TextBoxX2.Text = "edited drawing"
                            dlg.DialogResult = DialogResult.OK
                        End Sub
        d.ToolStripMenuItem_EditFile.PerformClick()
        Assert.Equal("edited drawing", att.Description)
        Dim png As String = Path.Combine(f.g_screencapturepath, "drawing.png")
        ' After the edit the attachment holds exactly the bytes of the drawing in the capture
        ' folder.
        Assert.Equal(File.ReadAllBytes(png), att.Data)
        ' The capture folder without the picture: the edit writes it there from the attachment.
        File.Delete(png)
        d.ToolStripMenuItem_EditFile.PerformClick()
        Assert.Equal(File.ReadAllBytes(png), att.Data)
        ' An older drawing.png in the capture folder: the save embeds the attachment's own data.
        Using b As New Bitmap(2, 2)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        f.ButtonItem_Save.RaiseClick()
        ' The XML holds the attachment's data in Base64, not the 2 by 2 file now on disk.
        Assert.Equal(Convert.ToBase64String(att.Data), XDocument.Load(d.xmlFileName).Descendants("telnoNorView_Attachment").Single().Value)
        ' preview of the placed picture on this screen
        Dim shown As Size
        Host.OnDialog = Sub(dlg)
                            shown = CType(dlg, lorvaDex.Form3).PictureBox1.Image.Size
                            dlg.DialogResult = DialogResult.OK
                        End Sub
        f.ButtonItem_EditHand.RaiseClick()
        ' (305, 495) lies inside the drawing placed at (300, 500), so the click selects it.
        Click(d, 305, 495)
        d.ToolStripMenuItem_Preview.PerformClick()
        ' The preview shows the picture at 800 by 600.
        Assert.Equal(New Size(800, 600), shown)
        ' the placed picture edited in the paint program, and the change recorded as sent
        f.g_recfile = Path.Combine(Host.Work, "actions.rec")
        f.ButtonItem_recaction.RaiseClick()
        d.ToolStripMenuItem_Edit.PerformClick()
        f.ButtonItem_recaction.RaiseClick()
        Assert.Contains("|0|annotation-fileattachment-modify,", File.ReadAllText(f.g_recfile))
        ' The edited picture replaces the annotation's data with the capture folder's file.
        Assert.Equal(File.ReadAllBytes(png), CType(d.selected_annotation, PDFFileAttachmentAnnotation).Data)
        ' a placed picture whose extension is in upper case keeps its edit
        Dim shot As String = Path.Combine(f.g_screencapturepath, "shot.PNG")
        Using b As New Bitmap(40, 40)
            b.Save(shot, Imaging.ImageFormat.Png)
        End Using
        Host.OnDialog = Sub(dlg) Choose(dlg, shot)
        f.ButtonItem_FileAtt.RaiseClick()
        ' The uppercase-extension picture is placed at (100, 200) and then selected at (105, 195)
        ' for editing.
        Click(d, 100, 200)
        f.ButtonItem_EditHand.RaiseClick()
        Click(d, 105, 195)
        d.ToolStripMenuItem_Edit.PerformClick()
        Using img As New Bitmap(New MemoryStream(CType(d.selected_annotation, PDFFileAttachmentAnnotation).Data))
            ' Red at (10, 20) shows that the edit was kept despite the .PNG extension.
            Assert.Equal(Color.Red.ToArgb(), img.GetPixel(10, 20).ToArgb())
        End Using
        ' delete the document's attachment
        Host.OnDialog = Sub(dlg) dlg.DialogResult = DialogResult.OK
        ' Deleting the document attachment is confirmed with OK.
        d.ToolStripMenuItem_DeleteFile.PerformClick()
        Assert.Empty(d.PdfDocument1.FileAttachments.Cast(Of PDFFileAttachment))
        ' with no attachment selected, Edit does nothing
        d.ToolStripMenuItem_EditFile.PerformClick()
        d = SaveAndReopen(f)
        Assert.Empty(d.PdfDocument1.FileAttachments.Cast(Of PDFFileAttachment))
        ' Both placed pictures remain as annotations in order, after the document attachment
        ' itself was deleted.
        Assert.Equal({"drawing.png", "shot.PNG"}, Annots(d).OfType(Of PDFFileAttachmentAnnotation).Select(Function(a) Path.GetFileName(a.FileName)).ToArray())
    End Sub

    ' ---- rules: every kind of annotation through the XML and restoreAnnotation ----
    <Fact>
    Public Sub RoundTripEveryKind()
        Run(NameOf(RoundTripEveryKindBody))
    End Sub

    Private Shared Function Signature(a As PDFAnnotation) As String
        Dim o As Object = a
        ' The colour is read late-bound through Object, so every annotation kind compared here
        ' must expose a Color member.
        Return a.Type & "|" & Math.Round(a.PDFRectangle.LLX) & "," & Math.Round(a.PDFRectangle.URY) & "|" & a.Contents & "|" & lorvaDex.Common.ColorToHext(o.Color)
    End Function

    Public Shared Sub RoundTripEveryKindBody(f As lorvaDex.Form1)
        Dim d = Open(f)
        ' r gives an 80 by 30 rectangle from its lower-left corner; r(50, 700) spans 50..130 and
        ' 700..730.
        Dim r = Function(x As Double, y As Double) New PDFRectangle(x, y, x + 80, y + 30)
        Dim blue = New PDFRgbColor(0, 0, 255)
        Dim ink As New PDFInkAnnotation With {.PDFRectangle = r(300, 100), .Color = blue, .InkWidth = 3}
        ' One ink stroke of two x,y points is added.
        ink.Points.Add({300.0, 100, 380, 130})
        Dim line As New PDFLineAnnotation With {.PDFRectangle = r(300, 200), .Color = blue, .Contents = "l", .EndLineStyle = PDFLineEndingStyle.OpenArrow}
        line.SetLinePoints(New PDFPoint(300, 200), New PDFPoint(380, 230))
        Dim added As PDFAnnotation() = {
            New PDFHighlightAnnotation With {.PDFRectangle = r(50, 700), .Color = blue, .QuadPoints = {50, 730, 130, 730, 50, 700, 130, 700}, .Contents = "h"},
            New PDFStrikeOutAnnotation With {.PDFRectangle = r(50, 650), .Color = blue, .QuadPoints = {50, 680, 130, 680, 50, 650, 130, 650}},
            New PDFUnderlineAnnotation With {.PDFRectangle = r(50, 600), .Color = blue, .QuadPoints = {50, 630, 130, 630, 50, 600, 130, 600}},
            New PDFRectangleAnnotation With {.PDFRectangle = r(50, 550), .Color = blue, .InteriorColor = New PDFRgbColor(0, 255, 0), .BorderWidth = 2, .Contents = "r"},
            New PDFEllipseAnnotation With {.PDFRectangle = r(50, 500), .Color = blue, .Contents = "e"},
            New PDFTextAnnotation With {.PDFRectangle = r(50, 450), .Color = blue, .Contents = "note"},
            New PDFLinkAnnotation With {.PDFRectangle = r(50, 400), .Color = blue, .Action = New Actions.PDFUriAction("https://example.org/")},
            New PDFStampAnnotation With {.PDFRectangle = r(50, 350), .Icon = PDFStampAnnotationIcon.Final, .Contents = "s"},
            New PDFFileAttachmentAnnotation With {.PDFRectangle = r(50, 300), .Color = blue, .FileName = "a.txt", .Data = {65, 66}, .Contents = "f"},
            ink, line}
        ' All annotations are added straight to the page's collection with this user as author,
        ' and bypass the tools.
        For Each a In added
            a.Author = f.g_username
            Annots(d).Add(a)
        Next
        ' The program's annotation record for page 0 is brought up to date after the direct
        ' additions and before the free text is made.
        f.save_AnnotationInfo(0, d)
        f.MakeFreeText("free", "DejaVu Sans", 14, 1, Color.Yellow, Color.Blue, Color.Red, 100, 100, 150, 40, 1, d)
        ' The signatures taken here include the free text, which is the twelfth annotation.
        Dim before = Annots(d).Cast(Of PDFAnnotation).Select(AddressOf Signature).ToList()
        d = SaveAndReopen(f)
        ' The count, the order and each signature must all come back unchanged.
        Assert.Equal(before, Annots(d).Cast(Of PDFAnnotation).Select(AddressOf Signature).ToList())
        Dim back = Annots(d).Cast(Of PDFAnnotation).ToList()
        ' Indexes follow the order added: 3 is the rectangle, 6 the link, 7 the stamp, 8 the file,
        ' 9 the ink, 10 the line and 11 the free text.
        Assert.Equal("https://example.org/", CType(CType(back(6), PDFLinkAnnotation).Action, Actions.PDFUriAction).URI)
        Assert.Equal(PDFStampAnnotationIcon.Final, CType(back(7), PDFStampAnnotation).Icon)
        Assert.Equal({65, 66}, CType(back(8), PDFFileAttachmentAnnotation).Data.Select(Function(x) CInt(x)).ToArray())
        Assert.Equal({300.0, 100, 380, 130}, CType(back(9), PDFInkAnnotation).Points(0))
        Assert.Equal(3, CType(back(9), PDFInkAnnotation).InkWidth)
        Assert.Equal(PDFLineEndingStyle.OpenArrow, CType(back(10), PDFLineAnnotation).EndLineStyle)
        Assert.Equal(230, CType(back(10), PDFLineAnnotation).EndPoint.Y)
        Assert.Equal(2, CType(back(3), PDFRectangleAnnotation).BorderWidth)
        ' The free text comes back as a stamp annotation, and its text settings are kept in tables
        ' keyed by its ID.
        Dim free = CType(back(11), PDFStampAnnotation)
        Assert.Equal("14", d.ha_fontsize(free.ID))
        Assert.Equal(Color.Blue.ToArgb(), lorvaDex.Common.convertPDFRgbColorToColor(CType(d.ha_annotation(free.ID), lorvaDex.iViewerPDFFreeTextAnnotation).TextColor).ToArgb())
    End Sub

    ' ---- rules: the refusals and questions the tools rest on ----
    <Fact>
    Public Sub RefusalsAndQuestions()
        Run(NameOf(RefusalsAndQuestionsBody))
    End Sub

    Private Shared Function MessageOf(d As Form) As String
        Return CStr(d.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(d))
    End Function

    Public Shared Sub RefusalsAndQuestionsBody(f As lorvaDex.Form1)
        ' Messages are compared with the resource texts looked up by key.
        Dim res = lorvaDex.My.Resources.Resources.ResourceManager
        Dim d = Open(f)
        Dim said As New List(Of String)
        Dim answer As DialogResult = DialogResult.OK
        ' One name is used per showing of the dialog. The empty name and the name with a space are
        ' refused, and "drawing" is accepted.
        Dim names As New Queue(Of String)({"", "my drawing", "drawing"})
        ' Once a name is entered, further calls for the name dialog are ignored until a message
        ' box clears waiting. This way one name is taken per refusal.
        Dim waiting As Boolean = False
        Host.OnDialog = Sub(dlg)
                            If TypeOf dlg Is lorvaDex.Dialog2 Then
                                If waiting Then Return
                                waiting = True
                                CType(dlg, lorvaDex.Dialog2).TextBoxX1.Text = names.Dequeue()
                                ' OK is clicked through BeginInvoke, so the click runs after this
                                ' handler returns, on the dialog's own message loop.
                                dlg.BeginInvoke(New Action(AddressOf CType(dlg, lorvaDex.Dialog2).ButtonX_OK.PerformClick))
                            ElseIf dlg.GetType().Name = "MessageBoxForm" Then
                                said.Add(MessageOf(dlg))
                                waiting = False
                                dlg.DialogResult = answer
                            Else
                                ' Any other dialog is the file chooser, and it is given a path
                                ' that contains a space.
                                Choose(dlg, Path.Combine(Host.Work, "my pic.png"))
                            End If
                        End Sub
        ' no selection: the menu says so
        d.ToolStripMenuItem_Delete.PerformClick()
        ' a picture path with a space is refused
        File.WriteAllBytes(Path.Combine(Host.Work, "my pic.png"), {0})
        f.ButtonItem_Picture.RaiseClick()
        ' The refused picture leaves the picture mode off.
        Assert.False(f.g_picturemode)
        ' Dialog2 wants a name without spaces
        f.ButtonItem_Paint.RaiseClick()
        ' The third name, "drawing", is accepted and its picture is written to the capture folder.
        Assert.True(File.Exists(Path.Combine(f.g_screencapturepath, "drawing.png")))
        ' no paint program
        f.g_PaintPath = Path.Combine(Host.Work, "none.exe")
        f.ButtonItem_Paint.RaiseClick()
        ' Exactly five messages are expected, in this order, from the steps above.
        Assert.Equal({res.GetString("MSG_ERROR_NOSELECT_ANNOTATIN"), res.GetString("MSG_ERROR_PICTURE2"), res.GetString("MSG_NAME_REQ"), res.GetString("MSG_SPACE_FILENAME_ERR"), res.GetString("MSG_ERR_PAINTTOOL")}, said)
        ' clearing the page asks before it removes other people's annotations
        f.ButtonItem_Rectangle.RaiseClick()
        Drag(d, 100, 700, 200, 600)
        ' Another author's annotation is added by hand and recorded, so Clear has something it
        ' must ask about.
        Annots(d).Add(New PDFRectangleAnnotation With {.PDFRectangle = New PDFRectangle(300, 300, 400, 400), .Author = "someone else"})
        f.save_AnnotationInfo(0, d)
        answer = DialogResult.Cancel
        f.ButtonItem_Clear.RaiseClick()
        ' Cancel keeps both annotations.
        Assert.Equal(2, Annots(d).Count)
        answer = DialogResult.No
        f.ButtonItem_Clear.RaiseClick()
        ' No removes only this user's rectangle and keeps the other author's annotation.
        Assert.Equal("someone else", Annots(d).Cast(Of PDFAnnotation).Single().Author)
        Assert.Equal(res.GetString("MSG_CONF_DELALL"), said.Last())
        ' the tablet closed without drawing leaves the page as it was
        f.ButtonItem_PaintInLine.RaiseClick()
        f.ButtonItem_Paint_Close.RaiseClick()
        ' Closing the tablet with nothing drawn adds no annotation and leaves no tablet window
        ' open.
        Assert.Equal(1, Annots(d).Count)
        Assert.Empty(Application.OpenForms.OfType(Of lorvaDex.FormTablet)())
    End Sub

End Class
