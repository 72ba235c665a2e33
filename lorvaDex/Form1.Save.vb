Imports System.Xml
Imports System.Net
Imports System.IO
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Interactive
Imports O2S.Components.PDFView4NET.Graphics
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDFView4NET.Texts
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDFView4NET.PluginFramework
Imports RDP
Imports System.Drawing.Drawing2D
Imports ZedGraph
Imports System.Web
Imports WinTab

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


    ''' <summary>
    ''' Save handler with two paths. The minutes window writes g_ekitpath &amp; g_courseid &amp;
    ''' "_Minutes.xml" and uploads it. A PDF window commits the current page note, may ask for login
    ''' and a course, writes f.xmlFileName, may write a protected PDF copy, then uploads the XML or
    ''' keeps it locally.
    ''' </summary>
    Public Sub ButtonItem_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ButtonItem_Save.Click
        ' The active child's Name chooses the branch. Only a window named "FormMinutes" takes the
        ' minutes path, and every other child goes to the PDF path through GetFormDocument. Both
        ' branches end at the shared status-bar update near the end of the method unless they
        ' leave early.
        If Me.ActiveMdiChild.Name = "FormMinutes" Then
            ' The wait cursor is set before any file work, and the two early exits in this branch
            ' put it back to Default themselves before leaving.
            Cursor.Current = Cursors.WaitCursor
            Dim f As FormMinutes
            ' Assigning the Form-typed ActiveMdiChild straight to a FormMinutes variable compiles
            ' only with Option Strict Off. It works at run time because the Name test above has
            ' already picked the minutes window.
            f = Me.ActiveMdiChild
            ' g_ekitpath is joined by plain concatenation, so it must end with a folder separator.
            ' Course "C001" gives the file "C001_Minutes.xml", and only that bare name is sent to
            ' the server.
            Dim filename As String = g_ekitpath & g_courseid & "_Minutes.xml"
            ' The bare name is used three times: as the FileName attribute, as the key passed to
            ' queryServerXML, and as the FileName field of the upload. All three therefore always
            ' agree.
            Dim just_filename As String = Path.GetFileName(filename)
            ' The file is created fresh on each save. It is read back with the same UTF-8 encoding
            ' before the upload.
            Dim writer As XmlTextWriter = New XmlTextWriter(filename, System.Text.Encoding.UTF8)
            ' Indentation only adds whitespace between elements. Text written with WriteString,
            ' such as member names and minute bodies, is stored exactly as given.
            writer.Formatting = Formatting.Indented
            'ノートのデータを格納
            writer.WriteStartDocument()
            ' The root telnoNorView_View is shared with the PDF branch. The minutes version
            ' carries EventID, date, time and room attributes instead of CourseID, CourseSchID and
            ' PageCount.
            writer.WriteStartElement("telnoNorView_View")
            ' XmlTextWriter accepts attributes only until the element gets content, so every root
            ' attribute is written here before the first member child is started.
            writeAttribute(writer, "FileName", just_filename, "")
            writeAttribute(writer, "EventID", g_courseid, "")
            writeAttribute(writer, "Title", f.TextBoxX_Title.Text, "")
            ' The date and the two times are stored as the controls' displayed Text. Their format
            ' is whatever the DateTimeInput controls show, not a fixed pattern like the Update
            ' stamp below.
            writeAttribute(writer, "EventDate", f.DateTimeInput_Date.Text, "")
            writeAttribute(writer, "EventStart", f.DateTimeInput_Start.Text, "")
            writeAttribute(writer, "EventEnd", f.DateTimeInput_End.Text, "")

            ' By carries the logged-in server account name, while WrittenBy carries whatever the
            ' user typed into the name box, so the two can differ.
            writeAttribute(writer, "By", g_iesUserName, "")
            writeAttribute(writer, "WrittenBy", f.TextBoxX_Name.Text, "")
            writeAttribute(writer, "Room", f.TextBoxX_Room.Text, "")

            ' "/" and ":" in a custom format string are the culture's date and time separators, so
            ' the stored text follows the system settings.
            writeAttribute(writer, "Update", Now.ToString("yyyy/MM/dd HH:mm:ss"), "")
            ' Only checked members are written. useritem_email must line up index by index with
            ' useritem.
            For i As Integer = 0 To f.useritem_cnt - 1
                ' With useritem_cnt at 0 the loop body never runs and no checked members are
                ' written. Unchecked entries are passed over one by one.
                If f.useritem(i).Checked = True Then
                    writer.WriteStartElement("telnoNorView_Member")
                    ' Checked members carry an Email attribute and no Type. A reader uses that to
                    ' tell them apart from the typed "other" members below.
                    writeAttribute(writer, "Email", f.useritem_email(i), "")
                    ' WriteString escapes markup characters, so a member text such as "R&D" is
                    ' stored as "R&amp;D" and reads back unchanged.
                    writer.WriteString(f.useritem(i).Text)
                    writer.WriteEndElement()
                End If
            Next
            ' A box holding only spaces passes this test. The split then yields nothing but empty
            ' strings, and each one is written as an empty member.
            If f.TextBoxX_member.Text <> "" Then
                ' Names are split on single spaces, so "A B" gives two members. Two spaces in a
                ' row give an empty string, which is written as an empty member.
                Dim member_list1() As String = f.TextBoxX_member.Text.Split(" ")
                ' A leading space counts too: " A" splits into "" and "A", which gives one empty
                ' member followed by "A".
                For i As Integer = 0 To member_list1.Length - 1
                    writer.WriteStartElement("telnoNorView_Member")
                    ' The fixed Type "other" marks names typed by hand, which have no Email
                    ' attribute.
                    writeAttribute(writer, "Type", "other", "")
                    writer.WriteString(member_list1(i))
                    writer.WriteEndElement()
                Next
            End If

            ' Tree node Tags are indexes into the parallel mdata_* arrays. Three levels are
            ' written, and nodes below the third level are not visited.
            writer.WriteStartElement("telnoNorView_Minutes")
            ' Elements follow the order of AdvTree1.Nodes, so reordering the tree reorders the
            ' saved minutes.
            For Each t As DevComponents.AdvTree.Node In f.AdvTree1.Nodes
                ' CInt turns the Tag into an index. A Tag of Nothing converts to 0, and a
                ' non-numeric Tag makes CInt throw, which nothing in this method catches.
                Dim i As Integer = CInt(t.Tag)
                writer.WriteStartElement("telnoNorView_Text")
                ' Type and Title are written for every node, without the Nothing-or-empty test
                ' that the four optional attributes below get.
                writeAttribute(writer, "Type", f.mdata_type(i), "")
                writeAttribute(writer, "Title", f.mdata_title(i), "")
                ' Date, Author, Reference and Page are left out when Nothing or empty, so readers
                ' must treat them as optional. Type, Title and the body are always written.
                If Not f.mdata_date(i) Is Nothing Then
                    If f.mdata_date(i) <> "" Then
                        writeAttribute(writer, "Date", f.mdata_date(i), "")
                    End If
                End If
                If Not f.mdata_auth(i) Is Nothing Then
                    If f.mdata_auth(i) <> "" Then
                        writeAttribute(writer, "Author", f.mdata_auth(i), "")
                    End If
                End If
                If Not f.mdata_doc(i) Is Nothing Then
                    If f.mdata_doc(i) <> "" Then
                        writeAttribute(writer, "Reference", f.mdata_doc(i), "")
                    End If
                End If
                If Not f.mdata_page(i) Is Nothing Then
                    If f.mdata_page(i) <> "" Then
                        writeAttribute(writer, "Page", f.mdata_page(i), "")
                    End If
                End If
                ' The body is stored as element text in its own telnoNorView_TextBody child, after
                ' all of this node's attributes.
                writer.WriteStartElement("telnoNorView_TextBody")
                writer.WriteString(f.mdata_text(i))
                writer.WriteEndElement()
                ' Child Text elements nest inside their parent and come after the parent's
                ' TextBody, mirroring the tree.
                For Each t2 As DevComponents.AdvTree.Node In t.Nodes
                    ' Second-level nodes follow the same Tag-to-index rule as the top level and
                    ' index the same mdata_* arrays.
                    Dim i2 As Integer = CInt(t2.Tag)
                    writer.WriteStartElement("telnoNorView_Text")
                    writeAttribute(writer, "Type", f.mdata_type(i2), "")
                    writeAttribute(writer, "Title", f.mdata_title(i2), "")
                    If Not f.mdata_date(i2) Is Nothing Then
                        If f.mdata_date(i2) <> "" Then
                            writeAttribute(writer, "Date", f.mdata_date(i2), "")
                        End If
                    End If
                    If Not f.mdata_auth(i2) Is Nothing Then
                        If f.mdata_auth(i2) <> "" Then
                            writeAttribute(writer, "Author", f.mdata_auth(i2), "")
                        End If
                    End If
                    If Not f.mdata_doc(i2) Is Nothing Then
                        If f.mdata_doc(i2) <> "" Then
                            writeAttribute(writer, "Reference", f.mdata_doc(i2), "")
                        End If
                    End If
                    If Not f.mdata_page(i2) Is Nothing Then
                        If f.mdata_page(i2) <> "" Then
                            writeAttribute(writer, "Page", f.mdata_page(i2), "")
                        End If
                    End If
                    writer.WriteStartElement("telnoNorView_TextBody")
                    writer.WriteString(f.mdata_text(i2))
                    writer.WriteEndElement()
                    For Each t3 As DevComponents.AdvTree.Node In t2.Nodes
                        ' Third-level nodes also index the shared mdata_* arrays through their
                        ' Tag.
                        Dim i3 As Integer = CInt(t3.Tag)
                        writer.WriteStartElement("telnoNorView_Text")
                        writeAttribute(writer, "Type", f.mdata_type(i3), "")
                        writeAttribute(writer, "Title", f.mdata_title(i3), "")
                        If Not f.mdata_date(i3) Is Nothing Then
                            If f.mdata_date(i3) <> "" Then
                                writeAttribute(writer, "Date", f.mdata_date(i3), "")
                            End If
                        End If
                        If Not f.mdata_auth(i3) Is Nothing Then
                            If f.mdata_auth(i3) <> "" Then
                                writeAttribute(writer, "Author", f.mdata_auth(i3), "")
                            End If
                        End If
                        If Not f.mdata_doc(i3) Is Nothing Then
                            If f.mdata_doc(i3) <> "" Then
                                writeAttribute(writer, "Reference", f.mdata_doc(i3), "")
                            End If
                        End If
                        If Not f.mdata_page(i3) Is Nothing Then
                            If f.mdata_page(i3) <> "" Then
                                writeAttribute(writer, "Page", f.mdata_page(i3), "")
                            End If
                        End If
                        writer.WriteStartElement("telnoNorView_TextBody")
                        writer.WriteString(f.mdata_text(i3))
                        writer.WriteEndElement()
                        ' The third-level Text element closes right after its body because no
                        ' deeper children are written.
                        writer.WriteEndElement()
                    Next
                    ' The second-level Text element closes only after all its third-level
                    ' children, which keeps them nested inside it.
                    writer.WriteEndElement()
                Next
                ' Closing the top-level Text here, after its whole subtree, is what makes the XML
                ' mirror the tree.
                writer.WriteEndElement()
            Next

            ' This ends telnoNorView_Minutes, and the next WriteEndElement ends the root.
            writer.WriteEndElement()


            writer.WriteEndElement()
            ' WriteEndDocument would also close any element still open, but every element has
            ' already been closed explicitly at this point.
            writer.WriteEndDocument()
            writer.Flush()
            ' The writer must be closed before the file is reopened for reading below, or the
            ' content may not all be on disk.
            writer.Close()

            'サーバ側にファイルがない場合には同期しないかを確認
            If queryServerXML(just_filename) = False Then
                ' With g_saveConfirm off, a file missing on the server is uploaded without asking
                ' the user.
                If g_saveConfirm = True Then
                    Dim result As MsgBoxResult
                    ' Course and Course_Easy viewers get the course wording, and every other
                    ' viewer type gets the meeting wording.
                    If g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy Then
                        result = MsgBox(My.Resources.MSG_SYNC, MsgBoxStyle.YesNo, oTitle)
                    Else
                        result = MsgBox(My.Resources.MSG_SYNC_MEETING, MsgBoxStyle.YesNo, oTitle)
                    End If
                    ' Answering No keeps the local file but skips the upload and Document_Change,
                    ' so the minutes stay marked as changed.
                    If result = MsgBoxResult.No Then
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                End If
            End If


            GC.Collect()

            ' Later assignments win: g_servertype 2 overrides the relay address even when
            ' cashserver is set.
            Dim sSendURL As String = server_URL & "?mode=save"
            ' There are three possible targets. The default is server_URL & "?mode=save". When
            ' only cashserver is set it is serverRelayURL & "/RestViewer.php?mode=save". Whenever
            ' g_servertype is 2 it is server_URL & "/RestViewer.php?mode=save".
            If cashserver = True Then
                sSendURL = serverRelayURL & "/RestViewer.php?mode=save"
            End If
            If g_servertype = 2 Then
                sSendURL = server_URL & "/RestViewer.php?mode=save"
            End If
            ' The metadata goes through MakeRestXML into the "xml" field. The saved file text goes
            ' as it is into "xmldata".
            Dim nvColData As New System.Collections.Specialized.NameValueCollection
            ' p_nvColData holds the four metadata fields UserID, CourseID, FileName and
            ' CourseSchID, and is used only as input to MakeRestXML. nvColData is the collection
            ' actually posted.
            Dim p_nvColData As New System.Collections.Specialized.NameValueCollection
            p_nvColData.Add("UserID", g_iesUserID)
            p_nvColData.Add("CourseID", g_courseid)
            p_nvColData.Add("FileName", just_filename)
            p_nvColData.Add("CourseSchID", g_courseschid)

            ' The Encoding.UTF8 writer put a byte order mark at the start of the file. This reader
            ' consumes it, so xmldata begins at the XML declaration.
            Dim fstr As New IO.StreamReader(filename, System.Text.Encoding.UTF8)
            Dim sXMLfile As String
            sXMLfile = fstr.ReadToEnd()
            ' The reader is closed before the post, so the file is not held open during the
            ' network call.
            fstr.Close()

            ' Only WebException is caught here. Any other exception, such as an XmlException from
            ' a reply that is not well-formed XML, leaves the method.
            Try
                nvColData.Add("xml", MakeRestXML(p_nvColData))
                nvColData.Add("xmldata", sXMLfile)

                ' The reply string is the only outcome checked: Nothing or empty means failure,
                ' and anything else must parse as XML.
                Dim sResult As String = HTTPSend_PostData(sSendURL, nvColData, -1)
                'ファイルをサーバに保存
                Dim xmlDoc As XmlDocument = New XmlDocument()
                ' On a Nothing or empty reply the method leaves before Document_Change. The
                ' minutes stay marked as changed, and the file written above remains on disk.
                If sResult Is Nothing OrElse sResult.Length = 0 Then
                    MsgBox(My.Resources.MSG_ERR_SERVER1, MsgBoxStyle.OkOnly, oTitle)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                ' With no resolver, DTDs and external entities in the reply are not fetched.
                xmlDoc.XmlResolver = Nothing
                ' InnerXml parses the whole reply at once, so the reply must be a single
                ' well-formed XML document with one root element.
                xmlDoc.InnerXml = sResult
                Dim root As XmlElement
                root = xmlDoc.DocumentElement
                ' Only a reply with exactly one Message element is checked. A non-empty message is
                ' shown as a save error.
                If root.GetElementsByTagName("Message").Count = 1 Then
                    If root.GetElementsByTagName("Message").Item(0).InnerText <> "" Then
                        ' MSG_ERR_SERVERSAVE is used as a String.Format pattern and receives the
                        ' server's message text as its first argument.
                        MsgBox(String.Format(My.Resources.MSG_ERR_SERVERSAVE, root.GetElementsByTagName("Message").Item(0).InnerText), MsgBoxStyle.OkOnly, oTitle)
                    End If
                End If
            Catch ex As System.Net.WebException
            End Try
            ' This is reached after a good reply, after a server error message, and after a caught
            ' WebException alike. In each of these cases the minutes window is marked as
            ' unchanged.
            f.Document_Change(False)
        Else
            ' GetFormDocument supplies the PDF document window. When it returns Nothing, the
            ' method leaves without a message and without writing anything.
            Dim f As FormDocument = Me.GetFormDocument()
            If f Is Nothing = True Then
                Exit Sub
            End If
            ' Copies the note editor into the current page's entry so edits not yet stored are
            ' saved. The creation date is set only the first time, and the modified date on every
            ' change.
            If f.notes_text(f.PdfPageView1.PageNumber) <> f.RichTextBox1.Text Then
                ' The same notes arrays are read further down at index i - 1 for page i. The index
                ' used here must follow that 0-based numbering for the note to land on the right
                ' page.
                f.notes_text(f.PdfPageView1.PageNumber) = f.RichTextBox1.Text
                ' Creation and modified dates use the same pattern, so a note committed for the
                ' first time gets two identical stamps.
                If f.notes_creationDate(f.PdfPageView1.PageNumber) = "" Then f.notes_creationDate(f.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
                f.notes_modifiedDate(f.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
            End If
            ' A window whose title has the form TEXT_FILE_ATT3 & "(...)" cannot be saved.
            If f.Text.StartsWith(My.Resources.TEXT_FILE_ATT3 & "(") And f.Text.EndsWith(")") Then
                ' This check runs before any dialog or file write, so such a window leaves both
                ' the disk and the server untouched.
                MsgBox(My.Resources.MSG_ERROR_ATT, MsgBoxStyle.OkOnly, oTitle)
                Exit Sub
            End If
            ' save_status is False when the user is not logged in and either sync is off or the
            ' login dialog was cancelled. It only decides whether a course is asked for.
            Dim save_status As Boolean = True
            ' The login dialog appears only when the user is not logged in and server sync is on.
            ' With sync off, not being logged in just clears save_status in the Else branch.
            If g_iesSucess = False And g_Save_ServerSync = True Then
                Dim Login_Dialog As DialogLogin
                Login_Dialog = newLoginForm()
                ' Any result other than Cancel keeps save_status True, even if the login did not
                ' succeed. The upload check further down reads g_iesSucess again and skips the
                ' upload in that case.
                If Login_Dialog.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    save_status = False
                    ' Cancelling with CheckBoxX1 checked ends the save. Cancelling without it goes
                    ' on with the local save only.
                    If Login_Dialog.CheckBoxX1.Checked = True Then
                        Login_Dialog.Dispose()
                        Exit Sub
                    End If
                End If
                ' Both continuing paths dispose the dialog here, and the exiting path disposes it
                ' just above.
                Login_Dialog.Dispose()
            Else
                If g_iesSucess = False Then
                    save_status = False
                End If
            End If
            ' The wait cursor is set only after the login dialog has closed.
            Cursor.Current = Cursors.WaitCursor
            GC.Collect()
            ' filename is the local XML path and is always written further down. pdffilename is
            ' the name under which the server and the PDF-named local copy know this document.
            Dim filename As String = f.xmlFileName
            Dim pdffilename As String = ""
            ' g_tempfiles and g_pdffiles are parallel lists. When the open file is a temp copy,
            ' the name used for the server and for the local copy is the matching entry in
            ' g_pdffiles. If nothing matches, the open file's own name is used.
            If Me.g_tempfiles.Count > 0 Then
                Dim i As Integer
                For i = 0 To Me.g_tempfiles.Count - 1
                    ' The first entry equal to the open file's full name wins, and the comparison
                    ' is an exact match.
                    If Me.g_tempfiles(i).Equals(f.FileName) Then
                        ' The matching g_pdffiles entry is used as stored, without
                        ' Path.GetFileName, unlike the two fallbacks below.
                        pdffilename = Me.g_pdffiles(i)
                        Exit For
                    End If
                Next i
                If pdffilename = "" Then
                    ' Only the name part survives, so "docs\Lesson1.pdf" gives "Lesson1.pdf".
                    pdffilename = Path.GetFileName(f.FileName)
                End If
            Else
                pdffilename = Path.GetFileName(f.FileName)
            End If

            'ノートのデータを格納
            If (g_courseid = "" Or g_courseschid Is Nothing Or g_courseschid = "") And (save_status = True) Then
                ' A course is asked for only when save_status is True and the course ID or its
                ' schedule ID is missing. rmode then filters the list: 0 shows all courses, 1
                ' shows only those with one fixed TrainingCorpCD value, and 2 shows all the
                ' others.
                Dim rmode As Integer = g_selecttrMode
                If g_selecttrCorp = True Then
                    Dim Trcrop_Dialog As FormSelTrCorp
                    Trcrop_Dialog = New FormSelTrCorp
                    Trcrop_Dialog.ShowDialog(Me)
                    ' The dialog's mode replaces g_selecttrMode for this save only. The global
                    ' itself is not changed.
                    rmode = Trcrop_Dialog.mode
                    Trcrop_Dialog.Dispose()
                End If

                ' The course list always goes to server_URL, unlike the save URL, which can use
                ' the relay or RestViewer.php.
                Dim sSendURL As String = server_URL & "?mode=course"
                ' nvColData carries a single "xml" field that holds the request document built
                ' below.
                Dim nvColData As New System.Collections.Specialized.NameValueCollection
                ' 送信データ作成
                Dim str As New System.IO.StringWriter
                ' XmlTextWriterオブジェクトの作成
                Dim cwriter = New System.Xml.XmlTextWriter(str)
                ' The target is a StringWriter, whose encoding is UTF-16, so the declaration
                ' written here names utf-16 even though the text is posted as a form field.
                cwriter.WriteStartDocument()
                cwriter.WriteStartElement("XMLData")
                ' The request holds the user's ID and, when g_CustCourseOnly is set, a
                ' CustCourseOnly flag of "true".
                Common.writeElement(cwriter, "UserID", g_iesUserID)
                ' 特定顧客配下のコースだけを取得　2014/02/19
                If g_CustCourseOnly Then
                    Common.writeElement(cwriter, "CustCourseOnly", "true")
                End If
                cwriter.WriteEndElement()
                cwriter.WriteEndDocument()
                'Writerにため込んでいたXMLをStringWriterに反映 
                cwriter.Flush()
                ' Closing the XmlTextWriter also closes the StringWriter. ToString on a closed
                ' StringWriter still returns all the text written, and the request below relies on
                ' that.
                cwriter.Close()

                ' Only WebException is caught. When one is caught, g_courseid keeps its old value
                ' and the method goes on to write the XML without a course.
                Try
                    Dim tm1 As DateTime = System.DateTime.Now
                    ' The start and end trace lines carry millisecond stamps, so their difference
                    ' gives the time the course request took.
                    Trace.WriteLine(tm1.ToString("yyyy/MM/dd HH:mm:ss.fff") & " コース情報の取得開始 ")
                    nvColData.Add("xml", str.ToString)
                    'リクエストを生成
                    Dim sResult As String = HTTPSend_PostData(sSendURL, nvColData, -1)
                    ' A Nothing reply ends the whole save here, before any XML is written, so
                    ' nothing is stored locally either.
                    If sResult Is Nothing = True Then
                        Exit Sub
                    End If
                    Dim tm2 As DateTime = System.DateTime.Now
                    Trace.WriteLine(tm2.ToString("yyyy/MM/dd HH:mm:ss.fff") & " コース情報の取得終了 ")
                    Dim i As Integer
                    Dim xmlDoc As XmlDocument = New XmlDocument()
                    xmlDoc.XmlResolver = Nothing
                    ' The reply is parsed with XmlResolver set to Nothing, as in the minutes
                    ' branch.
                    xmlDoc.InnerXml = sResult
                    Dim root As XmlElement
                    root = xmlDoc.DocumentElement
                    ' The lists are paired by position: the i-th CourseID, CourseName, StartDate,
                    ' CourseSchID and TrainingCorpCD are taken as one course. Every course record
                    ' in the reply must therefore carry all five tags, or the later entries shift
                    ' against each other.
                    Dim xmlDataList As XmlNodeList = root.GetElementsByTagName("XMLData")
                    Dim CourseIdList As XmlNodeList = root.GetElementsByTagName("CourseID")
                    Dim CourseNameList As XmlNodeList = root.GetElementsByTagName("CourseName")
                    Dim CourseStartDateList As XmlNodeList = root.GetElementsByTagName("StartDate")
                    Dim CourseStartSCHIDList As XmlNodeList = root.GetElementsByTagName("CourseSchID")
                    ' GetElementsByTagName searches every descendant of the root at any depth, in
                    ' document order, which is what lines the five lists up course by course.
                    Dim TrainingCorpCDList As XmlNodeList = root.GetElementsByTagName("TrainingCorpCD")
                    ' These arrays hold indexes 0 to 1000, so at most 1001 matching courses fit.
                    ' cnt moves up exactly when a row is added to the list, so the dialog's
                    ' selected_index points at the same course in CourseNameA and CourseSCHIDA.
                    Dim CourseNameA(1000) As String
                    Dim CourseSCHIDA(1000) As String
                    ' cnt counts only the listed courses. It can end smaller than
                    ' CourseIdList.Count when courses are filtered out.
                    Dim cnt As Integer = 0
                    If CourseIdList.Count > 0 Then
                        ' A fresh FormServerList is built for each save and is given this form
                        ' through frmForm1.
                        Dim Fserver_list As FormServerList = New FormServerList()
                        Fserver_list.frmForm1 = Me
                        Fserver_list.Text = My.Resources.TITLE_COMMENT_LIST
                        Fserver_list.ListViewEx1.Items.Clear()
                        Dim jst_c_num As String = ""
                        For i = 0 To CourseIdList.Count - 1
                            ' Courses with an empty StartDate are never listed.
                            If Not CourseStartDateList.Item(i).InnerText = "" Then
                                '研修会社の選択に応じて表示するコースを絞り込む
                                If rmode = 0 Or (rmode = 1 And TrainingCorpCDList.Item(i).InnerText = "cydatro-i.co.jp") Or (rmode = 2 And Not TrainingCorpCDList.Item(i).InnerText = "cydatro-i.co.jp") Then
                                    ' This is reached only for a course with a non-empty StartDate
                                    ' that passes the rmode filter. For example, with rmode 2, a
                                    ' course whose TrainingCorpCD equals the fixed value is
                                    ' skipped, and cnt does not move.
                                    CourseNameA(cnt) = CourseNameList.Item(i).InnerText
                                    CourseSCHIDA(cnt) = CourseStartSCHIDList.Item(i).InnerText
                                    cnt = cnt + 1
                                    ' The five sub-items fill columns 0 to 4 as ID, name, two
                                    ' blanks and start date. Column 5 gets no value and is hidden
                                    ' below.
                                    Dim item() As String = {CourseIdList.Item(i).InnerText, CourseNameList.Item(i).InnerText, "", "", CourseStartDateList.Item(i).InnerText}
                                    Dim litem As New ListViewItem(item)
                                    Fserver_list.ListViewEx1.Items.Add(litem)
                                    ' This runs for every added row. Column 1 takes in the widths
                                    ' of columns 2 and 3, which are then set to 0, so only the
                                    ' first pass widens it. For example, widths 100, 50 and 40
                                    ' give column 1 a width of 190, and later rows add 0.
                                    Fserver_list.ListViewEx1.Columns(1).Width = Fserver_list.ListViewEx1.Columns(1).Width + Fserver_list.ListViewEx1.Columns(2).Width + Fserver_list.ListViewEx1.Columns(3).Width
                                    Fserver_list.ListViewEx1.Columns(2).Width = 0
                                    Fserver_list.ListViewEx1.Columns(3).Width = 0
                                    Fserver_list.ListViewEx1.Columns(5).Width = 0
                                End If
                            End If
                        Next
                        ' The status text shows only while the list dialog is open and is cleared
                        ' as soon as it closes.
                        LabelItem_Status.Text = My.Resources.STATUS_COMMENT_LIST
                        Fserver_list.ColumnHeader5.Text = My.Resources.TEXT_STARTDATE
                        Fserver_list.ShowDialog(Me)
                        LabelItem_Status.Text = ""
                        ' DoEvents lets the cleared status bar repaint before the long XML write
                        ' starts.
                        Application.DoEvents()
                        ' If the dialog closes without a choice, the course stays empty and the
                        ' save goes on. The upload is then skipped at the check before the server
                        ' query, because g_courseid is still "".
                        If Not Fserver_list.selected_CourseID Is Nothing Then
                            g_courseid = Fserver_list.selected_CourseID
                            ' selected_index counts listed rows, not positions in the reply. If
                            ' the reply holds courses 0 to 4 and course 1 has no StartDate, row 1
                            ' is reply course 2, and CourseNameA(1) holds that course's name.
                            g_coursename = CourseNameA(Fserver_list.selected_index)
                            g_courseschid = CourseSCHIDA(Fserver_list.selected_index)
                        End If
                    Else
                        ' With no courses in the reply the save stops here as well, and the XML
                        ' file is not written.
                        MsgBox(My.Resources.MSG_NO_REL_COURSE, MsgBoxStyle.OkOnly, oTitle)
                        Exit Sub
                    End If
                Catch ex As System.Net.WebException
                End Try
            End If
            ' Every path that gets here writes the XML file, whether or not a course was chosen
            ' and whether or not the course request failed.
            Dim tm_s As DateTime = System.DateTime.Now
            Trace.WriteLine(tm_s.ToString("yyyy/MM/dd HH:mm:ss.fff") & " XMLの作成処理開始 ")
            ' The file at f.xmlFileName is created fresh, replacing any earlier save.
            Dim writer As XmlTextWriter = New XmlTextWriter(filename, System.Text.Encoding.UTF8)
            writer.Formatting = Formatting.Indented
            writer.WriteStartDocument()
            writer.WriteStartElement("telnoNorView_View")
            ' FileName is the PDF-side name chosen above, not the local XML file's name.
            writeAttribute(writer, "FileName", pdffilename, "")
            ' CourseID and CourseSchID may still be empty here when no course was chosen, and the
            ' upload check further down then keeps the save local.
            writeAttribute(writer, "CourseID", g_courseid, "")
            writeAttribute(writer, "CourseSchID", g_courseschid, "")
            ' The Title is the document window's caption text.
            writeAttribute(writer, "Title", f.Text, "")
            writeAttribute(writer, "By", g_iesUserName, "")
            ' Page elements carry a 1-based "page" attribute, while the per-page arrays are
            ' indexed from 0 with i - 1.
            writeAttribute(writer, "PageCount", f.PdfDocument1.PageCount, "")
            ' Pages run from 1 to PageCount, so the per-page arrays must hold at least PageCount
            ' entries.
            For i = 1 To f.PdfDocument1.PageCount
                'orginalの区別を行う。
                If f.all_annotation_cnt(i - 1) = 0 And f.notes_text(i - 1) = "" Then
                    ' A page with no annotations and no note text is skipped without looking at
                    ' any annotation.
                    Continue For
                End If
                ' be_original becomes True as soon as any annotation on the page has original =
                ' False. A page whose annotations all have original = True and that has no note
                ' text is left out.
                Dim be_original As Boolean = False
                If f.all_annotation_cnt(i - 1) > 0 Then
                    For j = 0 To f.all_annotation_cnt(i - 1) - 1
                        If f.all_annotation(i - 1, j).original = False Then
                            be_original = True
                            Exit For
                        End If
                    Next
                End If
                If be_original = False And f.notes_text(i - 1) = "" Then
                    Continue For
                End If
                ' The page element wraps one telnoNorView_Annotations element and, when the page
                ' has a note, one telnoNorView_Notes element.
                writer.WriteStartElement("telnoNorView_Page")
                writeAttribute(writer, "page", i, "")
                ' The Annotations element is written for every page that passed the tests above.
                ' If every annotation is then skipped, it stays empty.
                writer.WriteStartElement("telnoNorView_Annotations")
                ' The be_original test only decides whether the page is written. Once the page is
                ' written, this loop writes original annotations too, except those whose ID is in
                ' ha_origianl_id.
                For j = 0 To f.all_annotation_cnt(i - 1) - 1
                    ' An annotation whose ID is a key in ha_origianl_id is skipped on its own,
                    ' even when the page itself is written.
                    If Not f.all_annotation(i - 1, j).ID Is Nothing Then
                        ' The .NET dictionary types reject a Nothing key in ContainsKey, which is
                        ' why the ID is tested for Nothing first. An annotation with no ID is
                        ' never skipped by this test.
                        If f.ha_origianl_id.ContainsKey(f.all_annotation(i - 1, j).ID) = True Then
                            Continue For
                        End If
                    End If
                    ' The numeric Type codes map to saved kinds as follows: 15 Highlight, 8 Line,
                    ' 6 Rectangle, 1 Text, 2 FreeText, 3 Stamp (with the FreeText, Picture and
                    ' Video variants), 17 StrikeOut, 16 Underline, 11 Link, 7 Ellipse, 12 Ink, 18
                    ' Squiggly, 5 FileAttachment. Any other code writes nothing.
                    If f.all_annotation(i - 1, j).Type = 15 Then
                        ' The late-bound assignment casts the stored annotation to this block's
                        ' class, so the Type code must match the object's real class or the cast
                        ' throws.
                        Dim annotation As PDFHighlightAnnotation = f.all_annotation(i - 1, j).annotation
                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "Highlight", "")
                        ' The local user's own annotations are saved under the server account name
                        ' g_iesUserName. Annotations by other authors keep their author as it is.
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        ' The dates are read through the all_annotation entry, which refers to the
                        ' same object as the typed variable.
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "MarkupType", annotation.MarkupType, "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Opacity", annotation.Opacity, "")
                        ' Only QuadPoints 0 to 7 are written, which is a single quadrilateral. Any
                        ' further points the annotation holds are not saved.
                        writeAttribute(writer, "QuadPoints", annotation.QuadPoints(0) & "," & annotation.QuadPoints(1) & "," & annotation.QuadPoints(2) & "," & annotation.QuadPoints(3) & "," & annotation.QuadPoints(4) & "," & annotation.QuadPoints(5) & "," & annotation.QuadPoints(6) & "," & annotation.QuadPoints(7), "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")
                        ' writePFDRectangle runs after the other attributes and before
                        ' WriteString, so whatever it adds stays inside this annotation element,
                        ' ahead of the Contents text.
                        writePFDRectangle(writer, annotation.PDFRectangle)
                        ' Contents becomes the element's text after all its attributes.
                        writer.WriteString(annotation.Contents)
                        writer.WriteEndElement()
                    End If
                    ' Each code has its own If rather than an ElseIf. Since Type holds one value,
                    ' at most one block writes for any given annotation.
                    If f.all_annotation(i - 1, j).Type = 8 Then
                        Dim annotation As PDFLineAnnotation = f.all_annotation(i - 1, j).annotation
                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "Line", "")
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "BeginLineStyle", annotation.BeginLineStyle, "")
                        ' "Border" carries a different property for each kind: LineWidth for
                        ' lines, BorderWidth for rectangles, ellipses, links and free text, and
                        ' InkWidth for ink.
                        writeAttribute(writer, "Border", annotation.LineWidth, "")
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "EndLineStyle", annotation.EndLineStyle, "")
                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "InteriorColor", ColorToHext(annotation.InteriorColor), "")
                        writeAttribute(writer, "LineDirection", annotation.LineDirection, "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Opacity", annotation.Opacity, "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")
                        ' The start and end points are saved as four separate numeric attributes
                        ' rather than as one joined string.
                        writeAttribute(writer, "StartPointX", annotation.StartPoint.X, "")
                        writeAttribute(writer, "StartPointY", annotation.StartPoint.Y, "")
                        writeAttribute(writer, "EndPointX", annotation.EndPoint.X, "")
                        writeAttribute(writer, "EndPointY", annotation.EndPoint.Y, "")

                        writePFDRectangle(writer, annotation.PDFRectangle)
                        writer.WriteString(annotation.Contents)
                        writer.WriteEndElement()
                    End If
                    If f.all_annotation(i - 1, j).Type = 6 Then
                        Dim annotation As PDFRectangleAnnotation = f.all_annotation(i - 1, j).annotation
                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "Rectangle", "")
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "Border", annotation.BorderWidth, "")
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "InteriorColor", ColorToHext(annotation.InteriorColor), "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Opacity", annotation.Opacity, "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")

                        writePFDRectangle(writer, annotation.PDFRectangle)
                        writer.WriteString(annotation.Contents)
                        writer.WriteEndElement()
                    End If

                    If f.all_annotation(i - 1, j).Type = 1 Then
                        ' The Text kind saves Icon and IconName, and it also records a State
                        ' attribute.
                        Dim annotation As PDFTextAnnotation = f.all_annotation(i - 1, j).annotation
                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "Text", "")
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "Icon", annotation.Icon, "")
                        writeAttribute(writer, "IconName", annotation.IconName, "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Opacity", annotation.Opacity, "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "State", annotation.State, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")
                        Dim ap As PDFAnnotationAppearance = annotation.Appearance

                        writePFDRectangle(writer, annotation.PDFRectangle)
                        writer.WriteString(annotation.Contents)
                        writer.WriteEndElement()
                    End If
                    If f.all_annotation(i - 1, j).Type = 2 Then
                        ' FreeText annotations are stored as iViewerPDFFreeTextAnnotation, so a
                        ' Type 2 entry must hold that class for this cast to succeed.
                        Dim annotation As iViewerPDFFreeTextAnnotation = f.all_annotation(i - 1, j).annotation
                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "FreeText", "")
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")
                        writeAttribute(writer, "TextColor", ColorToHext(annotation.TextColor), "")
                        ' Plain FreeText annotations always get the resource font name and size
                        ' "10". Stamp-based FreeText entries below take their font from
                        ' ha_fontname and ha_fontsize instead.
                        writeAttribute(writer, "FontName", My.Resources.PRINT_FONT, "")
                        writeAttribute(writer, "FontSize", "10", "")
                        writeAttribute(writer, "Border", annotation.BorderWidth, "")
                        writeAttribute(writer, "BorderStyle", annotation.BorderStyle, "")
                        writeAttribute(writer, "BorderColor", ColorToHext(annotation.BorderColor), "")

                        writePFDRectangle(writer, annotation.PDFRectangle)
                        writer.WriteString(annotation.Contents)
                        writer.WriteEndElement()
                    End If
                    If f.all_annotation(i - 1, j).Type = 3 Then
                        ' The stamp branch splits on IconName using exact, case-sensitive string
                        ' matches. "FreeText", "Picture" and "VideoFile" each get their own entry,
                        ' and any other name is saved as a plain Stamp.
                        Dim annotation As PDFStampAnnotation = f.all_annotation(i - 1, j).annotation

                        ' A stamp whose IconName is "FreeText" is written as a FreeText entry. The
                        ' entry uses the iViewerPDFFreeTextAnnotation stored in ha_annotation
                        ' under the stamp's ID, so ha_annotation, ha_fontname and ha_fontsize must
                        ' all hold that ID. The dates still come from the stamp itself.
                        If annotation.IconName = "FreeText" Then
                            Dim ftannotation As iViewerPDFFreeTextAnnotation = f.ha_annotation(annotation.ID)
                            Dim p_fontname As String = f.ha_fontname(annotation.ID)
                            Dim p_fontsize As String = f.ha_fontsize(annotation.ID)
                            writer.WriteStartElement("telnoNorView_Annotation")
                            writeAttribute(writer, "Type", "FreeText", "")
                            ' Author, colors, flags and border come from the FreeText object in
                            ' ha_annotation, not from the stamp that stands in the page list.
                            If ftannotation.Author = g_username Then
                                writeAttribute(writer, "Author", g_iesUserName, "")
                            Else
                                writeAttribute(writer, "Author", ftannotation.Author, "")
                            End If
                            writeAttribute(writer, "Color", ColorToHext(ftannotation.Color), "")
                            writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                            writeAttribute(writer, "Flags", ftannotation.Flags, "")
                            writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                            writeAttribute(writer, "Rotation", ftannotation.Rotation, "")
                            writeAttribute(writer, "Subject", ftannotation.Subject, "")
                            writeAttribute(writer, "TextColor", ColorToHext(ftannotation.TextColor), "")
                            writeAttribute(writer, "FontName", p_fontname, "")
                            writeAttribute(writer, "FontSize", p_fontsize, "")
                            writeAttribute(writer, "Border", ftannotation.BorderWidth, "")
                            writeAttribute(writer, "BorderStyle", ftannotation.BorderStyle, "")
                            writeAttribute(writer, "BorderColor", ColorToHext(ftannotation.BorderColor), "")

                            writePFDRectangle(writer, ftannotation.PDFRectangle)
                            writer.WriteString(ftannotation.Contents)
                            writer.WriteEndElement()
                        ElseIf annotation.IconName = "Picture" Then
                            ' The Picture entry keeps Icon and IconName, and adds a FileName and
                            ' an optional embedded image.
                            writer.WriteStartElement("telnoNorView_Annotation")
                            writeAttribute(writer, "Type", "Picture", "")
                            If annotation.Author = g_username Then
                                writeAttribute(writer, "Author", g_iesUserName, "")
                            Else
                                writeAttribute(writer, "Author", annotation.Author, "")
                            End If
                            writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                            writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                            writeAttribute(writer, "Flags", annotation.Flags, "")
                            writeAttribute(writer, "Icon", annotation.Icon, "")
                            writeAttribute(writer, "IconName", annotation.IconName, "")
                            writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                            writeAttribute(writer, "Opacity", annotation.Opacity, "")
                            writeAttribute(writer, "Rotation", annotation.Rotation, "")
                            writeAttribute(writer, "Subject", annotation.Subject, "")
                            writePFDRectangle(writer, annotation.PDFRectangle)
                            Dim filename_p As String
                            ' For Picture stamps, ha_annotation holds a file path string for the
                            ' stamp's ID. Only the file name goes into the attribute.
                            filename_p = f.ha_annotation(annotation.ID)
                            ' FileName is written after writePFDRectangle, so writePFDRectangle
                            ' must leave the element open for more attributes.
                            writeAttribute(writer, "FileName", Path.GetFileName(filename_p), "")
                            ' The Contents text comes before the optional
                            ' telnoNorView_PictureImage child, so the element can hold text
                            ' followed by a child element.
                            writer.WriteString(annotation.Contents)
                            Dim imagefilename As String = f.ha_annotation(annotation.ID)

                            ' A bare file name with no folder is looked up under
                            ' g_screencapturepath, for example "cap1.png" becomes
                            ' g_screencapturepath & "cap1.png". A value with a folder is used as
                            ' it is. If the file is missing, the entry is written without an
                            ' telnoNorView_PictureImage child.
                            If imagefilename.Length = Path.GetFileName(imagefilename).Length Then
                                If System.IO.File.Exists(g_screencapturepath & imagefilename) Then
                                    writer.WriteStartElement("telnoNorView_PictureImage")
                                    Dim objImage As Image
                                    Dim objImageConverter As System.Drawing.ImageConverter
                                    Dim byteImage() As Byte

                                    ' Image.FromFile keeps the file locked until Dispose, which is
                                    ' why the image is disposed right after its bytes are taken.
                                    objImage = System.Drawing.Image.FromFile(g_screencapturepath & imagefilename)
                                    objImageConverter = New System.Drawing.ImageConverter
                                    ' ImageConverter encodes the loaded image back into bytes
                                    ' through GDI+. The stored bytes come from the decoded image,
                                    ' not from a raw copy of the file.
                                    byteImage = CType(objImageConverter.ConvertTo(objImage, GetType(Byte())), Byte())

                                    ' The image bytes go into the child element as base64 text.
                                    writer.WriteString(System.Convert.ToBase64String(byteImage))
                                    objImage.Dispose()
                                    writer.WriteEndElement()
                                End If
                            Else
                                ' A path that includes a folder is checked and read exactly as it
                                ' stands.
                                If System.IO.File.Exists(imagefilename) Then
                                    writer.WriteStartElement("telnoNorView_PictureImage")
                                    Dim objImage As Image
                                    Dim objImageConverter As System.Drawing.ImageConverter
                                    Dim byteImage() As Byte

                                    objImage = System.Drawing.Image.FromFile(imagefilename)
                                    objImageConverter = New System.Drawing.ImageConverter
                                    byteImage = CType(objImageConverter.ConvertTo(objImage, GetType(Byte())), Byte())

                                    writer.WriteString(System.Convert.ToBase64String(byteImage))
                                    objImage.Dispose()
                                    writer.WriteEndElement()
                                End If
                            End If
                            ' This closes the Picture annotation after its optional image child.
                            writer.WriteEndElement()
                        ElseIf annotation.IconName = "VideoFile" Then
                            writer.WriteStartElement("telnoNorView_Annotation")
                            ' A video is saved by name only, as Type "Video" with its file name.
                            ' No bytes of the video file are embedded.
                            writeAttribute(writer, "Type", "Video", "")
                            If annotation.Author = g_username Then
                                writeAttribute(writer, "Author", g_iesUserName, "")
                            Else
                                writeAttribute(writer, "Author", annotation.Author, "")
                            End If
                            writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                            writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                            writeAttribute(writer, "Flags", annotation.Flags, "")
                            writeAttribute(writer, "Icon", annotation.Icon, "")
                            writeAttribute(writer, "IconName", annotation.IconName, "")
                            writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                            writeAttribute(writer, "Opacity", annotation.Opacity, "")
                            writeAttribute(writer, "Rotation", annotation.Rotation, "")
                            writeAttribute(writer, "Subject", annotation.Subject, "")
                            writePFDRectangle(writer, annotation.PDFRectangle)
                            Dim filename_v As String
                            filename_v = f.ha_annotation(annotation.ID)
                            writeAttribute(writer, "FileName", Path.GetFileName(filename_v), "")
                            writer.WriteString(annotation.Contents)
                            writer.WriteEndElement()
                        Else
                            ' Any other stamp name falls through to here and keeps its IconName,
                            ' which also names the image file looked up below.
                            writer.WriteStartElement("telnoNorView_Annotation")
                            writeAttribute(writer, "Type", "Stamp", "")
                            If annotation.Author = g_username Then
                                writeAttribute(writer, "Author", g_iesUserName, "")
                            Else
                                writeAttribute(writer, "Author", annotation.Author, "")
                            End If
                            writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                            writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                            writeAttribute(writer, "Flags", annotation.Flags, "")
                            writeAttribute(writer, "Icon", annotation.Icon, "")
                            writeAttribute(writer, "IconName", annotation.IconName, "")
                            writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                            writeAttribute(writer, "Opacity", annotation.Opacity, "")
                            writeAttribute(writer, "Rotation", annotation.Rotation, "")
                            writeAttribute(writer, "Subject", annotation.Subject, "")
                            writePFDRectangle(writer, annotation.PDFRectangle)
                            writer.WriteString(annotation.Contents)
                            'iconnameで保存するイメージは同一のため、その方針を利用
                            If System.IO.File.Exists(g_screencapturepath & annotation.IconName & ".png") Then
                                ' The image file is g_screencapturepath & IconName & ".png", so
                                ' IconName "Approved" is read from g_screencapturepath &
                                ' "Approved.png". When no such file exists, the stamp is saved
                                ' without an image child.
                                writer.WriteStartElement("telnoNorView_StampImage")
                                Dim objImage As Image
                                Dim objImageConverter As System.Drawing.ImageConverter
                                Dim byteImage() As Byte

                                objImage = System.Drawing.Image.FromFile(g_screencapturepath & annotation.IconName & ".png")
                                objImageConverter = New System.Drawing.ImageConverter
                                byteImage = CType(objImageConverter.ConvertTo(objImage, GetType(Byte())), Byte())

                                writer.WriteString(System.Convert.ToBase64String(byteImage))
                                objImage.Dispose()
                                writer.WriteEndElement()
                            End If
                            ' This closes the plain stamp element after its optional image.
                            writer.WriteEndElement()
                        End If

                    End If
                    If f.all_annotation(i - 1, j).Type = 17 Then
                        ' StrikeOut is saved with the same attributes as Highlight, including
                        ' MarkupType and the first eight QuadPoints.
                        Dim annotation As PDFStrikeOutAnnotation = f.all_annotation(i - 1, j).annotation
                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "StrikeOut", "")
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "MarkupType", annotation.MarkupType, "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Opacity", annotation.Opacity, "")
                        writeAttribute(writer, "QuadPoints", annotation.QuadPoints(0) & "," & annotation.QuadPoints(1) & "," & annotation.QuadPoints(2) & "," & annotation.QuadPoints(3) & "," & annotation.QuadPoints(4) & "," & annotation.QuadPoints(5) & "," & annotation.QuadPoints(6) & "," & annotation.QuadPoints(7), "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")

                        writePFDRectangle(writer, annotation.PDFRectangle)
                        writer.WriteString(annotation.Contents)
                        writer.WriteEndElement()
                    End If
                    If f.all_annotation(i - 1, j).Type = 16 Then
                        ' Underline follows the same pattern as Highlight and StrikeOut.
                        Dim annotation As PDFUnderlineAnnotation = f.all_annotation(i - 1, j).annotation
                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "Underline", "")
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "MarkupType", annotation.MarkupType, "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Opacity", annotation.Opacity, "")
                        writeAttribute(writer, "QuadPoints", annotation.QuadPoints(0) & "," & annotation.QuadPoints(1) & "," & annotation.QuadPoints(2) & "," & annotation.QuadPoints(3) & "," & annotation.QuadPoints(4) & "," & annotation.QuadPoints(5) & "," & annotation.QuadPoints(6) & "," & annotation.QuadPoints(7), "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")

                        writePFDRectangle(writer, annotation.PDFRectangle)
                        writer.WriteString(annotation.Contents)
                        writer.WriteEndElement()
                    End If

                    If f.all_annotation(i - 1, j).Type = 11 Then
                        Dim annotation As PDFLinkAnnotation = f.all_annotation(i - 1, j).annotation
                        ' Link annotations are written only when their author is g_username. Links
                        ' by anyone else are left out of the XML.
                        If annotation.Author = g_username Then
                            writer.WriteStartElement("telnoNorView_Annotation")
                            writeAttribute(writer, "Type", "Link", "")
                            ' Action_Type records the action's kind. Only Uri and GoTo actions add
                            ' a target attribute, and any other kind is saved with its type alone.
                            writeAttribute(writer, "Action_Type", annotation.Action.Type, "")
                            If annotation.Action.Type = O2S.Components.PDFView4NET.Actions.PDFActionType.Uri Then
                                Dim uri_action As O2S.Components.PDFView4NET.Actions.PDFUriAction
                                ' The Type check just above makes the TryCast find the matching
                                ' action class.
                                uri_action = TryCast(annotation.Action, O2S.Components.PDFView4NET.Actions.PDFUriAction)
                                writeAttribute(writer, "Action_URI", uri_action.URI, "")
                            End If
                            If annotation.Action.Type = O2S.Components.PDFView4NET.Actions.PDFActionType.GoTo Then
                                Dim goto_action As O2S.Components.PDFView4NET.Actions.PDFGoToAction
                                goto_action = TryCast(annotation.Action, O2S.Components.PDFView4NET.Actions.PDFGoToAction)
                                ' Action_Page is 1-based. A destination on the third page has
                                ' IndexOf 2 and is saved as 3. A page not found in Pages gives
                                ' IndexOf -1, which is saved as 0.
                                writeAttribute(writer, "Action_Page", f.PdfDocument1.Pages.IndexOf(goto_action.Destination.Page) + 1, "")
                            End If
                            ' Inside this block the author always equals g_username, so Author is
                            ' written as g_iesUserName.
                            If annotation.Author = g_username Then
                                writeAttribute(writer, "Author", g_iesUserName, "")
                            Else
                                writeAttribute(writer, "Author", annotation.Author, "")
                            End If
                            ' Links have no Opacity or Subject in the saved form, unlike most
                            ' other kinds.
                            writeAttribute(writer, "Border", annotation.BorderWidth, "")
                            writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                            writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                            writeAttribute(writer, "Flags", annotation.Flags, "")
                            writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                            writeAttribute(writer, "Rotation", annotation.Rotation, "")

                            writePFDRectangle(writer, annotation.PDFRectangle)
                            writer.WriteString(annotation.Contents)
                            writer.WriteEndElement()
                        End If
                    End If
                    If f.all_annotation(i - 1, j).Type = 7 Then
                        ' Ellipse is saved with the same attributes as Rectangle.
                        Dim annotation As PDFEllipseAnnotation = f.all_annotation(i - 1, j).annotation
                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "Ellipse", "")
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "Border", annotation.BorderWidth, "")
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "InteriorColor", ColorToHext(annotation.InteriorColor), "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Opacity", annotation.Opacity, "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")
                        writePFDRectangle(writer, annotation.PDFRectangle)
                        writer.WriteString(annotation.Contents)
                        writer.WriteEndElement()

                    End If
                    If f.all_annotation(i - 1, j).Type = 12 Then
                        ' Ink carries its strokes in a Points attribute that is built below.
                        Dim annotation As PDFInkAnnotation = f.all_annotation(i - 1, j).annotation
                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "Ink", "")
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "Border", annotation.InkWidth, "")
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Opacity", annotation.Opacity, "")
                        Dim pointstr As String = ""
                        ' Ink strokes are joined as comma-separated coordinates, with ";" between
                        ' strokes. For example, strokes {10,20,30,40} and {5,6} give
                        ' "10,20,30,40;5,6". The doubles become text through the current culture,
                        ' so the decimal mark follows the system settings.
                        For k = 0 To annotation.Points.Count - 1
                            ' The separator goes in front of every stroke except the first, so a
                            ' single stroke has no ";".
                            If pointstr <> "" Then
                                pointstr = pointstr & ";"
                            End If
                            Dim dblay As Double()
                            dblay = annotation.Points(k)
                            ' Each stroke must hold at least one value, because its first value is
                            ' read without a length check.
                            pointstr = pointstr & dblay(0)
                            For l = 1 To dblay.Length - 1
                                pointstr = pointstr & "," & dblay(l)
                            Next
                        Next

                        writeAttribute(writer, "Points", pointstr, "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")
                        writePFDRectangle(writer, annotation.PDFRectangle)
                        writer.WriteString(annotation.Contents)
                        writer.WriteEndElement()
                    End If
                    If f.all_annotation(i - 1, j).Type = 18 Then
                        ' Squiggly is saved like StrikeOut and Underline, but without a MarkupType
                        ' attribute.
                        Dim annotation As PDFSquigglyAnnotation = f.all_annotation(i - 1, j).annotation
                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "Squiggly", "")
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Opacity", annotation.Opacity, "")
                        writeAttribute(writer, "QuadPoints", annotation.QuadPoints(0) & "," & annotation.QuadPoints(1) & "," & annotation.QuadPoints(2) & "," & annotation.QuadPoints(3) & "," & annotation.QuadPoints(4) & "," & annotation.QuadPoints(5) & "," & annotation.QuadPoints(6) & "," & annotation.QuadPoints(7), "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")

                        writePFDRectangle(writer, annotation.PDFRectangle)
                        writer.WriteString(annotation.Contents)
                        writer.WriteEndElement()
                    End If

                    If f.all_annotation(i - 1, j).Type = 5 Then
                        ' A file attachment annotation embeds its data in a
                        ' telnoNorView_AttachmentPage child.
                        Dim annotation As PDFFileAttachmentAnnotation = f.all_annotation(i - 1, j).annotation

                        writer.WriteStartElement("telnoNorView_Annotation")
                        writeAttribute(writer, "Type", "FileAttachment", "")
                        If annotation.Author = g_username Then
                            writeAttribute(writer, "Author", g_iesUserName, "")
                        Else
                            writeAttribute(writer, "Author", annotation.Author, "")
                        End If
                        writeAttribute(writer, "Color", ColorToHext(annotation.Color), "")
                        writeAttribute(writer, "CreationDate", f.all_annotation(i - 1, j).annotation.CreationDate, "")
                        writeAttribute(writer, "Description", annotation.Description, "")
                        ' Only the name part of the attachment's file name is saved.
                        writeAttribute(writer, "FileName", Path.GetFileName(annotation.FileName), "")

                        writeAttribute(writer, "Flags", annotation.Flags, "")
                        writeAttribute(writer, "Icon", annotation.Icon, "")
                        writeAttribute(writer, "ModifiedDate", f.all_annotation(i - 1, j).annotation.ModifiedDate, "")
                        writeAttribute(writer, "Opacity", annotation.Opacity, "")
                        writeAttribute(writer, "Rotation", annotation.Rotation, "")
                        writeAttribute(writer, "Subject", annotation.Subject, "")

                        writePFDRectangle(writer, annotation.PDFRectangle)
                        writer.WriteString(annotation.Contents)
                        writer.WriteStartElement("telnoNorView_AttachmentPage")
                        ' The whole attached data is embedded as base64, which adds four bytes of
                        ' XML for every three bytes of attachment. Data must not be Nothing.
                        writer.WriteString(Convert.ToBase64String(annotation.Data))
                        writer.WriteEndElement()

                        writer.WriteEndElement()
                    End If

                Next
                ' This closes telnoNorView_Annotations. The notes element, if any, sits beside it
                ' inside the page.
                writer.WriteEndElement()
                ' The notes element is written only for pages with note text. Its dates come from
                ' the arrays set when the note was committed.
                If f.notes_text(i - 1) <> "" Then
                    writer.WriteStartElement("telnoNorView_Notes")
                    writeAttribute(writer, "CreationDate", f.notes_creationDate(i - 1), "")
                    writeAttribute(writer, "ModifiedDate", f.notes_modifiedDate(i - 1), "")
                    writer.WriteString(f.notes_text(i - 1))
                    writer.WriteEndElement()
                End If
                ' This closes the page element.
                writer.WriteEndElement()
                ' A full collection runs after every page that is written.
                GC.Collect()
            Next
            ' Document-level attachments are written once, after all pages, in the order
            ' FileAttachments lists them.
            If f.PdfDocument1.FileAttachments.Count > 0 Then
                writer.WriteStartElement("telnoNorView_Attachments")
                For Each fi As O2S.Components.PDFView4NET.PDFFileAttachment In f.PdfDocument1.FileAttachments
                    writer.WriteStartElement("telnoNorView_Attachment")
                    ' Here FileName is stored as the attachment gives it, while the extraction
                    ' path below uses only its name part.
                    writeAttribute(writer, "FileName", fi.FileName, "")
                    writeAttribute(writer, "CreationDate", fi.CreationDate, "")
                    writeAttribute(writer, "ModifiedDate", fi.ModDate, "")
                    writeAttribute(writer, "Description", fi.Description, "")

                    ' Each document attachment is extracted into g_screencapturepath under its
                    ' file name and read back as base64. Any file of that name already there is
                    ' replaced by a fresh extraction.
                    Dim attachmentPath As String = g_screencapturepath & Path.GetFileName(fi.FileName)
                    ' File.Delete does nothing when the file is absent, so this works for a first
                    ' extraction as well as for a repeat.
                    System.IO.File.Delete(attachmentPath)
                    If Not System.IO.File.Exists(attachmentPath) Then
                        ' fi.Save writes the attachment's bytes to the extraction path, and the
                        ' file is then read back from there.
                        fi.Save(attachmentPath)
                    End If
                    Dim fs As New FileStream(attachmentPath, FileMode.Open, FileAccess.Read)
                    Dim Data As Byte()
                    Dim iBytesRead As Long
                    ' The buffer holds exactly the file's length. A 10-byte file gives New
                    ' Byte(9), which has ten elements, and an empty file gives New Byte(-1), an
                    ' empty array.
                    Data = New Byte(fs.Length - 1) {}
                    iBytesRead = fs.Read(Data, 0, fs.Length)
                    fs.Close()
                    fs.Dispose()
                    ' The attachment is embedded as base64 text in its own element.
                    writer.WriteString(Convert.ToBase64String(Data))
                    writer.WriteEndElement()
                Next
                writer.WriteEndElement()
            End If
            ' This closes the root element.
            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Flush()
            ' The writer must be closed here because both the upload and File.Copy read this file,
            ' and each needs the complete content on disk.
            writer.Close()
            writer = Nothing
            Dim tm_e As DateTime = System.DateTime.Now
            Trace.WriteLine(tm_e.ToString("yyyy/MM/dd HH:mm:ss.fff") & " XMLの作成処理終了 ")
            GC.Collect()
            'ここでPDFも作成
            If (g_opencourse = False) Or ((g_viewertype = ViewerType.Meeting Or g_viewertype = ViewerType.Meeting_Easy Or g_viewertype = ViewerType.Meeting_SuperEasy) And g_cashe = True) Then
                ' A protected PDF copy is offered only when g_NewPDFasSave is set and either no
                ' course is open or a meeting-type viewer runs with g_cashe set.
                If g_NewPDFasSave = True Then
                    ' A document that forbids interactive edit gets no PDF copy, only the message.
                    ' Writing the XML and uploading it still go ahead.
                    If Not f.PdfDocument1.SecurityManager Is Nothing AndAlso f.PdfDocument1.SecurityManager.AllowInteractiveEdit = False Then
                        MsgBox(My.Resources.MSG_PDF_SAVE_COMMENTERR, MsgBoxStyle.OkOnly, oTitle)
                    Else
                        ' The dialog starts in g_savepath and uses the filter from the resources.
                        SaveFileDialog1.Title = My.Resources.SAVEDIALOG1
                        SaveFileDialog1.Filter = My.Resources.OPENDIALOG2_FILLTER
                        SaveFileDialog1.InitialDirectory = g_savepath
                        ' The chosen file is overwritten without asking. The only guard is the
                        ' loop below, which stops when that exact path is open in another document
                        ' window. The path match is an exact, case-sensitive string comparison.
                        SaveFileDialog1.OverwritePrompt = False
                        ' Cancelling the dialog skips only the PDF copy. The XML has already been
                        ' written, and the upload further down still runs.
                        If SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            'もし対象のファイルを開いている場合にはエラーを表示
                            For Each mdiForm As Form In Me.MdiChildren
                                ' f itself is among the MDI children, so choosing the path of the
                                ' document being saved also stops here. That happens after the XML
                                ' is written but before any upload.
                                If mdiForm.Name = "FormDocument" Then
                                    Dim prmFormDocument As FormDocument = DirectCast(mdiForm, FormDocument)
                                    If prmFormDocument.PdfDocument1.FilePath = SaveFileDialog1.FileName Then
                                        MsgBox(My.Resources.MSG_ALREADY_OPENED, MsgBoxStyle.OkOnly, oTitle)
                                        Cursor.Current = Cursors.Default
                                        ' This exit skips both the upload and Document_Change, so
                                        ' the document stays marked as changed.
                                        Exit Sub
                                    End If
                                End If
                            Next

                            ' This is a two-step write. PDFView4NET first saves the annotated
                            ' document, then PDF4NET reopens that file to apply permissions and
                            ' saves over the same path.
                            f.PdfDocument1.Save(SaveFileDialog1.FileName)
                            ' PDF4NET opens the file that was just written, so the annotations
                            ' saved into it carry over to the final copy.
                            Dim pdf4 As New O2S.Components.PDF4NET.PDFDocument(SaveFileDialog1.FileName)
                            pdf4.SerialNumber = "PDF4NET-XXXXX-XXXXX-XXXXX-XXXXX-XXXXX"
                            ' The security manager is built from scratch, so any security the
                            ' written file had is replaced by the settings below.
                            Dim PDF4Security As New O2S.Components.PDF4NET.Security.PDFSecurityManager

                            ' Permissions are copied from the source document. A source with no
                            ' security manager gives a file that allows only printing.
                            If Not f.PdfDocument1.SecurityManager Is Nothing Then
                                PDF4Security.AllowAccessibilityExtractContent = f.PdfDocument1.SecurityManager.AllowAccessibilityExtractContent
                                PDF4Security.AllowAssembleDocument = f.PdfDocument1.SecurityManager.AllowAssembleDocument
                                PDF4Security.AllowExtractContent = f.PdfDocument1.SecurityManager.AllowExtractContent
                                PDF4Security.AllowFormsFill = f.PdfDocument1.SecurityManager.AllowFormsFill
                                PDF4Security.AllowInteractiveEdit = f.PdfDocument1.SecurityManager.AllowInteractiveEdit
                                PDF4Security.AllowModifyDocument = f.PdfDocument1.SecurityManager.AllowModifyDocument
                                PDF4Security.AllowPrint = f.PdfDocument1.SecurityManager.AllowPrint
                            Else
                                PDF4Security.AllowAccessibilityExtractContent = False
                                PDF4Security.AllowAssembleDocument = False
                                PDF4Security.AllowExtractContent = False
                                PDF4Security.AllowFormsFill = False
                                PDF4Security.AllowInteractiveEdit = False
                                PDF4Security.AllowModifyDocument = False
                                PDF4Security.AllowPrint = True
                            End If

                            ' The owner password is a fresh GUID string that is not stored
                            ' anywhere, so it cannot be recovered once this method returns. The
                            ' byte form and the Unicode form are both set from the same string.
                            Dim g1 As Guid = Guid.NewGuid()
                            Dim filepass As String = g1.ToString
                            ' A GUID string in the default format is 36 ASCII characters, so this
                            ' byte form is 36 bytes long.
                            PDF4Security.OwnerPassword = System.Text.Encoding.UTF8.GetBytes(filepass)
                            PDF4Security.UnicodeOwnerPassword = filepass

                            ' Only an owner password is assigned, and no user password is set
                            ' here.
                            pdf4.SecurityManager = PDF4Security

                            ' The protected document is written over the same path it was opened
                            ' from.
                            pdf4.Save(SaveFileDialog1.FileName)

                            pdf4 = Nothing
                            Dim tm_e1 As DateTime = System.DateTime.Now
                            Trace.WriteLine(tm_e1.ToString("yyyy/MM/dd HH:mm:ss.fff") & " PDF作成完了 ")
                        End If
                    End If
                End If
            End If

            ' The upload is skipped when sync is off, the user is not logged in, there is no
            ' server URL, or there is no course. The XML is then only stored locally.
            If g_Save_ServerSync = False Or g_iesSucess = False Or server_URL = "" Or g_courseid = "" Then
                ' On this local-only path the document is marked as unchanged even though nothing
                ' reached the server.
                Cursor.Current = Cursors.Default
                ' Document_Change runs before the copy, so a copy that throws leaves the document
                ' already marked as saved.
                Document_Change(False, f)
                ' The XML is also copied under the PDF's name, overwriting any existing copy. For
                ' example, pdffilename "Lesson1.pdf" gives g_ekitpath & "Lesson1.xml". The copy is
                ' skipped when that is already the XML's own path, or when g_greenoption is set.
                ' Each early exit below repeats this copy.
                If filename <> g_ekitpath & Path.GetFileNameWithoutExtension(pdffilename) & ".xml" And g_greenoption = False Then
                    Dim dfilename As String = g_ekitpath & Path.GetFileNameWithoutExtension(pdffilename) & ".xml"
                    ' The True argument lets Copy overwrite an existing file of that name.
                    System.IO.File.Copy(filename, dfilename, True)
                End If
                Exit Sub
            End If
            Dim tm3 As DateTime = System.DateTime.Now
            Trace.WriteLine(tm3.ToString("yyyy/MM/dd HH:mm:ss.fff") & " サーバのXML存在確認 " & pdffilename)

            'サーバ側にファイルがない場合にはコメントを追加するか否かを表示
            If queryServerXML(pdffilename) = False Then
                ' As in the minutes branch, with g_saveConfirm off the file is uploaded without
                ' asking.
                If g_saveConfirm = True Then
                    Dim result As MsgBoxResult

                    ' Course and Course_Easy viewers get the course wording, and all others get
                    ' the meeting wording.
                    If g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy Then
                        result = MsgBox(My.Resources.MSG_SYNC, MsgBoxStyle.YesNo, oTitle)
                    Else
                        result = MsgBox(My.Resources.MSG_SYNC_MEETING, MsgBoxStyle.YesNo, oTitle)
                    End If
                    ' Declining keeps the local XML and its copy but skips Document_Change, so the
                    ' document stays marked as changed.
                    If result = MsgBoxResult.No Then
                        Cursor.Current = Cursors.Default
                        If filename <> g_ekitpath & Path.GetFileNameWithoutExtension(pdffilename) & ".xml" And g_greenoption = False Then
                            System.IO.File.Copy(filename, g_ekitpath & Path.GetFileNameWithoutExtension(pdffilename) & ".xml", True)
                        End If
                        Exit Sub
                    End If
                End If
            End If

            GC.Collect()


            ' The save address follows the same three-way rule as in the minutes branch.
            Dim ksendURL As String = server_URL & "?mode=save"
            If cashserver = True Then
                ksendURL = serverRelayURL & "/RestViewer.php?mode=save"
            End If
            If g_servertype = 2 Then
                ksendURL = server_URL & "/RestViewer.php?mode=save"
            End If

            ' knvColData is the collection posted, and kp_nvColData only feeds MakeRestXML, as in
            ' the minutes branch.
            Dim knvColData As New System.Collections.Specialized.NameValueCollection
            Dim kp_nvColData As New System.Collections.Specialized.NameValueCollection
            kp_nvColData.Add("UserID", g_iesUserID)
            kp_nvColData.Add("CourseID", g_courseid)
            ' The server stores this XML under the PDF's file name, not under the local XML name.
            kp_nvColData.Add("FileName", pdffilename)
            kp_nvColData.Add("CourseSchID", g_courseschid)

            ' The reader consumes the UTF-8 byte order mark, so the posted xmldata begins at the
            ' XML declaration.
            Dim kfstr As New IO.StreamReader(filename, System.Text.Encoding.UTF8)
            Dim ksXMLfile As String
            ksXMLfile = kfstr.ReadToEnd()
            kfstr.Close()

            Try

                ' The metadata document and the saved file's text go in as two form fields, "xml"
                ' and "xmldata".
                knvColData.Add("xml", MakeRestXML(kp_nvColData))
                knvColData.Add("xmldata", ksXMLfile)

                Dim sResult As String
                Dim tm7 As DateTime = System.DateTime.Now
                Trace.WriteLine(tm7.ToString("yyyy/MM/dd HH:mm:ss.fff") & " サーバのXML保管開始 " & pdffilename)
                ' Only WebException is caught around this post, and any other exception leaves the
                ' method.
                sResult = HTTPSend_PostData(ksendURL, knvColData, -1)
                Dim tm8 As DateTime = System.DateTime.Now
                Trace.WriteLine(tm8.ToString("yyyy/MM/dd HH:mm:ss.fff") & " サーバのXML保管終了 " & pdffilename)
                ' A Nothing reply ends the save after the local copy, and the document stays
                ' marked as changed.
                If sResult Is Nothing = True Then
                    If filename <> g_ekitpath & Path.GetFileNameWithoutExtension(pdffilename) & ".xml" And g_greenoption = False Then
                        System.IO.File.Copy(filename, g_ekitpath & Path.GetFileNameWithoutExtension(pdffilename) & ".xml", True)
                    End If
                    Exit Sub
                End If
                Dim xmlDoc As XmlDocument = New XmlDocument()
                ' An empty reply shows the server error, makes the PDF-named copy, and leaves
                ' without Document_Change.
                If sResult.Length = 0 Then
                    MsgBox(My.Resources.MSG_ERR_SERVER1, MsgBoxStyle.OkOnly, oTitle)
                    Cursor.Current = Cursors.Default
                    If filename <> g_ekitpath & Path.GetFileNameWithoutExtension(pdffilename) & ".xml" And g_greenoption = False Then
                        System.IO.File.Copy(filename, g_ekitpath & Path.GetFileNameWithoutExtension(pdffilename) & ".xml", True)
                    End If
                    Exit Sub
                End If
                xmlDoc.XmlResolver = Nothing
                ' The reply must be a single well-formed XML document for InnerXml to parse it.
                xmlDoc.InnerXml = sResult
                Dim root As XmlElement
                root = xmlDoc.DocumentElement
                ' When the reply has exactly one Message element, the local copy is made even if
                ' the message is empty. Document_Change(False) still runs afterwards.
                If root.GetElementsByTagName("Message").Count = 1 Then
                    ' A non-empty message is shown first, and the copy below follows in either
                    ' case.
                    If root.GetElementsByTagName("Message").Item(0).InnerText <> "" Then
                        MsgBox(String.Format(My.Resources.MSG_ERR_SERVERSAVE, root.GetElementsByTagName("Message").Item(0).InnerText), MsgBoxStyle.OkOnly, oTitle)
                    End If
                    If filename <> g_ekitpath & Path.GetFileNameWithoutExtension(pdffilename) & ".xml" And g_greenoption = False Then
                        System.IO.File.Copy(filename, g_ekitpath & Path.GetFileNameWithoutExtension(pdffilename) & ".xml", True)
                    End If
                End If
            Catch ex As System.Net.WebException
            End Try
            ' This is reached after any parsed reply and after a caught WebException. No PDF-named
            ' copy is made on this path when the reply has no Message element or several of them,
            ' or when the post threw.
            Document_Change(False, f)
        End If
        ' Both branches meet here when they did not leave early.
        Cursor.Current = Cursors.Default
        'ステータスバーの変更
        If g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy Then
            ' The saved message also follows the viewer type, with Course and Course_Easy getting
            ' the course wording.
            LabelItem_Status.Text = My.Resources.STATUS_SAVED
        Else
            LabelItem_Status.Text = My.Resources.STATUS_SAVED_MEETING
        End If
        Dim tm As DateTime = System.DateTime.Now
        ' The final trace line marks the end of a save that ran to completion.
        Trace.WriteLine(tm.ToString("yyyy/MM/dd HH:mm:ss.fff") & " Save処理完了 ")
    End Sub
End Class
