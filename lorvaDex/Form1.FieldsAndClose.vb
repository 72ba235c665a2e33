' Holds the main form's shared settings and lists, and shuts the form down in order. Dropped PDFs
' and viewer XML files are handed to the same handlers as the New and Open buttons. FormClosing
' runs first: it can cancel the close while VNC runs, sends the exit notice, ends the RDP session
' and stops the worker thread and the VNC process. FormClosed then saves window and UI settings to
' the registry, closes open PDFs, and deletes temp copies, old cache files, autosaves and images.
' It also frees the hot keys and the mutex. Application_ThreadException does a shorter cleanup,
' because Application.Exit makes FormClosed return early.
Imports System.Windows.Forms
Imports System.Net.Sockets
Imports System.Text
Imports System.Xml
Imports System.IO
Imports System.Drawing
Imports Xceed.Zip
Imports Xceed.FileSystem
Imports Xceed.Compression
Imports Xceed.Compression.Formats

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' g_tempfiles and g_pdffiles are parallel lists that are added to together. The close code
    ''' walks g_tempfiles with a running index into g_pdffiles, so an entry added to only one list
    ''' would misalign every later pair.
    ''' </summary>
    Public g_tempfiles As New ArrayList() '一時作業ファイルリスト
    Public g_pdffiles As New ArrayList()  '表示対象のPDFファイルリスト
    Private g_titles As New ArrayList()   'PDFファイルのタイトル名

    Public g_printFontName As String = My.Resources.PRINT_FONT  '印刷時のフォント名
    Public g_printFontSize As String = "10" '印刷時のフォントサイズ

    Public g_loginremian As Boolean = True   'ログインIDを次回に保存するか
    Public g_ProxySetting As Boolean = True  'PROXY設定の値: True OS以降の設定を利用
    Public g_ProxyDomman As Boolean = False  'PROXY利用のための匿名ユーザーの利用有無
    Public g_messagemode As Boolean = False  'メールをredisに保存するフラグ
    Public g_request_timeout As Integer = 60 'timeoutのデフォルト値
    Public g_windows_domain As String = ""
    Public g_VNCServer_IPAddress As String = ""
    Public g_VNCServer_Internal As Boolean = True
    Public g_syncfunc As Boolean = False    '同期表示機能を利用するフラグ

    Public g_synconly As Boolean = False
    Public g_quizefunc As Boolean = True    '小テストを表示するフラグ
    Public g_coursefile As String = ""
    Public g_nonename As Boolean = False   '授業フォルダ作成時に氏名をつけないフラグ
    Public g_lockpass As String = ""        'パスワードによるロックの解除

    Private linkpdf As Boolean = False  'PDFのリンクを更新したかのフラグ（異常終了の時にPDFをアップしないため）

    Private error_retry As Integer = 0      '通信エラーをリトライした回数をカウント
    Private abort_exit As Boolean = False  'プログラムでabortされた時に終了処理を行わない

    Private annotation_max_table As Integer = 500      '注釈のテーブルの最大保持数(デフォルト)
    Private userName As String = ""         'アップ用ユーザー名
    Private password As String = ""         'アップ用パスワード
    Private doc_url As String = "http://localhost/member/"         'doc url辞書
    Private control_url As String = "http://localhost/member/"     'control url辞書
    Private download_url As String = ""     'ダウンロードdata url辞書
    Private rss_url As String = "http://www.vendor.example/rss/news.xml"     'RSSダウンロード辞書
    Public ondemand_server As String = "http://www.vendor.example"     'ondemand_server
    Private startpage_url As String = "http://www.vendor.example"      'ホームページ
    Private ondemandprint_url As String = ""      'ondemandprint_url
    Public g_voicemeeting_url As String = ""      'voicemeeting
    Public enroll_server As String = ""     'イベント登録ログ送信URL
    Public my_room As String = ""           '自分の所属する仮想教室
    Public my_computer_no As String = ""    '自分の座席番号
    Private default_monitor As Integer = 1      'プラスモニターを開く先
    Public vnc_server As String = ""      'vncclientで接続するサーバ名
    Private vnc_global As String = ""      'VNCServerに割り当てるグローバルIPアドレス
    Private vnc_global_port As String = ""      'VNCServerに割り当てるグローバルポートの範囲
    Private vnc_local_port As String = ""      'VNCServerに割り当てるローカルポートの範囲
    Public localhost_ip As String = ""      'vncserverで使うlocaladdress
    Private vnc_password As String = ""     'VNC接続時に必要なパスワード
    Public viewer_admin As Boolean = False   'ビューアーの管理用(Ctrl ShiftF12で起動）
    Public vnc_port As Integer = 11000      'vncserversoft開始port
    Public vnc_port_admin As Integer = 11100      'adminビューアーのvncserversoft開始port
    Public my_ipaddr As String = ""      'マイクラウド遠隔操作用自分のipaddr
    ''' <summary>
    ''' Holds 0 until FormClosing first runs and 1 after that. It is read and written through
    ''' Interlocked, so the worker thread is aborted at most once.
    ''' </summary>
    Private stopFlg As Integer = 0      '終了フラグ
    ''' <summary>
    ''' Number of days to keep course cache files, held as a string. An empty value turns off the
    ''' age check in FormClosed, so no cache file is deleted. Any other value goes through CInt, so
    ''' it must be numeric.
    ''' </summary>
    Private localcash As Object = ""     'キャッシュしておく日数(
    Private g_imgfiles As New ArrayList() '画像書き込みファイルリスト
    Public img_qty As Integer = 80      '書き込みの画質
    Public server_URL As String = ""      '登録 REST ユーザー情報を取得 更新用URL
    Public server_URL_option As Boolean = False  'URLの利用可否
    Public server_URL_reg As String = ""      '仮登録 REST ユーザー情報を取得用URL
    Public serverMessage_URL As String = "http://mobile.vendor.example/ies/RestViewerMessage"     'サーバメッセージ REST
    Public serverMessgae_Interval As Integer = 1   'サーぢメッセージ取り込みインターバル
    Public serverVLab_URL As String = "" 'ViewerLab REST
    Public serverRelayURL As String = "http://localhost/ivserver"     '一斉スキャン通信用
    Private zippassword As String = ""      'パスワード設定
    Private g_zip_file As New ArrayList() 'プリペイドカード解凍ファイルの記録用
    Private print_toolbar_flg As Boolean = False   '印刷プロセスからのメッセージを受け付けるフラグ
    ''' <summary>
    ''' The delegate to print_start is created once with the form, so the same handler instance can
    ''' be attached and later removed.
    ''' </summary>
    Private print_click As New EventHandler(AddressOf print_start)
    Private print_click_flg As Boolean = False
    Public g_vlabcount As Integer = 0
    ''' <summary>
    ''' VB array bounds are inclusive, so each of these three arrays has 11 slots, indexed 0 to 10.
    ''' </summary>
    Public g_vlabname(10) As String            '仮想ラボタイトル
    Public g_vlabprefix(10) As String            'バーチャルマシーン名プレフィックス文字
    Private g_pid(10) As Integer                 'バーチャルマシーン制御用pid
    Private g_debug As Boolean = False          'デバッグモード コマンドラインの引数でdebugがあると
    Private g_oaboard As Boolean = False        'OAボードへの対応
    Private g_cashe As Boolean = False          'WEBページのキャッシュ機能
    Public g_messagefirst As Boolean = False    'メッセージウィンドウの同時表示
    Public g_syncmode As Boolean = False        '同期モードを分けて起動
    Public g_lockmode As Boolean = False        '掲示板ロック
    Private g_selecttrCorp As Boolean = False   '法人のタブの選択はデフォルトフラグでコントロール
    Private g_selecttrMode As Integer = 0       'デフォルトの選択タブ設定 0:デフォルト 1:マイデスク 2:講義
    ''' <summary>
    ''' Has 8 slots, indexed 0 to 7.
    ''' </summary>
    Public response_select(7) As Integer       'クリックした選択肢の数
    Public response_array_size As Integer = 100     '選択肢の数
    Public response_array_count As Integer = 0      '問題の数
    Public QGraph_select(10) As String              '選択肢につけるタイトル
    Public g_instructor As Boolean = False          'QグラフをPDFになおして記録する時に講師のスタンプがついていればTrue
    Public g_toolbar_screenshot As Boolean = True    '画面キャプチャーの有効・無効
    Public g_toolbar_video As Boolean = True
    Public g_toolbar_picture As Boolean = True
    Public g_toolbar_paint As Boolean = True
    Public g_toolbar_paintinline As Boolean = True
    Public fontnameList As New ArrayList
    Public fontnameList_us As New ArrayList
    Private dlgEnroll As New DialogEnroll()
    ''' <summary>
    ''' Declared WithEvents so that methods of this class can handle the zip events with a Handles
    ''' clause.
    ''' </summary>
    Private WithEvents m_events As New ZipEvents

#Region "Windows フォーム デザイナで生成されたコード "


    Public array_CourseID As New ArrayList()
    Public array_CourseName As New ArrayList()
    Public array_StartDate As New ArrayList()
    Public array_CourseSchID As New ArrayList()
    Public array_DocumentFile As New ArrayList()
    Public array_DocumentTitle As New ArrayList()
    Public array_Message As New ArrayList()

    ''' <summary>
    ''' The locale is set before InitializeComponent, so it is already in place when the controls
    ''' are built.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Common.setLocale()
        '初期化呼び出しは、InitializeComponent() の呼び出しです。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the active MDI child only if its Name is "FormDocument". It returns Nothing when no
    ''' child is active or the active one is another kind of form.
    ''' </summary>
    Public Function GetFormDocument() As FormDocument
        Dim mdiChild As Form
        mdiChild = Me.ActiveMdiChild
        If mdiChild Is Nothing Then
            Return Nothing
        End If
        If mdiChild.Name = "FormDocument" Then
            Return mdiChild
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Same check as GetFormDocument, against the name "FormVLAB".
    ''' </summary>
    Private Function GetFormVLAB() As FormVLAB
        Dim mdiChild As Form
        mdiChild = Me.ActiveMdiChild
        If mdiChild Is Nothing Then
            Return Nothing
        End If
        If mdiChild.Name = "FormVLAB" Then
            Return mdiChild
        End If
        Return Nothing

    End Function
#End Region

    Private Sub Form1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            ' FileDrop data is an array of full paths. Each path is checked for both PDF and XML.
            For Each filename As String In e.Data.GetData(DataFormats.FileDrop)
                ' The extension check ignores case, so ".PDF" files are opened too.
                If String.Equals(Path.GetExtension(filename), ".pdf", StringComparison.OrdinalIgnoreCase) Then
                    ' ButtonItem_New_Click reads g_filename, g_pdf_filename and g_title. Each
                    ' dropped PDF overwrites them and is opened in turn.
                    g_filename = filename
                    g_pdf_filename = Path.GetFileName(filename)
                    g_title = g_pdf_filename
                    ' The full path and the bare file name are added in the same step, so the two
                    ' lists keep the same index.
                    g_tempfiles.Add(filename)
                    g_pdffiles.Add(g_pdf_filename)
                    preview_click = False           'プレビュー設定を戻す
                    ButtonItem_New_Click(Nothing, Nothing)
                End If
                ' This comparison is ordinal and case-sensitive, unlike the PDF check above.
                If Path.GetExtension(filename) = ".xml" Then
                    Dim xmlDocument1 As New XmlTextReader(filename)
                    ' With no resolver, external DTDs and entities are not fetched while the
                    ' dropped file is scanned.
                    xmlDocument1.XmlResolver = Nothing
                    Dim xmlread As Boolean = False
                    Try
                    While xmlDocument1.Read
                        If xmlDocument1.NodeType = XmlNodeType.Element Then
                            ' Only files that contain a telnoNorView_View element are opened.
                            ' Reading stops at the first one.
                            If xmlDocument1.Name = "telnoNorView_View" Then
                                'lorvaDexのファイルかのチェック
                                xmlread = True  'OK
                                Exit While
                            End If
                        End If
                    End While
                    Catch ex As XmlException
                        xmlread = False
                    Finally
                        xmlDocument1.Close()
                    End Try
                    If xmlread Then
                        g_xml_filename = filename
                        ButtonItem_Open_Click(Nothing, Nothing)
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub Form1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Every drag is accepted here. Filtering by extension happens only in DragDrop.
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If e.CloseReason = CloseReason.ApplicationExitCall Then Exit Sub    'exit()で終了したときはRegisterを抜ける

        '当日の登録量が1件以上であれば問い合わせの表示
        If (enroll_server <> "") And (g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy) Then     '参加登録を行う場合 enroll_server <> ""
            ' The enrollment dialog is shown only if the course date string matches today's date
            ' in the same format, and only if Init_Dialog reports there is something to show.
            If g_coursedate = Now.ToString(My.Resources.FORMAT_DATE) Then
                If dlgEnroll.Init_Dialog() Then
                    dlgEnroll.ShowDialog(Me)
                End If
            End If
        End If

        If g_rec Then
            g_recwriter.Close()
        End If

        If g_opencourse AndAlso (g_iesSucess And g_messagemode) Then         'コース受講が異常終了したとき
            ' "#" in the room name is encoded as %23, so it is not read as a URL fragment. For
            ' example, room A#1 is sent as group=A%231.
            Dim url As String = serverMessage_URL & "?mode=end&from=" & g_iesUserID & "&group=" & my_room.Replace("#", "%23")
            Dim datas As New System.Collections.Specialized.NameValueCollection()

            Dim status As String
            Dim retrySend As Boolean
            ' retrySend is reset on each pass. The send repeats only when an exception occurs and
            ' the user chooses Retry. Cancel ends the loop and the close goes on.
            Do
                retrySend = False
            Try
                status = HTTPSend_PostData(url, datas, -1)
            Catch ex As Exception
                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + "err:" + ex.StackTrace)
                Dim result As MsgBoxResult = MsgBox(String.Format(My.Resources.MSG_SENDERROR, ex.Message), MsgBoxStyle.RetryCancel, oTitle)
                retrySend = (result = MsgBoxResult.Retry)
            End Try
            Loop While retrySend
        End If

        'レジストリ操作
        'HKEY_CURRENT_USERツリーのSoftwareサブキーを開く
        Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\System Technology i\telnoNor Viewer")
        'レジストリに書き込む
        If Me.WindowState = FormWindowState.Normal Then
            ' Bounds are written only in the Normal state, so a maximized or minimized size never
            ' replaces the saved restore size. When the form is minimized, no window values are
            ' written and the previous ones remain.
            regkey.SetValue("Left", Me.Left)
            regkey.SetValue("Top", Me.Top)
            regkey.SetValue("Width", Me.Width)
            regkey.SetValue("Height", Me.Height)
            regkey.SetValue("WindowState", CInt(FormWindowState.Normal))
        End If
        If Me.WindowState = FormWindowState.Maximized Then
            regkey.SetValue("WindowState", 1)
        End If
        If ButtonItem_File1.Tag IsNot Nothing Then
            ' A recent-file slot whose Tag is Nothing is left untouched, so its old registry value
            ' remains.
            regkey.SetValue("FileList1", ButtonItem_File1.Tag)
        End If
        If ButtonItem_File2.Tag IsNot Nothing Then
            regkey.SetValue("FileList2", ButtonItem_File2.Tag)
        End If

        If ButtonItem_File3.Tag IsNot Nothing Then
            regkey.SetValue("FileList3", ButtonItem_File3.Tag)
        End If

        If ButtonItem_File4.Tag IsNot Nothing Then
            regkey.SetValue("FileList4", ButtonItem_File4.Tag)
        End If

        regkey.SetValue("ToolTips", CheckBoxItem_ToolTips.Checked)
        Dim bg As Color = ColorPicker_Text.SelectedColor
        ' Each color is stored as six hex digits in RGB order. For example, R=255, G=128, B=0 is
        ' stored as "FF8000".
        regkey.SetValue("Color_Text", String.Format("{0:X2}{1:X2}{2:X2}", bg.R, bg.G, bg.B))
        bg = ColorPicker_Line.SelectedColor
        regkey.SetValue("Color_Line", String.Format("{0:X2}{1:X2}{2:X2}", bg.R, bg.G, bg.B))
        bg = ColorPicker_BoxLine.SelectedColor
        regkey.SetValue("Color_BoxLine", String.Format("{0:X2}{1:X2}{2:X2}", bg.R, bg.G, bg.B))
        bg = ColorPicker_BackColor.SelectedColor
        regkey.SetValue("Color_Back", String.Format("{0:X2}{1:X2}{2:X2}", bg.R, bg.G, bg.B))
        regkey.SetValue("Admin_Display", ComboBoxItem_AdminDisplay.SelectedIndex)
        regkey.Close()

        ' Every open PDF document is closed before the loop below deletes temp files and their
        ' related files.
        For Each chldfrm As System.Windows.Forms.Form In Me.MdiChildren
            If chldfrm.Name = "FormDocument" Then
                Dim docfrm As FormDocument = CType(chldfrm, FormDocument)
                docfrm.PdfDocument1.Close()
            End If
        Next
        Dim fileIndex As Integer = 0
        For Each tempfile As String In g_tempfiles
            If g_opencourse Then        'コース受講の場合はPDFのすり替えがあるため再処理
                ' In a course, a temp file may be a downloaded copy whose name differs from its
                ' PDF entry. deleteCourseCopy removes only those copies.
                deleteCourseCopy(tempfile, g_pdffiles(fileIndex))
                Dim foldername As String = Path.GetDirectoryName(tempfile)
                ' Cache pruning covers the folder of every course temp file. For example, with
                ' localcash "7", a .cash file last written 8 days ago gives DateDiff 8, which is
                ' more than 7, so it is deleted. A file written 7 days ago is kept.
                Dim Files As String() = System.IO.Directory.GetFiles(foldername, "*.cash")
                If Files.Length > 0 Then
                    For i = 0 To Files.Length - 1
                        If localcash <> "" Then     '0の時は宣言のみ
                            Dim last_write As DateTime = File.GetLastWriteTime(Files(i))
                            If DateDiff(DateInterval.Day, last_write, Now) > CInt(localcash) Then       '日
                                File.Delete(Files(i))
                            End If
                        End If
                    Next
                End If
                ' .zcash files are pruned by the same age rule as .cash files.
                Dim zcashFiles As String() = System.IO.Directory.GetFiles(foldername, "*.zcash")
                If zcashFiles.Length > 0 Then
                    For i = 0 To zcashFiles.Length - 1
                        If localcash <> "" Then     '0の時は宣言のみ
                            Dim last_write As DateTime = File.GetLastWriteTime(zcashFiles(i))
                            If DateDiff(DateInterval.Day, last_write, Now) > CInt(localcash) Then       '日
                                File.Delete(zcashFiles(i))
                            End If
                        End If
                    Next
                End If
            End If

            ' Autosave files are removed for every temp file, whether or not a course is open.
            deleteAutosave(tempfile)
            fileIndex = fileIndex + 1
        Next

        Dim imgfile As String

        ' Only images that still exist are deleted, so a file already removed raises no error.
        For Each imgfile In g_imgfiles
            If File.Exists(imgfile) Then
                File.Delete(imgfile)
            End If

        Next

        'プロセスが残っている時は削除
        Dim path_temp As String = System.IO.Path.GetTempPath    'テンポラリディレクトリに出力する
        ' The per-user temp folder name is the Base64 text of the UTF-8 bytes of g_username. For
        ' example, "abc" gives the folder YWJj.
        Dim user_folder As String = System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(g_username))
        If File.Exists(path_temp + user_folder + "\course.tmp") Then
            File.Delete(path_temp + user_folder + "\course.tmp")
        End If

        'ショートカットキー解除 2016/01/22                '登録解除しなくても強制終了なため残らない
        If id <> 0 Then                             'コース受講のときは0
            UnregisterHotKey(Handle, id)            'WindowsKeyを解除
        End If

        'ショートカットキー解除 2016/01/22
        If id_x <> 0 Then                           '先生機能なのでコース受講のときは0
            UnregisterHotKey(Handle, id_x)          '閉じるボタンを解除
        End If

        '閉じる場合はMutexを開放 ログアウト時は、残す
        mutexObject.ReleaseMutex()                  ' Mutexの開放
        mutexObject.Close()                         ' リソースの開放

        'PCの電源を切るボタンのクリックでWindowsKeyを起動させる  viewer.configのBackToWindowsStartが1の時は電源を切らないでWindowsに戻る
        'WindowsKey+Xで起動
        If g_BackToWindowsStart = True Then
            'Windows8,8.1,10であればPCの電源を切るボタンのクリックでWindowsKeyを起動
            Dim os As OperatingSystem = Environment.OSVersion
            ' Ctrl+Esc is sent only on NT platforms with version 6.2 or higher. For example, 6.1
            ' is skipped, while 6.2 and 10.0 send it.
            If os.Platform = PlatformID.Win32NT Then
                If os.Version.Major > 6 OrElse (os.Version.Major = 6 AndAlso os.Version.Minor >= 2) Then
                    System.Windows.Forms.SendKeys.Send("^{ESC}")
                End If
            End If

        End If

    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While VNC is active, the close is cancelled and nothing below runs, so FormClosed does
        ' not run either.
        If (vnc_server <> "") And ButtonItem_VNC.Checked Then
            MsgBox(My.Resources.MSG_VNCRUNNING, MsgBoxStyle.OkOnly, oTitle)
            e.Cancel = True
            Exit Sub
        End If

        ' The exit notice is sent only to server type 2 at version 2 or later, and only for
        ' meeting and course viewer types. It is skipped when abort_exit is set.
        If (g_servertype = 2 And g_serverversion >= 2) And (g_viewertype = ViewerType.Meeting Or g_viewertype = ViewerType.Meeting_Easy Or g_viewertype = ViewerType.Meeting_SuperEasy Or g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy) Then
            If Not abort_exit Then      'プログラムでabortする場合

                ' The server event stream is stopped before the exit message is posted.
                sseStop()

                '授業退出
                Dim url As String = server_URL & "/RestViewer.php" & "?mode=exit"
                Dim datas As New System.Collections.Specialized.NameValueCollection()
                Dim xml_data As New System.Collections.Specialized.NameValueCollection()
                xml_data.Add("UserID", g_iesUserID)
                xml_data.Add("CourseID", g_courseid)
                xml_data.Add("RoomID", my_room)

                ' UserID, CourseID and RoomID are packed by MakeRestXML into a single "xml" form
                ' field.
                datas.Add("xml", MakeRestXML(xml_data))

                Dim status As String = HTTPSend_PostData(url, datas, -1)     '退席メッセージの発行
                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " join meeting ")

                If status IsNot Nothing AndAlso status <> "" Then
                End If
            End If
        End If

        If ButtonItem_RDP.Checked = True Then
            If Not (m_pRdpSession Is Nothing) Then
                ' The session is closed, and its COM reference released, before rdp-off is
                ' broadcast. A failure is shown to the user, but the broadcast is still sent.
                Try
                    'Close the RDP session
                    CType(m_pRdpSession, RDPCOMAPILib.IRDPSRAPISharingSession).Close()
                    'Release reference to the session
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_pRdpSession)
                    m_pRdpSession = Nothing
                Catch ex As Exception
                    MsgBox("Error occured while stopping presentation. Error: " + ex.ToString(), MsgBoxStyle.OkOnly, oTitle)
                End Try
                sendBroadcastMessage("rdp-off", "")
            End If
        End If
        ' CompareExchange with 0 and 0 only reads the flag atomically. Setting it to 1 afterwards
        ' means a repeated FormClosing will not abort the thread again.
        If System.Threading.Interlocked.CompareExchange(stopFlg, 0, 0) = 0 Then
            System.Threading.Interlocked.Exchange(stopFlg, 1)
            If ThreadProc IsNot Nothing Then
                ThreadProc.Abort()
            End If
        End If

        ' For an Integer, Nothing is 0, so this runs only when a VNC process id was recorded. If
        ' the process has already exited, GetProcessById throws, and the empty Catch ignores it.
        If pid_vnc <> Nothing Then
            Try
                Dim proc As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessById(pid_vnc)
                If proc IsNot Nothing Then
                    proc.Kill()
                    proc.Dispose()
                    proc = Nothing
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

    ' A temp file whose name matches its PDF entry is kept. Only replaced ones (a course's
    ' downloaded copies) are deleted, together with their .xml.
    Private Sub deleteCourseCopy(ByVal tempfile As String, ByVal pdffile As String)
        ' For example, a temp file named abc123.pdf paired with the entry lesson.pdf is deleted,
        ' along with abc123.xml. A temp file named lesson.pdf is kept.
        If Path.GetFileName(tempfile) <> pdffile Then
            If File.Exists(tempfile) Then
                File.Delete(tempfile)
            End If
            Dim xmlfile As String = Path.ChangeExtension(tempfile, ".xml")
            If (File.Exists(xmlfile)) Then
                File.Delete(xmlfile)
            End If
        End If
    End Sub

    ' The autosave's .sav and .note of a temp file lie in the temp folder's user folder.
    Private Sub deleteAutosave(ByVal tempfile As String)
        ' For example, the temp file C:\work\doc.pdf maps to doc.sav and doc.note under temp_path
        ' plus username_64.
        If File.Exists(temp_path + username_64 + "\" + Path.GetFileNameWithoutExtension(tempfile) + ".sav") Then
            File.Delete(temp_path + username_64 + "\" + Path.GetFileNameWithoutExtension(tempfile) + ".sav")
        End If
        If File.Exists(temp_path + username_64 + "\" + Path.GetFileNameWithoutExtension(tempfile) + ".note") Then
            File.Delete(temp_path + username_64 + "\" + Path.GetFileNameWithoutExtension(tempfile) + ".note")
        End If
    End Sub

    '2014.5.16 プログラム異常終了処理 仮設定
    Public Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        ' The cleanup sits in Finally, so it runs even if showing the message box fails.
        Try
            System.Windows.Forms.MessageBox.Show("例外が発生しました。詳細:" & e.Exception.Message, "エラー")
        Finally
            ' Application.Exit below makes FormClosed return early, so what the normal close removes
            ' (a course's downloaded copies, their .xml, the images) is removed here instead.
            Dim tempfile As String
            Dim fileIndex As Integer = 0
            ' g_tempfiles and g_pdffiles are walked with a shared index, as in FormClosed. Cache
            ' pruning and autosave removal are not done on this path.
            For Each tempfile In g_tempfiles
                If g_opencourse Then
                    deleteCourseCopy(tempfile, g_pdffiles(fileIndex))
                End If
                fileIndex = fileIndex + 1
            Next
            Dim imgfile As String
            For Each imgfile In g_imgfiles
                If File.Exists(imgfile) Then
                    File.Delete(imgfile)
                End If
            Next
            ' The hot key is released using id without the non-zero check that FormClosed applies.
            UnregisterHotKey(Me.Handle, id)
            Application.Exit()
        End Try
    End Sub

End Class
