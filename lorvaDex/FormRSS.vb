Imports System.Xml

''' <summary>
''' The news of url (RSS 2.0): its items as RssItem, newest first (testCompare). Selecting an item
''' shows its description; a double click opens its link.
''' </summary>
Public Class FormRSS

    Public frmForm1 As Form1
    Public url As String

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Sub FormRSS_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' A wait cursor is shown while the feed downloads, because the download runs on the UI
        ' thread.
        Cursor.Current = Cursors.WaitCursor
        Dim items As New ArrayList
        Try
            Dim wc As New Net.WebClient
            ' The application's proxy is used only when one has been set; otherwise the WebClient
            ' default applies.
            If Not frmForm1.g_Proxy Is Nothing Then wc.Proxy = frmForm1.g_Proxy
            Dim doc As New XmlDocument()
            ' With no resolver, Load fetches no external resources such as a DTD.
            doc.XmlResolver = Nothing
            ' The whole feed is downloaded as bytes and parsed from memory, so the XML declaration
            ' decides the encoding.
            doc.Load(New IO.MemoryStream(wc.DownloadData(url)))
            ' GetElementsByTagName returns every item element at any depth, in document order.
            For Each el As XmlElement In doc.GetElementsByTagName("item")
                Dim it As New RssItem
                it.title = childText(el, "title")
                it.description = childText(el, "description")
                it.link = childText(el, "link")
                it.guid = childText(el, "guid")
                it.category = childText(el, "category")
                it.pubDate = childText(el, "pubDate")
                items.Add(it)
            Next
        Catch ex As Exception
            ' The cursor is restored here because Exit Sub skips the reset at the end.
            Cursor.Current = Cursors.Default
            MsgBox(My.Resources.MSG_NORSS & vbCrLf & ex.Message, , frmForm1.oTitle)
            Exit Sub
        End Try
        Try
            items.Sort(New testCompare)
        Catch ex As Exception
            ' A pubDate that is not RFC 822 leaves the feed's own order.
        End Try
        ListView1.Items.Clear()
        For Each it As RssItem In items
            ' The Tag holds the RssItem that the selection and double-click handlers read back.
            ListView1.Items.Add(New ListViewItem(New String() {it.pubDate, it.title})).Tag = it
        Next
        Cursor.Current = Cursors.Default
    End Sub

    Private Function childText(ByVal el As XmlElement, ByVal name As String) As String
        ' Item(name) gives the first child element with that name, or Nothing, so a missing child
        ' becomes "".
        If el.Item(name) Is Nothing Then Return ""
        Return el.Item(name).InnerText
    End Function

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim it As RssItem = ListView1.SelectedItems(0).Tag
        ' The pattern removes anything between < and >, so "<b>Hi</b>" shows as "Hi"; entities
        ' such as &amp; stay as they are.
        TextBox1.Text = it.title & vbCrLf & System.Text.RegularExpressions.Regex.Replace(it.description, "<[^>]*>", "") & vbCrLf & it.link
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Try
            ' The shell opens the link with its default handler; any failure, including an empty
            ' link, is ignored.
            Process.Start(CType(ListView1.SelectedItems(0).Tag, RssItem).link)
        Catch ex As Exception
        End Try
    End Sub
End Class
