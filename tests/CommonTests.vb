Imports System.Xml
Imports lorvaDex.Common
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Graphics

''' <summary>
''' The rules of the module Common that saving, restoring and sending annotations rest on: what one
''' member writes, its partner or the receivers read back equal.
''' </summary>
Public Class CommonTests

    ''' <summary>
    ''' The message nests setMessageString: the inner call adds the Base64 note to an empty string,
    ''' the outer call adds the compressed bytes, and the fields are expected back in that order.
    ''' </summary>
    <Fact>
    Public Sub MessageFieldsSurviveTheFraming()
        Dim note As String = "注記, with a comma" & vbCrLf & "and a new line"
        ' The data mixes 500 repeated characters with the note's non-ASCII, comma and line-break
        ' text, none of which may reach the frame unencoded.
        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(New String("x"c, 500) & note)
        Dim message As String = setMessageString(setMessageString("", EncodeBase64(note)), compressData(data))
        ' A message travels as "type,payload,room,group" and its fields are split on vbCtrlA.
        Dim frame() As String = ("annotation-text," & message & ",R1,").Split(","c)
        ' Four fields means neither encoding put a comma into the payload; one stray comma would
        ' split the frame into five.
        Assert.Equal(4, frame.Length)
        Dim fields() As String = frame(1).Split(CChar(vbCtrlA))
        Assert.Equal(note, DecodeBase64(fields(0)))
        Assert.Equal(data, decompressData(fields(1)))
        ' A third, empty field means the built message ends with a separator after its last value.
        Assert.Equal("", fields(2))
        ' Nothing goes through both encodings as an empty result rather than an exception.
        Assert.Equal("", DecodeBase64(EncodeBase64(Nothing)))
        Assert.Empty(decompressData(compressData(Nothing)))
    End Sub

    <Fact>
    Public Sub RectanglesRoundTrip()
        Dim rect As New PDFRectangle(10.5, 20.25, 110.75, 220)
        ' "x", six values from convertRECTString and "y" split into 8 parts: the four corners at
        ' indexes 1 to 4, then height at 5 and width at 6.
        Dim added() As String = ("x" & vbCtrlA & convertRECTString(rect) & "y").Split(CChar(vbCtrlA))
        Assert.Equal(8, added.Length)
        Dim back As PDFRectangle = convertStringRECT(added, 1)
        Assert.Equal({rect.LLX, rect.LLY, rect.URX, rect.URY}, {back.LLX, back.LLY, back.URX, back.URY})
        Assert.Equal(rect.Height, CDbl(added(5)))
        Assert.Equal(rect.Width, CDbl(added(6)))
        ' Only the four corners are read back, starting at index 0, though the split yields five
        ' parts.
        Dim modified() As String = convertRECT2String(rect).Split(CChar(vbCtrlA))
        Assert.Equal(5, modified.Length)
        back = convertStringRECT2(modified, 0)
        Assert.Equal({rect.LLX, rect.LLY, rect.URX, rect.URY}, {back.LLX, back.LLY, back.URX, back.URY})

        ' The saved annotation XML keeps the corners as attributes.
        Dim sb As New System.Text.StringBuilder()
        ' convertXMLRECT reads the corners as attributes of the element the reader stands on.
        Using writer As XmlWriter = XmlWriter.Create(sb)
            writer.WriteStartElement("telnoNorView_Annotation")
            writeAttribute(writer, "LLX", rect.LLX, "")
            writeAttribute(writer, "LLY", rect.LLY, "")
            writeAttribute(writer, "URX", rect.URX, "")
            writeAttribute(writer, "URY", rect.URY, "")
            writer.WriteEndElement()
        End Using
        Using reader As XmlReader = XmlReader.Create(New StringReader(sb.ToString()))
            ' MoveToContent skips the XML declaration and stops on the element holding the
            ' corners.
            reader.MoveToContent()
            back = convertXMLRECT(reader)
        End Using
        Assert.Equal({rect.LLX, rect.LLY, rect.URX, rect.URY}, {back.LLX, back.LLY, back.URX, back.URY})
    End Sub

    <Fact>
    Public Sub ColoursRoundTripAndNoColourStaysEmpty()
        ' 18, 52 and 86 are hex 12, 34 and 56, which gives "#123456".
        Dim rgb As PDFRgbColor = convertColorToPDFRgbColor(Color.FromArgb(18, 52, 86))
        Assert.Equal("#123456", ColorToHext(rgb))
        Dim back As PDFRgbColor = ColorToRGB(ColorToHext(rgb))
        Assert.Equal({18, 52, 86}, {CInt(back.R), CInt(back.G), CInt(back.B)})
        ' ColorToRGB reads the hex with or without the leading "#".
        Assert.Equal(Color.FromArgb(18, 52, 86).ToArgb(), convertPDFRgbColorToColor(ColorToRGB("123456")).ToArgb())
        ' An annotation without a colour sends "" and is restored without one.
        Assert.Null(convertColorToPDFRgbColor(Color.Empty))
        Assert.Equal("", ColorToHext(Nothing))
        Assert.Null(ColorToRGB(""))
        ' No colour comes back as Color.Empty, not as black.
        Assert.True(convertPDFRgbColorToColor(Nothing).IsEmpty)
    End Sub

    <Fact>
    Public Sub LineEndingsReadByNameOrNumber()
        ' The style is read from its number as text or from its name; an empty string gives None.
        Assert.Equal(PDFLineEndingStyle.OpenArrow, setLineEndingStyle(CStr(CInt(PDFLineEndingStyle.OpenArrow))))
        Assert.Equal(PDFLineEndingStyle.OpenArrow, setLineEndingStyle("OpenArrow"))
        Assert.Equal(PDFLineEndingStyle.None, setLineEndingStyle(""))
    End Sub

End Class
