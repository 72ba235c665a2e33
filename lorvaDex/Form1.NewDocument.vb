' Handles the ribbon form's document commands: opening a PDF into a new FormDocument MDI child,
' the four-entry recent-file menu, zoom, text search and closing. ButtonItem_New_Click gets the
' path from a file dialog, from a recent-file item, or from g_filename, g_title and g_pdf_filename
' when it is called with no sender. It then loads the PDF, sizes the per-page arrays and records
' the IDs of annotations already in the file. When server sync is on, it logs in if needed and
' lets the user pick a course once, since g_courseid is kept for later opens. It then downloads
' that course's comment XML next to the PDF and restores it through restoreAnnotation. g_tempfiles
' and g_pdffiles are parallel lists: a full path and its bare file name go in at the same index,
' and the bare name later serves as the server's FileName.
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Collections.Specialized
Imports DevComponents.DotNetBar
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Text

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


    ''' <summary>
    ''' Removes search highlights from the active document and resets its incremental-search flag,
    ''' so the next search starts fresh; does nothing when no document form is active.
    ''' </summary>
    Private Sub ButtonItem_ClsFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myForm As FormDocument = GetFormDocument()
        If myForm Is Nothing Then
            Exit Sub
        End If
        myForm.PdfPageView1.ClearSearch()
        myForm.incrementalSearchStarted = False

    End Sub

    Private Sub ButtonItem_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Close.Click

        ' Closes whatever MDI child is active, then reports the close in the status bar.
        Me.ActiveMdiChild.Close()
        LabelItem_Status.Text = My.Resources.STATUS_CLOSE

    End Sub


    ''' <summary>
    ''' Opens a PDF in a new maximized document window, restores saved comments and, when enabled,
    ''' syncs comments with the server; a non-Nothing sender must be a ButtonItem, since it is cast
    ''' directly.
    ''' </summary>
    Public Sub ButtonItem_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_New.Click
        Dim oldFile As String
        Dim newForm As FormDocument
        Dim newTitle As String
        Dim newPdfFileName As String

        If Not sender Is Nothing Then

            ' preview_click is reset only on the interactive path; the no-sender path keeps its
            ' current value, which is checked later to stop before bookmarks and server sync.
            Me.preview_click = False

            ' Only the New button shows the dialog; any other ButtonItem routed here is treated as
            ' a recent-file entry whose Tag holds the path.
            If DirectCast(sender, ButtonItem).Name = "ButtonItem_New" Then
                OpenFileDialog1.Title = My.Resources.OPENDIALOG2
                OpenFileDialog1.Filter = My.Resources.OPENDIALOG2_FILLTER
                OpenFileDialog1.InitialDirectory = g_ekitpath
                If OpenFileDialog1.ShowDialog(Me) = DialogResult.Cancel Then
                    Exit Sub
                End If
                ' Two name checks on the chosen file's name: the value from Common.getStringByte
                ' must not exceed 50, and it must equal the name's character count, otherwise a
                ' warning is shown and nothing opens.
                If (Common.getStringByte(System.IO.Path.GetFileName(OpenFileDialog1.FileName)) > 50) Then
                    MsgBox(My.Resources.MSG_WRN_MAC50BYTE, MsgBoxStyle.OkOnly, oTitle)
                    Exit Sub
                ElseIf (Common.getStringByte(System.IO.Path.GetFileName(OpenFileDialog1.FileName)) <> System.IO.Path.GetFileName(OpenFileDialog1.FileName).Length) Then
                    MsgBox(My.Resources.MSG_ERROR_PDFNAME, MsgBoxStyle.OkOnly, oTitle)
                    Exit Sub
                End If


                oldFile = OpenFileDialog1.FileName
                newTitle = System.IO.Path.GetFileName(oldFile)
                newPdfFileName = System.IO.Path.GetFileName(oldFile)
            Else
                ' Strips any "&1 " to "&4 " accelerator prefix from the Tag, leaving the full path
                ' that Add_FileList stored.
                oldFile = DirectCast(sender, ButtonItem).Tag.Replace("&1 ", "")
                oldFile = oldFile.Replace("&2 ", "")
                oldFile = oldFile.Replace("&3 ", "")
                oldFile = oldFile.Replace("&4 ", "")


                newTitle = System.IO.Path.GetFileName(oldFile)
                newPdfFileName = System.IO.Path.GetFileName(oldFile)
            End If

            ' If the same path is already open in a FormDocument child, that window is brought
            ' forward instead of opening a second copy.
            For Each mdiChildForm As Form In Me.MdiChildren
                If mdiChildForm.Name = "FormDocument" Then
                    Dim myForm2 As FormDocument = DirectCast(mdiChildForm, FormDocument)
                    If myForm2.FileName = oldFile Then
                        mdiChildForm.Activate()
                        Exit Sub
                    End If
                End If
            Next

            ' Adds the full path and its bare name at the same index of the parallel lists; the
            ' server sync below relies on that matching index.
            g_tempfiles.Add(oldFile)
            g_pdffiles.Add(System.IO.Path.GetFileName(oldFile))

        Else
            ' With no sender, the caller supplies the path, title and PDF name through these
            ' globals; the duplicate check and list additions above are skipped.
            oldFile = g_filename
            newTitle = g_title
            newPdfFileName = g_pdf_filename
        End If

        newForm = New FormDocument
        Try
            newForm.MdiParent = Me
        Catch ex As Exception
        End Try
        newForm.frmForm1 = Me

        ' FormDocument_PreShown runs before Show, while the window is not yet visible.
        newForm.FormDocument_PreShown()

        newForm.Show()


        newForm.WindowState = FormWindowState.Maximized

        ' DoEvents lets the new maximized window lay out and paint before the document is loaded
        ' into it.
        System.Windows.Forms.Application.DoEvents()

        newForm.ViewMode = "viewtab"
        newForm.Text = newTitle
        newForm.FileName = oldFile
        newForm.PdfFileName = newPdfFileName

        ' Page caching stays off while the file loads and is switched back on once the view
        ' settings are applied further down.
        Cursor.Current = Cursors.WaitCursor

        newForm.PdfPageView1.CacheRenderedPages = False
        System.Windows.Forms.Application.DoEvents()

        g_tabmax = TabStrip1.Tabs.Count

        ' Recorded in the recent-file menu before loading, so a file that then fails to open still
        ' appears there.
        Me.Add_FileList(oldFile)

        Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " PDFオープン開始 " & oldFile)
        ' Setting FilePath loads the document. A password-protected file shows the password
        ' message, and any other load error is caught here too, so the method goes on with
        ' whatever PageCount the document then reports.
        Try
            newForm.doc_filename = oldFile
            newForm.PdfDocument1.FilePath = oldFile
            ' Documents of 2000 pages or more only get a warning; they are still opened.
            If newForm.PdfDocument1.PageCount >= 2000 Then
                MsgBox(My.Resources.MSG_OVER_PAGES & "", MsgBoxStyle.OkOnly, oTitle)
            End If

            newForm.docuemnt_open = True

        Catch ex2 As O2S.Components.PDFView4NET.InvalidPasswordException
            MsgBox(My.Resources.MSG_PASSWORD & "", MsgBoxStyle.OkOnly, oTitle)
        Catch ex As Exception
        End Try
        Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " PDFオープン完了 " & oldFile)

        RibbonControl1.TitleText = oTitle & " [" & newTitle & "]"

        ' Per-page arrays get an upper bound of PageCount + 1: a 10-page file gives indices 0 to
        ' 11, and bookmark_info gets (10 + 1) * 10 = 110 as its upper bound, room for ten entries
        ' per page.
        ReDim newForm.notes_text(newForm.PdfDocument1.PageCount + 1)
        ReDim newForm.notes_creationDate(newForm.PdfDocument1.PageCount + 1)
        ReDim newForm.notes_modifiedDate(newForm.PdfDocument1.PageCount + 1)
        ReDim newForm.page_Rotation(newForm.PdfDocument1.PageCount + 1)

        ReDim newForm.all_annotation(newForm.PdfDocument1.PageCount + 1, annotation_max_table)

        ReDim newForm.all_annotation_cnt(newForm.PdfDocument1.PageCount + 1)
        ReDim newForm.bookmark_info((newForm.PdfDocument1.PageCount + 1) * 10)

        '↓は不動なので追加。CheckBoxItem_Multipageを修正時これもコピー！
        newForm.PdfPageView1.PageDisplayLayout = PDFPageDisplayLayout.SinglePage

        ' With tooltips enabled, hovering an annotation shows a title built from its author,
        ' subject and creation date fields.
        If Me.CheckBoxItem_ToolTips.Checked Then

            newForm.PdfPageView1.AnnotationToolTips = New PDFAnnotationToolTip()
            newForm.PdfPageView1.AnnotationToolTips.Title = "{Author} - {Subject} - {CreationDate}"
        End If

        newForm.PdfPageView1.Visible = True

        ' Comment visibility follows the main form's g_ShowComment setting rather than a
        ' per-document one.
        newForm.PdfPageView1.ShowAnnotations = Me.g_ShowComment

        Me.enableDocumentWindow(newForm)
        newForm.PdfPageView1.Visible = True

        newForm.PdfPageView1.ZoomMode = PDFZoomMode.FitToWidth
        newForm.PdfPageView1.RenderingProgressDisplay = PDFRenderingProgressDisplayMode.Asynchronous
        newForm.PdfPageView1.CacheRenderedPages = True

        newForm.PdfDocument1.DelayedLoadForFileAttachments = False

        System.Windows.Forms.Application.DoEvents()

        ' Builds the page tab only after DoEvents has let the view apply the zoom and layout set
        ' above.
        newForm.BuildPDFPageTab()
        Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " BuildPDFPageTab " & oldFile)

        '★コメント復元
        ReDim newForm.all_annotation(newForm.PdfDocument1.PageCount, annotation_max_table)

        ' ReDim without Preserve discards earlier contents, so both annotation tables start empty,
        ' now with upper bound PageCount.
        ReDim newForm.all_annotation_cnt(newForm.PdfDocument1.PageCount)

        ' In recovery mode the original-ID table is left as it is; otherwise it is rebuilt from
        ' scratch.
        If g_recovert_mode Then
        Else
            newForm.ha_origianl_id.Clear()
            Dim z, z2 As Integer
            ' Walks every annotation on every page and records each distinct ID once; a repeated
            ' ID is skipped, so the table marks which annotations came with the file.
            For z = 0 To newForm.PdfDocument1.PageCount - 1
                For z2 = 0 To newForm.PdfDocument1.Pages(z).Annotations.Count - 1
                    Dim attr As PDFAnnotation = newForm.PdfDocument1.Pages(z).Annotations.Item(z2)
                    If newForm.ha_origianl_id.ContainsKey(attr.ID) = False Then
                        newForm.ha_origianl_id.Add(attr.ID, "1")
                    End If
                Next
            Next

        End If

        Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " save_AnnotationInfo完了 " & oldFile)

        Dim oldSaveFile As String = ""
        Dim oldSaveXMLFile As String = ""
        ' If preview_click is True at this point, opening ends here without bookmark setup, server
        ' sync or the final status update.
        If Me.preview_click Then
            Exit Sub
        End If
        ' Default XML location: the PDF path with its extension changed, e.g. C:\docs\a.pdf gives
        ' C:\docs\a.xml.
        newForm.xmlFileName = System.IO.Path.ChangeExtension(oldFile, ".xml")
        ' Recovery mode only rebuilds bookmarks and, when TabItem2 is visible, calls
        ' Document_Change with True; it skips server sync, focus and the status update.
        If g_recovert_mode Then

            newForm.BuildBookmarkIcon()
            newForm.selectBookmark()


            enableDocumentWindow(newForm)
            If newForm.TabItem2.Visible Then
                Me.Document_Change(True, newForm)
            End If


        Else

            ' Server sync runs only when it is switched on and a server URL is configured.
            If g_Open_ServerSync And Not server_URL = "" Then

                ' Login is asked for only while g_iesSucess is False. Cancel still sets up
                ' bookmarks before leaving, while a non-cancelled dialog that leaves g_iesSucess
                ' False exits without that setup.
                If Not g_iesSucess Then
                    Dim frm As DialogLogin = newLoginForm()
                    If frm.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                        newForm.BuildBookmarkIcon()
                        newForm.selectBookmark()

                        System.Windows.Forms.Application.DoEvents()
                        frm.Dispose()

                        Exit Sub
                    ElseIf Not g_iesSucess Then
                        System.Windows.Forms.Application.DoEvents()
                        frm.Dispose()
                        Exit Sub
                    End If
                    frm.Dispose()
                End If

                Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()

                Dim fileIndex As Integer
                ' Finds this form's path in g_tempfiles and takes the bare name at the same index
                ' from g_pdffiles as the server file name; when no entry matches, oldSaveFile
                ' stays empty.
                For fileIndex = 0 To g_tempfiles.Count - 1
                    If g_tempfiles(fileIndex).Equals(newForm.FileName) Then
                        oldSaveFile = g_pdffiles(fileIndex)
                        oldFile = g_tempfiles(fileIndex)
                        Exit For
                    End If
                Next

                oldSaveXMLFile = System.IO.Path.ChangeExtension(oldFile, ".xml")
                newForm.xmlFileName = oldSaveXMLFile

                ' The course list is fetched only while no course is chosen; once g_courseid is
                ' set, later opens go straight to the download.
                If (g_courseid = "") Then
                    Dim server As String = server_URL & "?mode=list"
                    ' URL choice for the list request: server_URL plus "?mode=list" by default,
                    ' the relay URL when cashserver is set, and server type 2 wins over both
                    ' because it is checked last.
                    If Me.cashserver Then
                        server = serverRelayURL & "/RestViewer.php?mode=list"
                    End If

                    If Me.g_servertype = 2 Then
                        server = server_URL & "/RestViewer.php?mode=list"
                    End If

                    Dim nvc As NameValueCollection = New NameValueCollection()

                    ' The request body is an XMLData element holding the user ID, written into a
                    ' string and sent as the "xml" form field.
                    Dim sw As StringWriter = New StringWriter()
                    Dim xw As XmlTextWriter = New XmlTextWriter(sw)
                    xw.WriteStartDocument()
                    xw.WriteStartElement("XMLData")

                    Common.writeElement(xw, "UserID", g_iesUserID)
                    xw.WriteEndElement()
                    xw.WriteEndDocument()
                    xw.Flush()
                    xw.Close()

                    Try
                        nvc.Add("xml", sw.ToString())
                        Dim response As String
                        response = HTTPSend_PostData(server, nvc, -1)

                        If Not response Is Nothing Then
                            Dim myDoc As System.Xml.XmlDocument
                            Dim myNodes As XmlNodeList
                            Dim courseidNodes As XmlNodeList
                            Dim courcenameNodes As XmlNodeList
                            Dim updateNodes As XmlNodeList
                            Dim sizeNodes As XmlNodeList
                            Dim filenameNodes As XmlNodeList
                            Dim userNodes As XmlNodeList
                            Dim rootElement As XmlElement

                            myDoc = New System.Xml.XmlDocument
                            ' With no resolver, the parser does not fetch external resources named
                            ' in the server's response.
                            myDoc.XmlResolver = Nothing
                            ' A response that is not well-formed XML ends in the XmlException catch
                            ' below, as a network error does.
                            myDoc.InnerXml = response
                            rootElement = myDoc.DocumentElement

                            ' The node lists are read in parallel by index, so the i-th CourseID
                            ' is paired with the i-th CourseName, UpdateDate and User.
                            myNodes = rootElement.GetElementsByTagName("XMLData")
                            courseidNodes = rootElement.GetElementsByTagName("CourseID")
                            courcenameNodes = rootElement.GetElementsByTagName("CourseName")
                            updateNodes = rootElement.GetElementsByTagName("UpdateDate")
                            sizeNodes = rootElement.GetElementsByTagName("Size")
                            filenameNodes = rootElement.GetElementsByTagName("FileName")
                            userNodes = rootElement.GetElementsByTagName("User")

                            ' With no CourseID nodes no dialog appears, g_courseid stays empty and
                            ' the download step below is skipped.
                            If courseidNodes.Count > 0 Then
                                Dim comment_list As FormServerList = New FormServerList()
                                comment_list.frmForm1 = Me
                                comment_list.Text = My.Resources.TITLE_COMMENT_LIST

                                comment_list.frmForm1 = Me
                                comment_list.ListViewEx1.Items.Clear()

                                Dim oldcourseid As String = ""
                                Dim i As Integer

                                For i = 0 To courseidNodes.Count - 1
                                    ' Only a CourseID equal to the one just before it is skipped:
                                    ' a sequence A, A, B, A gives three rows A, B, A.
                                    If oldcourseid <> courseidNodes.Item(i).InnerText Then
                                        Dim listitemStrings() As String = {courseidNodes.Item(i).InnerText, courcenameNodes.Item(i).InnerText, "", "", updateNodes.Item(i).InnerText, userNodes.Item(i).InnerText}
                                        Dim lvi As ListViewItem = New ListViewItem(listitemStrings)
                                        comment_list.ListViewEx1.Items.Add(lvi)
                                        ' Column 1 takes over the widths of columns 2 and 3, which
                                        ' are then hidden at width 0; on later rows they are
                                        ' already 0, so column 1 keeps its width.
                                        comment_list.ListViewEx1.Columns(1).Width = comment_list.ListViewEx1.Columns(1).Width + comment_list.ListViewEx1.Columns(2).Width + comment_list.ListViewEx1.Columns(3).Width
                                        comment_list.ListViewEx1.Columns(2).Width = 0
                                        comment_list.ListViewEx1.Columns(3).Width = 0

                                        oldcourseid = courseidNodes.Item(i).InnerText
                                    End If

                                Next
                                Me.LabelItem_Status.Text = My.Resources.STATUS_COMMENT_LIST
                                ' The first row is preselected before the dialog is shown;
                                ' whatever course the dialog returns becomes the shared
                                ' g_courseid.
                                comment_list.ListViewEx1.Items.Item(0).Selected = True
                                comment_list.ShowDialog(Me)
                                Me.LabelItem_Status.Text = ""
                                System.Windows.Forms.Application.DoEvents()

                                g_courseid = comment_list.selected_CourseID

                            End If
                        End If
                    Catch ex As WebException
                    Catch ex As XmlException
                    End Try

                End If


                ' Downloads this file's comments for the chosen course; the user ID, course ID and
                ' bare file name are passed to MakeRestXML to form the request.
                If (g_courseid <> "") Then

                    'コメントのダウンロード

                    Dim server As String = server_URL & "?mode=get"
                    ' Same URL rule as the list request: relay when cashserver is set, and server
                    ' type 2 checked last so it wins.
                    If Me.cashserver Then
                        server = serverRelayURL & "/RestViewer.php?mode=get"
                    End If
                    If Me.g_servertype = 2 Then
                        server = server_URL & "/RestViewer.php?mode=get"
                    End If

                    Dim nvc As NameValueCollection = New NameValueCollection()
                    Dim nvc_h As NameValueCollection = New NameValueCollection()
                    nvc_h.Add("UserID", g_iesUserID)
                    nvc_h.Add("CourseID", g_courseid)
                    nvc_h.Add("FileName", oldSaveFile)

                    Application.DoEvents()
                    Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " コメントのダウンロード開始 " & oldSaveFile)
                    Try

                        nvc.Add("xml", MakeRestXML(nvc_h))
                        Dim response As String
                        response = HTTPSend_PostData(server, nvc, -1)
                        Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " コメントのダウンロード終了 " & oldSaveFile)
                        If Not response Is Nothing Then
                            ' Only a response longer than five characters is written to disk and
                            ' restored; a shorter one leaves the document as loaded.
                            If response.Length > 5 Then
                                ' Overwrites, not appends, the XML file beside the PDF in UTF-8,
                                ' so restoreAnnotation reads exactly the text just downloaded.
                                Dim reader As StreamWriter = New System.IO.StreamWriter(oldSaveXMLFile, False, System.Text.Encoding.UTF8)
                                reader.Write(response)
                                reader.Flush()
                                reader.Close()
                                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " XMLのファイル書き込み " & oldSaveFile)
                                System.Windows.Forms.Application.DoEvents()

                                ' When restoring fails, the new window is closed and opening ends
                                ' here.
                                If Me.restoreAnnotation(newForm, oldSaveXMLFile, oldFile) = False Then
                                    newForm.Close()
                                    Exit Sub
                                End If

                                newForm.xmlFileName = oldSaveXMLFile
                                ' Document_Change is called with False after a server restore,
                                ' while recovery mode above calls it with True.
                                Me.Document_Change(False, newForm)
                            End If
                        End If
                    Catch ex As WebException
                    End Try
                    Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " コメントの復元処理 " & oldSaveFile)

                End If

            End If


            ' Final setup shared by the normal path with or without server sync: bookmarks, window
            ' state, focus on the page view, default cursor and the opened status.
            newForm.BuildBookmarkIcon()
            newForm.selectBookmark()

            enableDocumentWindow(newForm)

            newForm.PdfPageView1.Focus()

            Cursor.Current = Cursors.Default
            LabelItem_Status.Text = My.Resources.STATUS_DOCOPEN


        End If

    End Sub

    ''' <summary>
    ''' Keeps a four-slot recent-file menu with the newest file in slot 1.
    ''' </summary>
    Private Sub Add_FileList(ByVal filename As String)

        ' Files under the system temp folder are never listed; the check compares the path's
        ' leading characters with the temp path.
        If Mid(filename, 1, System.IO.Path.GetTempPath.Length) = System.IO.Path.GetTempPath Then
            Exit Sub
        End If

        ' The first file fills the empty slot 1; a file that is already in slot 1 changes nothing.
        If ButtonItem_File1.Text = "" Then
            ButtonItem_File1.Text = "&1 " + System.IO.Path.GetFileName(filename)
            ButtonItem_File1.Tag = filename
            ButtonItem_File1.Enabled = True
        Else
            If ButtonItem_File1.Tag <> filename Then
                ' Shifts entries down one slot and renumbers their accelerators, dropping the old
                ' slot 4: opening C after A then B leaves "&1 C", "&2 B", "&3 A".
                ButtonItem_File4.Text = ButtonItem_File3.Text.Replace("&3", "&4")
                ButtonItem_File4.Tag = ButtonItem_File3.Tag
                ButtonItem_File3.Text = ButtonItem_File2.Text.Replace("&2", "&3")
                ButtonItem_File3.Tag = ButtonItem_File2.Tag
                ButtonItem_File2.Text = ButtonItem_File1.Text.Replace("&1", "&2")
                ButtonItem_File2.Tag = ButtonItem_File1.Tag

                ButtonItem_File1.Text = "&1 " + System.IO.Path.GetFileName(filename)
                ButtonItem_File1.Tag = filename
                ButtonItem_File1.Enabled = True

                ' Each lower slot is enabled only once it holds text, so empty slots stay
                ' disabled.
                If ButtonItem_File2.Text <> "" Then
                    ButtonItem_File2.Enabled = True
                End If
                If ButtonItem_File3.Text <> "" Then
                    ButtonItem_File3.Enabled = True
                End If
                If ButtonItem_File4.Text <> "" Then
                    ButtonItem_File4.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the zoom slider into the active document's view and shows its value as a percentage
    ''' label.
    ''' </summary>
    Private Sub SliderItem1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SliderItem_Zoom.ValueChanged

        Dim myForm As FormDocument = GetFormDocument()
        If myForm Is Nothing Then
            Exit Sub
        End If

        ' The label is updated before the program_change check, so it stays current even when the
        ' view's zoom is left as is.
        SliderItem_Zoom.Text = CStr(SliderItem_Zoom.Value) & "%"

        If Me.program_change Then
            Exit Sub
        End If

        If Not myForm Is Nothing Then
            myForm.PdfPageView1.Zoom = SliderItem_Zoom.Value
        End If

    End Sub

    ''' <summary>
    ''' Searches the active document for the ribbon search text and highlights hits in the page;
    ''' empty text skips the search, but the status is still set to Find.
    ''' </summary>
    Private Sub ButtonItem_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Find.Click
        Dim foundSearchResults As PDFPageSearchTextResultCollection
        Dim myForm As FormDocument = GetFormDocument()

        If myForm Is Nothing Then
            Exit Sub
        End If

        If TextBoxItem_FindString.Text <> "" Then
            foundSearchResults = myForm.PdfPageView1.SearchText(TextBoxItem_FindString.Text, PDFHighlightSearchResultsMode.HighlightInPage)
            myForm.incrementalSearchStarted = False
        End If
        LabelItem_Status.Text = My.Resources.STATUS_FIND

    End Sub
    ''' <summary>
    ''' Same search as ButtonItem_Find_Click, driven by the second search box.
    ''' </summary>
    Private Sub ButtonItem_Find2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Find2.Click
        Dim foundSearchResults As PDFPageSearchTextResultCollection
        Dim myForm As FormDocument = GetFormDocument()

        If myForm Is Nothing Then
            Exit Sub
        End If

        If TextBoxItem_FindString2.Text <> "" Then
            foundSearchResults = myForm.PdfPageView1.SearchText(TextBoxItem_FindString2.Text, PDFHighlightSearchResultsMode.HighlightInPage)
            myForm.incrementalSearchStarted = False
        End If
        LabelItem_Status.Text = My.Resources.STATUS_FIND

    End Sub


    ''' <summary>
    ''' Reverse lookup on ha_annotation_indexid: removes the first key whose value equals val and
    ''' returns it, or "" when none matches. The loop exits right after Remove, so the enumeration
    ''' never goes on over the changed table.
    ''' </summary>
    Public Function removeIndexID(ByVal newForm As FormDocument, ByVal val As String) As String
        Dim riKey As String = ""
        Dim Key As String
        For Each Key In newForm.ha_annotation_indexid.Keys
            If newForm.ha_annotation_indexid.Item(Key) = val Then
                riKey = Key
                newForm.ha_annotation_indexid.Remove(riKey)
                Exit For
            End If
        Next
        Return riKey
    End Function
    ''' <summary>
    ''' Same reverse lookup as removeIndexID but read-only: returns the first key whose value equals
    ''' val, or "" when none matches.
    ''' </summary>
    Public Function getIndexID(ByVal newForm As FormDocument, ByVal val As String) As String

        Dim riKey As String = ""
        Dim Key As String
        For Each Key In newForm.ha_annotation_indexid.Keys
            If newForm.ha_annotation_indexid.Item(Key) = val Then
                riKey = Key
                Exit For
            End If
        Next
        Return riKey
    End Function

End Class
