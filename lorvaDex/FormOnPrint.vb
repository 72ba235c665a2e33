Imports System.Xml
Imports System.IO
Imports System.Text
Imports System.Net
Imports Xceed.Zip
Imports Xceed.FileSystem
Imports System.Web

''' <summary>
''' Print-order dialog: the user picks PDFs from the list, enters delivery details and options, and
''' sees a live price. ButtonX1 zips the chosen files, posts them with an XML order to the server
''' and opens the payment page. It relies on frmForm1 and the price and file fields being filled by
''' the caller before it is shown.
''' </summary>
Public Class FormOnPrint

    ''' <summary>
    ''' Owning main form, which must be assigned before any click: it supplies the dialog title,
    ''' user and course IDs, credentials, server URL, proxy settings, locale and the MDI children
    ''' searched in Mode2.
    ''' </summary>
    Public frmForm1 As lorvaDex.Form1
    ''' <summary>
    ''' Per-page price used by the pricing handlers when CheckBoxX_Mono is checked; price_color
    ''' plays the same role for CheckBoxX_Color, and price_base is a flat charge added once per
    ''' order.
    ''' </summary>
    Public price_mono As Integer
    Public price_color As Integer
    Public price_base As Integer
    ''' <summary>
    ''' Full source paths, indexed from 1: list row i maps to element i + 1, so element 0 is never
    ''' read and at most 100 files fit. pdf_name_list holds the matching bare file names used inside
    ''' the staging folder.
    ''' </summary>
    Public pdf_file_list(100) As String
    Public pdf_name_list(100) As String
    ''' <summary>
    ''' Number of rows in ListViewEx1 that map to files; the submit loops only look at rows 0 to
    ''' pdf_file_count - 1.
    ''' </summary>
    Public pdf_file_count As Integer

    ''' <summary>
    ''' Receives progress events from CopyFilesTo while the archive is built; see
    ''' m_events_ByteProgression.
    ''' </summary>
    Private WithEvents m_events As New ZipEvents()

    ''' <summary>
    ''' Win32 CopyFileA. It returns 0 on failure; bFailIfExists = 0 lets it overwrite an existing
    ''' target.
    ''' </summary>
    Public Declare Ansi Function CopyFile Lib "KERNEL32" Alias "CopyFileA" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal bFailIfExists As Integer) As Integer

    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates the form, stages and zips the selected files, posts a multipart request, reads
    ''' order_no and print_course_id from the XML reply, then shows the payment page modally. On any
    ''' upload or reply error it removes the staged files and re-enables the buttons.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Dim total As Integer
        Dim oResult As MsgBoxResult

        If TextBoxX_Zip.Text = "" Then
            MsgBox("郵便番号を必ず指定してください", MsgBoxStyle.OkOnly, frmForm1.oTitle)
            TextBoxX_Zip.Focus()
            Exit Sub
        End If
        If TextBoxX_Addr1.Text = "" Then
            MsgBox("住所1を必ず指定してください", MsgBoxStyle.OkOnly, frmForm1.oTitle)
            TextBoxX_Addr1.Focus()
            Exit Sub
        End If
        If TextBoxX_Name.Text = "" Then
            MsgBox("お名前を必ず指定してください", MsgBoxStyle.OkOnly, frmForm1.oTitle)
            TextBoxX_Name.Focus()
            Exit Sub
        End If
        If TextBoxX_Tel.Text = "" Then
            MsgBox("TELを必ず指定してください", MsgBoxStyle.OkOnly, frmForm1.oTitle)
            TextBoxX_Tel.Focus()
            Exit Sub
        End If
        If TextBoxX_EMAIL.Text = "" Then
            MsgBox("EMAILを必ず指定してください", MsgBoxStyle.OkOnly, frmForm1.oTitle)
            TextBoxX_EMAIL.Focus()
            Exit Sub
        End If
        ' DateDiff("d", deliver, today) is today minus the delivery date, so later dates give
        ' negative numbers. From 13:00 the date must be at least two days ahead, e.g. at 14:00 on
        ' the 10th, the 11th gives -1 and is refused while the 12th gives -2 and passes. Up to
        ' 12:59 tomorrow is enough.
        If DateTimeInput_Deliver.Text <> "" Then
            Dim [cdate] = Now.ToString("yyyy/MM/dd")
            Dim days = DateDiff("d", DateTimeInput_Deliver.Value, [cdate])
            Dim hour = DateTime.Now.Hour
            If hour > 12 Then
                If days > -2 Then
                    MsgBox("配達指定日は翌々日以降を必ず指定してください", MsgBoxStyle.OkOnly, frmForm1.oTitle)
                    TextBoxX_EMAIL.Focus()
                    Exit Sub
                End If
            Else
                If days > -1 Then
                    MsgBox("配達指定日は翌日以降を必ず指定してください", MsgBoxStyle.OkOnly, frmForm1.oTitle)
                    TextBoxX_EMAIL.Focus()
                    Exit Sub
                End If
            End If
        End If
        total = 0
        For i As Integer = 0 To pdf_file_count - 1
            If ListViewEx1.Items(i).Checked Then
                total += 1
            End If
        Next i
        ' Zero checked files stops here, so later steps can assume at least one file.
        If total = 0 Then
            MsgBox("印刷のためのファイルを1つ以上選択してください", MsgBoxStyle.OkOnly, frmForm1.oTitle)
            Exit Sub
        End If

        oResult = MsgBox("印刷を依頼しますか?", MsgBoxStyle.YesNo, frmForm1.oTitle)
        If oResult <> MsgBoxResult.Yes Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ButtonX1.Enabled = False
        ButtonX2.Enabled = False

        ' The staging folder lives under the temp path in a folder named by the Base64 of the user
        ' name. The ondemand subfolder is emptied first because the whole folder, not a file list,
        ' is zipped later.
        Dim work_dir As String = System.IO.Path.GetTempPath
        Dim user_name As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(frmForm1.g_username))
        If System.IO.Directory.Exists(work_dir + user_name) = False Then
            MkDir(work_dir + user_name)
        End If
        If System.IO.Directory.Exists(work_dir + user_name + "\ondemand") = False Then
            MkDir(work_dir + user_name + "\ondemand")
        End If
        For Each old_file As String In System.IO.Directory.GetFiles(work_dir + user_name + "\ondemand")
            System.IO.File.Delete(old_file)
        Next

        ' The archive name depends only on the user ID, so a leftover archive from an earlier run
        ' is deleted before a new one is created.
        Dim zipfname As String = "print_" + frmForm1.g_iesUserID + ".zip"

        ProgressBarX1.Visible = True
        ProgressBarX1.Value = 0
        ProgressBarX1.Text = "0%"
        LabelX_Msg.Text = "印刷要求の事前処理中"
        Application.DoEvents()

        ' total now counts files actually packaged; it is sent as TotalFiles.
        total = 0
        Xceed.Zip.Licenser.LicenseKey = "<XCEED_ZIP_LICENSE_KEY>"

        ' Mode1 copies the original files from disk; Mode2 saves the open documents instead. When
        ' neither is checked no archive is built here, and opening it for upload later throws into
        ' the Catch.
        If CheckBoxX_Mode1.Checked = True Then

            If System.IO.File.Exists(work_dir + user_name + "\" + zipfname) Then
                System.IO.File.Delete(work_dir + user_name + "\" + zipfname)
            End If
            Dim zipFile1 As New Xceed.FileSystem.DiskFile(work_dir + user_name + "\" + zipfname)
            If zipFile1.Exists = False Then zipFile1.Create()
            Dim objZipArchive1 As New ZipArchive(zipFile1)
            objZipArchive1.DefaultEncryptionMethod = Xceed.Zip.EncryptionMethod.WinZipAes
            Dim filter1 As Xceed.FileSystem.Filter = New Xceed.FileSystem.NameFilter("*.*")
            For i As Integer = 0 To pdf_file_count - 1
                If ListViewEx1.Items(i).Checked Then
                    ' On a failed copy the method restores the buttons and cursor and exits; files
                    ' already copied stay in ondemand until the next run clears them.
                    If CopyFile(pdf_file_list(i + 1), work_dir + user_name + "\ondemand\" + pdf_name_list(i + 1), 0) = 0 Then
                        MsgBox("ファイルのコピーでエラーが発生しました " + pdf_name_list(i + 1), MsgBoxStyle.OkOnly, frmForm1.oTitle)
                        ButtonX1.Enabled = True
                        ButtonX2.Enabled = True
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    total += 1
                End If
            Next i
            Dim df1 As Xceed.FileSystem.DiskFolder = New Xceed.FileSystem.DiskFolder(work_dir + user_name + "\ondemand")
            ' Adds every file in the staging folder to the archive with the WinZip AES default
            ' method, raising ByteProgression on m_events, which moves the bar from 0 to 40%.
            df1.CopyFilesTo(m_events, "Zipping", objZipArchive1, True, True, filter1)
        End If
        If CheckBoxX_Mode2.Checked = True Then

            If System.IO.File.Exists(work_dir + user_name + "\" + zipfname) Then
                System.IO.File.Delete(work_dir + user_name + "\" + zipfname)
            End If
            Dim zipFile2 As New Xceed.FileSystem.DiskFile(work_dir + user_name + "\" + zipfname)
            If zipFile2.Exists = False Then zipFile2.Create()
            Dim objZipArchive2 As New ZipArchive(zipFile2)
            objZipArchive2.DefaultEncryptionMethod = Xceed.Zip.EncryptionMethod.WinZipAes
            Dim filter2 As Xceed.FileSystem.Filter = New Xceed.FileSystem.NameFilter("*.*")
            For i As Integer = 0 To pdf_file_count - 1
                If ListViewEx1.Items(i).Checked Then
                    total += 1
                    ' Finds the open FormDocument whose FileName equals the selected path and
                    ' saves its PdfDocument1 under the staged name. If no child matches, nothing
                    ' is saved for that row, though it is still counted in total.
                    For Each childForm1 As Form In Me.frmForm1.MdiChildren
                        If childForm1.Name = "FormDocument" Then
                            With CType(childForm1, FormDocument)
                                If .FileName = pdf_file_list(i + 1) Then
                                    .PdfDocument1.Save(work_dir + user_name + "\ondemand\" + pdf_name_list(i + 1))
                                    Exit For
                                End If
                            End With
                        End If
                    Next
                End If
            Next i
            Dim df2 As Xceed.FileSystem.DiskFolder = New Xceed.FileSystem.DiskFolder(work_dir + user_name + "\ondemand")
            df2.CopyFilesTo(m_events, "Zipping", objZipArchive2, True, True, filter2)
        End If
        ProgressBarX1.Value = 40
        ProgressBarX1.Text = "40%"
        Application.DoEvents()

        ' The amount box is formatted with thousands separators by the pricing handlers; commas
        ' are stripped so the XML and payment post carry plain digits.
        Dim total_amount As String = TextBoxX_TotalAmount.Text
        total_amount = total_amount.Replace(",", "")

        ' The order XML is built in memory and later embedded as text in the first multipart part.
        Dim sw As New StringWriter
        Dim xmlw As New XmlTextWriter(sw)
        xmlw.WriteStartDocument()
        xmlw.WriteStartElement("XMLData")
        Call writeElement(xmlw, "UserID", frmForm1.g_iesUserID)
        Call writeElement(xmlw, "CourseID", frmForm1.g_courseid)
        Call writeElement(xmlw, "Dist_Name", TextBoxX_Name.Text)
        Call writeElement(xmlw, "Dist_Company", TextBoxX_Company.Text)
        Call writeElement(xmlw, "Dist_Zip", TextBoxX_Zip.Text)
        Call writeElement(xmlw, "Dist_Addr1", TextBoxX_Addr1.Text)
        Call writeElement(xmlw, "Dist_Addr2", TextBoxX_Addr2.Text)
        Call writeElement(xmlw, "Dist_EMail", TextBoxX_EMAIL.Text)
        Call writeElement(xmlw, "Dist_Tel", TextBoxX_Tel.Text)
        Call writeElement(xmlw, "Dist_Deliver", DateTimeInput_Deliver.Text)
        Call writeElement(xmlw, "TotalAmount", total_amount)
        Call writeElement(xmlw, "TotalPage", TextBoxX_TotalPage.Text)
        Call writeElement(xmlw, "TotalFiles", CStr(total))
        ' Color and PrintMode are written only for checked boxes, so the element is omitted when
        ' neither box of a pair is checked.
        If CheckBoxX_Color.Checked = True Then
            Call writeElement(xmlw, "Color", "true")
        End If
        If CheckBoxX_Mono.Checked = True Then
            Call writeElement(xmlw, "Color", "false")
        End If
        If CheckBox_Page1.Checked = True Then
            Call writeElement(xmlw, "PrintMode", "page1")
        End If
        If CheckBox_Page2.Checked = True Then
            Call writeElement(xmlw, "PrintMode", "page2")
        End If
        Call writeElement(xmlw, "FileName", zipfname)
        xmlw.WriteEndElement()
        xmlw.WriteEndDocument()
        xmlw.Flush()
        xmlw.Close()

        ' The tick count serves as the multipart boundary; the body is encoded as UTF-8.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")

        'バウンダリ文字列を決定する
        Dim bstr As String = Environment.TickCount.ToString()
        'URL
        Dim url As String = frmForm1.server_URL + "?mode=print"

        ProgressBarX1.Value = 50
        ProgressBarX1.Text = "50%"
        LabelX_Msg.Text = "印刷要求データの送信中"
        Application.DoEvents()

        Dim order_no As XmlNodeList = Nothing
        Dim print_course_id As XmlNodeList = Nothing
        Dim doc As XmlDocument = New XmlDocument()
        Try
            'WebRequestを作成
            Dim req As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
            ' When g_ProxySetting is False the proxy configured on the main form is used;
            ' otherwise the system default proxy.
            If frmForm1.g_ProxySetting = False Then
                req.Proxy = frmForm1.g_Proxy
            Else
                req.Proxy = System.Net.WebRequest.DefaultWebProxy()
            End If

            'ヘッダに言語を追加
            If frmForm1.g_Locale = "" Then
                req.Headers.Add("Accept-Language", "ja")
            Else
                req.Headers.Add("Accept-Language", frmForm1.g_Locale)
            End If
            'メソッドにPOSTを指定
            req.Method = "POST"
            'ContentTypeを"multipart/form-data"にする
            req.ContentType = "multipart/form-data; boundary=" + bstr
            ' The body is the XML part, then the header of the file part ending in a blank line,
            ' the raw zip bytes, and finally the closing boundary in senddata2.
            Dim msg_data As String = ""
            'パート1
            msg_data += "--" + bstr + _
                vbCrLf + "Content-Disposition: form-data; name=""xml""" + _
                vbCrLf + _
                vbCrLf + sw.ToString() + _
                vbCrLf + "--" + bstr + _
                vbCrLf + "Content-Disposition: form-data; name=""upfile""; filename=""" + zipfname + """" + _
                vbCrLf + "Content-Type: application/octet-stream" + _
                vbCrLf + "Content-Transfer-Encoding: binary" + _
                vbCrLf + _
                vbCrLf
            Dim senddata1 As Byte() = enc.GetBytes(msg_data)

            'パート3
            msg_data = _
                vbCrLf + "--" + bstr + "--" + _
                vbCrLf
            Dim senddata2 As Byte() = enc.GetBytes(msg_data)

            ' ContentLength must equal the exact byte count of both text parts plus the zip,
            ' because the request stream rejects any mismatch.
            Using ifs As New FileStream(work_dir + user_name + "\" + zipfname, FileMode.Open, FileAccess.Read)


            'データが送信できるようにContentLengthを設定する
            req.ContentLength = senddata1.Length + senddata2.Length + ifs.Length
            'ストリームを取得
            Using svst As Stream = req.GetRequestStream()
            '送信するデータを書き込む
            svst.Write(senddata1, 0, senddata1.Length)

            ' An upper bound of 4096 gives a 4097-byte buffer; each chunk read is written straight
            ' to the request stream.
            Dim file_byte(4096) As Byte
            Dim n As Integer = 0
            Dim t As Integer = 0

            While True
                n = ifs.Read(file_byte, 0, file_byte.Length)
                If n = 0 Then Exit While
                svst.Write(file_byte, 0, n)
                t += n
                ' Upload maps onto 50 to 100%: with half the zip sent, 50 + 0.5 * 50 = 75.
                ProgressBarX1.Value = 50 + CInt((t / ifs.Length) * 50)
                ProgressBarX1.Text = ProgressBarX1.Value.ToString + "%"
                Application.DoEvents()
            End While
            ifs.Close()

            svst.Write(senddata2, 0, senddata2.Length)
            'ストリームを閉じる
            svst.Close()
            End Using
            End Using
            'サーバーからの応答を受信
            Dim wes As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            Dim st As Stream = wes.GetResponseStream()
            Dim sr As StreamReader = New StreamReader(st, enc)

            'Document型への変換処理
            Dim xmlSource As String = sr.ReadToEnd()
            sr.Close()
            If xmlSource Is Nothing Then
                Exit Sub
            End If

            ' The reply must be XML. Its first Message element is shown in the label; if Message
            ' is absent, Item(0) is Nothing and the resulting exception lands in the Catch.
            doc.InnerXml = xmlSource
            Dim root As XmlElement = doc.DocumentElement

            'エラーの確認
            Dim errorCodeNodes As XmlNodeList = root.GetElementsByTagName("Message")
            'order_noを受信
            order_no = root.GetElementsByTagName("order_no")
            print_course_id = root.GetElementsByTagName("print_course_id")
            LabelX_Msg.Text = errorCodeNodes.Item(0).InnerText
            ' Missing order_no or print_course_id counts as a server-side refusal; the server's
            ' message becomes the exception text shown to the user.
            If order_no.Count = 0 OrElse print_course_id.Count = 0 Then
                Throw New Exception(LabelX_Msg.Text)
            End If
        Catch ex As Exception
            MsgBox("印刷要求でエラーが発生しました err=" + ex.Message, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            If File.Exists(work_dir + user_name + "\" + zipfname) Then
                File.Delete(work_dir + user_name + "\" + zipfname)
            End If
            For Each tmp_file As String In Directory.GetFiles(work_dir + user_name + "\ondemand")
                File.Delete(tmp_file)
            Next
            ButtonX1.Enabled = True
            Me.Cursor = Cursors.Default
            ButtonX2.Enabled = True
            Exit Sub
        End Try

        Dim browser As New FormWebBrowser
        browser.frmForm1 = frmForm1
        browser.Text = "オンデマンドプリント決済"
        ' The payment URL is the server URL with "RestViewer" removed and a trailing slash
        ' ensured, e.g. "app/RestViewer" becomes "app/".
        Dim target_url As String = frmForm1.server_URL
        target_url = target_url.Replace("RestViewer", "")
        If Not target_url.EndsWith("/") Then target_url &= "/"
        ' Each value is Base64 of its UTF-8 bytes and then URL-encoded, because Base64 output can
        ' contain +, / and =.
        Dim loginid As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(frmForm1.g_iesLoginID))
        Dim password As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(frmForm1.g_iesPassword))
        Dim course_id As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(print_course_id.Item(0).InnerText))
        Dim order As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(order_no.Item(0).InnerText))
        Dim amount As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(total_amount))
        Dim post_data As String = "SUB_TYPE=302&OPERATION=52&caller=lmAdmin.do" + _
                                    "&LoginID=" + HttpUtility.UrlEncode(loginid) + _
                                    "&Password=" + HttpUtility.UrlEncode(password) + _
                                    "&PRINT_COURSE=" + HttpUtility.UrlEncode(course_id) + _
                                    "&PRINT_ORDER=" + HttpUtility.UrlEncode(order) + _
                                    "&PRINT_AMOUNT=" + HttpUtility.UrlEncode(amount)
        ' The form data is sent as the POST body of the navigation, with its content type supplied
        ' in the extra headers argument.
        browser.WebBrowser1.Navigate(target_url + "printService.do", "", Encoding.UTF8.GetBytes(post_data), "Content-Type: application/x-www-form-urlencoded" + vbCrLf)
        'Formの位置
        browser.Left = frmForm1.Left
        browser.Top = frmForm1.Top
        browser.Width = frmForm1.Width
        browser.Height = frmForm1.Height
        ' The method waits here until the payment window closes, then cleans up.
        browser.ShowDialog()

        ProgressBarX1.Value = 100
        ProgressBarX1.Text = "100%"
        ' The ondemand folder is emptied before Directory.Delete because that overload removes
        ' only empty folders.
        File.Delete(work_dir + user_name + "\" + zipfname)
        Dim di As New System.IO.DirectoryInfo(work_dir + user_name + "\ondemand")
        Dim fi As System.IO.FileInfo
        For Each fi In di.GetFiles()
            File.Delete(fi.FullName)
        Next
        System.IO.Directory.Delete(work_dir + user_name + "\ondemand")
        Me.Close()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Recomputes the page total and price whenever a row is checked or unchecked. The page count
    ''' is read from SubItems(2), and CInt throws if that cell is not numeric.
    ''' </summary>
    Private Sub ListViewEx1_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListViewEx1.ItemChecked
        Dim total As Integer = 0
        For i As Integer = 0 To ListViewEx1.Items.Count - 1
            If ListViewEx1.Items(i).Checked Then
                Dim pages As Integer = CInt(ListViewEx1.Items(i).SubItems(2).Text)
                total += pages
            End If
        Next i
        TextBoxX_TotalPage.Text = CStr(total)
        Dim pieces As Integer = 1
        Dim pagemode As Integer = 1
        Dim price As Integer
        ' If neither Mono nor Color is checked, price stays 0 and only price_base is charged.
        If CheckBoxX_Mono.Checked = True Then
            price = price_mono
        End If
        If CheckBoxX_Color.Checked = True Then
            price = price_color
        End If
        If CheckBoxX_Mode3.Checked = True Then
            pieces = 2
        End If
        If CheckBox_Page1.Checked = True Then
            pagemode = 1
        End If
        If CheckBox_Page2.Checked = True Then
            pagemode = 2
        End If
        ' Amount = pieces * ceil(pages / pagemode) * price + price_base. For example, 5 pages at
        ' two per sheet with Mode3, price 10 and base 100 gives 2 * 3 * 10 + 100 = 160.
        TextBoxX_TotalAmount.Text = ((pieces * ToRoundUp(CDbl(total) / pagemode, 0)) * price + price_base).ToString("###,###,##0")

    End Sub

    ''' <summary>
    ''' Shared by all option boxes: it picks the preview image and then repeats the pricing from
    ''' ListViewEx1_ItemChecked, so a pricing change must be made in both handlers.
    ''' </summary>
    Private Sub CheckBoxX_Color_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX_Color.CheckedChanged, CheckBoxX_Mono.CheckedChanged, CheckBoxX_Mode3.CheckedChanged, CheckBoxX_Mode2.CheckedChanged, CheckBoxX_Mode1.CheckedChanged, CheckBox_Page2.CheckedChanged, CheckBox_Page1.CheckedChanged
        ' Images 0 to 2 are the mono previews for Mode1 to Mode3 and 3 to 5 the non-mono ones.
        ' When several modes are checked, the last matching block wins.
        If CheckBoxX_Mode1.Checked = True Then
            If CheckBoxX_Mono.Checked = True Then
                PictureBox1.Image = ImageList1.Images(0)
            Else
                PictureBox1.Image = ImageList1.Images(3)
            End If
        End If
        If CheckBoxX_Mode2.Checked = True Then
            If CheckBoxX_Mono.Checked = True Then
                PictureBox1.Image = ImageList1.Images(1)
            Else
                PictureBox1.Image = ImageList1.Images(4)
            End If
        End If
        If CheckBoxX_Mode3.Checked = True Then
            If CheckBoxX_Mono.Checked = True Then
                PictureBox1.Image = ImageList1.Images(2)
            Else
                PictureBox1.Image = ImageList1.Images(5)
            End If
        End If
        Dim total As Integer = 0
        For i As Integer = 0 To ListViewEx1.Items.Count - 1
            If ListViewEx1.Items(i).Checked Then
                Dim pages As Integer = CInt(ListViewEx1.Items(i).SubItems(2).Text)
                total += pages
            End If
        Next i
        TextBoxX_TotalPage.Text = CStr(total)
        Dim pieces As Integer = 1
        Dim pagemode As Integer = 1
        Dim price As Integer
        If CheckBoxX_Mono.Checked = True Then
            price = price_mono
        End If
        If CheckBoxX_Color.Checked = True Then
            price = price_color
        End If
        If CheckBoxX_Mode3.Checked = True Then
            pieces = 2
        End If
        If CheckBox_Page1.Checked = True Then
            pagemode = 1
        End If
        If CheckBox_Page2.Checked = True Then
            pagemode = 2
        End If
        TextBoxX_TotalAmount.Text = ((pieces * ToRoundUp(CDbl(total) / pagemode, 0)) * price + price_base).ToString("###,###,##0")
    End Sub

    ''' <summary>
    ''' Rounds away from zero at iDigits decimal places: 2.5 with 0 digits gives 3, -2.5 gives -3,
    ''' and 1.25 with 1 digit gives ceil(12.5) / 10 = 1.3. Zero takes the Floor branch and stays 0.
    ''' </summary>
    Public Shared Function ToRoundUp(ByVal dValue As Double, ByVal iDigits As Integer) As Double
        Dim dCoef As Double = System.Math.Pow(10, iDigits)
        If dValue > 0 Then
            Return System.Math.Ceiling(dValue * dCoef) / dCoef
        Else
            Return System.Math.Floor(dValue * dCoef) / dCoef
        End If
    End Function

    Private Sub LabelX13_Click(sender As Object, e As EventArgs) Handles LabelX13.Click
        ' Opens a fixed guide page with the system's default handler for the URL.
        System.Diagnostics.Process.Start("http://www.print-guide.example/www/cms/personal/onprint.html")
    End Sub

    ''' <summary>
    ''' Maps the archive's overall byte progress onto the first 40% of the bar: 50% zipped shows
    ''' 20%.
    ''' </summary>
    Private Sub m_events_ByteProgression(sender As Object, e As ByteProgressionEventArgs) Handles m_events.ByteProgression
        Dim percentage As Integer = CInt((e.AllFilesBytes.Percent / 100) * 40)
        ProgressBarX1.Value = percentage
        ProgressBarX1.Text = CStr(percentage) + "%"
        Application.DoEvents()
    End Sub

End Class
