Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Xml
Imports System.Globalization
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Actions
Imports O2S.Components.PDFView4NET.Graphics

' 受信データの種類 (SetData の type)
Public Enum ProcCategory As Integer
    ''' <summary>
    ''' The receiver's type argument is compared against these values, so a note payload and its end
    ''' marker can share one entry point.
    ''' </summary>
    SetNoteData = 1
    SetNoteEnd = -1
End Enum

''' <summary>
''' Shared helpers for the viewer forms: message field building, compression, colour and rectangle
''' conversion, settings-form filling, toolbar icons, and temp-folder cleanup.
''' </summary>
Public Module Common

    ' メッセージ内のフィールド区切り
    Public Const vbCtrlA As String = ChrW(1)

    ''' <summary>
    ''' The field order left, top, right, bottom matches the Win32 RECT layout, so the structure can
    ''' be passed to native calls as it is.
    ''' </summary>
    Public Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

    Public Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

#Region "Locale"
    ' "" は既定 (日本語)、それ以外は言語名 (en, zh ...)
    Public Function getLocale() As String
        ' The two-letter name drops the region, so "en-US" and "en-GB" both give "en".
        Dim lang As String = CultureInfo.CurrentUICulture.TwoLetterISOLanguageName
        ' "iv" is the invariant culture's two-letter name, so an invariant UI culture falls back
        ' to the default, just as Japanese does.
        If lang = "ja" Or lang = "iv" Then Return ""
        Return lang
    End Function

    ' フォームの InitializeComponent 前に呼ぶ
    Public Sub setLocale()
        Dim lang As String = getLocale()
        ' The empty default is turned into ja-JP because an empty culture name would select the
        ' invariant culture, not Japanese.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(If(lang = "", "ja-JP", lang))
    End Sub
#End Region

#Region "Message"
    Public Function setMessageString(ByVal message As String, ByVal value As Object) As String
        ' Every field ends with vbCtrlA, so chained calls build a record:
        ' setMessageString(setMessageString("", 1), 2) gives "1", Chr(1), "2", Chr(1). Splitting
        ' such a record on vbCtrlA leaves an empty last element.
        Return message & CStr(value) & vbCtrlA
    End Function

    Public Function EncodeBase64(ByVal str As String) As String
        If str Is Nothing Then Return ""
        ' Nothing encodes to "", and DecodeBase64 maps "" back to "", so the pair round-trips
        ' Nothing as an empty string.
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(str))
    End Function

    Public Function DecodeBase64(ByVal str As String) As String
        If str Is Nothing OrElse str = "" Then Return ""
        Return Encoding.UTF8.GetString(Convert.FromBase64String(str))
    End Function

    ' 圧縮して Base64 (区切り文字を含まない)
    Public Function compressData(ByVal data As Byte()) As String
        If data Is Nothing Then Return ""
        Dim ms As New MemoryStream()
        ' The Using block must end before ToArray, because disposing the deflate stream writes its
        ' final block. leaveOpen keeps ms readable afterwards.
        Using ds As New DeflateStream(ms, CompressionMode.Compress, True)
            ds.Write(data, 0, data.Length)
        End Using
        Return Convert.ToBase64String(ms.ToArray())
    End Function

    Public Function decompressData(ByVal str As String) As Byte()
        Dim ms As New MemoryStream()
        ' Empty or Nothing input gives an empty array, never Nothing, so callers can read Length
        ' directly.
        If str Is Nothing OrElse str = "" Then Return ms.ToArray()
        Using ds As New DeflateStream(New MemoryStream(Convert.FromBase64String(str)), CompressionMode.Decompress)
            ds.CopyTo(ms)
        End Using
        Return ms.ToArray()
    End Function

    ''' <summary>
    ''' The byte count in the system's ANSI code page equals the character count only when every
    ''' character is single-byte, which is how Dialog2 detects double-byte names.
    ''' </summary>
    Public Function getStringByte(ByVal str As String) As Integer
        Return Encoding.Default.GetByteCount(str)
    End Function
#End Region

#Region "Color"
    ' #RRGGBB、色なしは ""
    Public Function ColorToHext(ByVal color As PDFRgbColor) As String
        If color Is Nothing Then Return ""
        ' Each channel becomes two uppercase hex digits, so R=255, G=0, B=16 gives "#FF0010".
        Return "#" & color.R.ToString("X2") & color.G.ToString("X2") & color.B.ToString("X2")
    End Function

    Public Function ColorToRGB(ByVal hex As String) As PDFRgbColor
        ' A string that is empty or only "#" means no colour. This mirrors ColorToHext returning
        ' "" for Nothing.
        If hex Is Nothing OrElse hex.TrimStart("#"c) = "" Then Return Nothing
        Dim v As Integer = Convert.ToInt32(hex.TrimStart("#"c), 16)
        ' For example, "#FF0010" parses to 16711696. Shifting by 16 gives 255 (red), by 8 gives 0
        ' (green), and the low byte gives 16 (blue).
        Return New PDFRgbColor(CByte((v >> 16) And 255), CByte((v >> 8) And 255), CByte(v And 255))
    End Function

    Public Function convertColorToPDFRgbColor(ByVal color As Color) As PDFRgbColor
        ' An empty Color stands for "no colour" and maps to Nothing, the inverse of
        ' convertPDFRgbColorToColor.
        If color.IsEmpty Then Return Nothing
        Return New PDFRgbColor(color)
    End Function

    Public Function convertPDFRgbColorToColor(ByVal color As PDFRgbColor) As Color
        If color Is Nothing Then Return System.Drawing.Color.Empty
        ' The three-argument FromArgb sets alpha to 255, so transparency is not carried between
        ' the two colour types.
        Return System.Drawing.Color.FromArgb(color.R, color.G, color.B)
    End Function
#End Region

#Region "XML"
    Public Sub writeElement(ByVal writer As XmlWriter, ByVal name As String, ByVal value As Object)
        writer.WriteElementString(name, CStr(value))
    End Sub

    Public Sub writeAttribute(ByVal writer As XmlWriter, ByVal name As String, ByVal value As Object, ByVal ns As String)
        ' The namespace is the second argument of WriteAttributeString, so ns comes between the
        ' name and the value.
        writer.WriteAttributeString(name, ns, CStr(value))
    End Sub

    ' 保存ファイルの LLX,LLY,URX,URY 属性
    Public Function convertXMLRECT(ByVal reader As XmlReader) As PDFRectangle
        Return New PDFRectangle(CDbl(reader.GetAttribute("LLX")), CDbl(reader.GetAttribute("LLY")), CDbl(reader.GetAttribute("URX")), CDbl(reader.GetAttribute("URY")))
    End Function
#End Region

#Region "Rectangle"
    ' 追加メッセージ用: LLX,LLY,URX,URY,Height,Width (各 vbCtrlA 付き)
    Public Function convertRECTString(ByVal rect As PDFRectangle) As String
        ' The six-field form starts with the four fields of convertRECT2String, so a reader can
        ' take the first four with convertStringRECT2 and skip Height and Width.
        Return convertRECT2String(rect) & setMessageString(setMessageString("", rect.Height), rect.Width)
    End Function

    ' 変更メッセージ用: LLX,LLY,URX,URY
    Public Function convertRECT2String(ByVal rect As PDFRectangle) As String
        Return setMessageString(setMessageString(setMessageString(setMessageString("", rect.LLX), rect.LLY), rect.URX), rect.URY)
    End Function

    ' convertRECTString の 6 項目から
    Public Function convertStringRECT(ByVal val() As String, ByVal idx As Integer) As PDFRectangle
        ' Height and Width are ignored here. The rectangle is rebuilt from the four corner fields
        ' only.
        Return convertStringRECT2(val, idx)
    End Function

    ' convertRECT2String の 4 項目から
    Public Function convertStringRECT2(ByVal val() As String, ByVal idx As Integer) As PDFRectangle
        ' idx is the index of LLX in the split record, and the next three elements are read in
        ' order. The array must hold at least idx+4 elements.
        Return New PDFRectangle(CDbl(val(idx)), CDbl(val(idx + 1)), CDbl(val(idx + 2)), CDbl(val(idx + 3)))
    End Function
#End Region

#Region "Annotation"
    Public Function setLineEndingStyle(ByVal str As String) As PDFLineEndingStyle
        If str Is Nothing OrElse str = "" Then Return PDFLineEndingStyle.None
        ' A numeric string is used directly as the enum value. Otherwise the name is matched
        ' without regard to case, and an unknown name makes Enum.Parse throw.
        If IsNumeric(str) Then Return CInt(str)
        Return [Enum].Parse(GetType(PDFLineEndingStyle), str, True)
    End Function

    Public Function setLineDirection(ByVal str As String) As String
        ' Nothing is turned into "" so callers can compare or concatenate without a null check.
        If str Is Nothing Then Return ""
        Return str
    End Function

    Public Function convertLinkText(ByVal link As PDFLinkAnnotation, ByVal doc As PDFDocument) As String
        If link.Action Is Nothing Then Return ""
        If link.Action.Type = PDFActionType.GoTo Then
            ' Pages.IndexOf is zero-based, so the first page is shown as page 1.
            Return String.Format(My.Resources.MSG_JUMP_PAGE, doc.Pages.IndexOf(CType(link.Action, PDFGoToAction).Destination.Page) + 1)
        End If
        If link.Action.Type = PDFActionType.URI Then
            Return String.Format(My.Resources.MSG_JUMP_URL, CType(link.Action, PDFUriAction).URI)
        End If
        Return ""
    End Function

    ' プロパティ画面の値から (ページ指定が優先)
    Public Function convertLinkText(ByVal uri As Boolean, ByVal page As Boolean, ByVal url As String, ByVal pageno As Integer) As String
        ' When both flags are set, the page text wins. pageno is zero-based, like the link
        ' action's page index.
        If page Then Return String.Format(My.Resources.MSG_JUMP_PAGE, pageno + 1)
        If uri Then Return String.Format(My.Resources.MSG_JUMP_URL, url)
        Return ""
    End Function
#End Region

#Region "Form2"
    Public Sub setOpacity(ByVal opacity As Double, ByVal frm As Form2)
        frm.TextBox_Opacity.Text = opacity & "%"
    End Sub

    Public Sub setBorderWidth(ByVal width As Double, ByVal frm As Form2)
        ' The text box gets the bare number for editing, and the button shows it with its unit,
        ' for example 1.5 and "1.5pt".
        frm.TextBox_BorderWidth.Text = width
        frm.Button_BorderWidth.Text = width & "pt"
    End Sub

    ' kind 0: 始点, 1: 終点
    Public Sub setLineEndStyle(ByVal style As PDFLineEndingStyle, ByVal frm As Form2, ByVal kind As Integer)
        ' Any kind other than 0 selects the end button.
        Dim btn As Button = If(kind = 0, frm.Button_LineStart, frm.Button_LineEnd)
        ' Tag keeps the enum value so the style can be read back, and Text shows its name.
        btn.Tag = style
        btn.Text = style.ToString()
    End Sub

    Public Sub setTextIcon(ByVal annotation As PDFTextAnnotation, ByVal frm As Form2)
        frm.Button_Icon.Tag = annotation.Icon
        frm.Button_Icon.Text = annotation.IconName
    End Sub

    Public Sub getTextIcon(ByVal annotation As PDFTextAnnotation, ByVal frm As Form2)
        ' The icon name is derived from the enum value stored by setTextIcon, so Icon and IconName
        ' stay consistent.
        annotation.Icon = frm.Button_Icon.Tag
        annotation.IconName = [Enum].GetName(GetType(PDFTextAnnotationIcon), frm.Button_Icon.Tag)
    End Sub
#End Region

#Region "Icon"
    ''' <summary>
    ''' The bitmap is 18*scale pixels square, so scale 1.5 gives 27x27. The scale transform lets
    ''' callers draw in fixed 18-unit coordinates. The caller receives g through ByRef and must
    ''' dispose it.
    ''' </summary>
    Private Function newIcon(ByVal scale As Single, ByRef g As System.Drawing.Graphics) As Bitmap
        Dim bmp As New Bitmap(CInt(18 * scale), CInt(18 * scale))
        g = System.Drawing.Graphics.FromImage(bmp)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.ScaleTransform(scale, scale)
        Return bmp
    End Function

    Public Function createIconHieghLight(ByVal color As Color, ByVal scale As Single) As Image
        Dim g As System.Drawing.Graphics = Nothing
        Dim bmp As Bitmap = newIcon(scale, g)
        ' Alpha 160 makes the band translucent, so the letter drawn over it stays readable.
        g.FillRectangle(New SolidBrush(System.Drawing.Color.FromArgb(160, color)), 1, 5, 16, 8)
        g.DrawString("A", SystemFonts.DefaultFont, Brushes.Black, 3, 3)
        g.Dispose()
        Return bmp
    End Function

    Public Function createIconRectangle(ByVal color As Color, ByVal scale As Single) As Image
        Dim g As System.Drawing.Graphics = Nothing
        Dim bmp As Bitmap = newIcon(scale, g)
        g.DrawRectangle(New Pen(color, 2), 2, 3, 14, 12)
        g.Dispose()
        Return bmp
    End Function

    Public Function createIconEllipse(ByVal color As Color, ByVal scale As Single) As Image
        Dim g As System.Drawing.Graphics = Nothing
        Dim bmp As Bitmap = newIcon(scale, g)
        g.DrawEllipse(New Pen(color, 2), 2, 3, 14, 12)
        g.Dispose()
        Return bmp
    End Function

    Public Function createIconLine(ByVal color As Color, ByVal scale As Single) As Image
        Dim g As System.Drawing.Graphics = Nothing
        Dim bmp As Bitmap = newIcon(scale, g)
        g.DrawLine(New Pen(color, 2), 2, 16, 16, 2)
        g.Dispose()
        Return bmp
    End Function

    Public Function createIconArrowLine(ByVal color As Color, ByVal scale As Single) As Image
        Dim g As System.Drawing.Graphics = Nothing
        Dim bmp As Bitmap = newIcon(scale, g)
        Dim p As New Pen(color, 2)
        ' The cap goes on the line's end point, so the arrowhead points to the top-right corner.
        p.CustomEndCap = New Drawing2D.AdjustableArrowCap(3, 3)
        g.DrawLine(p, 2, 16, 16, 2)
        g.Dispose()
        Return bmp
    End Function
#End Region

    Public Sub DeleteDirectory(ByVal path As String)
        ' A missing folder is not an error; the method simply returns.
        If Not Directory.Exists(path) Then Return
        ' Clearing the attributes first lets the recursive delete remove read-only files, such as
        ' the hidden system temp copies the viewer creates.
        For Each f As String In Directory.GetFiles(path, "*", SearchOption.AllDirectories)
            File.SetAttributes(f, FileAttributes.Normal)
        Next
        Directory.Delete(path, True)
    End Sub

    Public Function getMacAddr() As String
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            ' The first interface that is up and not loopback wins, in the order
            ' GetAllNetworkInterfaces returns them. The result is hex digits with no separators.
            If nic.OperationalStatus = OperationalStatus.Up And nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                Return nic.GetPhysicalAddress().ToString()
            End If
        Next
        ' With no matching interface the caller gets "" rather than an exception.
        Return ""
    End Function

End Module
