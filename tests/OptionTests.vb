Imports Microsoft.Win32

''' <summary>The options dialog shows the current settings and saves what the user changes.</summary>
<Collection("program")>
Public Class OptionTests

    Private Shared ReadOnly Local As New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing}}

    ' A control of the dialog by its name (the fields are private to the form).
    Private Shared Function Ctl(d As Form, name As String) As Object
        Return d.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Reg(name As String) As String
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(Host.RegistryPath)
            Return CStr(key.GetValue(name))
        End Using
    End Function

    <Fact>
    Public Sub OptionsShowAndSave()
        Host.Run(GetType(OptionTests), NameOf(OptionsShowAndSaveBody), Local)
    End Sub

    Public Shared Sub OptionsShowAndSaveBody_Prepare(key As RegistryKey)
        For Each pair In {"ProxySetting=0", "ProxyAddr=http://127.0.0.1", "ProxyPort=3128", "Default_Line_Color=00FF00", "Default_Line_Width=2.5",
                          "PrintMode=2", "PrintFontName=Serif", "PrintFontSize=12", "ScreenCaptureMode=3", "Thumbnail=1", "group=G1"}
            key.SetValue(pair.Split("="c)(0), pair.Split("="c)(1))
        Next
    End Sub

    Public Shared Sub OptionsShowAndSaveBody(f As lorvaDex.Form1)
        Dim shown As String = Nothing, kit As String = f.g_ekitpath
        Host.OnDialog = Sub(d)
                            If shown IsNot Nothing OrElse Not TypeOf d Is lorvaDex.FormOption Then d.DialogResult = DialogResult.Cancel : Return
                            shown = String.Join("|", Ctl(d, "TextBoxDropDown_WorkPath").Text, Ctl(d, "TextBoxX1").Text, Ctl(d, "ComboBoxEx2").SelectedIndex, Ctl(d, "CheckBox_active").Checked,
                                                Ctl(d, "CheckBox_intopt").Checked, Ctl(d, "TextBox_Proxy_Addr").Text, Ctl(d, "ColorPickerButton_Line").SelectedColor.G, Ctl(d, "ColorPickerButton_Rect_BackColor").SelectedColor.IsEmpty,
                                                Ctl(d, "DoubleInput_Line").Value, Ctl(d, "CheckBox_Thumbnail").Checked, Ctl(d, "TextBoxX_GroupName").Text)
                            Ctl(d, "TextBoxX_GroupName").Text = "G2"
                            Ctl(d, "Button1").PerformClick()
                        End Sub
        f.ButtonItem_Option.RaiseClick()
        Assert.Equal(String.Join("|", kit, "Serif,12", 2, True, False, "http://127.0.0.1", 255, True, 2.5, True, "G1"), shown)
        Assert.Equal("G2", Reg("group"))
        Assert.Equal("G2", f.TextBoxItem_Group.Text)
        Assert.Equal({"http://127.0.0.1", "00FF00", "2.5", "-1", "Serif", "12", "2", "3", "1", "0"},
                     {Reg("ProxyAddr"), Reg("Default_Line_Color"), Reg("Default_Line_Width"), Reg("Default_Rectangle_BackColor"), Reg("PrintFontName"), Reg("PrintFontSize"), Reg("PrintMode"), Reg("ScreenCaptureMode"), Reg("Thumbnail"), Reg("ProxySetting")})
        Assert.Equal("00FF00", f.g_Default_Line_Color)
    End Sub

    ''' <summary>The first start (no settings at all) opens the options, where the kit folder is set.</summary>
    <Fact>
    Public Sub FirstStartSetsKitFolder()
        Host.Run(GetType(OptionTests), NameOf(FirstStartSetsKitFolderBody), Local)
    End Sub

    Public Shared Sub FirstStartSetsKitFolderBody_Prepare(key As RegistryKey)
        Registry.CurrentUser.DeleteSubKeyTree(Host.RegistryPath)
        Directory.CreateDirectory(Path.Combine(Host.Work, "kit"))
        Host.OnDialog = Sub(d)
                            If Not TypeOf d Is lorvaDex.FormOption OrElse Ctl(d, "TextBoxDropDown_WorkPath").Text <> "" Then d.DialogResult = DialogResult.Cancel : Return
                            Ctl(d, "TextBoxDropDown_WorkPath").Text = Path.Combine(Host.Work, "kit")
                            Ctl(d, "Button1").PerformClick()
                        End Sub
    End Sub

    Public Shared Sub FirstStartSetsKitFolderBody(f As lorvaDex.Form1)
        Assert.Equal(Path.Combine(Host.Work, "kit") & "\", f.g_ekitpath)
        Assert.Equal(f.g_ekitpath, Reg("eKitPath"))
    End Sub

    ''' <summary>
    ''' The handlers' rules: the Internet options switch disables the proxy fields, and without it
    ''' OK wants an address and sets the proxy; a colour picker's menu gets one "no colour" item,
    ''' which clears the colour that OK then stores as "-1".
    ''' </summary>
    <Fact>
    Public Sub ProxySwitchAndNoColour()
        Host.Run(GetType(OptionTests), NameOf(ProxySwitchAndNoColourBody), Local)
    End Sub

    Public Shared Sub ProxySwitchAndNoColourBody(f As lorvaDex.Form1)
        Dim log As New List(Of String), busy As Boolean
        Host.OnDialog = Sub(d)
                            If Not TypeOf d Is lorvaDex.FormOption Then log.Add("message") : d.DialogResult = DialogResult.OK : Return
                            If Not busy Then busy = True : d.BeginInvoke(New Action(Sub() Answer(d, log)))
                        End Sub
        f.ButtonItem_Option.RaiseClick()
        Assert.Equal({"False,False", "True,True", "message", "None", "11,No line", "11,No fill", "11,No line", "True"}, log.ToArray())
        Assert.Equal({"0", "http://127.0.0.1", "3128", "-1"}, {Reg("ProxySetting"), Reg("ProxyAddr"), Reg("ProxyPort"), Reg("Default_Line_Color")})
        Assert.Equal(New Uri("http://127.0.0.1:3128"), f.g_Proxy.Address)
    End Sub

    ''' <summary>
    ''' The buttons beside the boxes: a folder for the kit path, a file for the paint tool (one that
    ''' exists) and for the record file (a new one), a font for printing; OK stores what they chose.
    ''' </summary>
    <Fact>
    Public Sub BrowseButtonsFillBoxes()
        Host.Run(GetType(OptionTests), NameOf(BrowseButtonsFillBoxesBody), Local)
    End Sub

    Public Shared Sub BrowseButtonsFillBoxesBody(f As lorvaDex.Form1)
        Dim kit As String = Path.Combine(Host.Work, "kit"), paint As String = Path.Combine(Host.Work, "paint.exe"), rec As String = Path.Combine(Host.Work, "actions.rec")
        Directory.CreateDirectory(kit)
        File.WriteAllText(paint, "")
        Dim files As New Queue(Of String)({paint, rec})
        Dim seen As New HashSet(Of Form), given As String = Nothing
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.FormOption Then
                                If seen.Add(d) Then d.BeginInvoke(New Action(Sub() ClickButtons(d)))
                                Return
                            End If
                            Dim tree = d.Controls.OfType(Of TreeView)().FirstOrDefault()
                            Dim lists = d.Controls.OfType(Of ListBox)().ToArray()
                            Dim fileName = d.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                            If Not d.Visible Then
                                Return
                            ElseIf fileName IsNot Nothing Then
                                ' Mono shows a file dialog's form again for its next use, with the result of the last.
                                If fileName.Text = given Then Return
                                given = files.Dequeue()
                                Host.Choose(d, given)
                            ElseIf d.DialogResult <> DialogResult.None Then
                                ' Answered already.
                            ElseIf tree IsNot Nothing Then
                                tree.SelectedNode = FolderNode(tree, kit)
                                d.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                            ElseIf lists.Length = 3 Then
                                lists(2).SelectedIndex = lists(2).FindStringExact("DejaVu Serif")
                                lists(0).SelectedIndex = lists(0).FindStringExact("14")
                                d.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                            End If
                        End Sub
        f.ButtonItem_Option.RaiseClick()
        Assert.Equal({kit & "\", paint, rec, "DejaVu Serif", "14"}, {Reg("eKitPath"), Reg("PaintPath"), Reg("recfile"), Reg("PrintFontName"), Reg("PrintFontSize")})
        Assert.Equal(kit & "\", f.g_ekitpath)
    End Sub

    ' Help: the program's own help file lies beside it and names it; Mono opens no document ("Access denied").
    <Fact>
    Public Sub HelpNamesItsFile()
        Host.Run(GetType(OptionTests), NameOf(HelpNamesItsFileBody), Local)
    End Sub

    Public Shared Sub HelpNamesItsFileBody(f As lorvaDex.Form1)
        Assert.Equal(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "lorvaDex.htm"), f.HelpProvider1.HelpNamespace)
        Assert.Contains("lorvaDex", File.ReadAllText(f.HelpProvider1.HelpNamespace))
        Assert.Throws(Of ComponentModel.Win32Exception)(Sub() f.ButtonItem_Help.RaiseClick())
    End Sub

    ' Each button raises its event as a click would, also where its tab is not shown; the print font's is the second.
    Private Shared Sub ClickButtons(d As Form)
        Dim onClick = GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each name In {"TextBoxDropDown_WorkPath", "TextBoxDropDown_ImgToolPath", "TextBoxX_Recfile", "TextBoxX1"}
            Dim buttons = CType(Ctl(d, name), Control).Controls.OfType(Of Button)()
            onClick.Invoke(If(name = "TextBoxX1", buttons.Last(), buttons.First()), {EventArgs.Empty})
        Next
        Ctl(d, "Button1").PerformClick()
    End Sub

    ' Mono's folder tree: the drive that holds /tmp, then the path's parts.
    Private Shared Function FolderNode(tree As TreeView, folder As String) As TreeNode
        Dim node As TreeNode = Nothing
        For Each drive As TreeNode In tree.Nodes(0).Nodes
            drive.Expand()
            If drive.Nodes.Cast(Of TreeNode)().Any(Function(n) n.Text = "tmp") Then node = drive : Exit For
        Next
        For Each part In folder.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = part)
        Next
        Return node
    End Function

    ' Runs in the dialog's own loop (not in Host's timer), so the messages it raises are answered too.
    Private Shared Sub Answer(d As Form, log As List(Of String))
        Dim addr = Ctl(d, "TextBox_Proxy_Addr")
        log.Add(addr.Enabled & "," & Ctl(d, "CheckBoxX_ProxyDomain").Enabled)
        Ctl(d, "CheckBox_intopt").Checked = False
        log.Add(addr.Enabled & "," & Ctl(d, "CheckBoxX_ProxyDomain").Enabled)
        Ctl(d, "Button1").PerformClick()
        log.Add(d.DialogResult.ToString())
        addr.Text = "http://127.0.0.1"
        Ctl(d, "TextBox_Proxy_Port").Text = "3128"
        Ctl(d, "TabControl1").SelectedTabIndex = 2
        For Each name In {"ColorPickerButton_Line", "ColorPickerButton_Rect_BackColor", "ColorPickerButton_Line"}
            Ctl(d, name).PerformClick()
            log.Add(Ctl(d, name).SubItems.Count & "," & Ctl(d, name).SubItems(10).Text)
        Next
        Ctl(d, "ColorPickerButton_Line").SubItems(10).RaiseClick()
        log.Add(Ctl(d, "ColorPickerButton_Line").SelectedColor.IsEmpty.ToString())
        Ctl(d, "Button1").PerformClick()
    End Sub

End Class
