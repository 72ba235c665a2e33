' Handles the OK button of the options dialog: it validates the entered settings, then writes each
' one under a per-user registry key and copies it into matching fields on the main form, frmForm1,
' so that it takes effect without a restart. Validation runs first, and any failure returns before
' the registry key is opened. A few steps re-apply a setting at once: the capture hotkey is
' re-registered, the proxy is re-applied through setProxyServer, annotation display is pushed to
' open documents, and main-form controls are updated. Success ends by closing the key and setting
' DialogResult to OK.
Imports Microsoft.Win32
Partial Public Class FormOption

    ''' <summary>
    ''' Each validation failure follows one pattern: show a resource message, switch to the tab
    ''' holding the field, focus it, and return. Because DialogResult is not set on these exits, the
    ''' dialog stays open for correction. The folder-existence checks further down follow the same
    ''' pattern but run after registry writes have begun.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim bModified As Boolean
        Dim saSplit As String()
        Dim regInfo As Microsoft.Win32.RegistryKey
        Dim oUri As Uri
        'check eKit folder
        If TextBoxDropDown_WorkPath.Text = "" Then
            MsgBox(My.Resources.MSG_ERR_PDFFOLDER, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            TabControl1.SelectedTab = TabItem1
            TextBoxDropDown_WorkPath.Focus()
            Exit Sub
        Else
            ' Upper-cases only the first character and keeps the rest, e.g. "c:\ekit" becomes
            ' "C:\ekit". A one-character text gives Mid(s, 2, 0), which is empty, so "c" becomes
            ' "C".
            TextBoxDropDown_WorkPath.Text = UCase(Mid(TextBoxDropDown_WorkPath.Text, 1, 1)) & Mid(TextBoxDropDown_WorkPath.Text, 2, Len(TextBoxDropDown_WorkPath.Text) - 1)
        End If


        'check auto-pdf
        If CheckBox_pdf_saved.Checked And TextBoxDropDown_SavePath.Text = "" Then
            MsgBox(My.Resources.MSG_ERR_SAVEFOLDER, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            TabControl1.SelectedTab = TabItem1
            TextBoxDropDown_SavePath.Focus()
            Exit Sub
        End If

        'paint tool
        If TextBoxDropDown_ImgToolPath.Text <> "" And Not System.IO.File.Exists(TextBoxDropDown_ImgToolPath.Text) Then
            MsgBox(My.Resources.MSG_ERR_NOPAINT_TOOL, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            TabControl1.SelectedTab = TabItem1
            TextBoxDropDown_ImgToolPath.Focus()
            Exit Sub
        End If


        'Proxy
        If CheckBox_intopt.Checked = False Then
            If TextBox_Proxy_Addr.Text = "" Then
                MsgBox(My.Resources.MSG_ERR_PROXY_REQ, MsgBoxStyle.OkOnly, frmForm1.oTitle)
                TabControl1.SelectedTab = TabItem2
                TextBox_Proxy_Addr.Focus()
                Exit Sub
            ElseIf TextBox_Proxy_Addr.Text <> "" AndAlso Mid(TextBox_Proxy_Addr.Text, 1, 7) <> "http://" Then
                MsgBox(My.Resources.MSG_ERR_PROXY_HTTP, MsgBoxStyle.OkOnly, frmForm1.oTitle)
                TabControl1.SelectedTab = TabItem2
                TextBox_Proxy_Addr.Focus()
                Exit Sub
            ElseIf TextBox_Proxy_Port.Text = "" Then
                MsgBox(My.Resources.MSG_ERR_PROXY_PORT, MsgBoxStyle.OkOnly, frmForm1.oTitle)
                TabControl1.SelectedTab = TabItem2
                TextBox_Proxy_Port.Focus()
                Exit Sub
            End If
        End If
        ' A local port is required only when the tunnel is enabled. The port text is still stored
        ' later even when the tunnel is off.
        If CheckBox_tunnel.Checked Then
            If TextBox_LocalPort.Text = "" Then
                MsgBox(My.Resources.MSG_ERR_PROXY_LOCALPORT, MsgBoxStyle.OkOnly, frmForm1.oTitle)
                TabControl1.SelectedTab = TabItem2
                TextBox_LocalPort.Focus()
                Exit Sub
            End If
        End If
        'config server
        If TextBoxX_configserver.Text <> "" Then
            ' New Uri throws for text that is not an absolute URI, e.g. "host/cfg" without a
            ' scheme. This test runs on the text before the trailing slash is removed further
            ' down.
            Try
                oUri = New Uri(TextBoxX_configserver.Text)
            Catch ex As Exception
                MsgBox(My.Resources.MSG_ERR_INVALID_URL, MsgBoxStyle.OkOnly, frmForm1.oTitle)
                TabControl1.SelectedTab = TabItem4
                TextBoxX_configserver.Focus()
                Exit Sub
            End Try
        End If
        'rec action
        If CheckBoxX_rec.Checked = True Then
            If TextBoxX_Recfile.Text = "" Then
                MsgBox(My.Resources.MSG_REQ_RECFILE, MsgBoxStyle.OkOnly, frmForm1.oTitle)
                TabControl1.SelectedTab = TabItem5
                TextBoxX_Recfile.Focus()
                Exit Sub
            End If
        End If
        If CheckBoxX_recaction.Checked = True Then
            If TextBoxX_Recfile.Text = "" Then
                MsgBox(My.Resources.MSG_REQ_RECFILE, MsgBoxStyle.OkOnly, frmForm1.oTitle)
                TabControl1.SelectedTab = TabItem5
                TextBoxX_Recfile.Focus()
                Exit Sub
            End If
        End If
        ' The two recording options cannot both be on. Unlike the other checks, this one shows its
        ' message without switching tabs or moving focus.
        If CheckBoxX_rec.Checked = True And CheckBoxX_recaction.Checked = True Then
            MsgBox(My.Resources.MSG_ERR_REC_ACTIONFILE, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            Exit Sub
        End If

        'Save registry
        regInfo = Registry.CurrentUser.CreateSubKey("Software\System Technology i\telnoNor Viewer")
        'ScreenCaptureMode
        If CheckBox_primary.Checked Then
            regInfo.SetValue("ScreenCaptureMode", "1")
            frmForm1.g_screencapturemode = "1"
        End If
        If CheckBox_second.Checked Then
            regInfo.SetValue("ScreenCaptureMode", "2")
            frmForm1.g_screencapturemode = "2"
        End If
        If CheckBox_active.Checked Then
            regInfo.SetValue("ScreenCaptureMode", "3")
            frmForm1.g_screencapturemode = "3"
        End If
        If CheckBox_area.Checked Then
            regInfo.SetValue("ScreenCaptureMode", "4")
            frmForm1.g_screencapturemode = "4"
        End If
        'ServerSync
        If CheckBox_sync_saved.Checked Then
            regInfo.SetValue("SaveServerSync", "1")
            frmForm1.g_Save_ServerSync = True
        Else
            regInfo.SetValue("SaveServerSync", "0")
            frmForm1.g_Save_ServerSync = False
        End If
        If CheckBox_sybc_new.Checked Then
            regInfo.SetValue("OpenServerSync", "1")
            frmForm1.g_Open_ServerSync = True
        Else
            regInfo.SetValue("OpenServerSync", "0")
            frmForm1.g_Open_ServerSync = False
        End If
        'SyncScroll
        If CheckBoxX_SyncScroll.Checked Then
            regInfo.SetValue("SyncScroll", "1")
            frmForm1.g_SyncScroll = True
        Else
            regInfo.SetValue("SyncScroll", "0")
            frmForm1.g_SyncScroll = False
        End If
        'Default view
        If CheckBox_WindowStart.Checked Then
            regInfo.SetValue("BackToWindowsStart", "1")
            frmForm1.g_BackToWindowsStart = True
        Else
            regInfo.SetValue("BackToWindowsStart", "0")
            frmForm1.g_BackToWindowsStart = False
        End If

        'eKit Path
        If TextBoxDropDown_WorkPath.Text <> "" Then
            ' Keeps a trailing backslash so that file names can be appended directly, e.g.
            ' "C:\ekit" becomes "C:\ekit\". The same rule applies to the save path below; the capture
            ' path ends with this system's separator, as images are saved there.
            If Not TextBoxDropDown_WorkPath.Text.EndsWith("\") Then
                frmForm1.g_ekitpath = TextBoxDropDown_WorkPath.Text & "\"
            Else
                frmForm1.g_ekitpath = TextBoxDropDown_WorkPath.Text
            End If
            ' The existence test runs on the path after the backslash has been appended, so
            ' "C:\ekit" is tested as "C:\ekit\". g_ekitpath has already been replaced before this
            ' test, even when it fails.
            If Not IO.Directory.Exists(frmForm1.g_ekitpath) Then
                MsgBox(My.Resources.MSG_ERR_NOTFOUND_FOLDER, MsgBoxStyle.OkOnly, frmForm1.oTitle)
                TabControl1.SelectedTab = TabItem1
                TextBoxDropDown_WorkPath.Focus()
                Exit Sub
            End If
            regInfo.SetValue("eKitPath", frmForm1.g_ekitpath)
        End If

        'Save Path
        If TextBoxDropDown_SavePath.Text <> "" Then
            If Not TextBoxDropDown_SavePath.Text.EndsWith("\") Then
                frmForm1.g_savepath = TextBoxDropDown_SavePath.Text & "\"
            Else
                frmForm1.g_savepath = TextBoxDropDown_SavePath.Text
            End If
            If Not IO.Directory.Exists(frmForm1.g_savepath) Then
                MsgBox(My.Resources.MSG_ERR_NOTFOUND_FOLDER, MsgBoxStyle.OkOnly, frmForm1.oTitle)
                TabControl1.SelectedTab = TabItem1
                TextBoxDropDown_SavePath.Focus()
                Exit Sub
            End If
            regInfo.SetValue("savePath", frmForm1.g_savepath)
        End If


        'ScreenCapture Path
        If TextBoxDropDown_ImgPath.Text <> "" Then
            If Not TextBoxDropDown_ImgPath.Text.EndsWith(IO.Path.DirectorySeparatorChar) Then
                frmForm1.g_screencapturepath = TextBoxDropDown_ImgPath.Text & IO.Path.DirectorySeparatorChar
            Else
                frmForm1.g_screencapturepath = TextBoxDropDown_ImgPath.Text
            End If
            ' A missing capture folder aborts the save here, so later settings in this method are
            ' not written on that click.
            If Not IO.Directory.Exists(frmForm1.g_screencapturepath) Then
                MsgBox(My.Resources.MSG_ERR_NOTFOUND_FOLDER, MsgBoxStyle.OkOnly, frmForm1.oTitle)
                TabControl1.SelectedTab = TabItem1
                TextBoxDropDown_ImgPath.Focus()
                Exit Sub
            End If

            regInfo.SetValue("ScreenCapturePath", frmForm1.g_screencapturepath)

        End If


        'hotkey
        If (ComboBoxEx_ScreenCaptureKey.SelectedItem) IsNot Nothing Then
            regInfo.SetValue("ScreenCaptureKey", ComboBoxEx_ScreenCaptureKey.GetItemText(ComboBoxEx_ScreenCaptureKey.SelectedItem))

            If frmForm1.g_screencapturekey <> ComboBoxEx_ScreenCaptureKey.GetItemText(ComboBoxEx_ScreenCaptureKey.SelectedItem) Then
                'release hotkey
                If frmForm1.g_screencapturekey <> "" Then
                    UnregisterHotKey(frmForm1.Handle, frmForm1.id)
                End If
                'register
                If ComboBoxEx_ScreenCaptureKey.GetItemText(ComboBoxEx_ScreenCaptureKey.SelectedItem) = "Ctrl+Alt+Space" Then
                    frmForm1.RegisterHotKey(frmForm1.Handle, Keys.Space, Form1.KeyModifiers.Alt Or Form1.KeyModifiers.Control, frmForm1.id, frmForm1.lParam)
                End If
                If ComboBoxEx_ScreenCaptureKey.GetItemText(ComboBoxEx_ScreenCaptureKey.SelectedItem) = "ALT+F12" Then
                    frmForm1.RegisterHotKey(frmForm1.Handle, Keys.F12, Form1.KeyModifiers.Alt, frmForm1.id, frmForm1.lParam)
                End If

            End If
            frmForm1.g_screencapturekey = ComboBoxEx_ScreenCaptureKey.GetItemText(ComboBoxEx_ScreenCaptureKey.SelectedItem)
        End If

        'auto save
        If CheckBox_pdf_saved.Checked = True Then
            regInfo.SetValue("NewPDFasSave", "1")
            frmForm1.g_NewPDFasSave = True
        Else
            regInfo.SetValue("NewPDFasSave", "0")
            frmForm1.g_NewPDFasSave = False
        End If

        'Print Pattern
        regInfo.SetValue("PrintMode", ComboBoxEx2.SelectedIndex())
        ' The font text is expected as "name,size". For example, "Serif,12" gives the name "Serif"
        ' and the size "12", and both parts are stored as strings.
        saSplit = TextBoxX1.Text.Split(","c)
        regInfo.SetValue("PrintFontName", saSplit(0))
        regInfo.SetValue("PrintFontSize", saSplit(1))
        frmForm1.g_printMode = ComboBoxEx2.SelectedIndex
        frmForm1.g_printFontName = saSplit(0)
        frmForm1.g_printFontSize = saSplit(1)

        'server url
        If frmForm1.server_URL_option Then
            frmForm1.server_URL = TextBox_ServerURL.Text
            regInfo.SetValue("server_URL", frmForm1.server_URL)
        End If


        ' Each proxy field is written only when it differs from the value the main form holds.
        ' bModified gathers the changes so that setProxyServer runs at most once, and only when
        ' something changed.
        bModified = False
        If frmForm1.g_ProxySetting <> CheckBox_intopt.Checked Then
            If CheckBox_intopt.Checked Then
                regInfo.SetValue("ProxySetting", "1")
                frmForm1.g_ProxySetting = True
            Else
                regInfo.SetValue("ProxySetting", "0")
                frmForm1.g_ProxySetting = False
            End If
            bModified = True
        End If
        If frmForm1.g_ProxyAddr <> TextBox_Proxy_Addr.Text Then
            regInfo.SetValue("ProxyAddr", TextBox_Proxy_Addr.Text)
            frmForm1.g_ProxyAddr = TextBox_Proxy_Addr.Text
            bModified = True
        End If
        If frmForm1.g_ProxyPort <> TextBox_Proxy_Port.Text Then
            regInfo.SetValue("ProxyPort", TextBox_Proxy_Port.Text)
            frmForm1.g_ProxyPort = TextBox_Proxy_Port.Text
            bModified = True
        End If
        If frmForm1.g_ProxyUser <> TextBox_Proxy_User.Text Then
            regInfo.SetValue("ProxyUser", TextBox_Proxy_User.Text)
            frmForm1.g_ProxyUser = TextBox_Proxy_User.Text
            bModified = True
        End If
        ' The comparison uses the plain password held in g_ProxyPass. The registry receives the
        ' Common.EncodeBase64 form of it.
        If frmForm1.g_ProxyPass <> TextBox_Proxy_Pass.Text Then
            regInfo.SetValue("ProxyPass", Common.EncodeBase64(TextBox_Proxy_Pass.Text))
            frmForm1.g_ProxyPass = TextBox_Proxy_Pass.Text
            bModified = True
        End If
        If frmForm1.g_ProxyDomman <> CheckBoxX_ProxyDomain.Checked Then
            If CheckBoxX_ProxyDomain.Checked Then
                regInfo.SetValue("ProxyDomain", "1")
                frmForm1.g_ProxyDomman = True
            Else
                regInfo.SetValue("ProxyDomain", "0")
                frmForm1.g_ProxyDomman = False
            End If
            bModified = True
        End If
        If bModified Then
            Call frmForm1.setProxyServer()
        End If

        'Paint Path
        If TextBoxDropDown_ImgToolPath.Text <> "" Then
            regInfo.SetValue("PaintPath", TextBoxDropDown_ImgToolPath.Text)
            frmForm1.g_PaintPath = TextBoxDropDown_ImgToolPath.Text
        End If

        'Thumbnail
        If CheckBox_Thumbnail.Checked Then
            regInfo.SetValue("Thumbnail", "1")

        Else
            regInfo.SetValue("Thumbnail", "0")

        End If

        'Save Confirm
        If CheckBox_Save_Confirm.Checked Then
            regInfo.SetValue("SaveConfirm", "1")
            frmForm1.g_saveConfirm = True
        Else
            regInfo.SetValue("SaveConfirm", "0")
            frmForm1.g_saveConfirm = False
        End If

        'HTTP Tunnel
        If CheckBox_tunnel.Checked Then
            regInfo.SetValue("HTTPTunnel", "1")
            frmForm1.g_httptunnel = True
        Else
            regInfo.SetValue("HTTPTunnel", "0")
            frmForm1.g_httptunnel = False
        End If
        ' The tunnel port is stored even when the tunnel is off, so the last entered port is kept
        ' for later use.
        regInfo.SetValue("HTTPTunnelPort", TextBox_LocalPort.Text)
        frmForm1.g_tunnelport = TextBox_LocalPort.Text

        'VLab Pass
        regInfo.SetValue("VLabPass", TextBox_VLab_Pass.Text)
        frmForm1.g_vlabpass = TextBox_VLab_Pass.Text

        'Comment
        If CheckBox_Comment.Checked Then
            regInfo.SetValue("ShowComment", "1")
            frmForm1.g_ShowComment = True
        Else
            regInfo.SetValue("ShowComment", "0")
            frmForm1.g_ShowComment = False
        End If
        'current pdf
        Dim frChild As Form
        ' Open documents are MDI children of the main form. Each child named "FormDocument" is
        ' cast and has ShowAnnotations set to the Comment box, so the change shows at once without
        ' reopening the file.
        For Each frChild In frmForm1.MdiChildren
            If frChild.Name = "FormDocument" Then
                Dim frCdocument As FormDocument
                frCdocument = frChild
                If frCdocument.PdfPageView1.ShowAnnotations <> CheckBox_Comment.Checked Then
                    frCdocument.PdfPageView1.ShowAnnotations = CheckBox_Comment.Checked
                End If
            End If
        Next

        'ANNOTATIONS
        'Line
        If ColorPickerButton_Line.SelectedColor = Nothing Then
            frmForm1.g_Default_Line_Color = "-1"
        Else
            With ColorPickerButton_Line.SelectedColor
                frmForm1.g_Default_Line_Color = String.Format("{0:X2}{1:X2}{2:X2}", .R, .G, .B)
            End With
        End If
        regInfo.SetValue("Default_Line_Color", frmForm1.g_Default_Line_Color)

        frmForm1.g_Default_Line_Width = DoubleInput_Line.Value
        ' CStr formats the width using the current culture, so 1.5 may be stored as "1.5" or "1,5"
        ' depending on the system settings.
        regInfo.SetValue("Default_Line_Width", CStr(DoubleInput_Line.Value))
        'Freehand
        If ColorPickerButton_FreeLine.SelectedColor = Nothing Then
            frmForm1.g_Default_FreeLine_Color = "-1"
        Else
            With ColorPickerButton_FreeLine.SelectedColor
                frmForm1.g_Default_FreeLine_Color = String.Format("{0:X2}{1:X2}{2:X2}", .R, .G, .B)
            End With
        End If
        regInfo.SetValue("Default_FreeLine_Color", frmForm1.g_Default_FreeLine_Color)
        frmForm1.g_Default_FreeLine_Width = DoubleInput_FreeLine.Value
        regInfo.SetValue("Default_FreeLine_Width", CStr(DoubleInput_FreeLine.Value))

        'Text Under Line
        If ColorPickerButton_UnderLine.SelectedColor = Nothing Then
            frmForm1.g_Default_UnderLine_Color = "-1"
        Else
            With ColorPickerButton_UnderLine.SelectedColor
                frmForm1.g_Default_UnderLine_Color = String.Format("{0:X2}{1:X2}{2:X2}", .R, .G, .B)
            End With
        End If
        regInfo.SetValue("Default_UnderLine_Color", frmForm1.g_Default_UnderLine_Color)
        'Text Strike Out
        If ColorPickerButton_StrikeOut.SelectedColor = Nothing Then
            frmForm1.g_Default_StrikeOut_Color = "-1"
        Else
            With ColorPickerButton_StrikeOut.SelectedColor
                frmForm1.g_Default_StrikeOut_Color = String.Format("{0:X2}{1:X2}{2:X2}", .R, .G, .B)
            End With
        End If
        regInfo.SetValue("Default_StrikeOut_Color", frmForm1.g_Default_StrikeOut_Color)

        'Rectangle
        If ColorPickerButton_Rect_Line.SelectedColor = Nothing Then
            frmForm1.g_Default_Rectangle_Color = "-1"
        Else
            With ColorPickerButton_Rect_Line.SelectedColor
                frmForm1.g_Default_Rectangle_Color = String.Format("{0:X2}{1:X2}{2:X2}", .R, .G, .B)
            End With
        End If
        regInfo.SetValue("Default_Rectangle_Color", frmForm1.g_Default_Rectangle_Color)

        'Rectangle Background Color
        If ColorPickerButton_Rect_BackColor.SelectedColor = Nothing Then
            frmForm1.g_Default_Rectangle_BackColor = "-1"
        Else
            With ColorPickerButton_Rect_BackColor.SelectedColor
                frmForm1.g_Default_Rectangle_BackColor = String.Format("{0:X2}{1:X2}{2:X2}", .R, .G, .B)
            End With
        End If
        regInfo.SetValue("Default_Rectangle_BackColor", frmForm1.g_Default_Rectangle_BackColor)
        frmForm1.g_Default_Rectangle_Width = DoubleInput_Rectangle.Value
        regInfo.SetValue("Default_Rectangle_Width", CStr(DoubleInput_Rectangle.Value))

        'Ellipse
        If ColorPickerButton_Ellipse_Line.SelectedColor = Nothing Then
            frmForm1.g_Default_Ellipse_Color = "-1"
        Else
            With ColorPickerButton_Ellipse_Line.SelectedColor
                frmForm1.g_Default_Ellipse_Color = String.Format("{0:X2}{1:X2}{2:X2}", .R, .G, .B)
            End With
        End If
        regInfo.SetValue("Default_Ellipse_Color", frmForm1.g_Default_Ellipse_Color)
        'Ellipse Background Color
        If ColorPickerButton_Ellipse_BackColor.SelectedColor = Nothing Then
            frmForm1.g_Default_Ellipse_BackColor = "-1"
        Else
            With ColorPickerButton_Ellipse_BackColor.SelectedColor
                frmForm1.g_Default_Ellipse_BackColor = String.Format("{0:X2}{1:X2}{2:X2}", .R, .G, .B)
            End With
        End If
        regInfo.SetValue("Default_Ellipse_BackColor", frmForm1.g_Default_Ellipse_BackColor)
        frmForm1.g_Default_Ellipse_Width = DoubleInput_Ellipse.Value
        regInfo.SetValue("Default_Ellipse_Width", CStr(DoubleInput_Ellipse.Value))

        'Highlight
        If ColorPickerButton_Highlight.SelectedColor = Nothing Then
            frmForm1.g_Default_Highlight_Color = "-1"
        Else
            With ColorPickerButton_Highlight.SelectedColor
                frmForm1.g_Default_Highlight_Color = String.Format("{0:X2}{1:X2}{2:X2}", .R, .G, .B)
            End With
        End If
        regInfo.SetValue("Default_HighLight_Color", frmForm1.g_Default_Highlight_Color)

        'config server
        regInfo.SetValue("autoconfig", CheckBoxX_autoconfig.Checked())

        If TextBoxX_configserver.Text.EndsWith("/") Then
            TextBoxX_configserver.Text = TextBoxX_configserver.Text.Substring(0, TextBoxX_configserver.Text.Length - 1)
        End If

        regInfo.SetValue("config_server", TextBoxX_configserver.Text)
        frmForm1.autoconfig = CheckBoxX_autoconfig.Checked
        frmForm1.configserver_url = TextBoxX_configserver.Text

        'windows auth
        regInfo.SetValue("windows_auth", CheckBoxX_WindowsAuth.Checked())
        regInfo.SetValue("windows_domain", TextBoxX_WindowsDomain.Text)

        'group name
        regInfo.SetValue("group", TextBoxX_GroupName.Text)
        frmForm1.g_group = TextBoxX_GroupName.Text
        ' The group name is also copied into the main form's group text box, so the new name shows
        ' there at once.
        frmForm1.TextBoxItem_Group.Text = TextBoxX_GroupName.Text

        'OABoard
        regInfo.SetValue("oaboard", CheckBoxX_OABoard.Checked())

        'Instructor
        regInfo.SetValue("instructor", CheckBoxX_Ins.Checked())
        frmForm1.g_instructor = CheckBoxX_Ins.Checked()

        'nonename
        regInfo.SetValue("nonename", CheckBoxX_nonename.Checked)
        frmForm1.g_nonename = CheckBoxX_nonename.Checked()

        'rec file
        regInfo.SetValue("rec", CheckBoxX_rec.Checked())
        regInfo.SetValue("recfile", TextBoxX_Recfile.Text)
        frmForm1.g_recfile = TextBoxX_Recfile.Text
        'rec action
        regInfo.SetValue("recaction", CheckBoxX_recaction.Checked())
        frmForm1.g_recaction = CheckBoxX_recaction.Checked()
        ' The rec-action button on the main form is shown only while rec action is enabled.
        If frmForm1.g_recaction Then
            frmForm1.ButtonItem_recaction.Visible = True
        Else
            frmForm1.ButtonItem_recaction.Visible = False
        End If

        'voicemeeting_url
        regInfo.SetValue("voicemeeting_url", TextBoxX_voicemeetingurl.Text)
        frmForm1.g_voicemeeting_url = TextBoxX_voicemeetingurl.Text
        ' Closing the key ends the writes for this save. Setting DialogResult to OK then closes
        ' the dialog when it is shown modally, and the caller receives OK.
        regInfo.Close()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
