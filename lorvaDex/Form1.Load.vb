Imports Microsoft.Win32
Imports System.IO
Imports System.Threading
Imports System.Reflection
Imports System.Net
Imports System.Net.Sockets
Imports System.Net.NetworkInformation
Imports O2S.Components.PDFView4NET.Annotations
Imports DevComponents.DotNetBar.Metro

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Runs the whole startup sequence in a fixed order: single-instance checks, global paths and
    ''' locale, disabling document-dependent commands, OEM branding and splash, per-user registry
    ''' settings, parsing of the config file named on the command line, optional UPnP discovery and
    ''' HTTP auto-configuration, then UI adjustments keyed on viewer type. Later blocks read globals
    ''' written by earlier ones (g_OEMVender, vnc_server, autoconfig, g_viewertype, g_opencourse),
    ''' so moving a block changes behaviour. Each early exit calls Application.Exit and then
    ''' returns.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim s_OS As OperatingSystem = System.Environment.OSVersion
        ' Only on Windows NT 5.0 (Major 5, Minor 0) is a process-name count used as an extra guard
        ' against a second instance. On that version a duplicate quits here before the mutex is
        ' touched. Every other version relies only on the named mutex below.
        If (s_OS.Platform = PlatformID.Win32NT) AndAlso ((s_OS.Version.Major = 5) And (s_OS.Version.Minor = 0)) Then
            ' GetProcessesByName includes the current process, so a length above 1 means at least
            ' one other process with the same executable name is already running.
            If (Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1) Then
                Application.Exit()
                Exit Sub
            End If
        End If

        Try
            ' The "Global\" prefix places the mutex in the machine-wide namespace, so the
            ' single-instance check spans all logon sessions rather than only the current one. It
            ' is created unowned (False), and ownership is claimed by the WaitOne test below.
            mutexObject = New Mutex(False, "Global\lorvaDex")
        Catch ex As System.ApplicationException
            MessageBox.Show(My.Resources.MSG_MUTEX_ERROR, oTitle)
            Application.Exit()
            Exit Sub
        End Try

        ' WaitOne with a zero timeout tests the mutex and takes ownership without blocking. False
        ' means another process already owns it, so this instance reports the error and quits
        ' before any UI state is built.
        If mutexObject.WaitOne(0, False) = False Then
            MessageBox.Show(My.Resources.MSG_MUTEX_ERROR, oTitle)
            Application.Exit()
            Exit Sub
        End If

        ' temp_path and g_currentPath are process-wide globals captured once here and read by code
        ' outside this handler.
        temp_path = System.IO.Path.GetTempPath()

        g_Locale = getLocale()

        ' This is the working directory, not the executable's directory. The OEM resource DLL
        ' below is loaded relative to it, and so is the default relative config name
        ' "lorvaDex.cfg", so both depend on where the process was started from.
        g_currentPath = System.IO.Directory.GetCurrentDirectory()

        Dim g As Graphics = Me.CreateGraphics()
        Dim dpiX As Single = g.DpiX
        ' dpifactor is the ratio of the screen's horizontal DPI to the 96 DPI baseline. For
        ' example, 144 DPI gives 144 / 96 = 1.5, which scales the splash to 150% and selects the
        ' high-DPI splash image in the OEM branch.
        Dim dpifactor As Single = dpiX / 96

        ' Document-dependent commands start disabled. The four recent-file slots are also blanked,
        ' so only entries restored from the registry further down get a caption and become enabled
        ' again.
        ButtonItem_Minutes.Enabled = False
        ButtonItem_QuickSave.Enabled = False
        ButtonItem_QuickSaveAll.Enabled = False
        ButtonItem_Save.Enabled = False
        ButtonItem_Reset.Enabled = False
        ButtonItem_Close.Enabled = False
        ButtonItem_Print.Enabled = False
        ButtonItem_Preview.Enabled = False
        ButtonItem_Share.Enabled = False
        ButtonItem_AddDoc.Enabled = False
        ButtonItem_File1.Enabled = False
        ButtonItem_File1.Text = ""
        ButtonItem_File2.Enabled = False
        ButtonItem_File2.Text = ""
        ButtonItem_File3.Enabled = False
        ButtonItem_File3.Text = ""
        ButtonItem_File4.Enabled = False
        ButtonItem_File4.Text = ""

        ' The comment, page, search and show bars on both ribbon tab sets start disabled, like the
        ' file commands above.
        RibbonBar_Comment.Enabled = False
        RibbonBar_Page.Enabled = False
        RibbonBar_Search.Enabled = False
        RibbonBar_Show.Enabled = False
        RibbonBar_Comment2.Enabled = False
        RibbonBar_Search2.Enabled = False
        RibbonBar_Page2.Enabled = False
        RibbonBar_Show2.Enabled = False

        ButtonItem_Left.Enabled = False
        ButtonItem_Right.Enabled = False
        ButtonItem_Layout1.Enabled = False
        ButtonItem_Layout2.Enabled = False

        ' The Admin and Service tabs start hidden. Admin is shown again only when the config file
        ' sets viewer_admin=1. Service is shown only when an on-demand print URL or a voice
        ' meeting URL is configured.
        RibbonTabItem_Admin.Visible = False
        RibbonTabItem_Service.Visible = False

        ComboBoxItem_VLabView.SelectedIndex = 2

        TextBoxItem_currpage.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        ' Built-in default annotation colours. When the per-user key exists, the Color_* registry
        ' values replace them further down.
        ColorPicker_Text.SelectedColor = System.Drawing.Color.Black
        ColorPicker_Line.SelectedColor = System.Drawing.Color.Red
        ColorPicker_BoxLine.SelectedColor = System.Drawing.Color.Red
        ColorPicker_BackColor.SelectedColor = System.Drawing.Color.Yellow

        setLocale()

        'option bar setting
        ButtonItem_custom1.Image = My.Resources.custom_stamp1x_sz
        ButtonItem_custom1.ImageSmall = My.Resources.custom_stamp1x_sz
        ButtonItem_custom2.Image = My.Resources.custom_stamp2_sz
        ButtonItem_custom2.ImageSmall = My.Resources.custom_stamp2_sz
        ButtonItem_custom3.Image = My.Resources.custom_stamp3_sz
        ButtonItem_custom3.ImageSmall = My.Resources.custom_stamp3_sz
        ButtonItem_Stamp_List.Image = ButtonItem_custom1.Image
        ' The stamp list button carries its current stamp icon in Tag as a PDFStampAnnotationIcon
        ' value, paired with the first custom stamp image set above.
        ButtonItem_Stamp_List.Tag = CType(14, PDFStampAnnotationIcon)
        ButtonItem_Stamp_List.ImageSmall = ButtonItem_custom1.ImageSmall
        ButtonItem_ViewTab.Checked = True
        ButtonItem_ViewTab2.Checked = True
        TextBoxItem_currpage.TextBox.TextAlign = HorizontalAlignment.Center

        'For office 2007 theme
        Office2007StartButton1.Image = My.Resources.Resources.flock01_24

        'Access the MdiClient control and set the BackColor to system default
        For Each ctl As Object In Me.Controls
            ' The MDI client area is itself a child control of the form, so it is found by type
            ' and given the form's back colour. Only the first match is changed.
            If TypeOf ctl Is MdiClient Then
                CType(ctl, MdiClient).BackColor = Me.BackColor
                Exit For
            End If
        Next
        ' Each of the three virtual-lab start/stop pairs starts in the stopped state: Start
        ' enabled, Stop disabled. The lab bars themselves start hidden.
        RibbonBar_VLab1.Visible = False
        RibbonBar_VLab2.Visible = False
        RibbonBar_VLab3.Visible = False
        ButtonItem_LabStart1.Enabled = True
        ButtonItem_LabStop1.Enabled = False
        ButtonItem_LabStart2.Enabled = True
        ButtonItem_LabStop2.Enabled = False
        ButtonItem_LabStart3.Enabled = True
        ButtonItem_LabStop3.Enabled = False

        ButtonItem_OABoard.Visible = False

        ' The Lab and Paint tabs start hidden. The Entry tab is then selected as the initially
        ' shown ribbon tab.
        RibbonTabItem_Lab.Visible = False

        RibbonTabItem_Paint.Visible = False
        RibbonTabItem_Admin.Visible = False

        RibbonTabItem_Entry.Select()

        '(\O_<) <ipaddress
        Dim ipadress As IPAddress

        ' The loop keeps overwriting my_ipaddr, so the result is the last address in the host's
        ' list that is not IPv6 link-local. It can be IPv4 or IPv6 depending on list order. If
        ' every address is link-local, my_ipaddr keeps whatever it held before.
        For Each ipadress In Dns.GetHostEntry(Dns.GetHostName).AddressList
            If ipadress.IsIPv6LinkLocal = False Then my_ipaddr = ipadress.ToString
        Next


        ' g_serverversion stays 1 unless the auto-configuration response supplies a "version"
        ' item. While it is 1, the user-list button is hidden near the end of this handler.
        ' Edition and OEM vendor default to empty strings and stay empty when the machine-wide key
        ' below is absent.
        g_serverversion = 1
        g_username = Environment.UserName
        g_iesUserName = g_username
        g_edition = ""
        g_OEMVender = ""

        Dim reglocal1 As RegistryKey
        ' The machine-wide key is opened read-only. Missing Edition or OEM values fall back to "".
        ' The OEM value drives the branding branch and the UPnP name prefix. Edition "meeting"
        ' selects the Meeting viewer type if auto-configuration fails.
        reglocal1 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\PririLix Co.,Ltd.\telnoNor Viewer", False)
        If Not reglocal1 Is Nothing Then
            g_edition = CType(reglocal1.GetValue("Edition", ""), String)
            g_OEMVender = CType(reglocal1.GetValue("OEM", ""), String)
            reglocal1.Close()
        End If


        'Disply the splash screen.
        Dim reg1 As RegistryKey
        ' The per-user settings key is opened read-only. The same reg1 handle serves the splash
        ' image here and the large settings block further down, where it is closed. When the key
        ' does not exist, reg1 is Nothing and hard-coded defaults are applied instead.
        reg1 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\System Technology i\telnoNor Viewer", False)

        Dim splash As New SplashScreen1
        ' The splash is scaled by dpifactor, and the Single product is converted back to an
        ' integer size. For example, a width of 400 at 120 DPI (factor 1.25) becomes 500.
        splash.Width = splash.Width * dpifactor
        splash.Height = splash.Height * dpifactor

        If Not reg1 Is Nothing Then
            splashImage_reg = CType(reg1.GetValue("splashImage", ""), String)
            ' A custom splash image is used only when the stored path is non-empty and the file
            ' exists. File.Exists returns False for an empty string, so evaluating both sides of
            ' And here does not throw.
            If splashImage_reg <> "" And File.Exists(splashImage_reg) Then
                splash.MainLayoutPanel.BackgroundImage = Image.FromFile(splashImage_reg)
            End If
        End If

        '(\O_<) for @meeting.,
        '=====================================================================
        'setForm Title
        oTitle = My.Resources.TITLE

        'setFormIcon

        If (g_OEMVender = "ALTANOR") Or (g_OEMVender = "@meeting") Then
            ' For the two OEM vendor values, branding comes from a separate assembly loaded by
            ' reflection: the title, a DPI-dependent splash image, the logo, the viewer logo, the
            ' window and tray icon, and an optional base colour. Any failure (missing DLL, type or
            ' method, or a wrong return type) jumps to the catch. Whatever was applied before that
            ' point stays, and the remaining steps are skipped.
            Try
                Dim myAssembly As Assembly
                Dim instance As Object
                Dim returnMethod As MethodInfo
                Dim argObjs() As Object

                ' Assembly.CreateInstance returns Nothing when the type name is not found. The
                ' following instance.GetType() call then throws, and control lands in the catch
                ' below.
                myAssembly = Assembly.LoadFrom(g_currentPath & "\lorvaDexResource.dll")
                instance = myAssembly.CreateInstance("lorvaDexResource.lorvaDexResource")

                ' getText is resolved once here and reused for the BASECOLOR lookup further down.
                returnMethod = instance.GetType().GetMethod("getText")
                ' Each reflective call takes a one-element argument array holding the resource
                ' key. ReDim recreates the array before every invocation.
                ReDim argObjs(0)
                argObjs(0) = "TITLE"
                oTitle = CType(returnMethod.Invoke(instance, argObjs), String)

                ' Only an exact factor of 1.5 (144 DPI) picks the "_15" splash image. Every other
                ' DPI, for example 1.25 at 120 DPI or 2.0 at 192 DPI, gets the standard image.
                If dpifactor = 1.5 Then
                    ReDim argObjs(0)
                    argObjs(0) = "image_splash_15"
                    Dim returnMethod_splash As MethodInfo
                    returnMethod_splash = instance.GetType().GetMethod("getImage")
                    splash.MainLayoutPanel.BackgroundImage = CType(returnMethod_splash.Invoke(instance, argObjs), Bitmap)
                Else
                    ReDim argObjs(0)
                    argObjs(0) = "image_splash"
                    Dim returnMethod_splash As MethodInfo
                    returnMethod_splash = instance.GetType().GetMethod("getImage")
                    splash.MainLayoutPanel.BackgroundImage = CType(returnMethod_splash.Invoke(instance, argObjs), Bitmap)
                End If

                ReDim argObjs(0)
                argObjs(0) = "telnoNorLogo"
                Dim returnMethod_splash1 As MethodInfo
                returnMethod_splash1 = instance.GetType().GetMethod("getImage")
                ' The same "telnoNorLogo" key is fetched for both the normal and the disabled
                ' image of the logo button.
                ButtonItem_Logo.Image = CType(returnMethod_splash1.Invoke(instance, argObjs), Bitmap)
                ButtonItem_Logo.DisabledImage = CType(returnMethod_splash1.Invoke(instance, argObjs), Bitmap)

                ReDim argObjs(0)
                argObjs(0) = "viewerlogo"
                Dim returnMethod_splash2 As MethodInfo
                returnMethod_splash2 = instance.GetType().GetMethod("getImage")
                viewerlogo = CType(returnMethod_splash2.Invoke(instance, argObjs), Bitmap)


                Dim returnMethod_icon As MethodInfo
                ReDim argObjs(0)
                argObjs(0) = "atmeeting"
                returnMethod_icon = instance.GetType().GetMethod("getIcon")
                ' The window icon comes from the resource assembly, and the tray icon is set to
                ' that same Icon object.
                Me.Icon = CType(returnMethod_icon.Invoke(instance, argObjs), Icon)
                NotifyIcon1.Icon = Me.Icon

                ReDim argObjs(0)
                argObjs(0) = "BASECOLOR"
                Dim basecolor As String
                basecolor = CType(returnMethod.Invoke(instance, argObjs), String)
                ' An empty BASECOLOR leaves the style manager's current colours untouched.
                ' Otherwise the HTML-style colour string, for example "#2B579A", becomes the base
                ' colour, with white as the canvas colour.
                If basecolor <> "" Then
                    StyleManager1.MetroColorParameters = New ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, ColorTranslator.FromHtml(basecolor))
                End If

            Catch ex As Exception
                ' Branding errors are only reported. Startup continues with defaults for whatever
                ' was not yet applied.
                MsgBox("Err:" & ex.Message)
            End Try
        End If

        If g_OEMVender = "@meeting" Then
            ' This help file path is resolved against the application base directory, unlike the
            ' resource DLL, which is resolved against the current working directory.
            Me.HelpProvider1.HelpNamespace = AppDomain.CurrentDomain.BaseDirectory & "@meetingpoint.chm"
        End If

        Me.Text = oTitle
        ' The splash is shown, and then the UI thread sleeps for a fixed second, so nothing else
        ' runs or repaints during that time. The splash is then closed and disposed, and the main
        ' form is brought to the foreground.
        splash.Show()

        'splash time duration
        System.Threading.Thread.Sleep(1000)
        splash.Close()
        splash.Dispose()
        Me.Activate()
        SetForegroundWindow(Me.Handle)

        'registry read
        g_group = ""
        If Not reg1 Is Nothing Then
            ' A WindowState of 0 restores the saved bounds; any other value maximizes. In this
            ' late-bound comparison a missing WindowState compares equal to 0, and missing bounds
            ' convert to 0. The minimum-height and on-screen clamps below then correct them.
            ' g_windowState records which case applied, for the second-monitor placement later.
            If reg1.GetValue("WindowState") = 0 Then 'normal
                Me.Left = CType(reg1.GetValue("Left"), Integer)
                Me.Top = CType(reg1.GetValue("Top"), Integer)
                Me.Width = CType(reg1.GetValue("Width"), Integer)
                Me.Height = CType(reg1.GetValue("Height"), Integer)
                g_windowState = 0
            Else
                Me.WindowState = FormWindowState.Maximized
                g_windowState = 1
            End If

            ' The window is given a minimum height of 600.
            If Me.Height < 600 Then Me.Height = 600
            If Me.Width < 943 Then Me.Width = 934

            Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height
            If Me.Top + Me.Height > y Then Me.Top = y - Me.Height

            'x
            Dim x As Integer = Screen.PrimaryScreen.WorkingArea.Width
            ' Saved bounds are forced inside the primary screen's working area only. For example,
            ' with a 1040-pixel working height, a 700-pixel-high window at Top 500 overflows (1200
            ' > 1040) and moves to Top 340. A window saved on a monitor to the right of the
            ' primary is pulled back the same way.
            If Me.Left + Me.Width > x Then Me.Left = x - Me.Width
            ' These checks run after the overflow shifts, so a window larger than the working area
            ' ends up pinned at the top-left corner rather than off-screen.
            If Me.Top < 0 Then Me.Top = 0
            If Me.Left < 0 Then Me.Left = 0

            ' Tag keeps the raw registry string, or Nothing when the value is missing. Text shows
            ' only the file name after removing the "&1 " marker, for example "&1 C:\docs\a.pdf"
            ' becomes "a.pdf". A missing value compares equal to "" here, so Text stays empty.
            ButtonItem_File1.Tag = reg1.GetValue("FileList1")
            If reg1.GetValue("FileList1") <> "" Then
                ButtonItem_File1.Text = System.IO.Path.GetFileName(CType(reg1.GetValue("FileList1"), String).Replace("&1 ", ""))
            End If

            ButtonItem_File2.Tag = reg1.GetValue("FileList2")
            If reg1.GetValue("FileList2") <> "" Then
                ButtonItem_File2.Text = System.IO.Path.GetFileName(CType(reg1.GetValue("FileList2"), String).Replace("&2 ", ""))
            End If

            ButtonItem_File3.Tag = reg1.GetValue("FileList3")
            If reg1.GetValue("FileList3") <> "" Then
                ButtonItem_File3.Text = System.IO.Path.GetFileName(CType(reg1.GetValue("FileList3"), String).Replace("&3 ", ""))
            End If

            ButtonItem_File4.Tag = reg1.GetValue("FileList4")
            If reg1.GetValue("FileList4") <> "" Then
                ButtonItem_File4.Text = System.IO.Path.GetFileName(CType(reg1.GetValue("FileList4"), String).Replace("&4 ", ""))
            End If

            ' Only slots that received a file name are re-enabled. The rest stay disabled from the
            ' initial blanking.
            If ButtonItem_File1.Text <> "" Then ButtonItem_File1.Enabled = True
            If ButtonItem_File2.Text <> "" Then ButtonItem_File2.Enabled = True
            If ButtonItem_File3.Text <> "" Then ButtonItem_File3.Enabled = True
            If ButtonItem_File4.Text <> "" Then ButtonItem_File4.Enabled = True


            ' autoconfig defaults to True when the value is absent, but it is forced off when no
            ' config_server URL is stored. The command-line config file and UPnP discovery below
            ' can still switch it on.
            autoconfig = CType(reg1.GetValue("autoconfig", True), Boolean)
            configserver_url = CType(reg1.GetValue("config_server", ""), String)
            If configserver_url = "" Then
                autoconfig = False
            End If


            g_windows_auth = CType(reg1.GetValue("windows_auth", False), Boolean)
            g_windows_domain = CType(reg1.GetValue("windows_domain", ""), String)


            g_group = CType(reg1.GetValue("group", ""), String)

            g_ekitpath = CType(reg1.GetValue("eKitPath", ""), String)
            g_savepath = CType(reg1.GetValue("savePath", ""), String)

            ' autoPath "1" replaces eKitPath with the temp directory regardless of the stored
            ' path. If eKitPath ends up empty, the options dialog is opened near the end of this
            ' handler.
            If reg1.GetValue("autoPath", "0") = "1" Then
                g_ekitpath = System.IO.Path.GetTempPath()
            End If

            ' The capture key string is matched exactly against "Ctrl+Alt+Space" and "ALT+F12"
            ' when hotkeys are registered below. The default "1" matches neither, so by default no
            ' hotkey is registered.
            g_screencapturekey = CType(reg1.GetValue("ScreenCaptureKey", "1"), String)
            g_screencapturepath = CType(reg1.GetValue("ScreenCapturePath", System.IO.Path.GetTempPath()), String)
            g_screencapturemode = CType(reg1.GetValue("ScreenCaptureMode", "1"), String)
            ' The capture path is normalised to end with a separator, so "C:\cap" becomes
            ' "C:\cap\" and a path already ending in "\" is left as is.
            If Mid(g_screencapturepath, g_screencapturepath.Length, 1) <> IO.Path.DirectorySeparatorChar Then g_screencapturepath = g_screencapturepath & IO.Path.DirectorySeparatorChar


            ' These flags are stored as the strings "1"/"0" and default to "1". Any stored value
            ' other than "1", including "true", turns the flag off.
            If reg1.GetValue("SaveServerSync", "1") = "1" Then
                g_Save_ServerSync = True
            Else
                g_Save_ServerSync = False
            End If

            If reg1.GetValue("OpenServerSync", "1") = "1" Then
                g_Open_ServerSync = True
            Else
                g_Open_ServerSync = False
            End If

            If reg1.GetValue("SyncScroll", "1") = "1" Then
                g_SyncScroll = True
            Else
                g_SyncScroll = False
            End If

            If reg1.GetValue("BackToWindowsStart", "1") = "1" Then
                g_BackToWindowsStart = True
            Else
                g_BackToWindowsStart = False
            End If

            g_cdPath = CType(reg1.GetValue("CDPath", ""), String)

            ' NewPDFasSave "1" sets g_NewPDFasSave only if g_opencourse is not True at this
            ' moment. Any other value clears it.
            If reg1.GetValue("NewPDFasSave", "0") = "1" Then
                If g_opencourse = True Then
                    g_NewPDFasSave = False
                Else
                    g_NewPDFasSave = True
                End If
            Else
                g_NewPDFasSave = False
            End If

            If reg1.GetValue("RSSShow", "1") = "1" Then
                g_rssshow = True
            Else
                g_rssshow = False
            End If

            ' Print settings: PrintMode is an integer defaulting to 0, the font name defaults to a
            ' resource string, and the font size is kept as a string, default "10".
            g_printMode = CType(reg1.GetValue("PrintMode", 0), Integer)
            g_printFontName = CType(reg1.GetValue("PrintFontName", My.Resources.PRINT_FONT), String)
            g_printFontSize = CType(reg1.GetValue("PrintFontSize", "10"), String)

            CheckBoxItem_ToolTips.Checked = CType(reg1.GetValue("ToolTips", False), Boolean)

            g_ShowComment = CType(reg1.GetValue("ShowComment", True), Boolean)
            g_nonename = CType(reg1.GetValue("nonename", False), Boolean)

            ' server_URL_reg is only stored here. It becomes server_URL when the config file
            ' contains server_url=#option#.
            server_URL_reg = CType(reg1.GetValue("server_URL", ""), String)

            g_ProxySetting = CType(reg1.GetValue("ProxySetting", True), Boolean)
            g_ProxyAddr = CType(reg1.GetValue("ProxyAddr", ""), String)
            g_ProxyPort = CType(reg1.GetValue("ProxyPort", ""), String)
            g_ProxyUser = CType(reg1.GetValue("ProxyUser", ""), String)
            ' The proxy password is stored Base64-encoded and decoded once here. The proxy globals
            ' are all loaded before setProxyServer runs further down.
            g_ProxyPass = DecodeBase64(CType(reg1.GetValue("ProxyPass", ""), String))
            g_ProxyDomman = CType(reg1.GetValue("ProxyDomain", False), Boolean)

            ' A stored logo path replaces the logo image. This block runs after the OEM branch, so
            ' a registry logo wins over the resource-assembly logo.
            logoImage_reg = CType(reg1.GetValue("logoImage", ""), String)
            If logoImage_reg <> "" And File.Exists(logoImage_reg) Then
                ButtonItem_Logo.Image = System.Drawing.Image.FromFile(logoImage_reg)
                ButtonItem_Logo.DisabledImage = System.Drawing.Image.FromFile(logoImage_reg)
            End If

            g_selecttrCorp = CType(reg1.GetValue("SelectTrCorp", True), Boolean)
            g_selecttrMode = CType(reg1.GetValue("SelectTrMode", 0), Integer)
            g_PaintPath = CType(reg1.GetValue("PaintPath", "MSPAINT.EXE"), String)

            g_AutoSave_Interval = CType(reg1.GetValue("AutoSave_Interval", 5), Integer)

            g_thumbnail = CType(reg1.GetValue("Thumbnail", False), Boolean)
            g_httptunnel = CType(reg1.GetValue("HTTPTunnel", False), Boolean)
            g_saveConfirm = CType(reg1.GetValue("SaveConfirm", True), Boolean)

            g_CustCourseOnly = CType(reg1.GetValue("CustCourseOnly", False), Boolean)

            ' Colours are stored as six hex digits without "#". The prefix is added for
            ' ColorTranslator.FromHtml, so "FF0000" becomes red. An empty value keeps the picker
            ' default set at the start of the handler.
            Dim clr1 As String = CType(reg1.GetValue("Color_Text", "000000"), String)
            If clr1 <> "" Then
                ColorPicker_Text.SelectedColor = ColorTranslator.FromHtml("#" & clr1)
            End If
            Dim clr2 As String = CType(reg1.GetValue("Color_Line", "FF0000"), String)
            If clr2 <> "" Then
                ColorPicker_Line.SelectedColor = ColorTranslator.FromHtml("#" & clr2)
            End If
            Dim clr3 As String = CType(reg1.GetValue("Color_BoxLine", "FF0000"), String)
            If clr3 <> "" Then
                ColorPicker_BoxLine.SelectedColor = ColorTranslator.FromHtml("#" & clr3)
            End If
            Dim clr4 As String = CType(reg1.GetValue("Color_Back", "FFFF00"), String)
            If clr4 <> "" Then
                ColorPicker_BackColor.SelectedColor = ColorTranslator.FromHtml("#" & clr4)
            End If

            ' The tunnel port is kept as a string, default "5800".
            g_tunnelport = CType(reg1.GetValue("HTTPTunnelPort", "5800"), String)

            g_vlabpass = CType(reg1.GetValue("VLabPass", "oracle"), String)

            g_ShowComment = CType(reg1.GetValue("ShowComment", True), Boolean)

            ' Default colours and widths for the annotation tools. The toolbar icons drawn after
            ' this If block are coloured from these values. Widths are stored as Single and
            ' colours as hex strings.
            g_Default_Line_Color = CType(reg1.GetValue("Default_Line_Color", "FF0000"), String)
            g_Default_Line_Width = CType(reg1.GetValue("Default_Line_Width", 1), Single)
            g_Default_UnderLine_Color = CType(reg1.GetValue("Default_UnderLine_Color", "FF0000"), String)
            g_Default_StrikeOut_Color = CType(reg1.GetValue("Default_StrikeOut_Color", "FF0000"), String)
            g_Default_FreeLine_Color = CType(reg1.GetValue("Default_FreeLine_Color", "FF0000"), String)
            g_Default_FreeLine_Width = CType(reg1.GetValue("Default_FreeLine_Width", 1), Single)
            g_Default_Rectangle_Color = CType(reg1.GetValue("Default_Rectangle_Color", "FF0000"), String)
            g_Default_Rectangle_BackColor = CType(reg1.GetValue("Default_Rectangle_BackColor", "-1"), String)
            g_Default_Rectangle_Width = CType(reg1.GetValue("Default_Rectangle_Width", 1), Single)
            g_Default_Ellipse_Color = CType(reg1.GetValue("Default_Ellipse_Color", "FF0000"), String)
            g_Default_Ellipse_BackColor = CType(reg1.GetValue("Default_Ellipse_BackColor", "-1"), String)
            g_Default_Ellipse_Width = CType(reg1.GetValue("Default_Ellipse_Width", 1), Single)
            g_Default_Highlight_Color = CType(reg1.GetValue("Default_Highlight_Color", "F2FB03"), String)
            g_request_timeout = CType(reg1.GetValue("RequestTimeout", 60), Integer)
            g_broadcast = CType(reg1.GetValue("Broadcast_Message", True), Boolean)
            ComboBoxItem_AdminDisplay.SelectedIndex = CType(reg1.GetValue("Admin_Display", 0), Integer)

            ' g_instructor later stops auto-configuration from switching sync, sync-only and quiz
            ' off, and it forces sync on.
            g_debug = CType(reg1.GetValue("debug", False), Boolean)
            g_oaboard = CType(reg1.GetValue("oaboard", False), Boolean)
            g_instructor = CType(reg1.GetValue("instructor", False), Boolean)

            g_socket_packet_compress = CType(reg1.GetValue("socket_packet_compress", True), Boolean)
            g_socket_packet_size = CType(reg1.GetValue("socket_packet_size", 1024), Integer)
            g_socket_packet_delay = CType(reg1.GetValue("socket_packet_delay", 300), Integer)

            ' When this address is non-empty, the UDP sockets created further down bind to that
            ' local address instead of all interfaces.
            g_VNCServer_IPAddress = CType(reg1.GetValue("VNCServer_IP", ""), String)

            ' With rec on, recfile is opened for writing (created or truncated) further down.
            g_rec = CType(reg1.GetValue("rec", False), Boolean)
            g_recfile = CType(reg1.GetValue("recfile", ""), String)

            g_recaction = CType(reg1.GetValue("recaction", False), Boolean)

            g_voicemeeting_url = CType(reg1.GetValue("voicemeeting_url", ""), String)
            g_VNCServer_Internal = CType(reg1.GetValue("VNCServer_Internal", True), Boolean)

            ' The read-only handle is closed here. reg1 is reused later only when a UPnP server
            ' choice is saved with CreateSubKey.
            reg1.Close()

            TextBoxItem_Group.Text = g_group

        Else
            'Not setting for desktop viewer
            g_ShowComment = True
            ' Without a per-user key, the globals used later get the same defaults the registry
            ' reads would have produced. Settings not listed here, such as eKitPath, autoconfig
            ' and the screen capture key, keep whatever values they held before.
            g_thumbnail = False
            g_BackToWindowsStart = True

            g_Default_Line_Color = "FF0000"
            g_Default_Line_Width = 1
            g_Default_UnderLine_Color = "FF0000"
            g_Default_StrikeOut_Color = "FF0000"
            g_Default_FreeLine_Color = "FF0000"
            g_Default_FreeLine_Width = 1
            g_Default_Rectangle_Color = "FF0000"
            g_Default_Rectangle_BackColor = "-1"
            g_Default_Rectangle_Width = 1
            g_Default_Ellipse_Color = "FF0000"
            g_Default_Ellipse_BackColor = "-1"
            g_Default_Ellipse_Width = 1
            g_Default_Highlight_Color = "F2FB03"
            ComboBoxItem_AdminDisplay.SelectedIndex = 0
            g_socket_packet_compress = True
            g_socket_packet_size = 1024
            g_socket_packet_delay = 300

            g_AutoSave_Interval = 5

            g_rec = False
            g_recaction = False

        End If

        'set stamp type in option
        If g_recaction = True Then
            ' The record-action button is visible only when recaction was enabled in the registry.
            ButtonItem_recaction.Visible = True
        Else
            ButtonItem_recaction.Visible = False
        End If

        ' drawscale is fixed at 1, so the tool icons are drawn at the same size regardless of
        ' dpifactor.
        Dim drawscale As Single = 1

        ' Tool icons are drawn in the default colours loaded above. ImageFixedSize pins each to
        ' 18x18 pixels. The duplicate buttons on the second tab set receive identical icons.
        ButtonItem_HieghLight.Image = createIconHieghLight(ColorTranslator.FromHtml("#" & g_Default_Highlight_Color), drawscale)
        ButtonItem_HieghLight.ImageFixedSize = New Size(18, 18)
        ButtonItem_HieghLight2.Image = createIconHieghLight(ColorTranslator.FromHtml("#" & g_Default_Highlight_Color), drawscale)
        ButtonItem_HieghLight2.ImageFixedSize = New Size(18, 18)
        ButtonItem_Rectangle.Image = createIconRectangle(ColorTranslator.FromHtml("#" & g_Default_Rectangle_Color), drawscale)
        ButtonItem_Rectangle.ImageFixedSize = New Size(18, 18)
        ButtonItem_Rectangle2.Image = createIconRectangle(ColorTranslator.FromHtml("#" & g_Default_Rectangle_Color), drawscale)
        ButtonItem_Rectangle2.ImageFixedSize = New Size(18, 18)
        ButtonItem_Ellipse.Image = createIconEllipse(ColorTranslator.FromHtml("#" & g_Default_Ellipse_Color), drawscale)
        ButtonItem_Ellipse.ImageFixedSize = New Size(18, 18)
        ButtonItem_Ellipse2.Image = createIconEllipse(ColorTranslator.FromHtml("#" & g_Default_Ellipse_Color), drawscale)
        ButtonItem_Ellipse2.ImageFixedSize = New Size(18, 18)

        ButtonItem_Line.Image = createIconLine(ColorTranslator.FromHtml("#" & g_Default_Line_Color), drawscale)
        ButtonItem_Line.ImageFixedSize = New Size(18, 18)
        ButtonItem_ArrowLine.Image = createIconArrowLine(ColorTranslator.FromHtml("#" & g_Default_Line_Color), drawscale)
        ButtonItem_ArrowLine.ImageFixedSize = New Size(18, 18)
        ButtonItem_ArrowLine2.Image = createIconArrowLine(ColorTranslator.FromHtml("#" & g_Default_Line_Color), drawscale)
        ButtonItem_ArrowLine2.ImageFixedSize = New Size(18, 18)

        'check number of monitor
        If Screen.AllScreens.Length < 2 Then ComboBoxItem_AdminDisplay.Items.Remove(ComboItem17)

        'trace debug
        If g_debug = True Then
            ' In debug mode, a log file name is set on the default trace listener, so Trace
            ' output, including the UPnP URLs written below, is also appended to that file.
            Dim listener As System.Diagnostics.DefaultTraceListener
            listener = Trace.Listeners("Default")
            listener.LogFileName = "C:\temp\istudview_log.txt"
        End If


        'if g_rec then open file as binary stream
        If g_rec = True Then
            ' FileMode.Create truncates any existing recording. The stream stays open in
            ' g_recwriter after this handler returns.
            g_recwriter = New FileStream(g_recfile, FileMode.Create, FileAccess.Write)
        End If


        ' fileList holds key=value lines. Its 1001 slots are filled only by the .txt path; the
        ' .cfg path replaces the whole array with the Split result. The parsing loop stops at the
        ' first Nothing slot, so unused slots end the iteration.
        Dim fileList(1000) As String
        'figure out the name of the config
        Dim parm As String
        ' The default config name is relative to the current directory. Any command-line argument
        ' containing ".cfg" or ".txt" at an index above 0 replaces it, and the last matching
        ' argument wins. For example, "room.cfg" matches, but a bare ".cfg" does not.
        Dim parmfile As String = "lorvaDex.cfg"

        Dim argsList() As String
        argsList = System.Environment.GetCommandLineArgs

        For Each parm In argsList
            If parm.IndexOf(".cfg") > 0 Then parmfile = parm
            If parm.IndexOf(".txt") > 0 Then parmfile = parm
        Next

        'If cfg file is found then read all line and assign to fileList(*)
        If parmfile.IndexOf(".cfg") > 0 Then
            ' The .cfg path: the whole file is read with the system default encoding and decrypted
            ' with DecryptString. LF characters are then removed and the text is split on CR. For
            ' example, "a=1" CR LF "b=2" becomes "a=1" CR "b=2", which yields the two lines "a=1"
            ' and "b=2".
            Dim file2 As StreamReader
            Dim inputString2 As String
            Dim outputString2 As String
            file2 = New StreamReader(parmfile, System.Text.Encoding.Default)
            inputString2 = file2.ReadToEnd()
            file2.Close()
            outputString2 = DecryptString(inputString2, "23iStudy45")
            'for windows type newline character
            outputString2 = outputString2.Replace(vbLf, "")
            fileList = outputString2.Split(vbCr)
        End If

        If parmfile.IndexOf(".txt") > 0 Then
            Dim num As Integer = 0
            Dim MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(parmfile, System.Text.Encoding.Default)

            MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")
            Dim currentRow As String()

            While Not MyReader.EndOfData
                currentRow = MyReader.ReadFields()
                fileList(num) = currentRow(0) & "=" & currentRow(1)
                num += 1
            End While
            MyReader.Close()
        End If

        ' Defaults applied before parsing: server type 0, cache on, no local PDF path, and no
        ' cache server. Both the config lines and auto-configuration can override them.
        g_servertype = 0
        g_cashe = True
        g_localpdf = ""
        cashserver = False

        Dim conftoken As String, token As String
        ' i_room defaults to 1, so only room_info1 is recognised unless a room_count line appears
        ' earlier in the file. Line order matters, because room_count takes effect only from the
        ' point the loop reaches it.
        Dim i_room As Integer = 1

        ' Keys are matched by prefix in this fixed order, and the value is everything after the
        ' first "=". Lines matching no key fall through to the room_info search.
        For Each conftoken In fileList
            If conftoken Is Nothing Then
                Exit For
            End If

            ' The value starts at position key length + 1, so "OpenCourse=1" yields "1". Only "1"
            ' turns open course on; any other value turns it off.
            If conftoken.StartsWith("OpenCourse=") Then
                token = Mid(conftoken, "OpenCourse=".Length + 1, conftoken.Length - "OpenCourse=".Length)
                If token = "1" Then
                    g_opencourse = True
                Else
                    g_opencourse = False
                End If

            ElseIf conftoken.StartsWith("server_url=") Then
                ' The literal value "#option#" swaps in the server URL stored in the registry and
                ' sets server_URL_option.
                server_URL = Mid(conftoken, "server_url=".Length + 1, conftoken.Length - "server_url=".Length)
                'if server url = #option#, then read server_URL from registory
                If server_URL = "#option#" Then
                    server_URL = server_URL_reg
                    server_URL_option = True
                End If

            '(\O_<) for auto configover VDS
            ElseIf conftoken.StartsWith("autoconfig=") Then
                ' This key can only switch auto-configuration on. Any value other than "1" leaves
                ' the registry-derived setting as it was.
                token = Mid(conftoken, "autoconfig=".Length + 1, conftoken.Length - "autoconfig=".Length)
                If token = "1" Then autoconfig = True

            ElseIf conftoken.StartsWith("configserver_url=") Then
                ' A config server URL from the file overrides the registry one. A non-empty value
                ' also skips UPnP discovery further down.
                configserver_url = Mid(conftoken, "configserver_url=".Length + 1, conftoken.Length - "configserver_url=".Length)

            ElseIf conftoken.StartsWith("doc_url=") Then
                doc_url = Mid(conftoken, "doc_url=".Length + 1, conftoken.Length - "doc_url=".Length)

            ElseIf conftoken.StartsWith("control_url=") Then
                control_url = Mid(conftoken, "control_url=".Length + 1, conftoken.Length - "control_url=".Length)

            ElseIf conftoken.StartsWith("username=") Then
                userName = Mid(conftoken, "username=".Length + 1, conftoken.Length - "username=".Length)

            ElseIf conftoken.StartsWith("password=") Then
                password = Mid(conftoken, "password=".Length + 1, conftoken.Length - "password=".Length)

            ElseIf conftoken.StartsWith("zippassword=") Then
                zippassword = Mid(conftoken, "zippassword=".Length + 1, conftoken.Length - "zippassword=".Length)

            ElseIf conftoken.StartsWith("regist_server=") Then
                ondemand_server = Mid(conftoken, "regist_server=".Length + 1, conftoken.Length - "regist_server=".Length)

            ElseIf conftoken.StartsWith("enroll_server=") Then
                enroll_server = Mid(conftoken, "enroll_server=".Length + 1, conftoken.Length - "enroll_server=".Length)

            ElseIf conftoken.StartsWith("loginid_remain=") Then
                token = Mid(conftoken, "loginid_remain=".Length + 1, conftoken.Length - "loginid_remain=".Length)
                ' For loginid_remain and green_option, "1" means True and any other value means
                ' False.
                If token = "1" Then g_loginremian = True Else g_loginremian = False

            ElseIf conftoken.StartsWith("green_option=") Then
                token = Mid(conftoken, "green_option=".Length + 1, conftoken.Length - "green_option=".Length)
                If token = "1" Then g_greenoption = True Else g_greenoption = False

            'This is for admin viewer.
            ElseIf conftoken.StartsWith("default_monitor=") Then
                ' Only "1" and "2" change default_monitor; other values leave it unchanged. On a
                ' single-monitor system it is forced back to 1 later.
                token = Mid(conftoken, "default_monitor=".Length + 1, conftoken.Length - "default_monitor=".Length)
                If token = "1" Then default_monitor = 1
                If token = "2" Then default_monitor = 2

            ElseIf conftoken.StartsWith("vnc_connect=") Then
                ' vnc_server drives networking later. The exact value "vnc" enables UPnP
                ' discovery, and any non-empty value selects the admin UDP mode.
                ' Auto-configuration's localmsg=0 can clear it again.
                vnc_server = Mid(conftoken, "vnc_connect=".Length + 1, conftoken.Length - "vnc_connect=".Length)

            ElseIf conftoken.StartsWith("vnc_global=") Then
                vnc_global = Mid(conftoken, "vnc_global=".Length + 1, conftoken.Length - "vnc_global=".Length)

            ElseIf conftoken.StartsWith("vnc_global_port=") Then
                vnc_global_port = Mid(conftoken, "vnc_global_port=".Length + 1, conftoken.Length - "vnc_global_port=".Length)

            ElseIf conftoken.StartsWith("vnc_local_port=") Then
                vnc_local_port = Mid(conftoken, "vnc_local_port=".Length + 1, conftoken.Length - "vnc_local_port=".Length)

            ElseIf conftoken.StartsWith("vnc_pass=") Then
                vnc_password = Mid(conftoken, "vnc_pass=".Length + 1, conftoken.Length - "vnc_pass=".Length)

            ElseIf conftoken.StartsWith("viewer_admin=") Then
                token = Mid(conftoken, "viewer_admin=".Length + 1, conftoken.Length - "viewer_admin=".Length)
                ' viewer_admin can only be switched on here; nothing in this handler sets it back
                ' to False.
                If token = "1" Then viewer_admin = True

            ElseIf conftoken.StartsWith("download_url=") Then
                download_url = Mid(conftoken, "download_url=".Length + 1, conftoken.Length - "download_url=".Length)

            ElseIf conftoken.StartsWith("rss_url=") Then
                rss_url = Mid(conftoken, "rss_url=".Length + 1, conftoken.Length - "rss_url=".Length)

            'trying to add lab system.
            ElseIf conftoken.StartsWith("room_count=") Then
                ' room_count is converted with CType, so a non-numeric value throws.
                i_room = CType(Mid(conftoken, "room_count=".Length + 1, conftoken.Length - "room_count=".Length), Integer)

            ElseIf conftoken.StartsWith("startpage_url=") Then
                startpage_url = Mid(conftoken, "startpage_url=".Length + 1, conftoken.Length - "startpage_url=".Length)

            ElseIf conftoken.StartsWith("servermessage_url=") Then
                ' Setting a message server URL also turns message mode on. Auto-configuration's
                ' msgserver item can later override that.
                serverMessage_URL = Mid(conftoken, "servermessage_url=".Length + 1, conftoken.Length - "servermessage_url=".Length)
                g_messagemode = True

            ElseIf conftoken.StartsWith("servermessage_interval=") Then
                serverMessgae_Interval = CType(Mid(conftoken, "servermessage_interval=".Length + 1, conftoken.Length - "servermessage_interval=".Length), Integer)

            ElseIf conftoken.StartsWith("servervlab_url=") Then
                serverVLab_URL = Mid(conftoken, "servervlab_url=".Length + 1, conftoken.Length - "servervlab_url=".Length)

            ElseIf conftoken.StartsWith("ondemandprint_url=") Then
                ondemandprint_url = Mid(conftoken, "ondemandprint_url=".Length + 1, conftoken.Length - "ondemandprint_url=".Length)

            ElseIf conftoken.StartsWith("localcash=") Then
                localcash = Mid(conftoken, "localcash=".Length + 1, conftoken.Length - "localcash=".Length)

            ElseIf conftoken.StartsWith("relay_url=") Then
                serverRelayURL = Mid(conftoken, "relay_url=".Length + 1, conftoken.Length - "relay_url=".Length)

            ElseIf conftoken.StartsWith("broadcast_address=") Then
                g_broadcast_address = Mid(conftoken, "broadcast_address=".Length + 1, conftoken.Length - "broadcast_address=".Length)

            ElseIf conftoken.StartsWith("cashe=") Then
                token = Mid(conftoken, "cashe=".Length + 1, conftoken.Length - "cashe=".Length)
                ' The cache stays on unless the value is exactly "0".
                If token = "0" Then g_cashe = False

            ElseIf conftoken.StartsWith("use_ipad=") Then
                token = Mid(conftoken, "use_ipad=".Length + 1, conftoken.Length - "use_ipad=".Length)
                ' For use_ipad and cacheserver, "1" means True and anything else means False.
                ' ipaduse later disables several annotation tools.
                If token = "1" Then ipaduse = True Else ipaduse = False

            ElseIf conftoken.StartsWith("cacheserver=") Then
                token = Mid(conftoken, "cacheserver=".Length + 1, conftoken.Length - "cacheserver=".Length)
                If token = "1" Then cashserver = True Else cashserver = False

            ElseIf conftoken.StartsWith("localpdf_path=") Then
                g_localpdf = Mid(conftoken, "localpdf_path=".Length + 1, conftoken.Length - "localpdf_path=".Length)

            ElseIf conftoken.StartsWith("toolbar_screenshot=") Then
                token = Mid(conftoken, "toolbar_screenshot=".Length + 1, conftoken.Length - "toolbar_screenshot=".Length)
                ' The toolbar_* keys can only hide their buttons: only "0" changes the flag, and
                ' later the buttons' Visible property is set from these flags.
                If token = "0" Then g_toolbar_screenshot = False

            ElseIf conftoken.StartsWith("toolbar_video=") Then
                token = Mid(conftoken, "toolbar_video=".Length + 1, conftoken.Length - "toolbar_video=".Length)
                If token = "0" Then g_toolbar_video = False

            ElseIf conftoken.StartsWith("toolbar_picture=") Then
                token = Mid(conftoken, "toolbar_picture=".Length + 1, conftoken.Length - "toolbar_picture=".Length)
                If token = "0" Then g_toolbar_picture = False

            ElseIf conftoken.StartsWith("toolbar_paint=") Then
                token = Mid(conftoken, "toolbar_paint=".Length + 1, conftoken.Length - "toolbar_paint=".Length)
                If token = "0" Then g_toolbar_paint = False

            ElseIf conftoken.StartsWith("toolbar_paintinline=") Then
                token = Mid(conftoken, "toolbar_paintinline=".Length + 1, conftoken.Length - "toolbar_paintinline=".Length)
                If token = "0" Then g_toolbar_paintinline = False

            Else
                ' Any other line is tested against room_info1 through room_info{i_room}. The value
                ' format is "room,prefix[,vnc_port[,vnc_server[,vnc_port_admin]]]". Each target
                ' ends with "=", so "room_info1=" does not match a "room_info10=" line.
                For i As Integer = 1 To i_room

                    Dim target = "room_info" & i & "="
                    Dim str = Mid(conftoken, 1, Len(target))

                    If str = target Then
                        'read value for room
                        token = Mid(conftoken, Len(target) + 1, conftoken.Length - Len(target) + 2)
                        Dim token2() As String
                        token2 = token.Split(",")

                        ' A prefix of "*" assigns this machine to the room with computer number
                        ' "*" and offsets both ports by the room index. For example, if vnc_port
                        ' held P, a room_info3 entry gives P + 3. No Exit For follows, but no
                        ' other index can match the same line.
                        If token2(1) = "*" Then 'admin viewer or common viewer
                            my_room = token2(0)
                            my_computer_no = "*"
                            vnc_port = vnc_port + i
                            vnc_port_admin = vnc_port_admin + i
                        ElseIf token2(1).ToLower = Mid(Environment.MachineName, 1, token2(1).Length).ToLower Then
                            'auto judge my room and computer number
                            my_room = token2(0)
                            ' The machine name matched the prefix case-insensitively, so the
                            ' computer number is the lowercased machine name with the prefix
                            ' removed. For example, prefix "LAB" and machine "LAB12" give "12".
                            my_computer_no = System.Environment.MachineName.ToLower.Replace(token2(1).ToLower, "")

                            ' Optional extra fields set an explicit vnc_port, then vnc_server,
                            ' then vnc_port_admin. Without extra fields, both ports are offset by
                            ' the room index, as in the "*" case.
                            If token2.Length > 2 Then
                                'This is for multi server on single machine. different port number.
                                vnc_port = CType(token2(2), Integer)

                                If token2.Length > 3 Then
                                    vnc_server = token2(3)
                                End If

                                If token2.Length > 4 Then
                                    vnc_port_admin = CType(token2(4), Integer)
                                End If
                            Else
                                vnc_port = vnc_port + i
                                vnc_port_admin = vnc_port_admin + i

                            End If

                            ' Only one room index can match a given line, so this just ends the
                            ' search early. A later room_info line in the file can still overwrite
                            ' my_room and add further port offsets.
                            Exit For
                        End If
                    End If
                Next
            End If

        Next

        'screen capture button system
        id = 0

        ' The hotkey string must match exactly, including case. Any value other than these two
        ' registers no capture hotkey.
        If g_screencapturekey = "Ctrl+Alt+Space" Then
            RegisterHotKey(Me.Handle, Keys.Space, KeyModifiers.Alt Or KeyModifiers.Control, id, lParam)
        End If
        If g_screencapturekey = "ALT+F12" Then
            RegisterHotKey(Me.Handle, Keys.F12, KeyModifiers.Alt, id, lParam)
        End If

        id_x = 0

        ' Runs after the proxy globals have been loaded from the registry.
        setProxyServer()

        ' UPnP discovery needs vnc_server to be exactly "vnc" and no usable config server. The
        ' inner test additionally requires configserver_url to be empty, so a stored URL with
        ' autoconfig off skips discovery.
        If vnc_server = "vnc" And (configserver_url = "" Or autoconfig = False) Then
            '(\O_<) configuration by UPnP
            If configserver_url = "" Then
                'for configserver_url not defined in cfg file.

                Dim clsidUPnPFinder As New Guid("E2085F28-FEB7-404A-B8E7-E659BDEAAA02")
                ' The UPnP device finder COM object is created from its CLSID. FindByType with
                ' "upnp:rootdevice" and flags 0 returns the root devices found on the network.
                Dim deviceFinder As UPNPLib.UPnPDeviceFinder = Activator.CreateInstance(System.Runtime.InteropServices.Marshal.GetTypeFromCLSID(clsidUPnPFinder))
                Dim deviceList As UPNPLib.UPnPDevices = deviceFinder.FindByType("upnp:rootdevice", 0)
                Dim soundOutDevice As UPNPLib.UPnPDevice
                Dim GetDiviceForm As New DialogServer

                ' Servers are recognised by a friendly-name prefix that includes a trailing space.
                ' The OEM vendor value selects a different prefix.
                Dim uPnPfriendlyName As String = "telnoNor E-Server "
                If g_OEMVender = "@meeting" Then uPnPfriendlyName = "@meeting Organizer "

                Dim serverlist(1000) As String
                Dim k As Integer = 0

                For Each soundOutDevice In deviceList
                    If soundOutDevice.FriendlyName.StartsWith(uPnPfriendlyName) = True Then
                        Trace.WriteLine("url:" & soundOutDevice.PresentationURL)
                        ' serverlist and the dialog's list box are filled in the same order, so a
                        ' list-box index maps back to the matching presentation URL.
                        serverlist(k) = soundOutDevice.PresentationURL
                        k = k + 1
                        GetDiviceForm.ListBox1.Items.Add(soundOutDevice.FriendlyName)
                    End If
                Next

                ' With no matching device, nothing changes. With exactly one, it is adopted
                ' silently. With several, the user chooses one in the dialog.
                If k > 0 Then
                    If k = 1 Then
                        autoconfig = True
                        configserver_url = serverlist(0)
                    Else
                        If GetDiviceForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            'multiple servers
                            autoconfig = True

                            ' The chosen server becomes the config server for the HTTP
                            ' auto-configuration below.
                            configserver_url = serverlist(GetDiviceForm.ListBox1.SelectedIndex)
                            'setting config server registory key

                            If GetDiviceForm.CheckBoxX1.Checked = True Then
                                'set registry config files for faster connect to config server
                                reg1 = Registry.CurrentUser.CreateSubKey("Software\System Technology i\telnoNor Viewer")
                                ' CreateSubKey opens the per-user key writable, creating it if
                                ' needed. Saving config_server and autoconfig means the next start
                                ' reads a non-empty URL and skips discovery.
                                If Not reg1 Is Nothing Then
                                    reg1.SetValue("config_server", configserver_url)
                                    reg1.SetValue("autoconfig", True)
                                    reg1.Close()
                                End If
                            End If
                        Else
                            ' If the dialog is cancelled, the options dialog is shown with a
                            ' reference to this form. Startup continues only if configserver_url
                            ' is non-empty afterwards; otherwise the application exits.
                            MsgBox(My.Resources.MSG_ESERVER_CONFIG, vbOKOnly, oTitle)
                            Dim frmopt As New FormOption
                            frmopt.frmForm1 = Me
                            frmopt.ShowDialog(Me)

                            If configserver_url = "" Then
                                MsgBox(My.Resources.MSG_ESERVER_CONFIG2, vbOKOnly, oTitle)
                                Application.Exit()
                                Exit Sub
                            End If
                        End If
                    End If
                End If

            End If
        End If

        '(\O_<) vsd configuration process
        If NetworkInterface.GetIsNetworkAvailable And autoconfig = True Then
            ' Auto-configuration runs only with an available network and autoconfig on. The wait
            ' cursor plus DoEvents lets the status text repaint before the blocking HTTP requests.
            LabelItem_Status.Text = My.Resources.MSG_AUTOCONFIG

            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Dim exp_config_server As String = configserver_url
            Dim exp_uri As Uri

            exp_uri = New Uri(configserver_url)
            Dim exp_url As String = configserver_url & "/ivserver3/autolist.php"
            If exp_uri.PathAndQuery <> "/" Then
                exp_url = configserver_url & "/autolist.php"
            End If

            Dim nvcName As New System.Collections.Specialized.NameValueCollection

            Dim tReturn As String

            Try
                tReturn = HTTPSend_PostData(exp_url, nvcName, 2)
                'Connection exception is occured by not existing autolist.php
                If tReturn IsNot Nothing Then
                    Dim str_servername(100) As String
                    Dim str_serverurl(100) As String

                    Dim j_i As Integer = 0
                    Dim j As Integer
                    For Each sitem In tReturn.Split("|")
                        If Mid(sitem, 1, "version=".Length) <> "version=" Then
                            Dim sitem2() As String
                            sitem2 = sitem.Split(";")
                            If sitem2.Length > 1 AndAlso j_i < str_serverurl.Length Then
                                str_serverurl(j_i) = sitem2(0)
                                str_servername(j_i) = sitem2(1)
                                j_i = j_i + 1
                            End If
                        End If
                    Next

                    If j_i > 0 Then
                        Dim admindialog As New DialogServer
                        admindialog.ListBox1.Items.Clear()
                        For j = 0 To j_i - 1
                            admindialog.ListBox1.Items.Add(str_servername(j))
                        Next

                        If admindialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                            If admindialog.ListBox1.SelectedIndex <> -1 Then exp_config_server = "http://" & str_serverurl(admindialog.ListBox1.SelectedIndex)
                        End If

                    End If
                End If
            Catch ex As Exception

            End Try


            ' The HTTPSend_* flags read here decide the outcome. A protocol error with status 404,
            ' meaning no server list, is tolerated and configuration continues. Any other protocol
            ' status, or a connection failure, shows a message, marks autoconfig_fail and skips
            ' the configuration request.
            Dim countMeeting As Boolean = True
            If HTTPSend_StausError Then
                If HTTPSend_ProtcolError Then
                    'response from http server
                    If HTTPSend_Status <> 404 Then
                        MsgBox(My.Resources.MSG_AUTOCONFIG_URL, vbOKOnly, oTitle)
                        countMeeting = False
                        autoconfig_fail = True
                    End If
                Else
                    'timeout or failure to connect http server
                    MsgBox(My.Resources.MSG_AUTOCONFIG_ERROR, vbOKOnly, oTitle)
                    countMeeting = False
                    autoconfig_fail = True
                End If
            End If

            If countMeeting = True Then

                ' autoconfig_fail is cleared before the second request, which uses the same path
                ' rule against the possibly newly chosen server.
                autoconfig_fail = False

                Me.Cursor = Cursors.WaitCursor
                Dim exp_uri2 As New Uri(exp_config_server)
                exp_url = exp_config_server & "/ivserver3/autoconfig.php"

                If exp_uri2.PathAndQuery <> "/" Then
                    exp_url = exp_config_server & "/autoconfig.php"
                End If

                Dim nvcName2 As New System.Collections.Specialized.NameValueCollection

                Try
                    tReturn = HTTPSend_PostData(exp_url, nvcName2, 2)
                    'Connection exception is occured by not existing autoconfig.php
                    If tReturn IsNot Nothing Then
                        For Each sitem In tReturn.Split("|")
                            Dim sitem2() As String
                            sitem2 = sitem.Split("=")
                            If sitem2.Length < 2 Then Continue For
                            ' Numeric items are converted with CType. Later items of the same key
                            ' overwrite earlier ones. Unknown keys are ignored.
                            If sitem2(0) = "version" Then
                                g_serverversion = CType(sitem2(1), Integer)
                            ElseIf sitem2(0) = "server_url" Then
                                server_URL = sitem2(1)
                            ElseIf sitem2(0) = "doc_url" Then
                                doc_url = sitem2(1)
                            ElseIf sitem2(0) = "relay_url" Then
                                serverRelayURL = sitem2(1)
                            ElseIf sitem2(0) = "control_url" Then
                                control_url = sitem2(1)
                            ElseIf sitem2(0) = "enroll_url" Then
                                enroll_server = sitem2(1)
                            ElseIf sitem2(0) = "admin_port" Then
                                ' admin_port sets vnc_port, and local_port sets vnc_port_admin.
                                ' These replace any ports derived from room_info.
                                vnc_port = CType(sitem2(1), Integer)
                            ElseIf sitem2(0) = "local_port" Then
                                vnc_port_admin = CType(sitem2(1), Integer)
                            ElseIf sitem2(0) = "server_type" Then
                                g_servertype = CType(sitem2(1), Integer)
                            ElseIf sitem2(0) = "viewer_type" Then
                                g_viewertype = CType(CInt(sitem2(1)), ViewerType)
                            ElseIf sitem2(0) = "localmsg" Then
                                ' localmsg=0 clears vnc_server, which sends startup into the
                                ' common-viewer branch of the UDP setup below.
                                If sitem2(1) = "0" Then
                                    vnc_server = ""
                                End If
                            ElseIf sitem2(0) = "msgserver" Then
                                If sitem2(1) = "1" Then
                                    g_messagemode = True
                                End If
                                If sitem2(1) = "0" Then
                                    g_messagemode = False
                                End If

                            ElseIf sitem2(0) = "msgserver_url" Then
                                serverMessage_URL = sitem2(1)

                            ElseIf sitem2(0) = "msgserver_interval" Then
                                serverMessgae_Interval = CType(sitem2(1), Integer)
                            ElseIf sitem2(0) = "localcashe" Then
                                If sitem2(1) = "1" Then g_cashe = True
                                If sitem2(1) = "0" Then g_cashe = False
                            ElseIf sitem2(0) = "oaboard" Then
                                If sitem2(1) = "1" Then g_oaboard = True
                                If sitem2(1) = "0" Then g_oaboard = False
                            ElseIf sitem2(0) = "sync" Then
                                ' For sync, synconly and quiz, "1" switches the feature on. "0"
                                ' switches it off only for non-instructors, so an instructor keeps
                                ' the local setting.
                                If sitem2(1) = "1" Then
                                    g_syncfunc = True
                                End If
                                If sitem2(1) = "0" Then
                                    If g_instructor = False Then g_syncfunc = False
                                End If
                            ElseIf sitem2(0) = "synconly" Then
                                If sitem2(1) = "1" Then g_synconly = True
                                If sitem2(1) = "0" Then
                                    If g_instructor = False Then g_synconly = False
                                End If
                            ElseIf sitem2(0) = "quiz" Then
                                If sitem2(1) = "1" Then g_quizefunc = True
                                If sitem2(1) = "0" Then
                                    If g_instructor = False Then g_quizefunc = False
                                End If
                            End If
                        Next
                    End If
                Catch ex As System.Net.WebException
                End Try

                ' Only WebException is caught around this request. For this step, a protocol error
                ' of any status only shows a message, while a connection failure also sets
                ' autoconfig_fail.
                If HTTPSend_StausError Then
                    If HTTPSend_ProtcolError Then
                        MsgBox(My.Resources.MSG_AUTOCONFIG_URL, vbOKOnly, oTitle)
                    Else
                        MsgBox(My.Resources.MSG_AUTOCONFIG_ERROR, vbOKOnly, oTitle)
                        autoconfig_fail = True
                    End If
                End If
                LabelItem_Status.Text = ""
            End If
        End If

        ' When auto-configuration failed on the "meeting" edition, the viewer falls back to the
        ' Meeting viewer type.
        If autoconfig_fail = True AndAlso g_edition = "meeting" Then
            g_viewertype = ViewerType.Meeting
        End If

        ' Instructors always get the sync feature, whatever the server sent.
        If g_instructor = True Then
            g_syncfunc = True
        End If

        'update user interface for course
        If (g_viewertype = ViewerType.Course) Or (g_viewertype = ViewerType.Course_Easy) Then

            ' Course viewer types hide reload, minutes, group and meeting controls. Every other
            ' viewer type, meetings included, takes the else branch.
            ButtonItem_ReloadDoc.Visible = False
            ButtonItem_NewWhitePage.Visible = True
            ButtonItem_NewSharePage.Visible = True
            RibbonBar_WhiteBoard.Visible = True
            ButtonItem_Minutes.Visible = False
            RibbonBar_Minutes.Visible = False
            RibbonBar_Group.Visible = False
            RibbonBar_Meeting.Visible = False

        Else
            'Update user interface for meeting
            ButtonItem_ReloadDoc.Visible = True
            ' Non-course viewers keep reload and minutes, relabel the quiz report as a response
            ' report, and hide the connect button.
            ButtonItem_NewWhitePage.Visible = True
            ButtonItem_NewSharePage.Visible = True
            RibbonBar_WhiteBoard.Visible = True
            ButtonItem_Minutes.Visible = True
            ButtonItem_QuizReport.Text = My.Resources.TEXT_MENU_RESPONSE
            ButtonItem_Connect.Visible = False
        End If


        'setting toolbar button visibility
        ButtonItem_ScreenShot.Visible = g_toolbar_screenshot
        ButtonItem_Video.Visible = g_toolbar_video
        ButtonItem_Picture.Visible = g_toolbar_picture
        ButtonItem_Paint.Visible = g_toolbar_paint
        ButtonItem_PaintInLine.Visible = g_toolbar_paintinline

        ' The tab-change handler is attached at runtime rather than with Handles, and a different
        ' handler is chosen on a 64-bit OS.
        If System.Environment.Is64BitOperatingSystem Then
            AddHandler TabStrip1.SelectedTabChanged, AddressOf TabStrip1_SelectedTabChanged64
        Else
            AddHandler TabStrip1.SelectedTabChanged, AddressOf TabStrip1_SelectedTabChanged
        End If

        Dim screens() = System.Windows.Forms.Screen.AllScreens
        ' With a single monitor, default_monitor is forced to 1, so screens(1) is never indexed
        ' when no second screen exists.
        If screens.Length = 1 Then
            default_monitor = 1
        End If

        ComboBoxItem_Monitor.SelectedIndex = 0
        ' The form is placed on the second monitor. The window state is set to Normal first so the
        ' new bounds take effect, and the form is maximized again afterwards if the saved state
        ' was maximized.
        If default_monitor = 2 Then
            'for admin viewer, define viewer window position.
            If Me.Width > screens(1).WorkingArea.Width Then Me.Width = screens(1).WorkingArea.Width
            If Me.Height > screens(1).WorkingArea.Height Then Me.Height = screens(1).WorkingArea.Height

            Me.WindowState = FormWindowState.Normal
            ' The form is centred in the second monitor's working area. For example, with Left
            ' 1920, Width 1920 and a 1000-pixel form: 1920 + 960 - 500 = 2380.
            Me.Left = screens(1).WorkingArea.Left + screens(1).WorkingArea.Width / 2 - Me.Width / 2
            Me.Top = screens(1).WorkingArea.Top + screens(1).WorkingArea.Height / 2 - Me.Height / 2
            If g_windowState = 1 Then
                Me.WindowState = FormWindowState.Maximized
            End If
            ComboBoxItem_Monitor.SelectedIndex = 1

        End If

        ' The admin tab appears only for viewer_admin, and the send-to-admin button is hidden for
        ' it. Open course shows that button again further down.
        If viewer_admin = True Then
            RibbonTabItem_Admin.Visible = True
            ButtonItem_SendToAdmin.Visible = False
        End If


        If vnc_server <> "" Then
            If g_broadcast = True Then
                'udpclient for admin vnc mode
                broadcast = New UdpClient(vnc_port_admin)
                ' The admin-mode status text is replaced by the user-mode message a few lines
                ' later, so only the latter stays visible.
                LabelItem_Status.Text = String.Format(My.Resources.MSG_VNCADMIN, vnc_port_admin)

                If g_VNCServer_IPAddress <> "" Then
                    Dim receivePt As System.Net.IPEndPoint
                    receivePt = New IPEndPoint(IPAddress.Parse(g_VNCServer_IPAddress), vnc_port)
                    udprecv = New UdpClient(receivePt)
                Else
                    udprecv = New UdpClient(vnc_port)
                End If
                ' Admin mode sends on vnc_port_admin and receives on vnc_port, optionally bound to
                ' the configured local address. The 2000 ms timeout makes a blocking receive on
                ' udprecv give up instead of waiting forever.
                udprecv.Client.ReceiveTimeout = 2000

                ThreadProc = New Thread(AddressOf ThreadEntry)
                ThreadProc.Start()
                LabelItem_Status.Text = String.Format(My.Resources.MSG_VNCUSER, vnc_port)

                ' localhost_ip gets the first IPv4 address of this host. This differs from
                ' my_ipaddr above, which takes the last non-link-local address of either family.
                With Dns.GetHostEntry(Dns.GetHostName)
                    Dim hostAddress As IPAddress
                    For Each hostAddress In .AddressList
                        If hostAddress.AddressFamily = AddressFamily.InterNetwork Then
                            localhost_ip = hostAddress.ToString
                            Exit For
                        End If
                    Next
                End With
            End If
        Else
            'for common viewer mode

            If g_broadcast = True Then

                ' Common-viewer mode creates only the sending socket. Bound to a given local
                ' address, it uses port 0, so the system picks a free port; otherwise it binds to
                ' vnc_port_admin.
                If g_VNCServer_IPAddress <> "" Then
                    Dim receivePt2 As System.Net.IPEndPoint
                    receivePt2 = New IPEndPoint(IPAddress.Parse(g_VNCServer_IPAddress), 0)
                    broadcast = New UdpClient(receivePt2)
                Else
                    broadcast = New UdpClient(vnc_port_admin)
                End If
            End If
            ' The admin ribbon bar stays visible in common-viewer mode only for instructors.
            If g_instructor = False Then
                RibbonBar_Admin.Visible = False
            End If
        End If


        ' All three meeting viewer types relabel the admin tab as a meeting tab, hide the VNC,
        ' monitor and message controls, and rebuild two tooltips from resource strings. The admin
        ' bar is forced visible.
        If (g_viewertype = ViewerType.Meeting) Or (g_viewertype = ViewerType.Meeting_Easy) Or (g_viewertype = ViewerType.Meeting_SuperEasy) Then
            'change admin tab as meeting
            RibbonTabItem_Admin.Text = My.Resources.TEXT_MEETING
            ButtonItem_VNC.Visible = False
            ComboBoxItem_Monitor.Visible = False
            RibbonBar_Message.Visible = False
            RibbonBar_Interactive.Text = My.Resources.TEXT_INTRACTIVE
            ButtonItem_QuizeWiz.Text = My.Resources.TEXT_RESPONSE
            SuperTooltip.SetSuperTooltip(ButtonItem_QuizeWiz, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.TEXT_SENDRESPONSE, My.Resources.MSG_HELPF1, My.Resources.MSG_SENDRESPONSE, Nothing, Nothing, CType(16, DevComponents.DotNetBar.eTooltipColor), False, True, New System.Drawing.Size(0, 0)))
            RibbonBar_Admin.Text = My.Resources.TEXT_SHOW
            SuperTooltip.SetSuperTooltip(ButtonItem_SendToAdmin, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.TEXT_SENDMSGALL, My.Resources.MSG_HELPF1, My.Resources.MSG_SENDMSGALL, Nothing, Nothing, CType(16, DevComponents.DotNetBar.eTooltipColor), False, True, New System.Drawing.Size(0, 0)))

            RibbonBar_Admin.Visible = True

            ' Meeting types hide the third stamp and the third custom stamp.
            ButtonItem_Stamp3.Visible = False
            ButtonItem_custom3.Visible = False
            RibbonTabItem_Admin.Refresh()

        Else
            ButtonItem_UserList.Visible = False

        End If


        ' Server type 2 with a course viewer turns open course off and the green option on.
        ' Further down, the open-server and list buttons are also hidden for server type 2.
        If (g_servertype = 2) And ((g_viewertype = ViewerType.Course) Or (g_viewertype = ViewerType.Course_Easy)) Then
            g_opencourse = False
            g_greenoption = True
        End If


        ' A server version still at 1, whether never sent or reported as 1, hides the user list
        ' even for meeting types.
        If g_serverversion = 1 Then
            ButtonItem_UserList.Visible = False
        End If


        ' The Service tab appears when either URL is set. Each bar follows its own URL.
        If ondemandprint_url <> "" Or g_voicemeeting_url <> "" Then
            RibbonTabItem_Service.Visible = True
            If ondemandprint_url <> "" Then
                RibbonBar_OnDemand.Visible = True
            Else
                RibbonBar_OnDemand.Visible = False
            End If

            If g_voicemeeting_url <> "" Then
                RibbonBar_ValueService.Visible = True
            Else
                RibbonBar_ValueService.Visible = False
            End If
        Else
            RibbonTabItem_Service.Visible = False
        End If

        'change button for oaboard.
        If g_oaboard = True Then ButtonItem_OABoard.Visible = True

        ' The open-server button follows the green option, but open course disables it again just
        ' below.
        ButtonItem_OpenSrv.Enabled = g_greenoption

        If g_opencourse = True Then

            ButtonItem_OpenSrv.Enabled = False

            'change admin viewer menu
            ButtonItem_SendToAdmin.Visible = True

            'lab environment
            '===============================
            If (my_computer_no <> "*") And (my_room <> "") Then
                ' Lab server list: a default entry, then "<type>0" for admins, then the type
                ' letter followed by 1 through maxComputer. For example, my_room "V3" gives type
                ' "V" and entries "V1" to "V20".
                ComboBoxItem_LabServer.Items.Clear()
                ComboBoxItem_LabServer.Items.Add(My.Resources.LABEL_DEFUALT)

                ' my_room is known to be non-empty here, so taking its first character cannot
                ' fail.
                Dim myLabType As String = my_room.Substring(0, 1)

                If viewer_admin = True Then
                    ComboBoxItem_LabServer.Items.Add(myLabType & "0")
                End If

                ' Room letters not listed below leave maxComputer at 0, so the list holds only the
                ' default entry and, for admins, the "<type>0" entry.
                Dim maxComputer As Integer = 0

                If myLabType = "M" Then
                    maxComputer = 8
                End If
                If myLabType = "V" Then
                    maxComputer = 20
                End If
                If myLabType = "J" Then
                    maxComputer = 20
                End If
                If myLabType = "N" Then
                    maxComputer = 6
                End If
                If myLabType = "E" Then
                    maxComputer = 8
                End If
                If myLabType = "S" Then
                    maxComputer = 2
                End If

                For iComputer As Integer = 1 To maxComputer
                    ComboBoxItem_LabServer.Items.Add(myLabType & CType(iComputer, String))
                Next

                ComboBoxItem_LabServer.SelectedIndex = 0

            End If
            '================================
            'end of lab environment
        End If

        '===========================================================================
        'UIV3
        ButtonItem_ViewMenu.Image = ButtonItem_ViewTab.Image
        ButtonItem_ViewMenu.Tag = 0
        ButtonItem_PageMenu.Image = ButtonItem_Pagelayout_Width.Image
        ButtonItem_PageMenu.Tag = 2

        'Register the oem for signature pad usage
        Wacom_MessageID = RegisterWindowMessage("Wacom Button Message")

        'user does not have right to do attch file.
        '==========================================================================
        If g_opencourse = True And viewer_admin = False Then

            ' For open course, attaching files is allowed only for the admin viewer.
            ButtonItem_FileAtt.Enabled = False

        End If


        'run HTC client
        '=======================================================================
        g_vlabcount = 0
        ' pid_vnc is reset to 0 and receives Launch_HTC's return value only for open course with a
        ' local VNC port. The target is passed as "host:port", built from the global host and port
        ' read from the config file.
        pid_vnc = 0
        If g_opencourse = True And vnc_local_port <> "" Then
            pid_vnc = Launch_HTC(vnc_local_port, vnc_global & ":" & vnc_global_port, 0)
        End If

        ' The RSS button is hidden when no RSS URL was configured.
        If rss_url = "" Then ButtonItem_RSS.Visible = False

        If g_servertype = 2 Then
            'servertype = e-kit mode.
            ButtonItem_OpenSrv.Visible = False
            ButtonItem_List.Visible = False

        End If

        ' In iPad mode, strike, underline, link, inline paint and the stamp tools are disabled.
        If ipaduse Then
            ButtonItem_Strike.Enabled = False
            ButtonItem_Underline.Enabled = False
            ButtonItem_Link.Enabled = False
            ButtonItem_PaintInLine.Enabled = False
            ButtonItem_Stamp.Enabled = False
            ButtonItem_Stamp_List.Enabled = False
        End If

        ' Each meeting viewer type runs its own UI routine. These calls come after the generic
        ' visibility settings above.
        If g_viewertype = ViewerType.Meeting Then
            UIMeetingMeeting()
        End If

        If g_viewertype = ViewerType.Meeting_Easy Then
            UIMeetingMeetingEasy()
        End If

        If g_viewertype = ViewerType.Meeting_SuperEasy Then
            UIMeetingMeetingSuperEasy()
        End If


        ' linkpdf is set only for course viewer types with open course.
        If (g_viewertype = ViewerType.Course) Or (g_viewertype = ViewerType.Course_Easy) Then
            If g_opencourse = True Then
                linkpdf = True
            End If
        End If

        ' Without sync, the sync check box and the share/send page buttons are hidden; with sync,
        ' the sync-only button is shown instead.
        ButtonItem_OnlySync.Visible = False
        If g_syncfunc = False Then
            CheckBoxItem_Sync.Visible = False
            ButtonItem_NewSharePage.Visible = False
            ButtonItem_SendPage.Visible = False
        Else
            ButtonItem_OnlySync.Visible = True
        End If
        ' When quizzes are off, both the quiz wizard and quiz graph buttons are hidden.
        If g_quizefunc = False Then
            ButtonItem_QuizeWiz.Visible = False
            ButtonItem_QuizeGraph.Visible = False
        End If

        'for premises to use ekitpath with removable USB
        If g_ekitpath = "" Then
            ' Without an eKit path, the options dialog is opened with a reference to this form.
            Dim frmopt As New FormOption
            frmopt.frmForm1 = Me
            frmopt.ShowDialog(Me)
        End If

        ' If the path is still empty after the dialog, only a message is shown and startup
        ' continues.
        If (g_ekitpath = "") Then MsgBox(My.Resources.MSG_OPTION_REQ, vbOKOnly, oTitle)

        RibbonBar_Interactive.RecalcLayout()


        'get all font family list
        For Each fontFam As FontFamily In FontFamily.Families
            ' fontnameList gets every family that supports the regular style, named in the current
            ' UI culture.
            If fontFam.IsStyleAvailable(FontStyle.Regular) Then
                fontnameList.Add(fontFam.Name)
            End If
        Next

        'non-english
        If g_Locale <> "en" Then
            ' FontFamily.Name is localised by the current UI culture. Switching temporarily to
            ' en-US fills fontnameList_us with English family names, and restoring the saved
            ' culture afterwards keeps the rest of the UI in the user's language.
            Dim modCinfo As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentUICulture
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)

            For Each fontFam As FontFamily In FontFamily.Families
                If fontFam.IsStyleAvailable(FontStyle.Regular) Then
                    fontnameList_us.Add(fontFam.Name)
                End If
            Next
            System.Threading.Thread.CurrentThread.CurrentUICulture = modCinfo
        End If

        ' Resets the wait cursor set during auto-configuration. The colour pickers end up disabled
        ' whatever colours were restored.
        Me.Cursor = Cursors.Default
        ColorPicker_Text.Enabled = False
        ColorPicker_BoxLine.Enabled = False
        ColorPicker_Line.Enabled = False
        ColorPicker_BackColor.Enabled = False

        'set ribbon height
        RibbonControl1.Height = 150

    End Sub

End Class
