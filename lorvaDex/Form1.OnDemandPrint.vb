' Opens the print-order dialog for the PDF documents open in this window. It refuses unless logon
' has succeeded. It then posts the user and course IDs as XML to the server's printprice mode and
' fills the dialog with the prices and delivery details in the reply. Each open document window
' becomes a checked list row, and a starting total is computed from the page count, mono price and
' base price. An exception, no reply text, or a server message outside debug mode disposes the
' dialog and returns without showing it.
Imports System.Runtime.InteropServices
Imports System.Resources
Imports DevComponents.DotNetBar
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports Xceed.Zip
Imports ZedGraph
Imports System.Security.Cryptography

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    '
    '印刷注文画面を開く

    Private Sub ButtonItem_OnDemandPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_OnDemandPrint.Click
        If (g_iesSucess = False) Then
            'Logon Sucessがいること
            MsgBox(My.Resources.MSG_PRINT_REQ, MsgBoxStyle.OkOnly, Me.oTitle)
            Return
        End If
        ' The dialog is created before the request so reply values can go straight into its
        ' controls, which is why each early return below disposes it.
        Dim dlg As FormOnPrint
        dlg = New FormOnPrint
        dlg.frmForm1 = Me
        Dim Url As String
        Url = server_URL & "?mode=printprice"

        Dim ReqPars As System.Collections.Specialized.NameValueCollection
        ReqPars = New System.Collections.Specialized.NameValueCollection
        Dim msg As String
        '        ダイアログオープン時に　サーバへ問いあわせて　金額を取得してFormOnPrintへわたす
        Dim price_mono As Integer = 0
        Dim price_color As Integer = 0
        Dim price_base As Integer = 0
        msg = ""
        ' The request body becomes XMLData with UserID and CourseID children; the writer is closed
        ' before stringWriter.ToString is read so the document is complete.
        Dim stringWriter As StringWriter = New StringWriter()
        Dim xmlTextWriter As XmlTextWriter = New XmlTextWriter(stringWriter)
        xmlTextWriter.WriteStartDocument()
        xmlTextWriter.WriteStartElement("XMLData")

        Common.writeElement(xmlTextWriter, "UserID", Me.g_iesUserID)
        Common.writeElement(xmlTextWriter, "CourseID", Me.g_courseid)
        xmlTextWriter.WriteEndElement()
        xmlTextWriter.WriteEndDocument()
        xmlTextWriter.Flush()
        xmlTextWriter.Close()

        Dim xmlDoc As XmlDocument = New XmlDocument()
        ' With no resolver, loading the reply does not fetch external resources it refers to.
        xmlDoc.XmlResolver = Nothing
        Try
            'Bodyを設定する
            ReqPars.Add("xml", stringWriter.ToString)
            Dim txt As String
            txt = HTTPSend_PostData(Url, ReqPars, -1)
            ' A Nothing reply returns quietly with no message shown here.
            If (txt Is Nothing) Then
                dlg.Dispose()
                Return
            End If
            ' Malformed reply text throws here and is handled by the Catch below.
            xmlDoc.InnerXml = txt

            ' ルートノード
            Dim root As XmlElement = xmlDoc.DocumentElement
            '子要素も含めてすべて取得
            Dim dc_mono As XmlNodeList = root.GetElementsByTagName("MonoPrice")
            Dim dc_color As XmlNodeList = root.GetElementsByTagName("ColorPrice")
            Dim dc_base As XmlNodeList = root.GetElementsByTagName("BasicPrice")
            Dim dc_Addr1 As XmlNodeList = root.GetElementsByTagName("Addr1")
            Dim dc_Addr2 As XmlNodeList = root.GetElementsByTagName("Addr2")
            Dim dc_company As XmlNodeList = root.GetElementsByTagName("Company")
            Dim dc_tel As XmlNodeList = root.GetElementsByTagName("Tel")
            Dim dc_zip As XmlNodeList = root.GetElementsByTagName("Zip")
            Dim dc_msg As XmlNodeList = root.GetElementsByTagName("Message")
            ' Only the first element of each tag, found at any depth, is used; a missing tag
            ' leaves its price at 0 or its text box unchanged.
            If (dc_mono.Count > 0) Then
                ' CInt throws on non-numeric text, which also ends in the server error message.
                price_mono = CInt(dc_mono.Item(0).InnerText)
            End If
            If (dc_color.Count > 0) Then
                price_color = CInt(dc_color.Item(0).InnerText)
            End If
            If (dc_base.Count > 0) Then
                price_base = CInt(dc_base.Item(0).InnerText)
            End If

            If (dc_Addr1.Count > 0) Then
                dlg.TextBoxX_Addr1.Text = dc_Addr1.Item(0).InnerText
            End If
            If (dc_Addr2.Count > 0) Then
                dlg.TextBoxX_Addr2.Text = dc_Addr2.Item(0).InnerText
            End If
            If (dc_company.Count > 0) Then
                dlg.TextBoxX_Company.Text = dc_company.Item(0).InnerText
            End If

            If (dc_tel.Count > 0) Then
                dlg.TextBoxX_Tel.Text = dc_tel.Item(0).InnerText
            End If
            If (dc_msg.Count > 0) Then
                msg = dc_msg.Item(0).InnerText
            End If
            If (dc_zip.Count > 0) Then
                dlg.TextBoxX_Zip.Text = dc_zip.Item(0).InnerText
            End If

        Catch ex As Exception
            ' Request, parse and conversion failures all end here with the exception message
            ' appended.
            MsgBox(My.Resources.MSG_ERR_SERVER1 & " msg=" & ex.Message, MsgBoxStyle.OkOnly, Me.oTitle)
            dlg.Dispose()
            Return
        End Try
        ' A non-empty Message element cancels the order, unless g_debug is set, in which case the
        ' dialog opens anyway.
        If (Not msg = "") And (g_debug = False) Then
            MsgBox(msg, MsgBoxStyle.OkOnly, Me.oTitle)
            dlg.Dispose()
            Return
        End If

        Dim pagecount As Integer
        Dim fj As Integer
        pagecount = 0
        fj = 0
        dlg.ListViewEx1.Items.Clear()
        dlg.pdf_file_count = 0

        ' Only MDI children named FormDocument count. The count is raised before use, so the file
        ' and name lists fill from index 1, while fj reads g_pdffiles from 0: the first document
        ' pairs with g_pdffiles(0) in slot 1. Each row shows name, window title and page count.
        For Each frm As Form In Me.MdiChildren
            If (frm.Name = "FormDocument") Then
                Dim frm1 As FormDocument
                frm1 = CType(frm, FormDocument)
                pagecount = pagecount + frm1.PdfDocument1.PageCount
                dlg.pdf_file_count = dlg.pdf_file_count + 1
                dlg.pdf_file_list(dlg.pdf_file_count) = frm1.FileName
                dlg.pdf_name_list(dlg.pdf_file_count) = CStr(Me.g_pdffiles(fj))
                Dim items() As String = {CStr(g_pdffiles(fj)), frm1.Text, CStr(frm1.PdfDocument1.PageCount)}
                Dim itm As ListViewItem = New ListViewItem(items)
                itm.Checked = True
                fj = fj + 1
                dlg.ListViewEx1.Items.Add(itm)
            End If
        Next
        dlg.price_mono = price_mono
        dlg.price_color = price_color
        dlg.price_base = price_base


        dlg.TextBoxX_TotalPage.Text = CStr(pagecount)
        ' Example: 12 pages, mono price 10 and base 300 give 420, shown as "420"; 150 pages give
        ' "1,800". Zero pages and zero base still show "0" because of the final 0 in the format.
        dlg.TextBoxX_TotalAmount.Text = ((pagecount * price_mono) + price_base).ToString("###,###,##0")
        ' Mono is checked by default, matching the mono price used for the total above.
        dlg.CheckBoxX_Mono.Checked = True
        dlg.CheckBoxX_Mode2.Checked = True
        dlg.CheckBox_Page1.Checked = True
        dlg.PictureBox1.Image = dlg.ImageList1.Images.Item(0)
        dlg.TextBoxX_Name.Text = Me.g_iesUserName
        dlg.TextBoxX_EMAIL.Text = Me.g_iesLoginID
        ' A price of 0, including a missing tag, disables that colour option.
        If (price_mono > 0) Then
            dlg.CheckBoxX_Mono.Enabled = True
        Else
            dlg.CheckBoxX_Mono.Enabled = False
        End If
        If (price_color > 0) Then
            dlg.CheckBoxX_Color.Enabled = True
        Else
            dlg.CheckBoxX_Color.Enabled = False
        End If
        ' The send button and accept note depend on logon; otherwise a login request is shown and
        ' sending is disabled.
        If g_iesSucess = True Then
            dlg.LabelX_Msg.Text = My.Resources.MSG_ACCSEPT_NOTE
            dlg.ButtonX1.Enabled = True
        Else
            dlg.LabelX_Msg.Text = My.Resources.MSG_REQ_LOGIN
            dlg.ButtonX1.Enabled = False
        End If
        ' Shown modally; the dialog is disposed once it closes.
        dlg.ShowDialog(Me)
        dlg.Dispose()

    End Sub

End Class
