' Handles ribbon commands on the main form: choosing a stamp icon, reopening recent files,
' switching page layout and printing. The stamp handler records the chosen icon on
' ButtonItem_Stamp_List, as its Image and its Tag. The recent-file handlers turn a menu caption
' back into a path and pass control to the New or Open click handlers. The layout handlers change
' the active document's view, optionally broadcast or record the action, then restore the page
' from the page box. Printing works through the shared field pdfFile: on a real click it is opened
' here from a snapshot of the document and disposed at the end. A caller passing Nothing as sender
' must set pdfFile beforehand, because its first page is measured and it is neither opened nor
' disposed here.
Imports System.Drawing.Printing
Imports System.IO
Imports O2S.Components.PDFView4NET

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

#Region "send Message"
    ''' <summary>
    ''' One handler serves every stamp button, and at most one name test matches. Stock stamps copy
    ''' only Image and Tag, so ImageSmall keeps whatever an earlier custom choice put there. Code
    ''' that reads ButtonItem_Stamp_List.Tag must accept two kinds of value: custom1 stores a boxed
    ''' PDFStampAnnotationIcon, while custom2 and custom3 store plain boxed Integers.
    ''' </summary>
    Private Sub ButtonItem_Stamps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Approved.Click, ButtonItem_AsIs.Click, ButtonItem_Confidential.Click, ButtonItem_Departmental.Click, ButtonItem_Draft.Click, ButtonItem_Experimental.Click, ButtonItem_Expired.Click, ButtonItem_Final.Click, ButtonItem_ForComment.Click, ButtonItem_ForPublicRelease.Click, ButtonItem_NotApproved.Click, ButtonItem_NotForPublicRelease.Click, ButtonItem_Sold.Click, ButtonItem_TopSecret.Click, ButtonItem_custom1.Click, ButtonItem_custom2.Click, ButtonItem_custom3.Click
        ' The cast throws if the sender is not a ButtonItem, but every event wired to this handler
        ' is raised by one.
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_Approved" Then
            ButtonItem_Stamp_List.Image = ButtonItem_Approved.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.Approved
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_AsIs" Then
            ButtonItem_Stamp_List.Image = ButtonItem_AsIs.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.AsIs
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_Confidential" Then
            ButtonItem_Stamp_List.Image = ButtonItem_Confidential.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.Confidential
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_Departmental" Then
            ButtonItem_Stamp_List.Image = ButtonItem_Departmental.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.Departmental
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_Draft" Then
            ButtonItem_Stamp_List.Image = ButtonItem_Draft.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.Draft
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_Experimental" Then
            ButtonItem_Stamp_List.Image = ButtonItem_Experimental.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.Experimental
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_Expired" Then
            ButtonItem_Stamp_List.Image = ButtonItem_Expired.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.Expired
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_Final" Then
            ButtonItem_Stamp_List.Image = ButtonItem_Final.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.Final
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_ForComment" Then
            ButtonItem_Stamp_List.Image = ButtonItem_ForComment.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.ForComment
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_ForPublicRelease" Then
            ButtonItem_Stamp_List.Image = ButtonItem_ForPublicRelease.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.ForPublicRelease
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_NotApproved" Then
            ButtonItem_Stamp_List.Image = ButtonItem_NotApproved.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.NotApproved
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_NotForPublicRelease" Then
            ButtonItem_Stamp_List.Image = ButtonItem_NotForPublicRelease.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.NotForPublicRelease
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_Sold" Then
            ButtonItem_Stamp_List.Image = ButtonItem_Sold.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.Sold
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_TopSecret" Then
            ButtonItem_Stamp_List.Image = ButtonItem_TopSecret.Image
            ButtonItem_Stamp_List.Tag = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.TopSecret
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_custom1" Then
            ButtonItem_Stamp_List.Image = ButtonItem_custom1.Image
            ButtonItem_Stamp_List.Tag = CType(14, O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon)
            ' Only the custom entries also copy the small image.
            ButtonItem_Stamp_List.ImageSmall = ButtonItem_custom1.ImageSmall
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_custom2" Then
            ButtonItem_Stamp_List.Image = ButtonItem_custom2.Image
            ButtonItem_Stamp_List.Tag = 15
            ButtonItem_Stamp_List.ImageSmall = ButtonItem_custom2.ImageSmall
        End If
        If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_custom3" Then
            ButtonItem_Stamp_List.Image = ButtonItem_custom3.Image
            ButtonItem_Stamp_List.Tag = 16
            ButtonItem_Stamp_List.ImageSmall = ButtonItem_custom3.ImageSmall
        End If
        ' Redraws the ribbon bar so the new stamp image shows at once.
        RibbonBar_Comment.Refresh()
    End Sub

    ''' <summary>
    ''' The Tag holds the menu caption, an accelerator prefix followed by the path. Removing "&amp;1
    ''' " through "&amp;4 " leaves the bare path, so "&amp;2 C:\docs\a.pdf" becomes "C:\docs\a.pdf".
    ''' Replace removes these prefixes wherever they occur in the string, not only at its start. Tag
    ''' is an Object, so the Replace call here is late-bound.
    ''' </summary>
    Private Sub ButtonItem_File1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_File1.Click
        Dim f As String
        f = ButtonItem_File1.Tag.Replace("&1 ", "")
        f = f.Replace("&2 ", "")
        f = f.Replace("&3 ", "")
        f = f.Replace("&4 ", "")
        ' Cleared before either handler runs, so the called handler always sees it False on this
        ' path.
        preview_click = False
        ' A path that no longer exists only shows a message, and the entry stays in the list.
        If File.Exists(f) Then
            ' The extension check ignores case, so ".PDF" goes to New too, not to the Open
            ' handler.
            If String.Equals(Path.GetExtension(f), ".pdf", StringComparison.OrdinalIgnoreCase) Then
                ' The target handler gets this recent-file button as its sender and Nothing as its
                ' event args.
                ButtonItem_New_Click(ButtonItem_File1, Nothing)
            Else
                ButtonItem_Open_Click(ButtonItem_File1, Nothing)
            End If
        Else
            MsgBox(My.Resources.MSG_ERR_FILE_NOTFOUND, MsgBoxStyle.OkOnly, oTitle)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the first recent-file entry, with the path read from the second slot's Tag.
    ''' </summary>
    Private Sub ButtonItem_File2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_File2.Click
        Dim f As String
        f = ButtonItem_File2.Tag.Replace("&1 ", "")
        f = f.Replace("&2 ", "")
        f = f.Replace("&3 ", "")
        f = f.Replace("&4 ", "")
        preview_click = False
        If File.Exists(f) Then
            If String.Equals(Path.GetExtension(f), ".pdf", StringComparison.OrdinalIgnoreCase) Then
                ButtonItem_New_Click(ButtonItem_File2, Nothing)
            Else
                ButtonItem_Open_Click(ButtonItem_File2, Nothing)
            End If
        Else
            MsgBox(My.Resources.MSG_ERR_FILE_NOTFOUND, MsgBoxStyle.OkOnly, oTitle)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the first recent-file entry, for the third slot.
    ''' </summary>
    Private Sub ButtonItem_File3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_File3.Click
        Dim f As String
        f = ButtonItem_File3.Tag.Replace("&1 ", "")
        f = f.Replace("&2 ", "")
        f = f.Replace("&3 ", "")
        f = f.Replace("&4 ", "")
        preview_click = False
        If File.Exists(f) Then
            If String.Equals(Path.GetExtension(f), ".pdf", StringComparison.OrdinalIgnoreCase) Then
                ButtonItem_New_Click(ButtonItem_File3, Nothing)
            Else
                ButtonItem_Open_Click(ButtonItem_File3, Nothing)
            End If
        Else
            MsgBox(My.Resources.MSG_ERR_FILE_NOTFOUND, MsgBoxStyle.OkOnly, oTitle)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the first recent-file entry, for the fourth slot.
    ''' </summary>
    Private Sub ButtonItem_File4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_File4.Click
        Dim f As String
        f = ButtonItem_File4.Tag.Replace("&1 ", "")
        f = f.Replace("&2 ", "")
        f = f.Replace("&3 ", "")
        f = f.Replace("&4 ", "")
        preview_click = False
        If File.Exists(f) Then
            If String.Equals(Path.GetExtension(f), ".pdf", StringComparison.OrdinalIgnoreCase) Then
                ButtonItem_New_Click(ButtonItem_File4, Nothing)
            Else
                ButtonItem_Open_Click(ButtonItem_File4, Nothing)
            End If
        Else
            MsgBox(My.Resources.MSG_ERR_FILE_NOTFOUND, MsgBoxStyle.OkOnly, oTitle)
        End If
    End Sub

    ''' <summary>
    ''' GetFormDocument supplies the active document, and Nothing means there is nothing to change.
    ''' The layout is set before the page number is restored, and the broadcast and the recording
    ''' each use the message name layout_singlepage.
    ''' </summary>
    Private Sub ButtonItem_Layout1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Layout1.Click
        Dim doc As FormDocument
        doc = GetFormDocument()
        If doc Is Nothing Then Exit Sub
        doc.PdfPageView1.PageDisplayLayout = CType(2, PDFPageDisplayLayout)
        ' Both flags are Booleans, so And gives True only when this viewer is admin and sync is
        ' checked. Only then do the other viewers get the message.
        If viewer_admin And (CheckBoxItem_Sync.Checked) Then
            sendBroadcastMessage("layout_singlepage", doc.PdfFileName)
        End If
        If ButtonItem_recaction.Checked Then
            ' The record is one comma-joined line of action name, PDF file name, room and group,
            ' written with type code 0.
            writeRecData(0, "layout_singlepage," & doc.PdfFileName & "," & my_room & "," & g_group)
        End If
        ' The page box counts from 1 and PageNumber is set one lower, so "5" gives 4. Text that is
        ' not a number makes CInt throw.
        doc.PdfPageView1.PageNumber = CInt(TextBoxItem_currpage.Text) - 1

    End Sub

    ''' <summary>
    ''' Same steps as the single-page layout, but with layout value 3 and the message name
    ''' layout_twocolumnleft.
    ''' </summary>
    Private Sub ButtonItem_Layout2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Layout2.Click
        Dim doc As FormDocument
        doc = GetFormDocument()
        If doc Is Nothing Then Exit Sub
        doc.PdfPageView1.PageDisplayLayout = CType(3, PDFPageDisplayLayout)
        If viewer_admin And (CheckBoxItem_Sync.Checked) Then
            sendBroadcastMessage("layout_twocolumnleft", doc.PdfFileName)
        End If
        If ButtonItem_recaction.Checked Then
            writeRecData(0, "layout_twocolumnleft," & doc.PdfFileName & "," & my_room & "," & g_group)
        End If
        doc.PdfPageView1.PageNumber = CInt(TextBoxItem_currpage.Text) - 1

    End Sub

    Private Sub ButtonItem_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Print.Click
        ' Printing is refused while QuickSave is enabled, and the user is told why.
        If (ButtonItem_QuickSave.Enabled = True) Then
            MsgBox(My.Resources.MSG_CONF_PRINTBEFORE2, MsgBoxStyle.OkOnly, oTitle)
            Exit Sub
        End If

        Dim doc As FormDocument
        doc = GetFormDocument()
        If doc Is Nothing Then Exit Sub
        ' These shared print fields are reset before the dialog opens, so they are reset even if
        ' the user then cancels.
        printDocuemnt_PrintPostion = 0
        printDocument_preview = False
        Dim mem_stream As Stream = New MemoryStream

        ' With a real sender, the current document is saved into memory and reopened through
        ' PDFRender4NET into pdfFile. The later page measuring and the final Dispose both depend
        ' on this.
        If Not (sender Is Nothing) Then
            doc.PdfDocument1.Save(mem_stream)
            pdfFile = O2S.Components.PDFRender4NET.PDFFile.Open(mem_stream)
            pdfFile.SerialNumber = "YOUR-PDFRENDER4NET-SERIAL-NUMBER"
        End If

        ' The dialog's page range starts as the whole document, 1 to PageCount.
        PrintDialog1.PrinterSettings.MinimumPage = 1
        PrintDialog1.PrinterSettings.MaximumPage = doc.PdfDocument1.PageCount
        PrintDialog1.PrinterSettings.FromPage = PrintDialog1.PrinterSettings.MinimumPage
        PrintDialog1.PrinterSettings.ToPage = PrintDialog1.PrinterSettings.MaximumPage
        PrintDialog1.AllowSelection = False
        PrintDocument1.DocumentName = String.Format(My.Resources.MSG_PRINT_EXEC, doc.Text)
        ' Only the first page is measured, and comparing its width with its height chooses the
        ' orientation.
        Dim width As Int32 = CInt(pdfFile.GetPageSize(0).Width)
        Dim height As Int32 = CInt(pdfFile.GetPageSize(0).Height)
        Dim pagekind As PaperKind = PaperKind.A4
        If width > height Then
            PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape = True
            ' The later test wins, so the order matters. Only the first page is measured.
            ' Examples: 1191 gives A3, 700 gives B5, 595 gives A5 even though it also passed the
            ' B5 test, and 800 stays A4.
            If width > 842 Then
                pagekind = PaperKind.A3
            End If
            If width < 720 Then
                pagekind = PaperKind.B5
            End If
            If width <= 595 Then
                pagekind = PaperKind.A5
            End If
        Else
            ' Portrait uses the same thresholds on the height, so a height of 842 is neither above
            ' 842 nor below 720 and stays A4.
            If height > 842 Then
                pagekind = PaperKind.A3
            End If
            If height < 720 Then
                pagekind = PaperKind.B5
            End If
            If height <= 595 Then
                pagekind = PaperKind.A5
            End If
        End If
        Dim ob As Object
        ' Picks the printer's PaperSize whose Kind matches; a later match overwrites an earlier
        ' one. If the printer offers no such size, its default paper stays. Both ob.Kind and the
        ' assignment are late-bound.
        For Each ob In PrintDialog1.PrinterSettings.PaperSizes
            If ob.Kind = pagekind Then
                PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSize = ob
            End If
        Next
        Dim aa = New System.Drawing.Printing.PrinterSettings
        If PrintDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim my_landscape As Boolean
            ' The range chosen in the dialog becomes both the allowed range and the printed range
            ' of PrintDocument1.
            PrintDocument1.PrinterSettings.MinimumPage = PrintDialog1.PrinterSettings.FromPage
            PrintDocument1.PrinterSettings.MaximumPage = PrintDialog1.PrinterSettings.ToPage
            PrintDocument1.PrinterSettings.FromPage = PrintDialog1.PrinterSettings.FromPage
            PrintDocument1.PrinterSettings.ToPage = PrintDialog1.PrinterSettings.ToPage
            PrintDocument1.PrinterSettings.PrinterName = PrintDialog1.PrinterSettings.PrinterName
            PrintDocument1.PrinterSettings.Duplex = PrintDialog1.PrinterSettings.Duplex
            Dim ob2 As Object
            ' PrintDocument1 has its own PrinterSettings, so the dialog's paper is found again in
            ' that printer's list by Kind. With no match, the document's paper size is left as it
            ' was.
            For Each ob2 In PrintDocument1.PrinterSettings.PaperSizes
                If ob2.Kind = PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSize.Kind Then
                    PrintDocument1.DefaultPageSettings.PaperSize = ob2
                End If
            Next

            PrintDocument1.DefaultPageSettings.Landscape = PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape
            my_landscape = (PrintDialog1.PrinterSettings.LandscapeAngle = 90 Or PrintDialog1.PrinterSettings.LandscapeAngle = 270)

            ' Copies the dialog's color setting into the shared g_colorMode flag.
            If PrintDialog1.PrinterSettings.DefaultPageSettings.Color Then
                g_colorMode = True
            Else
                g_colorMode = False
            End If

            ' Printing to a file asks for a target name. An empty FileName ends the command, and a
            ' pdfFile opened by this call is released first.
            If PrintDialog1.PrinterSettings.PrintToFile Then
                SaveFileDialog1.Title = My.Resources.TITLE_SAVE_FILE
                SaveFileDialog1.Filter = My.Resources.OPENDIALOG2_FILLTER
                SaveFileDialog1.ShowDialog(Me)
                If SaveFileDialog1.FileName = "" Then
                    If Not (sender Is Nothing) Then
                        pdfFile.Dispose()
                        pdfFile = Nothing
                    End If
                    Exit Sub
                End If
                PrintDocument1.PrinterSettings.PrintFileName = SaveFileDialog1.FileName
            End If
            PrintDocument1.PrinterSettings.PrintToFile = PrintDialog1.PrinterSettings.PrintToFile
            PrintDocument1.PrinterSettings.PrintRange = PrintDialog1.PrinterSettings.PrintRange
            PrintDocument1.PrinterSettings.Copies = PrintDialog1.PrinterSettings.Copies
            ' Printing all pages needs a Yes; answering No stops before anything is sent to the
            ' printer.
            If PrintDocument1.PrinterSettings.PrintRange = PrintRange.AllPages Then
                If MsgBox(My.Resources.MSG_PRINT_ALL, MsgBoxStyle.YesNo, oTitle) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Print runs synchronously, so the wait cursor stays until every page has been
            ' produced.
            doc.Cursor = Cursors.WaitCursor
            ' Mono's print dialog and preview leave their controllers on the document: print with the standard one.
            PrintDocument1.PrintController = New StandardPrintController
            ' Print raises PrintDocument1's page events and returns only after the job has been
            ' handed to the controller.
            PrintDocument1.Print()
            doc.Cursor = Cursors.Default
            LabelItem_Status.Text = My.Resources.STATUS_PRINT
        End If
        ' pdfFile is released only when this call opened it; when the sender is Nothing, the
        ' caller keeps ownership.
        If Not (sender Is Nothing) Then
            pdfFile.Dispose()
            pdfFile = Nothing
        End If
    End Sub

#End Region
End Class
