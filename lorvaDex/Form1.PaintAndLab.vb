' Handles ribbon commands that work on the active PDF document or on remote lab viewer windows.
' The paint command writes a blank bitmap and opens it in the external editor at g_PaintPath,
' waiting until p_ExitFlag turns true. If the file was saved, it converts it to PNG and adds it as
' a document attachment, stores it for a page annotation, or does both. Other handlers resend the
' current page's annotations, switch the page view's work mode, or show the page's text. The lab
' handlers share lab_form1 to lab_form3 and pid: starting a lab stores its form and may start an
' htc tunnel process, and stopping closes that form and ends the tunnel once no lab is running.
#Region "Imports"

Imports System.ComponentModel
Imports System.IO
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDFView4NET.PDFXImage
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Interactive
Imports O2S.Components.PDFView4NET.Texts
Imports System.Data.SqlClient
Imports O2S.Components.PDF4NET
Imports System.Xml

#End Region

Partial Public Class Form1

#Region "Member Definition"

    Inherits DevComponents.DotNetBar.Office2007RibbonForm

#End Region

#Region "ButtonItem_Paint_Click"

    ''' <summary>
    ''' Runs the whole sketch round trip on the UI thread. It creates a temp BMP, waits for the
    ''' editor to exit, and skips everything when the file was not saved. Otherwise it asks for a
    ''' name and target, then writes a PNG next to the temp file. The temp BMP is deleted on every
    ''' exit path except the dialog being shown and then disposed.
    ''' </summary>
    Private Sub ButtonItem_Paint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Paint.Click

        If GetFormDocument() Is Nothing Then Exit Sub
        Reset_Button_Checked()

        Const cst_BMPWIDTH As Integer = 800
        Const cst_BMPHEIGHT As Integer = 600

        ' The name uses a 14-digit yyyyMMddHHmmss stamp, so two clicks within the same second
        ' produce the same file name.
        Dim tmppicfile As String = "file" & DateTime.Now.ToString("yyyyMMddHHmmss")
        Dim tmppath As String = g_screencapturepath & tmppicfile & ".bmp"
        ' A new 24bpp bitmap starts out black, so it is filled white before saving to give the
        ' editor a blank white 800x600 page.
        Dim g_newbmp As Bitmap = New Bitmap(cst_BMPWIDTH, cst_BMPHEIGHT, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

        Dim g_bm_graphics As Drawing.Graphics = Drawing.Graphics.FromImage(g_newbmp)
        g_bm_graphics.FillRectangle(System.Drawing.Brushes.White, 0, 0, cst_BMPWIDTH, cst_BMPHEIGHT)

        g_newbmp.Save(tmppath, System.Drawing.Imaging.ImageFormat.Bmp)
        g_newbmp.Dispose()

        ' This timestamp is taken before the editor runs and is compared after it closes, to tell
        ' whether the user saved anything.
        Dim oLastWriteTime As DateTime = System.IO.File.GetLastWriteTime(tmppath)

        ' The wait loop below ends only when p_ExitFlag becomes true, so it must be cleared before
        ' the process starts; p_Exited is attached to the Exited event for that purpose.
        p_ExitFlag = False
        Dim MSPAINT As Process
        Try
            MSPAINT = Process.Start(g_PaintPath, Chr(34) & tmppath & Chr(34))
            MSPAINT.EnableRaisingEvents = True
            ' Setting SynchronizingObject marshals the Exited event onto this form's thread, so
            ' the handler runs inside one of the DoEvents calls in the loop.
            MSPAINT.SynchronizingObject = Me
            AddHandler MSPAINT.Exited, AddressOf p_Exited
            ' DoEvents keeps the window painting while it waits, and it also lets other ribbon
            ' clicks run during the wait. Sleeping 200 ms between pumps keeps the loop from
            ' spinning the CPU.
            While Not p_ExitFlag
                ' Pump messages like a damn fool
                System.Windows.Forms.Application.DoEvents()
                ' Breathe a little
                System.Threading.Thread.Sleep(200)
            End While
            MSPAINT.Close()
        Catch ex As Exception
            ' Any failure here, including the editor not starting, removes the temp bitmap and
            ' shows the paint tool error before returning.
            System.IO.File.Delete(tmppath)
            MsgBox(My.Resources.MSG_ERR_PAINTTOOL, MsgBoxStyle.OkOnly, oTitle)
            Return
        End Try

        ' check file update
        If DateTime.Compare(oLastWriteTime, System.IO.File.GetLastWriteTime(tmppath)) = 0 Then
            ' If the write time is identical, the user closed the editor without saving, so the
            ' blank file is discarded and no dialog is shown.
            System.IO.File.Delete(tmppath)
            Return
        End If

        ' insert image
        Dim doc As FormDocument = DirectCast(ActiveMdiChild, FormDocument)
        ' The dialog is prefilled with a suggested name and a description that uses the 1-based
        ' page number; for example, PageNumber 0 shows as page 1.
        Dim objPic As New Dialog2()
        objPic.TextBoxX1.Text = System.IO.Path.ChangeExtension(tmppicfile, ".bmp")
        objPic.TextBoxX2.Text = String.Format(My.Resources.MSG_PIC, CStr(doc.PdfPageView1.PageNumber + 1))
        If objPic.ShowDialog() = DialogResult.OK Then
            ' The name box already ends in ".bmp", so an unedited name becomes, for example,
            ' "file" + stamp + ".bmp.png" in g_screencapturepath.
            Dim newfilename As String = g_screencapturepath & objPic.TextBoxX1.Text & ".png"

            ' The saved BMP is reloaded from disk and re-encoded as PNG; the PNG file is kept
            ' after the temp BMP is deleted.
            g_newbmp = New Bitmap(tmppath)
            g_newbmp.Save(newfilename, System.Drawing.Imaging.ImageFormat.Png)
            g_newbmp.Dispose()

            Dim fs As New FileStream(newfilename, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' VB array bounds are inclusive, so an upper bound of Length - 1 gives a buffer of
            ' exactly Length bytes for the whole PNG.
            Dim paint_bytes(fs.Length - 1) As Byte

            fs.Read(paint_bytes, 0, paint_bytes.Length)
            fs.Close()

            ' The two check boxes are independent, so the image can go into the attachment list,
            ' onto the page, into both, or into neither.
            If objPic.CheckBox_InFile.Checked Then
                Dim pdfAttachment As PDFFileAttachment = New PDFFileAttachment()
                pdfAttachment.Data = paint_bytes
                pdfAttachment.Description = objPic.TextBoxX2.Text
                pdfAttachment.FileName = System.IO.Path.GetFileName(newfilename)
                ' Add the attachment
                doc.PdfDocument1.FileAttachments.Add(pdfAttachment)

                ' Shows the attachments tab and selects the new attachment so the user sees it.
                ' Document_Change(True, doc) then flags the document as changed.
                doc.TabItem3.Visible = True
                doc.PdfFileAttachmentsView1.MultiSelect = False
                doc.PdfFileAttachmentsView1.SelectedFileAttachment = pdfAttachment
                doc.TabControl1.SelectedTab = doc.TabItem3
                doc.PdfFileAttachmentsView1.Focus()
                Document_Change(True, doc)
            End If

            ' No annotation is created at this point. The file, description and contents are left
            ' in doc's FA_* fields, and the page view switches to annotation mode with a custom
            ' cursor. FA_InsertFalg is True here, whereas ButtonItem_FileAtt_Click sets it to
            ' False.
            If objPic.CheckBox_InPage.Checked Then
                doc.FA_InsertFalg = True
                doc.FA_FileName = newfilename
                doc.FA_Description = objPic.TextBoxX2.Text
                doc.FA_Contents = My.Resources.TEXT_ATTIMG_FILE

                doc.PdfPageView1.WorkMode = UserInteractiveWorkMode.UserSelectedAnnotation
                doc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon9.Handle)
            End If

        End If
        objPic.Dispose()

        ' Only the PNG written above is kept; the temp BMP is removed whether or not the dialog
        ' was confirmed.
        System.IO.File.Delete(tmppath)

    End Sub

#End Region

    ''' <summary>
    ''' Acts as a one-shot timer: it disables itself first so the Enter keystroke is sent to the
    ''' focused window only once per enable.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        SendKeys.Send("{enter}")
    End Sub

    ''' <summary>
    ''' Calls AfterAnnotation with True for each annotation on the current page, in collection
    ''' order. PageNumber is used directly as the 0-based page index. The 500 ms pause per
    ''' annotation blocks the UI thread, so four annotations keep the wait cursor for at least two
    ''' seconds.
    ''' </summary>
    Private Sub ButtonItem_SendPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_SendPage.Click
        Dim doc As FormDocument = GetFormDocument()
        If doc Is Nothing Then
            Return
        End If
        Cursor = Cursors.WaitCursor

        If doc.PdfDocument1.Pages(doc.PdfPageView1.PageNumber).Annotations.Count > 0 Then
            Dim tmpAnnot As PDFAnnotation
            For j As Integer = 0 To doc.PdfDocument1.Pages(doc.PdfPageView1.PageNumber).Annotations.Count - 1
                tmpAnnot = doc.PdfDocument1.Pages(doc.PdfPageView1.PageNumber).Annotations(j)
                AfterAnnotation(tmpAnnot, True, doc)
                Threading.Thread.Sleep(500)
            Next j
        End If

        Cursor = Cursors.Default
        LabelItem_Status.Text = My.Resources.STATUS_SENDPAGE
    End Sub

    ''' <summary>
    ''' Puts the page view into annotation mode for a plain file attachment. FA_InsertFalg is set to
    ''' False, which is how this mode differs from the in-page image insert set up by the paint
    ''' command.
    ''' </summary>
    Private Sub ButtonItem_FileAtt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_FileAtt.Click
        Dim doc As FormDocument = GetFormDocument()
        If doc Is Nothing Then
            Return
        End If

        Reset_Button_Checked()
        ButtonItem_FileAtt.Checked = True

        doc.FA_InsertFalg = False
        doc.PdfPageView1.WorkMode = UserInteractiveWorkMode.UserSelectedAnnotation
        doc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon8.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKFILEATT

    End Sub

#Region "Launch_HTC/VNC"

    ''' <summary>
    ''' Starts htc with forward, proxy and server arguments, then looks for a running htc process to
    ''' report. For example, tunnel port "5901" and proxy port "8080" with no proxy user give "-F
    ''' 5901 -P &lt;addr&gt;:8080 &lt;server&gt;". The function returns 0 after showing a message
    ''' when no running htc process is found.
    ''' </summary>
    Private Function Launch_HTC(ByVal p_tunnelport As String, ByVal p_server As String, ByVal old_pid As Integer) As Integer

        Dim A_FORWARD As String = ""

        If p_tunnelport <> "" Then
            A_FORWARD = A_FORWARD & " -F " & p_tunnelport
        End If

        If Not g_ProxySetting Then
            If g_ProxyAddr <> "" Then
                A_FORWARD = A_FORWARD & " -P " & g_ProxyAddr.Replace("http://", "")
            End If
            If g_ProxyPort <> "" Then
                A_FORWARD = A_FORWARD & ":" & g_ProxyPort
            End If
            If g_ProxyUser <> "" Then
                A_FORWARD = A_FORWARD & " -A " & g_ProxyUser & ":" & g_ProxyPass
            End If
        End If

        A_FORWARD = A_FORWARD & " " & p_server

        Dim startInfo As New ProcessStartInfo()

        startInfo.FileName = "htc.exe"
        ' TrimStart removes the leading space that each appended option starts with.
        startInfo.Arguments = A_FORWARD.TrimStart()
        startInfo.WorkingDirectory = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

        startInfo.CreateNoWindow = True
        startInfo.UseShellExecute = False
        startInfo.RedirectStandardInput = False
        startInfo.RedirectStandardOutput = False
        startInfo.ErrorDialog = True

        Dim new_process As Process
        new_process = Process.Start(startInfo)
        new_process.EnableRaisingEvents = True
        new_process.SynchronizingObject = Me

        ' The process is given 500 ms to start before the process list is scanned.
        Threading.Thread.Sleep(500)

        Dim Child_process_count As Integer = 0
        Dim Child_pid As Integer = 0

        Dim ps() As Process
        Dim p As Process
        ps = Process.GetProcesses()

        ' Each running htc process overwrites Child_pid. The scan stops at the first process that
        ' is neither the one just started nor old_pid. If none qualifies, the last running htc
        ' seen is returned, which may be the new process itself or old_pid.
        For Each p In ps
            If p.ProcessName = "htc" Then
                Child_process_count = Child_process_count + 1
                If p.HasExited Then
                Else
                    Child_pid = p.Id
                    If new_process.Id <> p.Id And Child_pid <> old_pid Then
                        Exit For
                    End If
                End If
            End If
        Next

        If Child_pid = 0 Then
            MsgBox(My.Resources.MSG_PORT_ERROR, MsgBoxStyle.OkOnly, oTitle)
            Return 0
        End If

        Return Child_pid

    End Function

#End Region

#Region "ButtonItem_LabStart_Click"

    ''' <summary>
    ''' Handles all three start buttons, and the sender's name picks lab 1 to 3. The form is stored
    ''' in lab_formN before any server call, so a later stop finds it. The start and stop buttons
    ''' change only after Connect succeeds, so every early return leaves the start button enabled.
    ''' </summary>
    Private Sub ButtonItem_LabStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_LabStart1.Click, ButtonItem_LabStart2.Click, ButtonItem_LabStart3.Click

        Dim new_lab_form As New FormVLAB

        Dim tunnel_server As String = ""
        Dim tunnel_password As String = "VNC_PASSWORD"

        If DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_LabStart1" Then
            new_lab_form.VLabNO = 1
            lab_form1 = new_lab_form
        End If
        If DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_LabStart2" Then
            new_lab_form.VLabNO = 2
            lab_form2 = new_lab_form
        End If
        If DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_LabStart3" Then
            new_lab_form.VLabNO = 3
            lab_form3 = new_lab_form
        End If

        new_lab_form.Cursor = Cursors.WaitCursor

        ' By default the lab opens as an MDI child, and a failure to attach is ignored. With the
        ' SDI option it becomes a top-level window sized to one screen.
        If Not CheckBoxItem_LabSDI.Checked Then
            Try
                new_lab_form.MdiParent = Me
            Catch ex As Exception
            End Try
        Else
            Dim Secound_Displays As Integer = 0

            ' When getMonitorPostion returns 1, screen index 0 is used; any other value picks
            ' index 1. With only one screen, index 0 is forced so that AllScreens(1) is never
            ' read.
            Secound_Displays = getMonitorPostion()
            If Secound_Displays = 1 Then
                Secound_Displays = 0
            Else
                Secound_Displays = 1
            End If
            '  other monitor
            If System.Windows.Forms.Screen.AllScreens.Length = 1 Then
                Secound_Displays = 0
            End If

            new_lab_form.Bounds = System.Windows.Forms.Screen.AllScreens(Secound_Displays).Bounds
            new_lab_form.Left = System.Windows.Forms.Screen.AllScreens(Secound_Displays).Bounds.Left
            new_lab_form.Top = System.Windows.Forms.Screen.AllScreens(Secound_Displays).Bounds.Top
            new_lab_form.Width = System.Windows.Forms.Screen.AllScreens(Secound_Displays).Bounds.Width
            new_lab_form.Height = System.Windows.Forms.Screen.AllScreens(Secound_Displays).Bounds.Height
        End If

        new_lab_form.frmForm1 = Me
        new_lab_form.Text = g_vlabname(new_lab_form.VLabNO)
        g_pid(new_lab_form.VLabNO) = 0

        ButtonItem_LabCAD.Enabled = True

        ' In tunnel mode the user must already be logged in. The server returns the tunnel host,
        ' port and password, htc forwards g_tunnelport, and the viewer connects to localhost on
        ' that port.
        If g_httptunnel Then

            If Not g_iesSucess Then
                MsgBox(My.Resources.MSG_LOGIN_REQUIRED, MsgBoxStyle.OkOnly, oTitle)
                Return
            End If

            Dim S_url As String = serverVLab_URL & "?mode=vlHTSHost"
            Dim nvc As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection()
            Dim sw As StringWriter = New StringWriter()
            Dim xmldoc As XmlTextWriter = New XmlTextWriter(sw)
            xmldoc.WriteStartDocument()
            xmldoc.WriteStartElement("XMLData")

            Call Common.writeElement(xmldoc, "UserID", g_iesUserID)
            Call Common.writeElement(xmldoc, "Tunnel", "true")
            ' HostIdx is sent only when more than one lab is configured, so single-lab setups rely
            ' on the server's default host.
            If g_vlabcount > 1 Then
                Call Common.writeElement(xmldoc, "HostIdx", CStr(new_lab_form.VLabNO))
            End If
            xmldoc.WriteEndElement()
            xmldoc.WriteEndDocument()
            xmldoc.Flush()
            xmldoc.Close()
            nvc.Add("xml", sw.ToString())

            Dim LAB_pagehtml As String = Nothing

            Try
                ' A Nothing reply ends the click silently, and exceptions from the post are
                ' swallowed here. A reply that does not parse as XML then shows the no-server
                ' message.
                LAB_pagehtml = HTTPSend_PostData(S_url, nvc, -1)
                If LAB_pagehtml Is Nothing Then
                    Return
                End If

            Catch ex As Exception
            End Try

            Dim Lab_XmlDocument As New XmlDocument()

            Try
                Lab_XmlDocument.InnerXml = LAB_pagehtml
            Catch ex As Exception
                Cursor = Cursors.Default
                MsgBox(My.Resources.MSG_NO_SERVER, MsgBoxStyle.OkOnly, oTitle)
                Return
            End Try

            Dim root As XmlElement = Lab_XmlDocument.DocumentElement
            Dim NodeHost As XmlNodeList = root.GetElementsByTagName("Host")
            Dim NodePort As XmlNodeList = root.GetElementsByTagName("Port")
            Dim NodePassword As XmlNodeList = root.GetElementsByTagName("Password")

            ' The reply must hold exactly one Host element; none, or more than one, is reported as
            ' no registered course.
            If NodeHost.Count = 1 Then
                tunnel_server = NodeHost.Item(0).InnerText & ":" & NodePort.Item(0).InnerText
                tunnel_password = NodePassword.Item(0).InnerText
            Else
                MsgBox(My.Resources.MSG_NO_REGISTED_COURSE, MsgBoxStyle.OkOnly, oTitle)
                Return
            End If

            ' pid keeps the tunnel's process id so the stop handler can kill it later, and pid_vnc
            ' is passed so that process id is not picked.
            pid = Launch_HTC(g_tunnelport, tunnel_server, pid_vnc)
            If pid = 0 Then
                Return
            End If
            new_lab_form.AxCSC_ViewerXControl1.HostIP = "localhost"
            new_lab_form.AxCSC_ViewerXControl1.Port = CInt(g_tunnelport)
            new_lab_form.AxCSC_ViewerXControl1.Password = tunnel_password
        Else
            ' A computer number of "*" asks the server for a direct host (Tunnel false) and uses
            ' the returned host, port and password as they are.
            If my_computer_no = "*" Then
                Dim S_url As String = serverVLab_URL & "?mode=vlHTSHost"
                Dim nvc As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection()
                Dim sw As StringWriter = New StringWriter()
                Dim xmldoc As XmlTextWriter = New XmlTextWriter(sw)
                xmldoc.WriteStartDocument()
                xmldoc.WriteStartElement("XMLData")

                Call Common.writeElement(xmldoc, "UserID", g_iesUserID)
                Call Common.writeElement(xmldoc, "Tunnel", "false")

                If g_vlabcount > 1 Then
                    Call Common.writeElement(xmldoc, "HostIdx", CStr(new_lab_form.VLabNO))
                End If
                xmldoc.WriteEndElement()
                xmldoc.WriteEndDocument()
                xmldoc.Flush()
                xmldoc.Close()

                Dim Lab_XmlDocument As New XmlDocument()

                nvc.Add("xml", sw.ToString())

                Dim LAB_pagehtml As String = Nothing
                Try
                    LAB_pagehtml = HTTPSend_PostData(S_url, nvc, -1)
                    If LAB_pagehtml Is Nothing Then
                        Return
                    End If
                    Lab_XmlDocument.InnerXml = LAB_pagehtml
                Catch ex As Exception
                    Cursor = Cursors.Default
                    MsgBox(My.Resources.MSG_NO_SERVER, MsgBoxStyle.OkOnly, oTitle)
                    Return
                End Try

                Dim root As XmlElement = Lab_XmlDocument.DocumentElement
                Dim NodeHost As XmlNodeList = root.GetElementsByTagName("Host")
                Dim NodePort As XmlNodeList = root.GetElementsByTagName("Port")
                Dim NodePassword As XmlNodeList = root.GetElementsByTagName("Password")

                If NodeHost.Count = 1 Then
                    new_lab_form.AxCSC_ViewerXControl1.HostIP = NodeHost.Item(0).InnerText
                    new_lab_form.AxCSC_ViewerXControl1.Port = CInt(NodePort.Item(0).InnerText)
                    new_lab_form.AxCSC_ViewerXControl1.Password = NodePassword.Item(0).InnerText
                Else
                    MsgBox(My.Resources.MSG_NO_REGISTED_COURSE, MsgBoxStyle.OkOnly, oTitle)
                    Return
                End If
            Else
                Dim ComputerNo As Integer
                ' With no server chosen in the list (index 0 or -1), the host name is built from
                ' the lab's prefix, or from the first letter of my_room, plus the computer number.
                ' CInt drops leading zeros, so prefix "pc" with number "07" gives "pc7". Any other
                ' selection uses that list item's text.
                If ComboBoxItem_LabServer.SelectedIndex = 0 Or ComboBoxItem_LabServer.SelectedIndex = -1 Then
                    If g_vlabprefix(new_lab_form.VLabNO) IsNot Nothing AndAlso g_vlabprefix(new_lab_form.VLabNO) <> "" Then
                        If Not IsNumeric(my_computer_no) Then
                            MsgBox(My.Resources.MSG_ERROR_COMPNAME, MsgBoxStyle.OkOnly, oTitle)
                            Return
                        End If
                        ComputerNo = CInt(my_computer_no)
                        new_lab_form.AxCSC_ViewerXControl1.HostIP = g_vlabprefix(new_lab_form.VLabNO) & CStr(ComputerNo)
                    Else
                        If Not IsNumeric(my_computer_no) Then
                            MsgBox(My.Resources.MSG_ERROR_COMPNAME, MsgBoxStyle.OkOnly, oTitle)
                            Return
                        End If
                        ComputerNo = CInt(my_computer_no)
                        new_lab_form.AxCSC_ViewerXControl1.HostIP = my_room.Substring(0, 1) & CStr(ComputerNo)
                    End If
                Else
                    new_lab_form.AxCSC_ViewerXControl1.HostIP = CStr(ComboBoxItem_LabServer.Items(ComboBoxItem_LabServer.SelectedIndex))
                End If

                ' Hosts chosen locally always use port 5902 and the shared g_vlabpass.
                new_lab_form.AxCSC_ViewerXControl1.Port = 5902
                new_lab_form.AxCSC_ViewerXControl1.Password = g_vlabpass
            End If

            ' The viewer's proxy is set only on the non-tunnel paths; in tunnel mode htc carries
            ' the proxy arguments instead.
            If Not g_ProxySetting Then
                new_lab_form.AxCSC_ViewerXControl1.ProxyType = ViewerX.ConnectionProxyType.VPT_HTTP
                new_lab_form.AxCSC_ViewerXControl1.ProxyIP = g_ProxyAddr.Replace("http://", "")
                new_lab_form.AxCSC_ViewerXControl1.ProxyPort = CInt(g_ProxyPort)
                If g_ProxyUser <> "" Then
                    new_lab_form.AxCSC_ViewerXControl1.ProxyUser = g_ProxyUser
                    new_lab_form.AxCSC_ViewerXControl1.ProxyPassword = g_ProxyPass
                End If
            Else
                new_lab_form.AxCSC_ViewerXControl1.ProxyType = ViewerX.ConnectionProxyType.VPT_NONE

            End If
        End If

        ' The form is shown before stretch mode is set and Connect is called. Combo indexes 0, 1
        ' and 2 map to none, free and aspect; any other index keeps the control's default.
        new_lab_form.Show()
        new_lab_form.WindowState = FormWindowState.Maximized

        Try
            If ComboBoxItem_VLabView.SelectedIndex = 0 Then
                new_lab_form.AxCSC_ViewerXControl1.StretchMode = ViewerX.ScreenStretchMode.SSM_NONE
            End If
            If ComboBoxItem_VLabView.SelectedIndex = 1 Then
                new_lab_form.AxCSC_ViewerXControl1.StretchMode = ViewerX.ScreenStretchMode.SSM_FREE
            End If
            If ComboBoxItem_VLabView.SelectedIndex = 2 Then
                new_lab_form.AxCSC_ViewerXControl1.StretchMode = ViewerX.ScreenStretchMode.SSM_ASPECT
            End If

            new_lab_form.AxCSC_ViewerXControl1.DisableClipboard = False

            new_lab_form.AxCSC_ViewerXControl1.Connect()

        Catch ex As Exception
            ' A failed connect closes the new form but leaves the buttons untouched, so the same
            ' lab can be started again.
            MsgBox(ex.Message)
            new_lab_form.Close()
            new_lab_form.Cursor = Cursors.Default
            Return
        End Try

        ' The stop button is enabled only for the lab that connected, which keeps lab_formN in
        ' step with the stop handler.
        If new_lab_form.VLabNO = 1 Then
            ButtonItem_LabStart1.Enabled = False
            ButtonItem_LabStop1.Enabled = True
        End If
        If new_lab_form.VLabNO = 2 Then
            ButtonItem_LabStart2.Enabled = False
            ButtonItem_LabStop2.Enabled = True
        End If
        If new_lab_form.VLabNO = 3 Then
            ButtonItem_LabStart3.Enabled = False
            ButtonItem_LabStop3.Enabled = True
        End If
        ButtonItem_LabCAD.Enabled = True
        Application.DoEvents()

        new_lab_form.Cursor = Cursors.Default

    End Sub

#End Region

#Region "ButtonItem_LabStop_Click"
    ''' <summary>
    ''' Closes the lab form saved by the start handler and swaps that lab's buttons back. The CAD
    ''' button is disabled even if other labs are still open. Once all three start buttons are
    ''' enabled again, the tunnel process in pid is killed in tunnel mode.
    ''' </summary>
    Private Sub ButtonItem_LabStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_LabStop1.Click, ButtonItem_LabStop2.Click, ButtonItem_LabStop3.Click
        If DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_LabStop1" Then
            lab_form1.Close()
            ButtonItem_LabStart1.Enabled = True
            ButtonItem_LabStop1.Enabled = False
        End If
        If DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_LabStop2" Then
            lab_form2.Close()
            ButtonItem_LabStart2.Enabled = True
            ButtonItem_LabStop2.Enabled = False
        End If
        If DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_LabStop3" Then
            lab_form3.Close()
            ButtonItem_LabStart3.Enabled = True
            ButtonItem_LabStop3.Enabled = False
        End If

        ButtonItem_LabCAD.Enabled = False

        If ButtonItem_LabStart1.Enabled And ButtonItem_LabStart2.Enabled And ButtonItem_LabStart3.Enabled Then
            If g_httptunnel Then
                If pid = 0 Then
                    Return
                End If
                Dim n_process As System.Diagnostics.Process = Nothing
                Try
                    ' GetProcessById throws ArgumentException when no process has that id, leaving
                    ' n_process Nothing so the kill is skipped. Kill errors are also ignored.
                    n_process = System.Diagnostics.Process.GetProcessById(pid)
                Catch ex As ArgumentException
                End Try
                If Not n_process Is Nothing Then
                    Try
                        n_process.Kill()
                        n_process.Dispose()
                        n_process = Nothing
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Sends Ctrl+Alt+Del only to an active MDI child named "FormVLAB". Lab windows opened in SDI
    ''' mode are not MDI children, so this does nothing for them.
    ''' </summary>
    Private Sub ButtonItem_LabCAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_LabCAD.Click

        If Not ActiveMdiChild Is Nothing Then
            If ActiveMdiChild.Name = "FormVLAB" Then
                Dim act_frm As FormVLAB = DirectCast(ActiveMdiChild, FormVLAB)
                act_frm.AxCSC_ViewerXControl1.SendCAD()
            End If
        End If
    End Sub

#Region "ButtonItem_CopyText"

    Private Sub ButtonItem_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Copy.Click

        Dim doc As FormDocument = GetFormDocument()
        If doc Is Nothing Then
            Return
        End If


        Dim frmEX As New FormExtract
        ' The text of the current page (0-based PageNumber) is placed in the dialog, which is
        ' shown modally over this form.
        frmEX.TextBox_Extract.Text = doc.PdfDocument1.Pages(doc.PdfPageView1.PageNumber).ExtractText()

        frmEX.ShowDialog(Me)
    End Sub

#End Region

#Region "ButtonItem_SelectText_Click"

    Private Sub ButtonItem_SelectText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_SelectText.Click

        Dim doc As FormDocument = GetFormDocument()
        If doc Is Nothing Then
            Return
        End If
        Reset_Button_Checked()
        DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Checked = True
        ' Switches the page view to text selection with an arrow cursor, after clearing the other
        ' tool buttons' checked state.
        doc.PdfPageView1.WorkMode = UserInteractiveWorkMode.TextSelection
        doc.PdfPageView1.Cursor = Cursors.Arrow
        LabelItem_Status.Text = My.Resources.STATUS_WORKSELECT

    End Sub

#End Region

End Class
