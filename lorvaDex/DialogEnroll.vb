' A modal dialog that lets a user enter or exit a scheduled course by exchanging small XML
' documents with the enrollment server. The caller fills the public course fields and frmForm1,
' then calls Init_Dialog before showing the form. Init_Dialog posts a query with Button 0 and
' keeps the returned Status. The Shown handler uses that status to enable either Enter or Exit.
' Those buttons post the same document with Button 1 or 2, reuse the date stamped by Init_Dialog,
' and close the dialog when the reply's Enroll or Exit element reads "ok".
Imports DevComponents.DotNetBar
Imports System.Net
Imports System.IO
Imports System.Xml

Public Class DialogEnroll : Inherits Office2007Form
    ''' <summary>
    ''' These fields are set by the caller; the first four IDs go into every request. g_coursename
    ''' and g_coursdate are only displayed, because the CourseDate element is taken from coursedate
    ''' instead.
    ''' </summary>
    Public g_courseid As String
    Public g_coursename As String
    Public g_courseschid As String
    Public g_coursdate As String
    Public g_showcustcd As String

    ''' <summary>
    ''' Supplies the server address, proxy, locale, user ID and the posting helper. The button
    ''' handlers use it without checking, so it must be set before the dialog is shown.
    ''' </summary>
    Public frmForm1 As Form1


    ''' <summary>
    ''' Holds the text of the first Status element from Init_Dialog's reply. It stays "" when there
    ''' is no reply or no Status element.
    ''' </summary>
    Dim status As String = ""
    ''' <summary>
    ''' Stamped once by Init_Dialog and resent unchanged by both buttons.
    ''' </summary>
    Dim coursedate As String = ""

    Public Sub New()
        Common.setLocale()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

    ''' <summary>
    ''' Returns False only when frmForm1 is missing or a WebException occurs. A reply that is empty
    ''' or has no Status still returns True, leaving status unchanged.
    ''' </summary>
    Public Function Init_Dialog() As Boolean
        If frmForm1 Is Nothing Then
            Return False
        End If

        Dim url As String = frmForm1.enroll_server & "RestViewer?mode=enrolledcourse"
        Dim nv As New System.Collections.Specialized.NameValueCollection
        Dim client As New WebClient
        ' When g_ProxySetting is False, the form's own proxy is used; otherwise the system default
        ' proxy is used.
        If Not frmForm1.g_ProxySetting Then
            client.Proxy = frmForm1.g_Proxy
        Else
            client.Proxy = WebRequest.DefaultWebProxy
        End If
        ' An empty locale falls back to "ja" for the header.
        If frmForm1.g_Locale = "" Then
            client.Headers.Add("Accept-Language", "ja")
        Else
            client.Headers.Add("Accept-Language", frmForm1.g_Locale)
        End If
        ' Because this value is reused by the Enter and Exit requests, all three requests carry
        ' the same date. This holds even if the user clicks a button after midnight.
        coursedate = Now.ToString(My.Resources.FORMAT_DATE)

        ' The document is an XMLData root with seven child elements. Only the Button value differs
        ' between this method (0), Enter (1) and Exit (2).
        Dim xsw As New StringWriter()
        Dim xw As New XmlTextWriter(xsw)
        xw.WriteStartDocument()
        xw.WriteStartElement("XMLData")
        Common.writeElement(xw, "UserID", frmForm1.g_iesUserID)
        Common.writeElement(xw, "CourseID", g_courseid)
        Common.writeElement(xw, "CourseSchID", g_courseschid)
        Common.writeElement(xw, "ShowCustCD", g_showcustcd)
        Common.writeElement(xw, "Language", "Japanese")
        Common.writeElement(xw, "Button", "0")
        Common.writeElement(xw, "CourseDate", coursedate)
        xw.WriteEndElement()
        xw.WriteEndDocument()
        xw.Flush()
        ' The writer is flushed and closed before xsw is read, so the string holds the complete
        ' document.
        xw.Close()

        Try
            ' The XML travels as the single form field "xml", and the reply string is parsed only
            ' when it is non-empty.
            nv.Add("xml", xsw.ToString())
            Dim result As String = frmForm1.HTTPSend_PostData(url, nv, -1)
            client.Dispose()

            If Not (result Is Nothing) AndAlso (result.Length > 0) Then
                Dim xmlDoc As New XmlDocument
                ' Setting InnerXml parses the reply. Only WebException is caught, so an
                ' XmlException from a malformed reply propagates to the caller.
                xmlDoc.InnerXml = result
                Dim root As XmlElement = xmlDoc.DocumentElement
                ' GetElementsByTagName searches descendants of the root, so a Status element at
                ' any depth below it is found. The root element itself is not matched.
                Dim XMLData As XmlNodeList = root.GetElementsByTagName("XMLData")
                Dim StatusNode As XmlNodeList = root.GetElementsByTagName("Status")

                If (StatusNode.Count > 0) Then
                    status = StatusNode.Item(0).InnerText
                End If

            Else
            End If
        Catch exp As WebException
            MsgBox(exp.Message)
            Return False
        End Try

        Return True
    End Function

    Private Sub DialogEnroll_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        TextBoxX_CourseID.Text = g_courseid
        TextBoxX_CourseName.Text = g_coursename
        TextBoxX_Datex.Text = g_coursdate

        ' Only the exact string "-1" enables Enter. Any other value, including the initial "",
        ' enables only Exit.
        If status = "-1" Then
            Button_Enter.Enabled = True
            Button_Exit.Enabled = False
        Else
            Button_Enter.Enabled = False
            Button_Exit.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Sends Button 1. The dialog closes only if the first Enroll element reads "ok"; any other
    ''' reply leaves it open without a message. Web errors are shown in a message box.
    ''' </summary>
    Private Sub Button_Enter_Click(sender As Object, e As EventArgs) Handles Button_Enter.Click
        Dim url As String = frmForm1.enroll_server & "RestViewer?mode=enrolledcourse"
        Dim nv As New System.Collections.Specialized.NameValueCollection
        Dim client As New WebClient
        If Not frmForm1.g_ProxySetting Then
            client.Proxy = frmForm1.g_Proxy
        Else
            client.Proxy = WebRequest.DefaultWebProxy
        End If
        If (frmForm1.g_Locale = "") Then
            client.Headers.Add("Accept-Language", "ja")
        Else
            client.Headers.Add("Accept-Language", frmForm1.g_Locale)
        End If

        Dim xsw As New StringWriter()
        Dim xw As New XmlTextWriter(xsw)
        xw.WriteStartDocument()
        xw.WriteStartElement("XMLData")
        Common.writeElement(xw, "UserID", frmForm1.g_iesUserID)
        Common.writeElement(xw, "CourseID", g_courseid)
        Common.writeElement(xw, "CourseSchID", g_courseschid)
        Common.writeElement(xw, "ShowCustCD", g_showcustcd)
        Common.writeElement(xw, "Language", "Japanese")
        Common.writeElement(xw, "Button", "1")
        Common.writeElement(xw, "CourseDate", coursedate)
        xw.WriteEndElement()
        xw.WriteEndDocument()
        xw.Flush()
        xw.Close()

        Try
            nv.Add("xml", xsw.ToString())
            Dim result As String = frmForm1.HTTPSend_PostData(url, nv, -1)
            client.Dispose()

            If Not (result Is Nothing) AndAlso (result.Length > 0) Then
                Dim xmlDoc As New XmlDocument
                xmlDoc.InnerXml = result
                Dim root As XmlElement = xmlDoc.DocumentElement
                Dim XMLData As XmlNodeList = root.GetElementsByTagName("XMLData")
                Dim EnrollNode As XmlNodeList = root.GetElementsByTagName("Enroll")
                If (EnrollNode.Count > 0) Then
                    Dim value = EnrollNode.Item(0).InnerText
                    If (value = "ok") Then
                        Me.Close() 'Ok
                    End If
                End If

            Else
            End If
        Catch exp As WebException
            MsgBox(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors Enter with Button 2, and checks the first Exit element for "ok" before closing.
    ''' </summary>
    Private Sub Button_Exit_Click(sender As Object, e As EventArgs) Handles Button_Exit.Click
        Dim url As String = frmForm1.enroll_server & "RestViewer?mode=enrolledcourse"
        Dim nv As New System.Collections.Specialized.NameValueCollection
        Dim client As New WebClient
        If Not frmForm1.g_ProxySetting Then
            client.Proxy = frmForm1.g_Proxy
        Else
            client.Proxy = WebRequest.DefaultWebProxy
        End If
        If (frmForm1.g_Locale = "") Then
            client.Headers.Add("Accept-Language", "ja")
        Else
            client.Headers.Add("Accept-Language", frmForm1.g_Locale)
        End If

        Dim xsw As New StringWriter()
        Dim xw As New XmlTextWriter(xsw)
        xw.WriteStartDocument()
        xw.WriteStartElement("XMLData")
        Common.writeElement(xw, "UserID", frmForm1.g_iesUserID)
        Common.writeElement(xw, "CourseID", g_courseid)
        Common.writeElement(xw, "CourseSchID", g_courseschid)
        Common.writeElement(xw, "ShowCustCD", g_showcustcd)
        Common.writeElement(xw, "Language", "Japanese")
        Common.writeElement(xw, "Button", "2")
        Common.writeElement(xw, "CourseDate", coursedate)
        xw.WriteEndElement()
        xw.WriteEndDocument()
        xw.Flush()
        xw.Close()

        Try
            nv.Add("xml", xsw.ToString())
            Dim result As String = frmForm1.HTTPSend_PostData(url, nv, -1)
            client.Dispose()

            If Not (result Is Nothing) AndAlso (result.Length > 0) Then
                Dim xmlDoc As New XmlDocument
                xmlDoc.InnerXml = result
                Dim root As XmlElement = xmlDoc.DocumentElement
                Dim XMLData As XmlNodeList = root.GetElementsByTagName("XMLData")
                Dim ExitNode As XmlNodeList = root.GetElementsByTagName("Exit")
                If (ExitNode.Count > 0) Then
                    Dim value = ExitNode.Item(0).InnerText
                    If (value = "ok") Then
                        Me.Close() 'Ok
                    End If
                End If

            Else
            End If
        Catch exp As WebException
            MsgBox(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the dialog without contacting the server.
    ''' </summary>
    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click
        Me.Close()
    End Sub
End Class
