' Implements a login dialog that posts the entered credentials as XML to the server and reads the
' XML reply to choose what happens next: close with OK, ask the user to pick one of several
' customer sites, or switch into password-change mode. Button1.Tag carries the stage across
' clicks: 0 after Load, 1 while a site must be picked, and 2 while a new password is required.
' Results are written straight into fields of the owning Form1. The login ID is kept under a
' current-user registry key, read when the dialog is shown and written when it closes.
Imports Microsoft.Win32
Imports DevComponents.DotNetBar
Imports System.Net
Imports System.Xml
Imports System.IO
Imports System.Collections.Specialized
Imports System.Text
Imports System.Runtime.InteropServices

Public Class DialogLogin

    ''' <summary>
    ''' Must be assigned before the dialog loads, because Load, Shown, FormClosed and every button
    ''' handler dereference it without a null check.
    ''' </summary>
    Public frmForm1 As Form1
    ''' <summary>
    ''' Filled from the last authentication reply and read on a later click. Entry i of node_CustCD,
    ''' node (UserID) and node_UserName is assumed to belong to combo item i, because the combo is
    ''' filled from CustName in document order.
    ''' </summary>
    Private node_CustCD As XmlNodeList
    Private node_CustName As XmlNodeList
    Private node_UserName As XmlNodeList
    ''' <summary>
    ''' Only its Count is used, as the signal that a password change is required.
    ''' </summary>
    Private node_ReqChnagePass As XmlNodeList
    Private node As XmlNodeList

    Public Sub New()
        ' Called before InitializeComponent, so it runs before the designer creates any control.
        setLocale()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Handles every stage of the dialog. The checks at the top apply to all stages. Tag 2 posts a
    ''' password change, Tag 1 finishes a site choice locally, and otherwise a fresh authentication
    ''' request is sent.
    ''' </summary>
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        If TextBox_LoginID.Text = "" Then
            MessageBox.Show(My.Resources.MSG_LOGIN_REQ, frmForm1.oTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TextBox_LoginID.Focus()
            Exit Sub
        End If

        If TextBox_Password.Text = "" Then
            MessageBox.Show(My.Resources.MSG_PASSWORD_REQ, frmForm1.oTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TextBox_Password.Focus()
            Exit Sub
        End If

        ' Stage 2, entered after the server asked for a password change; the new password is
        ' entered twice.
        If Button1.Tag = 2 Then   'Changed Password
            If TextBox_Password_New.Text = "" Then
                MessageBox.Show(My.Resources.MSG_PASSWORD_REQ, frmForm1.oTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                TextBox_Password_New.Focus()
                Exit Sub
            End If

            If TextBox_Password_New2.Text = "" Then
                MessageBox.Show(My.Resources.MSG_PASSWORD_REQ, frmForm1.oTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                TextBox_Password_New2.Focus()
                Exit Sub
            End If
            If TextBox_Password_New2.Text = TextBox_Password.Text Then
                MessageBox.Show(My.Resources.MSG_ERROR_REQNEWPASS, frmForm1.oTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                TextBox_Password_New.Focus()
                Exit Sub
            End If
            If TextBox_Password_New.Text <> TextBox_Password_New2.Text Then
                MessageBox.Show(My.Resources.MSG_ERROR_CONFPASS, frmForm1.oTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                TextBox_Password_New.Focus()
                Exit Sub
            End If
            ' The combo is only visible when the reply listed several sites, and SelectedIndex -1
            ' means none was picked.
            If ComboBox_CustCD.Visible And ComboBox_CustCD.SelectedIndex = -1 Then
                MessageBox.Show(My.Resources.MSG_REQ_SELECTCUST, frmForm1.oTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ComboBox_CustCD.Focus()
                Exit Sub
            End If
            ' When g_CustCourseOnly is set, the site whose CustCD is exactly "PER" cannot be
            ' chosen.
            If frmForm1.g_CustCourseOnly And ComboBox_CustCD.Visible Then
                If node_CustCD.Item(ComboBox_CustCD.SelectedIndex).InnerText = "PER" Then
                    MessageBox.Show(My.Resources.MSG_LIMITPERS, frmForm1.oTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ComboBox_CustCD.Focus()
                    Exit Sub
                End If
            End If
            ' Stores the chosen site's codes before posting, so the UserID sent below is the one
            ' for that site.
            If ComboBox_CustCD.Visible Then
                frmForm1.g_iesCustCD = node_CustCD.Item(ComboBox_CustCD.SelectedIndex).InnerText
                frmForm1.g_iesUserID = node.Item(ComboBox_CustCD.SelectedIndex).InnerText
            End If

            Dim url_pw As String
            url_pw = frmForm1.server_URL & "?mode=password"
            ' For example, with server_URL "X" and g_servertype 2 the target is
            ' "X/RestViewer.php?mode=password"; for any other type it is "X?mode=password".
            If frmForm1.g_servertype = 2 Then url_pw = frmForm1.server_URL & "/RestViewer.php?mode=password"

            Dim client_pw As New WebClient()
            ' A False g_ProxySetting selects Form1's own g_Proxy; True falls back to the system
            ' default proxy.
            If frmForm1.g_ProxySetting = False Then
                client_pw.Proxy = frmForm1.g_Proxy
            Else
                client_pw.Proxy = WebRequest.DefaultWebProxy
            End If
            ' Accept-Language defaults to "ja" when no locale is set, so the server can localise
            ' its Message text.
            If frmForm1.g_Locale = "" Then               'Change Header Language
                client_pw.Headers.Add("Accept-Language", "ja")
            Else
                client_pw.Headers.Add("Accept-Language", frmForm1.g_Locale)
            End If
            Dim data_pw As New NameValueCollection()

            'Build XML Document
            Dim data_values_pw As StringWriter = New StringWriter()
            ' Builds an XMLData root holding UserID, OldPassword and NewPassword. The whole
            ' document is posted as the single form field "xml".
            Dim data_writer_pw As XmlTextWriter = New XmlTextWriter(data_values_pw)
            data_writer_pw.WriteStartDocument()
            data_writer_pw.WriteStartElement("XMLData")
            writeElement(data_writer_pw, "UserID", frmForm1.g_iesUserID)
            writeElement(data_writer_pw, "OldPassword", TextBox_Password.Text)
            writeElement(data_writer_pw, "NewPassword", TextBox_Password_New.Text)
            data_writer_pw.WriteEndElement()
            data_writer_pw.WriteEndDocument()
            data_writer_pw.Flush()
            data_writer_pw.Close()
            data_pw.Add("xml", data_values_pw.ToString())

            'Set the Password Send XML Data------------------------------------------------------------------------------------
            Dim response_pw As Byte()
            Try
                ' Any exception, whether network, HTTP status or otherwise, becomes Nothing and is
                ' reported as "no server". The client is disposed either way.
                response_pw = client_pw.UploadValues(url_pw, data_pw)
            Catch ex As Exception
                response_pw = Nothing
            Finally
                client_pw.Dispose()
            End Try

            If response_pw Is Nothing Then
                Me.Cursor = Windows.Forms.Cursors.Default
                Label_Message.Text = My.Resources.STATUS_ERR_NOSERVER
                Exit Sub
            End If
            Dim responseString_pw As String = Encoding.UTF8.GetString(response_pw)

            Dim document_pw As XmlDocument = New XmlDocument()
            ' Stops the parser from fetching external resources that the reply may reference.
            document_pw.XmlResolver = Nothing
            Try
                ' A reply that is not well-formed XML is reported the same way as no reply.
                document_pw.InnerXml = responseString_pw
            Catch ex As Exception
                Me.Cursor = Windows.Forms.Cursors.Default
                Label_Message.Text = My.Resources.STATUS_ERR_NOSERVER
                Exit Sub
            End Try

            Dim oElem_pw As System.Xml.XmlElement
            oElem_pw = document_pw.DocumentElement

            Dim node_ResultCode As XmlNodeList
            node_ResultCode = oElem_pw.GetElementsByTagName("Message")
            ' Exactly one non-empty Message element means the change was rejected. The dialog
            ' stays open with None as its result. A missing or empty Message counts as success.
            If node_ResultCode.Count = 1 Then
                If oElem_pw.GetElementsByTagName("Message").Item(0).InnerText <> "" Then
                    Label_Message.Text = oElem_pw.GetElementsByTagName("Message").Item(0).InnerText
                    TextBox_LoginID.Focus()
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Me.Cursor = Windows.Forms.Cursors.Default
                    Exit Sub
                End If
            End If

            frmForm1.g_iesSucess = True  'Success
            frmForm1.g_iesPassword = TextBox_Password_New.Text
            frmForm1.LabelItem_UserName.Text = My.Resources.TEXT_USERNAME & frmForm1.g_iesUserName
            Dim temp_image As Image
            ' Swaps the connect button's Image and ImageSmall, so each successful login toggles
            ' its look once.
            temp_image = frmForm1.ButtonItem_Connect.Image
            frmForm1.ButtonItem_Connect.Image = frmForm1.ButtonItem_Connect.ImageSmall
            frmForm1.ButtonItem_Connect.ImageSmall = temp_image
            frmForm1.g_messagefirst = False
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

            TextBox_LoginID.ReadOnly = False
            Exit Sub

        End If

        ' Stage 1: the sites were already received, so the choice is applied locally without
        ' another request.
        If Button1.Tag = 1 And ComboBox_CustCD.SelectedIndex > -1 Then
            frmForm1.g_iesCustCD = node_CustCD.Item(ComboBox_CustCD.SelectedIndex).InnerText
            frmForm1.g_iesUserID = node.Item(ComboBox_CustCD.SelectedIndex).InnerText
            ' Net effect: g_username always ends up equal to the selected UserName. The only case
            ' skipped is the one where it already matches.
            If frmForm1.g_username = System.Environment.UserName Or frmForm1.g_username <> node_UserName.Item(ComboBox_CustCD.SelectedIndex).InnerText Then
                frmForm1.g_username = node_UserName.Item(ComboBox_CustCD.SelectedIndex).InnerText
                frmForm1.LabelItem_UserName.Text = My.Resources.TEXT_USERNAME & frmForm1.g_username
            End If

            frmForm1.g_iesSucess = True  'Success
            frmForm1.g_iesUserName = node_UserName.Item(ComboBox_CustCD.SelectedIndex).InnerText
            frmForm1.LabelItem_UserName.Text = My.Resources.TEXT_USERNAME & frmForm1.g_iesUserName

            Dim temp_image As Image
            temp_image = frmForm1.ButtonItem_Connect.Image
            frmForm1.ButtonItem_Connect.Image = frmForm1.ButtonItem_Connect.ImageSmall
            frmForm1.ButtonItem_Connect.ImageSmall = temp_image

            frmForm1.g_messagefirst = False
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            TextBox_LoginID.ReadOnly = False
            Exit Sub
        End If

        ' The checkbox is honoured here only on the fresh-authentication path, and also on Cancel;
        ' it turns off both open and save server sync.
        If CheckBoxX1.Checked Then
            frmForm1.g_Open_ServerSync = False
            frmForm1.g_Save_ServerSync = False
        End If

        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        ' Cleared before the request, so a failed attempt leaves Form1 marked as not logged in.
        frmForm1.g_iesSucess = False
        Dim url As String
        url = frmForm1.server_URL & "?mode=auth"
        If frmForm1.g_servertype = 2 Then
            url = frmForm1.server_URL & "/RestViewer.php?mode=auth"
        End If
        Dim client As New WebClient()
        If frmForm1.g_ProxySetting = False Then
            client.Proxy = frmForm1.g_Proxy
        Else
            client.Proxy = WebRequest.DefaultWebProxy
        End If
        If frmForm1.g_Locale = "" Then               'Change Header Language
            client.Headers.Add("Accept-Language", "ja")
        Else
            client.Headers.Add("Accept-Language", frmForm1.g_Locale)
        End If
        Dim data As New NameValueCollection()

        'Build XML Document
        Dim data_values As StringWriter = New StringWriter()
        Dim data_writer As XmlTextWriter = New XmlTextWriter(data_values)
        data_writer.WriteStartDocument()
        data_writer.WriteStartElement("XMLData")
        ' The login payload carries LoginID, Password and the value from getMacAddr, again inside
        ' a single "xml" form field.
        writeElement(data_writer, "LoginID", TextBox_LoginID.Text)
        writeElement(data_writer, "Password", TextBox_Password.Text)
        writeElement(data_writer, "MacAddr", getMacAddr())
        data_writer.WriteEndElement()
        data_writer.WriteEndDocument()
        data_writer.Flush()
        data_writer.Close()
        data.Add("xml", data_values.ToString())

        'Set the Login Send XML Data------------------------------------------------------------------------------------
        Dim response As Byte()
        Try
            response = client.UploadValues(url, data)
        Catch ex As Exception
            response = Nothing
        Finally
            client.Dispose()
        End Try
        ' Same handling as the password path: a missing or unparseable reply only updates the
        ' status label and keeps the dialog open.
        If response Is Nothing Then
            Me.Cursor = Windows.Forms.Cursors.Default
            Label_Message.Text = My.Resources.STATUS_ERR_NOSERVER
            Exit Sub
        End If
        Dim responseString As String = Encoding.UTF8.GetString(response)

        Dim document As XmlDocument = New XmlDocument()
        document.XmlResolver = Nothing
        Try
            document.InnerXml = responseString
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            Label_Message.Text = My.Resources.STATUS_ERR_NOSERVER
            Exit Sub
        End Try

        ' Stored before the reply is inspected, so a rejected attempt still overwrites Form1's
        ' saved credentials.
        frmForm1.g_iesLoginID = TextBox_LoginID.Text
        frmForm1.g_iesPassword = TextBox_Password.Text

        Dim oElem As System.Xml.XmlElement

        oElem = document.DocumentElement
        node = oElem.GetElementsByTagName("UserID")
        node_UserName = oElem.GetElementsByTagName("UserName")
        ' The reply's shape selects the outcome. Any RequireChangePassword element leads to stage
        ' 2. Otherwise zero UserID elements mean failure, one means a direct login, and more than
        ' one means a site choice.
        node_ReqChnagePass = oElem.GetElementsByTagName("RequireChangePassword")

        'Change Password at first-----------------------------------------------------------
        If node_ReqChnagePass.Count >= 1 Then
            frmForm1.g_iesUserID = node.Item(0).InnerText
            ' Expects a Message element in this reply; its text explains why a new password is
            ' needed.
            Label_Message.Text = oElem.GetElementsByTagName("Message").Item(0).InnerText
            LabelX2.Visible = False
            LabelX4.Visible = True
            LabelX5.Visible = True
            LabelX6.Visible = True
            TextBox_Password_New.Visible = True
            TextBox_Password_New2.Visible = True
            TextBox_Password_New.Focus()
            frmForm1.g_iesCustCD = oElem.GetElementsByTagName("CustCD").Item(0).InnerText
            If frmForm1.g_username = System.Environment.UserName Or frmForm1.g_username <> node_UserName.Item(0).InnerText Then
                frmForm1.g_username = node_UserName.Item(0).InnerText
            End If

            ' Marked successful here even though the dialog stays open for the password change.
            frmForm1.g_iesSucess = True  'Success
            frmForm1.g_iesUserName = node_UserName.Item(0).InnerText

            ' With several sites, the combo is filled here as well, so the stage-2 branch can
            ' validate and apply the choice.
            If node.Count > 1 Then        'Multiple Sites
                ComboBox_CustCD.Visible = True
                Label_CustCD.Visible = True
                node_CustCD = oElem.GetElementsByTagName("CustCD")
                node_CustName = oElem.GetElementsByTagName("CustName")
                ComboBox_CustCD.Items.Clear()
                For iCount = 0 To node_CustName.Count - 1
                    ComboBox_CustCD.Items.Add(node_CustName.Item(iCount).InnerText)
                Next
            End If
            ' The next OK click takes the stage-2 branch. The login ID is locked so it cannot
            ' change between the two requests.
            Button1.Tag = 2
            TextBox_LoginID.ReadOnly = True
            TextBox_LoginID.BackColor = Color.White
            Me.Cursor = Windows.Forms.Cursors.Default
            Exit Sub
        End If
        '-------------------------------------------------------------------------
        If node.Count = 0 Then                      'Failure
            ' No UserID element means the login failed; the server's Message is shown and None
            ' keeps the dialog open.
            Label_Message.Text = oElem.GetElementsByTagName("Message").Item(0).InnerText
            TextBox_LoginID.Focus()
            Me.DialogResult = Windows.Forms.DialogResult.None
            Me.Cursor = Windows.Forms.Cursors.Default
            Exit Sub
        End If
        ' With a single site, its UserID and CustCD are taken directly and the dialog closes with
        ' OK.
        If node.Count = 1 Then                  'OK must be one if just 1
            frmForm1.g_iesUserID = node.Item(0).InnerText
            frmForm1.g_iesCustCD = oElem.GetElementsByTagName("CustCD").Item(0).InnerText
            If frmForm1.g_username = System.Environment.UserName Or frmForm1.g_username <> node_UserName.Item(0).InnerText Then
                frmForm1.g_username = node_UserName.Item(0).InnerText
                frmForm1.LabelItem_UserName.Text = My.Resources.TEXT_USERNAME & frmForm1.g_username
            End If
            frmForm1.g_iesSucess = True  'Success
            frmForm1.g_iesUserName = node_UserName.Item(0).InnerText
            frmForm1.LabelItem_UserName.Text = My.Resources.TEXT_USERNAME & frmForm1.g_iesUserName

            Dim temp_image As Image
            temp_image = frmForm1.ButtonItem_Connect.Image
            frmForm1.ButtonItem_Connect.Image = frmForm1.ButtonItem_Connect.ImageSmall
            frmForm1.ButtonItem_Connect.ImageSmall = temp_image
            ' There is no Exit Sub here, but the multi-site check below is then false, so
            ' execution only resets the cursor.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            frmForm1.g_messagefirst = False
            Me.Close()
        End If

        ' Several sites: the combo is filled from CustName and the dialog waits for a choice.
        If node.Count > 1 Then        'Multiple Sites
            TextBox_LoginID.ReadOnly = True
            TextBox_LoginID.BackColor = Color.White
            ComboBox_CustCD.Visible = True
            Label_CustCD.Visible = True
            node_CustCD = oElem.GetElementsByTagName("CustCD")
            node_CustName = oElem.GetElementsByTagName("CustName")
            ComboBox_CustCD.Items.Clear()
            For iCount = 0 To node_CustName.Count - 1
                ComboBox_CustCD.Items.Add(node_CustName.Item(iCount).InnerText)
            Next
            Label_Message.Text = My.Resources.STATUS_REQ_CUST
            ComboBox_CustCD.Focus()
            ' Stage 1 makes the next click apply the selection without contacting the server
            ' again.
            Button1.Tag = 1
            Me.Cursor = Windows.Forms.Cursors.Default
            Exit Sub
        End If
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cancel honours the same sync opt-out as a fresh login attempt.
        If CheckBoxX1.Checked Then
            frmForm1.g_Open_ServerSync = False
            frmForm1.g_Save_ServerSync = False
        End If

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogLogin_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' When g_opencourse is set, nothing is saved.
        If frmForm1.g_opencourse Then Exit Sub
        Dim registKey As RegistryKey
        ' OpenSubKey returns Nothing for a missing key instead of creating it, so the login ID is
        ' only saved when the key already exists.
        registKey = Registry.CurrentUser.OpenSubKey("Software\PririLix\telnoNor Viewer", True)
        If Not registKey Is Nothing Then
            If frmForm1.g_loginremian Then
                registKey.SetValue("LoginID", TextBox_LoginID.Text)
            End If
            registKey.Close()
        End If
    End Sub

    Private Sub DialogLogin_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ComboBox_CustCD.Visible = False
        Label_CustCD.Visible = False
        ' Resets to stage 0 so the first click always authenticates.
        Button1.Tag = 0
        LabelX3.Text = My.Resources.LABEL_REGIST_MSG
        ' The registration link is hidden under the green option, or for one particular
        ' g_OEMVender value.
        If frmForm1.g_greenoption = True Then
            LabelX3.Visible = False
        End If
        If frmForm1.g_OEMVender = "Pelvitia" Then
            LabelX3.Visible = False
        End If
        LabelX4.Visible = False
        LabelX5.Visible = False
        LabelX6.Visible = False
        TextBox_Password_New.Visible = False
        TextBox_Password_New2.Visible = False
    End Sub

    Private Sub DialogLogin_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If Not frmForm1.g_opencourse Then
            Dim registKey As RegistryKey
            ' Opened read-only. When remembering is enabled, the saved login ID is restored, with
            ' "" if the value is absent.
            registKey = Registry.CurrentUser.OpenSubKey("Software\PririLix\telnoNor Viewer", False)
            If Not registKey Is Nothing Then
                If frmForm1.g_loginremian Then
                    TextBox_LoginID.Text = registKey.GetValue("LoginID", "")
                End If
                registKey.Close()
            End If
        End If
        ' Focus goes to the first empty field: the password when a login ID was restored,
        ' otherwise the login ID.
        If TextBox_LoginID.Text = "" Then
            TextBox_LoginID.Focus()
        Else
            TextBox_Password.Focus()
        End If
    End Sub

    Private Sub LabelX3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelX3.Click
        ' Opens ondemand_server with the shell's default handler, maximized and focused.
        ShellExecute(Me.Handle, "open", frmForm1.ondemand_server, "", "", vbMaximizedFocus)
    End Sub

    ''' <summary>
    ''' Binds to the ANSI variant of ShellExecute; the returned code is ignored by the caller.
    ''' </summary>
    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" ( _
            ByVal hwnd As Integer, _
            ByVal lpOperation As String, _
            ByVal lpFile As String, _
            ByVal lpParameters As String, _
            ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
End Class
