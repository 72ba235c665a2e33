Imports DevComponents.DotNetBar
Imports Microsoft.Win32
Partial Public Class FormOption


    ''' <summary>
    ''' The inverse of Button1_Click: each control shows the current value. Values that OK saves
    ''' only to the registry are read from there.
    ''' </summary>
    Private Sub FormOption_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Opened only after the With block and closed at the end of the method, so any new
        ' registry read has to sit between those two points.
        Dim regInfo As RegistryKey
        With frmForm1
            ' Each of the four capture boxes matches one string code from "1" to "4", so at most
            ' one is checked: "3" checks only CheckBox_active, and a value outside the four leaves
            ' all of them unchecked.
            CheckBox_primary.Checked = (.g_screencapturemode = "1")
            CheckBox_second.Checked = (.g_screencapturemode = "2")
            CheckBox_active.Checked = (.g_screencapturemode = "3")
            CheckBox_area.Checked = (.g_screencapturemode = "4")
            CheckBox_sync_saved.Checked = .g_Save_ServerSync
            CheckBox_sybc_new.Checked = .g_Open_ServerSync
            CheckBoxX_SyncScroll.Checked = .g_SyncScroll
            CheckBox_WindowStart.Checked = .g_BackToWindowsStart
            TextBoxDropDown_WorkPath.Text = .g_ekitpath
            TextBoxDropDown_SavePath.Text = .g_savepath
            TextBoxDropDown_ImgPath.Text = .g_screencapturepath
            ' FindStringExact gives -1 when the stored key text is not an item of the combo, and a
            ' SelectedIndex of -1 shows no selection instead of raising an error.
            ComboBoxEx_ScreenCaptureKey.SelectedIndex = ComboBoxEx_ScreenCaptureKey.FindStringExact(.g_screencapturekey)
            CheckBox_pdf_saved.Checked = .g_NewPDFasSave
            ' g_printMode is used directly as an index, so it must lie within ComboBoxEx2's item
            ' range, or the assignment throws ArgumentOutOfRangeException.
            ComboBoxEx2.SelectedIndex = .g_printMode
            ' The font is shown as "name,size", the same form TextBoxX1_ButtonCustom2Click writes
            ' back, e.g. "name,12".
            TextBoxX1.Text = .g_printFontName & "," & .g_printFontSize
            ' The URL label and box appear only when server_URL_option is set, but the box is
            ' filled either way, so the value is kept while it is hidden.
            Label_ServerURL.Visible = .server_URL_option
            TextBox_ServerURL.Visible = .server_URL_option
            TextBox_ServerURL.Text = .server_URL
            CheckBox_intopt.Checked = .g_ProxySetting
            TextBox_Proxy_Addr.Text = .g_ProxyAddr
            TextBox_Proxy_Port.Text = .g_ProxyPort
            TextBox_Proxy_User.Text = .g_ProxyUser
            TextBox_Proxy_Pass.Text = .g_ProxyPass
            CheckBoxX_ProxyDomain.Checked = .g_ProxyDomman
            TextBoxDropDown_ImgToolPath.Text = .g_PaintPath
            CheckBox_Save_Confirm.Checked = .g_saveConfirm
            CheckBox_tunnel.Checked = .g_httptunnel
            TextBox_LocalPort.Text = .g_tunnelport
            TextBox_VLab_Pass.Text = .g_vlabpass
            CheckBox_Comment.Checked = .g_ShowComment
            ' Each stored colour goes through HexColor, so a hex string such as "FF0000" becomes
            ' red and "-1" becomes Color.Empty, the no-colour state the picker's extra item also
            ' sets.
            ColorPickerButton_Line.SelectedColor = HexColor(.g_Default_Line_Color)
            ' The widths are numeric values given straight to the DoubleInput controls, whereas
            ' the colours beside them are hex strings that need conversion.
            DoubleInput_Line.Value = .g_Default_Line_Width
            ColorPickerButton_FreeLine.SelectedColor = HexColor(.g_Default_FreeLine_Color)
            DoubleInput_FreeLine.Value = .g_Default_FreeLine_Width
            ColorPickerButton_UnderLine.SelectedColor = HexColor(.g_Default_UnderLine_Color)
            ColorPickerButton_StrikeOut.SelectedColor = HexColor(.g_Default_StrikeOut_Color)
            ColorPickerButton_Rect_Line.SelectedColor = HexColor(.g_Default_Rectangle_Color)
            ColorPickerButton_Rect_BackColor.SelectedColor = HexColor(.g_Default_Rectangle_BackColor)
            DoubleInput_Rectangle.Value = .g_Default_Rectangle_Width
            ColorPickerButton_Ellipse_Line.SelectedColor = HexColor(.g_Default_Ellipse_Color)
            ColorPickerButton_Ellipse_BackColor.SelectedColor = HexColor(.g_Default_Ellipse_BackColor)
            DoubleInput_Ellipse.Value = .g_Default_Ellipse_Width
            ColorPickerButton_Highlight.SelectedColor = HexColor(.g_Default_Highlight_Color)
            CheckBoxX_autoconfig.Checked = .autoconfig
            TextBoxX_configserver.Text = .configserver_url
            TextBoxX_GroupName.Text = .g_group
            CheckBoxX_Ins.Checked = .g_instructor
            CheckBoxX_nonename.Checked = .g_nonename
            TextBoxX_Recfile.Text = .g_recfile
            CheckBoxX_recaction.Checked = .g_recaction
            TextBoxX_voicemeetingurl.Text = .g_voicemeeting_url
        End With
        ' CreateSubKey opens the key or creates it when absent, so on a first run the GetValue
        ' defaults below (False and "") are used and no null key is returned.
        regInfo = Registry.CurrentUser.CreateSubKey("Software\System Technology i\telnoNor Viewer")
        ' GetValue returns the given default when the value name is missing, and CType turns a
        ' stored string such as "True" into a Boolean.
        CheckBox_Thumbnail.Checked = CType(regInfo.GetValue("Thumbnail", False), Boolean)
        CheckBoxX_WindowsAuth.Checked = CType(regInfo.GetValue("windows_auth", False), Boolean)
        TextBoxX_WindowsDomain.Text = CType(regInfo.GetValue("windows_domain", ""), String)
        CheckBoxX_OABoard.Checked = CType(regInfo.GetValue("oaboard", False), Boolean)
        CheckBoxX_rec.Checked = CType(regInfo.GetValue("rec", False), Boolean)
        regInfo.Close()
    End Sub

    ' "-1" is the stored value for no colour.
    Private Function HexColor(ByVal sColor As String) As Color
        ' The sentinel is checked first because "#-1" is not a colour string FromHtml could parse.
        If sColor = "-1" Then Return Color.Empty
        ' FromHtml reads "#RRGGBB", so "00FF00" gives green.
        Return ColorTranslator.FromHtml("#" & sColor)
    End Function

    ' With the Internet options the proxy fields are not used (Button1_Click checks them only when unchecked).
    Private Sub CheckBox_intopt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_intopt.CheckedChanged
        ' Runs whenever Checked changes, including the assignment in FormOption_Shown when the
        ' stored value differs from the control's current state; all five proxy controls follow
        ' the one box.
        TextBox_Proxy_Addr.Enabled = Not CheckBox_intopt.Checked
        TextBox_Proxy_Port.Enabled = Not CheckBox_intopt.Checked
        TextBox_Proxy_User.Enabled = Not CheckBox_intopt.Checked
        TextBox_Proxy_Pass.Enabled = Not CheckBox_intopt.Checked
        CheckBoxX_ProxyDomain.Enabled = Not CheckBox_intopt.Checked
    End Sub

    'Internet options
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The shell resolves the control-panel file name and opens the Windows Internet Properties
        ' dialog.
        Process.Start("inetcpl.cpl")
    End Sub

    ' The buttons beside the boxes: a folder for the three paths, a file for the paint tool and the
    ' record file (created when recording starts), a font for printing as "name,size".
    Private Sub FolderBox_ButtonCustomClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxDropDown_WorkPath.ButtonCustomClick, TextBoxDropDown_SavePath.ButtonCustomClick, TextBoxDropDown_ImgPath.ButtonCustomClick
        ' One handler serves the three path boxes; the sender is the box itself, so its text seeds
        ' the dialog and is replaced only when the user presses OK.
        FolderBrowserDialog1.SelectedPath = CType(sender, Control).Text
        If FolderBrowserDialog1.ShowDialog(Me) = DialogResult.OK Then CType(sender, Control).Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub FileBox_ButtonCustomClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxDropDown_ImgToolPath.ButtonCustomClick, TextBoxX_Recfile.ButtonCustomClick
        ' True only for the paint-tool box, so the record-file box may name a file that does not
        ' yet exist.
        OpenFileDialog1.CheckFileExists = sender Is TextBoxDropDown_ImgToolPath
        OpenFileDialog1.FileName = CType(sender, Control).Text
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then CType(sender, Control).Text = OpenFileDialog1.FileName
    End Sub

    Private Sub TextBoxX1_ButtonCustom2Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxX1.ButtonCustom2Click
        ' Font.Size is a Single, so a fractional size is written as, for example, "name,9.75".
        If FontDialog1.ShowDialog(Me) = DialogResult.OK Then TextBoxX1.Text = FontDialog1.Font.Name & "," & FontDialog1.Font.Size
    End Sub

    ''' <summary>
    ''' As Form1's colour pickers: relabels the menu and, while the sub-item count is still
    ''' 10, adds the "no line" (or "no fill") item that clears the colour.
    ''' </summary>
    Private Function PopupColorPicker(ByVal cp As ColorPickerButton, ByVal bi As ButtonItem) As ButtonItem
        ' True only for the two back-colour pickers, which get the fill wording for the menu
        ' entries below.
        Dim bFill As Boolean = cp Is ColorPickerButton_Rect_BackColor Or cp Is ColorPickerButton_Ellipse_BackColor
        ' Sub-items 0, 7 and 9 are relabelled on every opening, so the resource texts always
        ' replace the control's own captions.
        cp.SubItems(0).Text = My.Resources.COLORPICKER_1
        cp.SubItems(7).Text = My.Resources.COLORPICKER_2
        cp.SubItems(9).Text = If(bFill, My.Resources.COLORPICKER_FILL, My.Resources.COLORPICKER_LINE)
        ' Exactly 10 sub-items exist only before the extra item is added; afterwards there are 11,
        ' so later openings skip this block and return the bi passed in, which is the item the
        ' caller stored from the first opening.
        If cp.SubItems.Count = 10 Then
            bi = New ButtonItem
            bi.Text = If(bFill, My.Resources.COLORPICKER_NOFILL, My.Resources.COLORPICKER_NOLINE)
            bi.BeginGroup = True
            ' The Tag keeps the owning picker, so the one shared Click handler can clear the right
            ' control.
            bi.Tag = cp
            cp.SubItems.Add(bi)
        End If
        ' Callers store the result in a field named in a Handles clause, which makes it a
        ' WithEvents field, so that assignment is what attaches ColorPickerButton_ButtonItem_Click
        ' to the new item.
        Return bi
    End Function

    ''' <summary>
    ''' Each PopupOpen handler passes in its own field and stores the result back, so the item is
    ''' created once per picker and keeps its click wiring.
    ''' </summary>
    Private Sub ColorPickerButton_Line_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles ColorPickerButton_Line.PopupOpen
        ColorPickerButton_Line_ButtonItem = PopupColorPicker(ColorPickerButton_Line, ColorPickerButton_Line_ButtonItem)
    End Sub
    Private Sub ColorPickerButton_UnderLine_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles ColorPickerButton_UnderLine.PopupOpen
        ColorPickerButton_UnderLine_ButtonItem = PopupColorPicker(ColorPickerButton_UnderLine, ColorPickerButton_UnderLine_ButtonItem)
    End Sub
    Private Sub ColorPickerButton_StrikeOut_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles ColorPickerButton_StrikeOut.PopupOpen
        ColorPickerButton_StrikeOut_ButtonItem = PopupColorPicker(ColorPickerButton_StrikeOut, ColorPickerButton_StrikeOut_ButtonItem)
    End Sub
    Private Sub ColorPickerButton_FreeLine_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles ColorPickerButton_FreeLine.PopupOpen
        ColorPickerButton_FreeLine_ButtonItem = PopupColorPicker(ColorPickerButton_FreeLine, ColorPickerButton_FreeLine_ButtonItem)
    End Sub
    Private Sub ColorPickerButton_Rect_Line_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles ColorPickerButton_Rect_Line.PopupOpen
        ColorPickerButton_Rect_Line_ButtonItem = PopupColorPicker(ColorPickerButton_Rect_Line, ColorPickerButton_Rect_Line_ButtonItem)
    End Sub
    Private Sub ColorPickerButton_Rect_BackColor_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles ColorPickerButton_Rect_BackColor.PopupOpen
        ColorPickerButton_Rect_BackColor_ButtonItem = PopupColorPicker(ColorPickerButton_Rect_BackColor, ColorPickerButton_Rect_BackColor_ButtonItem)
    End Sub
    Private Sub ColorPickerButton_Ellipse_Line_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles ColorPickerButton_Ellipse_Line.PopupOpen
        ColorPickerButton_Ellipse_Line_ButtonItem = PopupColorPicker(ColorPickerButton_Ellipse_Line, ColorPickerButton_Ellipse_Line_ButtonItem)
    End Sub
    Private Sub ColorPickerButton_Ellipse_BackColor_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles ColorPickerButton_Ellipse_BackColor.PopupOpen
        ColorPickerButton_Ellipse_BackColor_ButtonItem = PopupColorPicker(ColorPickerButton_Ellipse_BackColor, ColorPickerButton_Ellipse_BackColor_ButtonItem)
    End Sub
    Private Sub ColorPickerButton_Highlight_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles ColorPickerButton_Highlight.PopupOpen
        ColorPickerButton_Highlight_ButtonItem = PopupColorPicker(ColorPickerButton_Highlight, ColorPickerButton_Highlight_ButtonItem)
    End Sub

    Private Sub ColorPickerButton_ButtonItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPickerButton_Line_ButtonItem.Click, ColorPickerButton_UnderLine_ButtonItem.Click, ColorPickerButton_StrikeOut_ButtonItem.Click, ColorPickerButton_FreeLine_ButtonItem.Click, ColorPickerButton_Rect_Line_ButtonItem.Click, ColorPickerButton_Rect_BackColor_ButtonItem.Click, ColorPickerButton_Ellipse_Line_ButtonItem.Click, ColorPickerButton_Ellipse_BackColor_ButtonItem.Click, ColorPickerButton_Highlight_ButtonItem.Click
        ' Color.Empty is the same value HexColor yields for "-1", so clearing here matches a
        ' stored no-colour setting.
        CType(CType(sender, ButtonItem).Tag, ColorPickerButton).SelectedColor = Color.Empty
    End Sub

End Class
