' Fetches a course's XML list of additional documents, records each new entry, then fetches and
' opens only the last document in the list. The XML is read with credentials from a URL built from
' doc_url and g_courseid. Its entries are appended to the shared g_pdffiles and g_titles lists.
' The chosen document is taken, in order of preference, from a fresh enough local cache, from the
' g_localpdf folder, or from the server. In every case it ends as a hidden ".tmp" file under a
' per-user temp folder. The globals g_filename, g_pdf_filename and g_title are set before
' ButtonItem_New_Click shows it, and the file is then logged to course.tmp.
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Xml
Imports Xceed.FileSystem
Imports Xceed.Zip

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Private Sub AddtionalDocument_Load()

        Dim strAddtionURL As String
        '8.2.追加ドキュメントの表示(旧eKit)
        '10.1追加ローカルデータのドキュメント表示(旧eKit)
        'コース用追加ドキュメントURLを作成(XMLファイル)
        strAddtionURL = doc_url & g_courseid & ".xml"
        '追加ドキュメントURLの接続
        Dim wreq1 As HttpWebRequest
        wreq1 = WebRequest.Create(strAddtionURL)
        wreq1.Credentials = New System.Net.NetworkCredential(userName, password)

        '応答用HttpWebRequest作成
        Dim wres1 As HttpWebResponse
        wres1 = wreq1.GetResponse()

        'リクエスト送信後の Stream を取得する
        Dim strm1 As Stream = wres1.GetResponseStream()

        'Stream から XmlReader を取得する
        Dim rdr1 As XmlReader = XmlReader.Create(strm1)
        Dim fileName As String
        Dim docName As String
        ' Holds each document's flag at its index in g_pdffiles, growing past 100 as needed.
        Dim pdfZip(100) As String
        ' Only elements named telnoNor_eKit are used; their file, name and optional zip attributes
        ' describe one document.
        Do While (rdr1.Read())

            Select Case rdr1.NodeType
                Case XmlNodeType.Element
                    If rdr1.Name = "telnoNor_eKit" Then
                        Dim zipFlag As String = ""
                        rdr1.ReadAttributeValue()
                        fileName = rdr1.GetAttribute("file")
                        docName = rdr1.GetAttribute("name")
                        If rdr1.GetAttribute("zip") IsNot Nothing Then
                            zipFlag = rdr1.GetAttribute("zip")
                            If zipFlag = "true" Then
                                ' Zipped documents are listed under their ".pdf" name so the list
                                ' and caches use one name; the ".zip" form is restored when the
                                ' URL is built.
                                fileName = fileName.ToString.Replace(".zip", ".pdf")
                            End If
                        End If
                        ' An entry is skipped if its name is already listed, or if it would
                        ' resolve outside the temp folder when appended to it.
                        If Not g_pdffiles.Contains(fileName) AndAlso IsPathInside(Path.GetTempPath(), fileName) Then  '重複は取得しない
                            g_pdffiles.Add(fileName)
                            g_titles.Add(docName)
                            If g_pdffiles.Count > pdfZip.Length Then ReDim Preserve pdfZip(g_pdffiles.Count - 1)
                            pdfZip(g_pdffiles.Count - 1) = zipFlag
                        End If
                    End If
            End Select
        Loop

        strm1.Close()

        Dim count As Integer
        ' count points at the last entry in g_pdffiles, and every later step uses only that one
        ' document.
        count = g_pdffiles.Count - 1

        Dim strAddtionPDF As String
        Dim bDown As Boolean
        Dim tempPath As String
        Dim localPath As String
        localPath = Path.GetTempPath()
        ' The Base64 form of the user name is used as a per-user subfolder under the temp path.
        Dim userID As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(g_username))
        ' Opened before any download; the added file joins the list.
        Dim sw As StreamWriter = New StreamWriter(localPath & userID & "\" & "course.tmp", True, System.Text.Encoding.UTF8)
        If pdfZip(count) IsNot Nothing And pdfZip(count) = "true" Then
            strAddtionPDF = doc_url & g_pdffiles.Item(count)
            If g_servertype = 2 Then
                ' For server type 2 the course id is added as a folder, for example doc_url &
                ' "C01/" & "a.pdf".
                strAddtionPDF = doc_url & g_courseid & "/" & g_pdffiles.Item(count)
            End If
            strAddtionPDF = strAddtionPDF.Replace(".pdf", ".zip")
            ' A random name keeps concurrent or repeated downloads from overwriting each other.
            tempPath = localPath & userID & "\" & Path.GetRandomFileName() & ".zip"
        Else
            strAddtionPDF = doc_url & g_pdffiles.Item(count)
            If g_servertype = 2 Then
                strAddtionPDF = doc_url & g_courseid & "/" & g_pdffiles.Item(count)
            End If
            tempPath = localPath & userID & "\" & Path.GetRandomFileName() & ".tmp"
        End If
        bDown = True
        Dim local_caches As String = ""
        If localcash <> "" Then
            If pdfZip(count) IsNot Nothing And pdfZip(count) = "true" Then
                ' The cache name is the document name with a new extension, for example
                ' "guide.pdf" becomes "guide.zcash" when zipped and "guide.cash" otherwise.
                local_caches = localPath & userID & "\" & Path.ChangeExtension(g_pdffiles.Item(count), ".zcash")
            Else
                local_caches = localPath & userID & "\" & Path.ChangeExtension(g_pdffiles.Item(count), ".cash")
            End If
            If File.Exists(local_caches) Then
                '期限の過ぎたキャッシュは保存しない
                Dim dt As Date = File.GetLastWriteTime(local_caches)
                ' localcash is the cache lifetime in days; with "7", a cache written 3 days ago
                ' gives 3 <= 7 and is reused instead of downloaded.
                If DateDiff(DateInterval.Day, dt, Now) <= CInt(localcash) Then
                    bDown = False
                    If Path.GetExtension(local_caches) = ".cash" Then
                        FileCopy(local_caches, tempPath)
                        Dim attribute As FileAttributes = System.IO.File.GetAttributes(tempPath)
                        ' The working copy is hidden and marked not-indexed and system so it stays
                        ' out of sight in the temp folder.
                        System.IO.File.SetAttributes(tempPath, attribute Or IO.FileAttributes.Hidden Or IO.FileAttributes.NotContentIndexed Or IO.FileAttributes.System)
                    End If
                    If Path.GetExtension(local_caches) = ".zcash" Then
                        Xceed.Zip.Licenser.LicenseKey = "YOUR-XCEED-ZIP-LICENSE-KEY"
                        Dim srcpath As DiskFile = New DiskFile(local_caches)
                        Dim srczip As ZipArchive = New ZipArchive(srcpath)
                        If zippassword <> "" Then
                            srczip.DefaultDecryptionPassword = zippassword
                        End If
                        Dim srcfile As AbstractFile()
                        srcfile = srczip.GetFiles(True, New NameFilter("*.*"))
                        Dim extractPath As DiskFolder = New DiskFolder(IO.Path.GetDirectoryName(local_caches))
                        ' All entries are extracted next to the cache file and overwrite existing
                        ' ones, using zippassword when it is set.
                        srczip.CopyFilesTo(m_events, "Extracting", extractPath, True, True, New Xceed.FileSystem.NameFilter("*.*"))
                        For Each f As AbstractFile In srcfile
                            ' Each extracted entry is moved to the ".tmp" form of tempPath, which
                            ' is the name later stored in g_filename.
                            Rename(Path.GetDirectoryName(local_caches) & "\" & Path.GetFileName(f.FullName), Path.ChangeExtension(tempPath, ".tmp"))
                            Dim attribute As FileAttributes = System.IO.File.GetAttributes(Path.ChangeExtension(tempPath, ".tmp"))
                            System.IO.File.SetAttributes(Path.ChangeExtension(tempPath, ".tmp"), attribute Or IO.FileAttributes.Hidden Or IO.FileAttributes.NotContentIndexed Or IO.FileAttributes.System)
                        Next
                    End If
                End If
            End If
        End If
        If bDown Then
            Dim strUpdate As String = ""
            If g_localpdf <> "" Then
                ' Timestamp of the local copy. If the file does not exist, .NET returns a
                ' year-1601 date, so any server date compares newer and a download follows.
                Dim dt As Date = File.GetLastWriteTime(g_localpdf & "\" & g_pdffiles.Item(count))
                Dim bDL As Boolean = False

                Dim HTTPReq As HttpWebRequest = Nothing
                Dim HTTPRes As HttpWebResponse = Nothing
                Try
                    '通信のためのWebRequestを作成する
                    HTTPReq = DirectCast(WebRequest.Create(strAddtionPDF), HttpWebRequest)
                    'HEADメソッドを指定すると、サーバーからデータを取得せず、ヘッダのみ取得できる
                    HTTPReq.Method = WebRequestMethods.Http.Head
                    'サーバーからの応答を受信するためのWebResponseを取得
                    HTTPRes = DirectCast(HTTPReq.GetResponse(), HttpWebResponse)
                    Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " " & "PDFのサーバチェック" & " " & strAddtionPDF & " " & "StatusCode:" & CType(HTTPRes.StatusCode, Integer) & " " & "LastModified:" & CType(HTTPRes.LastModified, String))
                    If HTTPRes.StatusCode = HttpStatusCode.OK Then
                        strUpdate = HTTPRes.LastModified.ToString("yyyy/MM/dd HH:mm:ss")
                        Dim strLastModified As String = dt.ToString("yyyy/MM/dd HH:mm:ss")
                        Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " " & "PDFの比較結果" & "  " & "strUpdate:" & strLastModified & " " & "strLastModified:" & strUpdate)
                        ' Both dates use the fixed-width "yyyy/MM/dd HH:mm:ss" format, so ordinal
                        ' string order matches time order; "2023/01/05 10:00:00" < "2023/02/01
                        ' 09:00:00" triggers a download.
                        If strLastModified < strUpdate Then
                            bDL = True
                        End If
                    End If
                Catch ex As Exception

                Finally
                    If HTTPRes IsNot Nothing Then
                        '閉じる
                        HTTPRes.Close()
                    End If
                End Try

                If bDL Then
                    Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " " & "PDFのダウンロード開始" & " " & tempPath)
                    If Not Me.Download_PDF(strAddtionPDF, tempPath, local_caches) Then
                        ' A failed download closes the form and stops before any global is set or
                        ' any document is shown.
                        Close()
                        Exit Sub
                    End If
                    Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " " & "PDFのダウンロード終了" & " " & tempPath)
                    ' The downloaded file is read from the ".tmp" form of tempPath and copied into
                    ' the g_localpdf folder.
                    FileCopy(Path.ChangeExtension(tempPath, ".tmp"), g_localpdf & "\" & g_pdffiles.Item(count))
                    ' The server's LastModified is stamped on the local copy, so the next run's
                    ' comparison finds it up to date.
                    System.IO.File.SetLastWriteTime(g_localpdf & "\" & g_pdffiles.Item(count), DateTime.Parse(strUpdate))
                Else
                    ' tempPath is switched to ".tmp" here so that g_filename below names the copy
                    ' just made.
                    tempPath = Path.ChangeExtension(tempPath, ".tmp")
                    FileCopy(g_localpdf & "\" & g_pdffiles.Item(count), tempPath)
                    Dim attribute As FileAttributes = System.IO.File.GetAttributes(tempPath)
                    System.IO.File.SetAttributes(tempPath, attribute Or IO.FileAttributes.Hidden Or IO.FileAttributes.NotContentIndexed Or IO.FileAttributes.System)
                    ' The local file's own timestamp is kept on the working copy.
                    System.IO.File.SetLastWriteTime(tempPath, dt)
                    Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " " & "PDFのローカル使用" & " " & tempPath)
                    g_tempfiles.Add(tempPath)
                End If
            Else
                '11.1.2　追加ドキュメントをサーバーからダウンロードして表示
                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " " & "PDFのダウンロード開始" & " " & tempPath)
                If Not Me.Download_PDF(strAddtionPDF, tempPath, local_caches) Then
                    Close()
                    Exit Sub
                End If
                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " " & "PDFのダウンロード終了" & " " & tempPath)
            End If
        Else
            g_tempfiles.Add(Path.ChangeExtension(tempPath, ".tmp"))
            Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " " & "PDFがキャッシュから利用" & " " & tempPath)
        End If
        g_pdf_filename = g_pdffiles.Item(count)
        g_filename = Path.ChangeExtension(tempPath, ".tmp")
        g_title = g_titles.Item(count)
        preview_click = False
        ' The globals above must be set first, because ButtonItem_New_Click opens the document
        ' they describe.
        ButtonItem_New_Click(Nothing, Nothing)
        ' Each line in course.tmp is "working file,document name,title".
        sw.WriteLine(g_filename & "," & g_pdffiles.Item(count) & "," & g_title)
        sw.Close()

    End Sub

    ''' <summary>
    ''' Returns True for a Nothing path; otherwise resolves base plus path and requires the result
    ''' to lie strictly below the base. With base "C:\Temp", "a.pdf" gives True, while "..\x.pdf"
    ''' (resolves to "C:\x.pdf") and "" (resolves to the base itself) give False, as does any path
    ''' that throws.
    ''' </summary>
    Private Shared Function IsPathInside(ByVal baseFolder As String, ByVal relativePath As String) As Boolean
        If relativePath Is Nothing Then
            Return True
        End If
        Try
            ' Exactly one trailing separator is forced, so "C:\Temp" and "C:\Temp\" give the same
            ' root and "C:\TempX" cannot match by prefix.
            Dim root As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim full As String = Path.GetFullPath(root & relativePath)
            Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase) AndAlso full.Length > root.Length
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub ButtonItem_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Help.Click
        ' The shell opens the help namespace with whatever handler is registered for that file or
        ' URL.
        System.Diagnostics.Process.Start(HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Size 28 fixes the marshalled size: a 4-byte type plus a 24-byte MOUSEINPUT when IntPtr is 4
    ''' bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Size:=28)>
    Private Structure INPUT
        Public [type] As Integer
        Public ki As MOUSEINPUT
    End Structure

    ''' <summary>
    ''' Flag values combine bitwise, for example Alt Or Shift = 5.
    ''' </summary>
    <Flags>
    Public Enum KeyModifiers As Integer
        None = 0
        Alt = 1
        Control = 2
        Shift = 4
    End Enum

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Private Structure MOEVENTS
        Public mx As Integer
        Public my As Integer
        Public mFrg As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Private Structure MOUSEINPUT
        Public dx As Integer
        Public dy As Integer
        Public mouseData As Integer
        Public dwFlags As Integer
        Public time As Integer
        Public dwExtraInfo As IntPtr
    End Structure

    Public Delegate Sub ProcBridge(ByVal type As Integer, ByVal str As String)

    Private Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

    Public Enum ViewerType As Integer
        Course = 0
        Meeting = 1
        Meeting_Easy = 2
        Course_Easy = 3
        Meeting_SuperEasy = 4
    End Enum

End Class
