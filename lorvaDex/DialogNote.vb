''' <summary>
''' Edits one note record of a minutes window. Text is loaded into a rich text box from a small tag
''' markup, the user formats it with toolbar buttons, and saving turns that formatting back into the
''' same markup. setRichText reads tags such as &lt;B&gt;, &lt;SUP&gt; and &lt;Font
''' Color="#RRGGBB"&gt; one character at a time and applies them as RichTextBox selection
''' formatting. ButtonX_Title_add_Click walks the box character by character to rebuild the markup,
''' writes it with the other fields into frmMinutes's parallel mdata arrays at mdata_ix, adds or
''' updates the matching AdvTree node, and marks the document changed. The add button's Tag chooses
''' between appending a new record (0) and overwriting the current one, and frmMinutes and frmForm1
''' must both be assigned before the handlers run.
''' </summary>
Public Class DialogNote

    ''' <summary>
    ''' Owner form whose mdata arrays, counters, AdvTree1 and cell style the save handler reads and
    ''' writes; it must be set before the add button is clicked.
    ''' </summary>
    Public frmMinutes As FormMinutes
    ''' <summary>
    ''' Main form, used for message box captions and for finding the open FormDocument MDI children
    ''' whose pages are listed.
    ''' </summary>
    Public frmForm1 As Form1

    ''' <summary>
    ''' While True, color picker changes are ignored instead of recoloring the selection;
    ''' setRichText sets it to False when it finishes.
    ''' </summary>
    Private progarm_change As Boolean

    ''' <summary>
    ''' setLocale is called before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォームデザイナで必要です。
        setLocale()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Cancel closes the modal dialog without writing anything to frmMinutes.
    ''' </summary>
    Private Sub ButtonX_Title_Cancel_Click(sender As Object, e As EventArgs) Handles ButtonX_Title_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Tags are matched case-sensitively and exactly. n indexes the source string and pt indexes
    ''' the box, so tags only advance n, while each visible character advances both and carries its
    ''' own font, color and offset.
    ''' </summary>
    Public Sub setRichText(ByVal txt As String)

        Me.RichTextBox1.Text = ""
        Dim fntStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim fontcolor As System.Drawing.Color = Color.Black
        Dim fontsize As Integer = 0

        ' A 9-point regular black insertion format at position 0 sets the starting format for the
        ' emptied box.
        Me.RichTextBox1.SelectionStart = 0
        Me.RichTextBox1.SelectionFont = New Font(Me.RichTextBox1.Font.FontFamily, 9, fntStyle)
        Me.RichTextBox1.SelectionColor = fontcolor

        Dim n As Integer = 0
        Dim pt As Integer = 0

        Do While n < txt.Length

            ' <BR> becomes a single line-feed character in the box, which the save handler writes
            ' back as <BR>.
            If n + 4 <= txt.Length AndAlso txt.Substring(n, 4) = "<BR>" Then
                Me.RichTextBox1.SelectionStart = pt
                Me.RichTextBox1.SelectionLength = 0

                Me.RichTextBox1.SelectedText = vbLf

                Me.RichTextBox1.SelectionStart = pt
                Me.RichTextBox1.SelectionLength = 1

                pt = pt + 1
                n = n + 4
            ElseIf n + 3 < txt.Length AndAlso txt.Substring(n, 3) = "<U>" Then
                ' Opening tags set a style bit with Or and closing tags flip it with Xor, so a
                ' matched pair such as "<B>x</B>" leaves the style as it was before the pair.
                fntStyle = fntStyle Or FontStyle.Underline
                n = n + 3
            ElseIf n + 4 <= txt.Length AndAlso txt.Substring(n, 4) = "</U>" Then
                fntStyle = fntStyle Xor FontStyle.Underline
                n = n + 4
            ElseIf n + 3 < txt.Length AndAlso txt.Substring(n, 3) = "<B>" Then
                fntStyle = fntStyle Or FontStyle.Bold
                n = n + 3
            ElseIf n + 4 <= txt.Length AndAlso txt.Substring(n, 4) = "</B>" Then
                fntStyle = fntStyle Xor FontStyle.Bold
                n = n + 4
            ElseIf n + 3 < txt.Length AndAlso txt.Substring(n, 3) = "<I>" Then
                fntStyle = fntStyle Or FontStyle.Italic
                n = n + 3
            ElseIf n + 4 <= txt.Length AndAlso txt.Substring(n, 4) = "</I>" Then
                fntStyle = fntStyle Xor FontStyle.Italic
                n = n + 4
            ElseIf n + 3 < txt.Length AndAlso txt.Substring(n, 3) = "<S>" Then
                fntStyle = fntStyle Or FontStyle.Strikeout
                n = n + 3
            ElseIf n + 4 <= txt.Length AndAlso txt.Substring(n, 4) = "</S>" Then
                fntStyle = fntStyle Xor FontStyle.Strikeout
                n = n + 4
            ElseIf n + 6 <= txt.Length AndAlso txt.Substring(n, 6) = "</SUP>" Then
                fontsize = 0
                n = n + 6
            ElseIf n + 5 <= txt.Length AndAlso txt.Substring(n, 5) = "<SUP>" Then
                fontsize = 5
                n = n + 5
            ElseIf n + 6 <= txt.Length AndAlso txt.Substring(n, 6) = "</SUB>" Then
                fontsize = 0
                n = n + 6
            ElseIf n + 5 <= txt.Length AndAlso txt.Substring(n, 5) = "<SUB>" Then
                fontsize = -5
                n = n + 5
            ElseIf n + 6 < txt.Length AndAlso txt.Substring(n, 6) = "<Font " Then
                n = n + 6

                Do While txt.Substring(n, 7) <> "Color="""
                    n = n + 1
                Loop
                n = n + 7

                Dim sclr As String = ""
                Do While txt.Substring(n, 1) <> """"
                    sclr = sclr & txt.Substring(n, 1)
                    n = n + 1
                Loop
                n = n + 1

                Do While txt.Substring(n, 1) <> ">"
                    n = n + 1
                Loop
                n = n + 1

                If sclr <> "" Then
                    ' Each two-digit pair gets an &h prefix and is converted by VB's
                    ' string-to-Integer conversion, so "#FF8000" gives r = 255, g = 128, b = 0; a
                    ' value without a leading # is looked up as a color name by Color.FromName.
                    If Mid(sclr, 1, 1) = "#" Then
                        Dim r As Integer = "&h" & Mid(sclr, 2, 2)
                        Dim g As Integer = "&h" & Mid(sclr, 4, 2)
                        Dim b As Integer = "&h" & Mid(sclr, 6, 2)
                        fontcolor = Color.FromArgb(r, g, b)
                    Else
                        fontcolor = Color.FromName(sclr)
                    End If
                End If

            ElseIf n + 7 <= txt.Length AndAlso txt.Substring(n, 7) = "</Font>" Then
                ' </Font> goes back to black, the same default the save handler starts from, so
                ' black text needs no Font tag.
                fontcolor = Color.Black
                n = n + 7
            Else
                ' A plain character is inserted at pt through a zero-length selection, then that
                ' one character is selected and given the current font, color and offset.
                Me.RichTextBox1.SelectionStart = pt
                Me.RichTextBox1.SelectionLength = 0

                Me.RichTextBox1.SelectedText = txt.Substring(n, 1)

                Me.RichTextBox1.SelectionStart = pt
                Me.RichTextBox1.SelectionLength = 1

                Me.RichTextBox1.SelectionFont = New Font(Me.RichTextBox1.Font.FontFamily, 9, fntStyle)
                Me.RichTextBox1.SelectionColor = fontcolor
                Me.RichTextBox1.SelectionCharOffset = fontsize

                pt = pt + 1
                n = n + 1

            End If
        Loop

        progarm_change = False

    End Sub

    ''' <summary>
    ''' Checks the title, picks the record slot, serializes the formatting, stores all fields,
    ''' updates the tree, and closes the dialog with OK.
    ''' </summary>
    Private Sub ButtonX_Title_add_Click(sender As Object, e As EventArgs) Handles ButtonX_Title_add.Click

        ' An empty title stops the save with the dialog still open and focus back on the title
        ' box.
        If Me.TextBoxX_Title.Text = "" Then
            MsgBox(My.Resources.MSG_TITLE_REQ, , frmForm1.oTitle)
            Me.TextBoxX_Title.Focus()
            Exit Sub
        End If

        ' Tag 0 means a new record: the count is capped at 1000, and the record takes the
        ' incremented mdata_cnt as its index, so the first record lands at index 1. Any other Tag
        ' overwrites the record already at mdata_ix.
        If Me.ButtonX_Title_add.Tag = 0 Then
            If frmMinutes.mdata_cnt >= 1000 Then
                MsgBox(My.Resources.MSG_MAX_REC, , frmForm1.oTitle)
                Exit Sub
            End If
            frmMinutes.mdata_cnt = frmMinutes.mdata_cnt + 1
            frmMinutes.mdata_ix = frmMinutes.mdata_cnt
        End If

        frmMinutes.mdata_title(frmMinutes.mdata_ix) = Me.TextBoxX_Title.Text
        frmMinutes.mdata_auth(frmMinutes.mdata_ix) = Me.TextBoxX_Auth.Text
        frmMinutes.mdata_text(frmMinutes.mdata_ix) = Me.RichTextBox1.Text

        Dim textxml As String = ""
        Dim fontcolor As System.Drawing.Color = Color.Black
        Dim fontcolorOpen As Boolean
        Dim fontstrikeout As Boolean
        Dim fntStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim fontsize As Integer = 0
        Dim fontUnderline As Boolean
        Dim i As Integer
        Dim fontBold As Boolean
        Dim fontItalic As Boolean
        ' Each character is selected in turn, and its color, style and character offset are
        ' compared with what is open in textxml; tags are written only where a value changes,
        ' followed by the character itself.
        For i = 0 To Me.RichTextBox1.Text.Length - 1
            Me.RichTextBox1.SelectionStart = i
            Me.RichTextBox1.SelectionLength = 1

            ' On a color change, every open style tag is closed along with the Font tag, and
            ' fntStyle is reset to Regular so the style check below reopens this character's
            ' styles inside the new Font tag.
            If Me.RichTextBox1.SelectionColor <> fontcolor Then
                If fontcolorOpen Then
                    textxml = textxml & "</Font>"
                    fontcolorOpen = False
                End If
                If fontstrikeout Then
                    textxml = textxml & "</S>"
                    fontstrikeout = False
                End If
                If fontBold Then
                    textxml = textxml & "</B>"
                    fontBold = False
                End If
                If fontItalic Then
                    textxml = textxml & "</I>"
                    fontItalic = False
                End If
                If fontUnderline Then
                    textxml = textxml & "</U>"
                    fontUnderline = False
                End If
                fntStyle = FontStyle.Regular

                fontcolor = Me.RichTextBox1.SelectionColor
                textxml = textxml & "<Font Color=""#"
                ' Each channel is written as two uppercase hex digits: R = 10 gives "A", padded to
                ' "0A"; R = 255 gives "FF", which Right keeps unchanged.
                textxml = textxml & Strings.Right("0" & fontcolor.R.ToString("X"), 2)
                textxml = textxml & Strings.Right("0" & fontcolor.G.ToString("X"), 2)
                textxml = textxml & Strings.Right("0" & fontcolor.B.ToString("X"), 2)
                textxml = textxml & """>"
                fontcolorOpen = True
            End If

            ' On a style change, open tags close in S, U, I, B order and reopen in B, I, U, S
            ' order, so tags opened here nest in reverse of their closing order.
            If Me.RichTextBox1.SelectionFont.Style <> fntStyle Then
                If fontstrikeout Then
                    textxml = textxml & "</S>"
                    fontstrikeout = False
                End If
                If fontUnderline Then
                    textxml = textxml & "</U>"
                    fontUnderline = False
                End If
                If fontItalic Then
                    textxml = textxml & "</I>"
                    fontItalic = False
                End If
                If fontBold Then
                    textxml = textxml & "</B>"
                    fontBold = False
                End If

                If (Me.RichTextBox1.SelectionFont.Style And FontStyle.Bold) <> 0 Then
                    textxml = textxml & "<B>"
                    fontBold = True
                End If
                If (Me.RichTextBox1.SelectionFont.Style And FontStyle.Italic) <> 0 Then
                    textxml = textxml & "<I>"
                    fontItalic = True
                End If
                If (Me.RichTextBox1.SelectionFont.Style And FontStyle.Underline) <> 0 Then
                    textxml = textxml & "<U>"
                    fontUnderline = True
                End If
                If (Me.RichTextBox1.SelectionFont.Style And FontStyle.Strikeout) <> 0 Then
                    textxml = textxml & "<S>"
                    fontstrikeout = True
                End If
                fntStyle = Me.RichTextBox1.SelectionFont.Style
            End If

            ' Only offsets of exactly 5 and -5 produce tags, matching the values used by the Sup
            ' and Sub buttons and by setRichText; any other offset is tracked but written without
            ' a tag.
            If Me.RichTextBox1.SelectionCharOffset <> fontsize Then
                If fontsize = 5 Then textxml = textxml & "</SUP>"
                If fontsize = -5 Then textxml = textxml & "</SUB>"
                If Me.RichTextBox1.SelectionCharOffset = 5 Then textxml = textxml & "<SUP>"
                If Me.RichTextBox1.SelectionCharOffset = -5 Then textxml = textxml & "<SUB>"
                fontsize = Me.RichTextBox1.SelectionCharOffset
            End If

            ' Line feeds in the box are stored as <BR>, which setRichText turns back into line
            ' feeds.
            If Me.RichTextBox1.Text.Substring(i, 1) = vbLf Then
                textxml = textxml & "<BR>"
            Else
                textxml = textxml & Me.RichTextBox1.Text.Substring(i, 1)
            End If
        Next

        ' Collapses the selection back to the start after the per-character selection walk.
        Me.RichTextBox1.SelectionStart = 0
        Me.RichTextBox1.SelectionLength = 0

        ' After the last character, each tag still open is closed, so the stored markup ends with
        ' none left open.
        If fontstrikeout Then
            textxml = textxml & "</S>"
            fontstrikeout = False
        End If
        If fontUnderline Then
            textxml = textxml & "</U>"
            fontUnderline = False
        End If
        If fontItalic Then
            textxml = textxml & "</I>"
            fontItalic = False
        End If
        If fontBold Then
            textxml = textxml & "</B>"
            fontBold = False
        End If
        If fontcolorOpen Then
            textxml = textxml & "</Font>"
            fontcolorOpen = False
        End If
        If fontsize = 5 Then
            textxml = textxml & "</SUP>"
            fontsize = 0
        End If
        If fontsize = -5 Then
            textxml = textxml & "</SUB>"
            fontsize = 0
        End If
        ' The markup replaces the plain text stored in mdata_text above. The other fields come
        ' straight from the controls, and author and date are empty unless the type index is 3.
        frmMinutes.mdata_text(frmMinutes.mdata_ix) = textxml
        frmMinutes.mdata_date(frmMinutes.mdata_ix) = Me.DateTimeInput_LimitDate.Text
        ' The type is stored as the display text of the selected combo item.
        frmMinutes.mdata_type(frmMinutes.mdata_ix) = Me.ComboBoxEx_Type.Items.Item(Me.ComboBoxEx_Type.SelectedIndex).Text
        frmMinutes.mdata_doc(frmMinutes.mdata_ix) = Me.ComboBoxEx_Doc.Text
        frmMinutes.mdata_page(frmMinutes.mdata_ix) = Me.ComboBoxEx_Page.Text

        If Me.ButtonX_Title_add.Tag = 0 Then

            ' The new node's Tag holds the record's array index and its text is the type name,
            ' followed by cells for title plus body, author and date.
            Dim Node1 As New DevComponents.AdvTree.Node
            Dim cmb As DevComponents.Editors.ComboItem
            With Node1
                cmb = Me.ComboBoxEx_Type.Items.Item(Me.ComboBoxEx_Type.SelectedIndex)
                .Tag = frmMinutes.mdata_cnt

                .Text = cmb.Text
                Dim oCell1 As New DevComponents.AdvTree.Cell()
                Dim celltext As String = ""
                ' The cell shows the title, a blank line, then the box's plain text, without its
                ' formatting.
                celltext = celltext & Me.TextBoxX_Title.Text & vbCrLf & vbCrLf
                celltext = celltext & Me.RichTextBox1.Text
                oCell1.TextMarkupEnabled = True
                oCell1.Text = celltext
                oCell1.Editable = False

                ' ImageIndex follows the type index; type 0 puts the memoline_null image in the
                ' cell, and types 1 to 3 use memoline0.
                If Me.ComboBoxEx_Type.SelectedIndex = 0 Then
                    .ImageIndex = 0
                    oCell1.Images.Image = My.Resources.memoline_null
                End If
                If Me.ComboBoxEx_Type.SelectedIndex = 1 Then
                    .ImageIndex = 1
                    oCell1.Images.Image = My.Resources.memoline0
                End If
                If Me.ComboBoxEx_Type.SelectedIndex = 2 Then
                    .ImageIndex = 2
                    oCell1.Images.Image = My.Resources.memoline0
                End If
                If Me.ComboBoxEx_Type.SelectedIndex = 3 Then
                    .ImageIndex = 3
                    oCell1.Images.Image = My.Resources.memoline0
                End If

                oCell1.StyleNormal = frmMinutes.ElementStyle_Cell1
                .Cells.Add(oCell1)

                Dim oCell2 As New DevComponents.AdvTree.Cell()
                oCell2.Text = frmMinutes.mdata_auth(frmMinutes.mdata_ix)
                oCell2.StyleNormal = frmMinutes.ElementStyle_Cell1
                .Cells.Add(oCell2)


                Dim oCell3 As New DevComponents.AdvTree.Cell()
                oCell3.Text = frmMinutes.mdata_date(frmMinutes.mdata_ix)
                oCell3.StyleNormal = frmMinutes.ElementStyle_Cell1
                .Cells.Add(oCell3)

                .Expanded = True
            End With

            ' A TEXT_MINUTS_1 node always goes to the root. Other types become a sibling of a
            ' selected child node, or a child of a selected top-level node, which is then
            ' expanded. With nothing selected the node also goes to the root.
            If Not frmMinutes.AdvTree1.SelectedNode Is Nothing Then
                If cmb.Text = My.Resources.TEXT_MINUTS_1 Then
                    frmMinutes.AdvTree1.Nodes.Add(Node1)
                Else
                    If frmMinutes.AdvTree1.SelectedNode.Level >= 1 Then
                        frmMinutes.AdvTree1.SelectedNode.Parent.Nodes.Add(Node1)
                    Else
                        frmMinutes.AdvTree1.SelectedNode.Nodes.Add(Node1)
                        frmMinutes.AdvTree1.SelectedNode.Expand()
                        frmMinutes.AdvTree1.SelectedNode.ExpandAll()
                    End If
                End If
            Else
                frmMinutes.AdvTree1.Nodes.Add(Node1)
            End If
        Else
            ' Updates the selected node in place, so a node must be selected. Cells(0) to Cells(3)
            ' follow the order the add branch fills them: type, title with body, author, date.
            Dim Cell1 As DevComponents.AdvTree.Cell = Me.frmMinutes.AdvTree1.SelectedNode.Cells(0)
            Dim Cell2 As DevComponents.AdvTree.Cell = Me.frmMinutes.AdvTree1.SelectedNode.Cells(1)

            Dim cmb As DevComponents.Editors.ComboItem
            cmb = Me.ComboBoxEx_Type.Items.Item(Me.ComboBoxEx_Type.SelectedIndex)
            Cell1.Text = cmb.Text
            If Me.ComboBoxEx_Type.SelectedIndex = 0 Then
                Me.frmMinutes.AdvTree1.SelectedNode.ImageIndex = 0
                Cell2.Images.Image = My.Resources.memoline_null
            End If
            If Me.ComboBoxEx_Type.SelectedIndex = 1 Then
                Me.frmMinutes.AdvTree1.SelectedNode.ImageIndex = 1
                Cell2.Images.Image = My.Resources.memoline0
            End If
            If Me.ComboBoxEx_Type.SelectedIndex = 2 Then
                Me.frmMinutes.AdvTree1.SelectedNode.ImageIndex = 2
                Cell2.Images.Image = My.Resources.memoline0
            End If
            If Me.ComboBoxEx_Type.SelectedIndex = 3 Then
                Me.frmMinutes.AdvTree1.SelectedNode.ImageIndex = 3
                Cell2.Images.Image = My.Resources.memoline0
            End If

            Cell2.TextMarkupEnabled = True
            Dim celltext As String = ""
            celltext = celltext & Me.TextBoxX_Title.Text & vbCrLf & vbCrLf
            celltext = celltext & Me.RichTextBox1.Text
            Cell2.Text = celltext

            Dim Cell3 As DevComponents.AdvTree.Cell = Me.frmMinutes.AdvTree1.SelectedNode.Cells(2)
            Cell3.Text = frmMinutes.mdata_auth(frmMinutes.mdata_ix)

            Dim Cell4 As DevComponents.AdvTree.Cell = Me.frmMinutes.AdvTree1.SelectedNode.Cells(3)

            Cell4.Text = frmMinutes.mdata_date(frmMinutes.mdata_ix)

        End If

        ' Marks the minutes document as changed before the dialog closes with OK.
        frmMinutes.Document_Change(True)
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' Fills the page list with 1 to PageCount of the first open FormDocument child whose window
    ''' text equals the selected document name; if none matches, the list stays empty.
    ''' </summary>
    Private Sub ComboBoxEx_Doc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx_Doc.SelectedIndexChanged

        If Me.ComboBoxEx_Doc.SelectedItem Is Nothing Then Exit Sub
        Me.ComboBoxEx_Page.Items.Clear()
        Dim cb As DevComponents.DotNetBar.ComboBoxItem = Me.ComboBoxEx_Doc.SelectedItem
        Dim frm As Form
        For Each frm In Me.frmForm1.MdiChildren
            If frm.Name = "FormDocument" Then
                Dim child As FormDocument = frm
                If frm.Text = cb.Text Then
                    Dim i As Integer
                    For i = 1 To child.PdfDocument1.PageCount
                        Me.ComboBoxEx_Page.Items.Add(i)
                    Next
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' With a nonempty selection, the button's own checked state decides whether the style bit is
    ''' removed (Xor) or added (Or), and the button is then toggled. A new Font with the same family
    ''' and size replaces the selection's font.
    ''' </summary>
    Private Sub Button_Bold_Click(sender As Object, e As EventArgs) Handles Button_Bold.Click
        If Me.RichTextBox1.SelectionLength = 0 Then Exit Sub
        Dim ft As Font = Me.RichTextBox1.SelectionFont
        Dim fs As FontStyle
        If Me.Button_Bold.Checked = True Then
            fs = ft.Style Xor FontStyle.Bold
            Me.Button_Bold.Checked = False
        Else
            fs = ft.Style Or FontStyle.Bold
            Me.Button_Bold.Checked = True
        End If
        Dim ftNew As New Font(ft.FontFamily, ft.Size, fs)
        Me.RichTextBox1.SelectionFont = ftNew

    End Sub

    ''' <summary>
    ''' Same toggle as the bold button, for the italic bit.
    ''' </summary>
    Private Sub Button_Italic_Click(sender As Object, e As EventArgs) Handles Button_Italic.Click
        If Me.RichTextBox1.SelectionLength = 0 Then Exit Sub
        Dim ft As Font = Me.RichTextBox1.SelectionFont
        Dim fs As FontStyle
        If Me.Button_Italic.Checked = True Then
            fs = ft.Style Xor FontStyle.Italic
            Me.Button_Italic.Checked = False
        Else
            fs = ft.Style Or FontStyle.Italic
            Me.Button_Italic.Checked = True
        End If
        Dim ftNew As New Font(ft.FontFamily, ft.Size, fs)
        Me.RichTextBox1.SelectionFont = ftNew

    End Sub

    ''' <summary>
    ''' Same toggle as the bold button, for the underline bit.
    ''' </summary>
    Private Sub Button_Underline_Click(sender As Object, e As EventArgs) Handles Button_Underline.Click
        If Me.RichTextBox1.SelectionLength = 0 Then Exit Sub
        Dim ft As Font = Me.RichTextBox1.SelectionFont
        Dim fs As FontStyle
        If Me.Button_Underline.Checked = True Then
            fs = ft.Style Xor FontStyle.Underline
            Me.Button_Underline.Checked = False
        Else
            fs = ft.Style Or FontStyle.Underline
            Me.Button_Underline.Checked = True
        End If
        Dim ftNew As New Font(ft.FontFamily, ft.Size, fs)
        Me.RichTextBox1.SelectionFont = ftNew

    End Sub

    ''' <summary>
    ''' Same toggle as the bold button, for the strikeout bit.
    ''' </summary>
    Private Sub Button_Strike_Click(sender As Object, e As EventArgs) Handles Button_Strike.Click
        If Me.RichTextBox1.SelectionLength = 0 Then Exit Sub
        Dim ft As Font = Me.RichTextBox1.SelectionFont
        Dim fs As FontStyle
        If Me.Button_Strike.Checked = True Then
            fs = ft.Style Xor FontStyle.Strikeout
            Me.Button_Strike.Checked = False
        Else
            fs = ft.Style Or FontStyle.Strikeout
            Me.Button_Strike.Checked = True
        End If
        Dim ftNew As New Font(ft.FontFamily, ft.Size, fs)
        Me.RichTextBox1.SelectionFont = ftNew
    End Sub

    ''' <summary>
    ''' Sets an offset of 5 or 0 with no selection-length check, so with nothing selected it applies
    ''' at the caret; 5 is the value serialized as &lt;SUP&gt;.
    ''' </summary>
    Private Sub Button_Sup_Click(sender As Object, e As EventArgs) Handles Button_Sup.Click
        If Me.Button_Sup.Checked = True Then
            Me.Button_Sup.Checked = False
            Me.RichTextBox1.SelectionCharOffset = 0
        Else
            Me.Button_Sup.Checked = True
            Me.RichTextBox1.SelectionCharOffset = 5
        End If
    End Sub

    ''' <summary>
    ''' Sets an offset of -5 or 0 the same way; -5 is the value serialized as &lt;SUB&gt;.
    ''' </summary>
    Private Sub Button_Sub_Click(sender As Object, e As EventArgs) Handles Button_Sub.Click
        If Me.Button_Sub.Checked = True Then
            Me.Button_Sub.Checked = False
            Me.RichTextBox1.SelectionCharOffset = 0
        Else
            Me.Button_Sub.Checked = True
            Me.RichTextBox1.SelectionCharOffset = -5
        End If
    End Sub

    ''' <summary>
    ''' Clicking the picker applies its current color to a nonempty selection.
    ''' </summary>
    Private Sub Button_ColorPicker_Click(sender As Object, e As EventArgs) Handles Button_ColorPicker.Click
        If Me.RichTextBox1.SelectionLength = 0 Then Exit Sub
        Me.RichTextBox1.SelectionColor = Me.Button_ColorPicker.SelectedColor
    End Sub

    ''' <summary>
    ''' A color change applies the new color to a nonempty selection unless progarm_change
    ''' suppresses it.
    ''' </summary>
    Private Sub Button_ColorPicker_SelectedColorChanged(sender As Object, e As EventArgs) Handles Button_ColorPicker.SelectedColorChanged
        If Me.progarm_change = True Then Exit Sub
        If Me.RichTextBox1.SelectionLength = 0 Then Exit Sub
        Me.RichTextBox1.SelectionColor = Me.Button_ColorPicker.SelectedColor
    End Sub

    ''' <summary>
    ''' Author and limit date are shown only for type index 3; for other types they are hidden and
    ''' cleared, so the save stores both as empty.
    ''' </summary>
    Private Sub ComboBoxEx_Type_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx_Type.SelectedIndexChanged
        If Me.ComboBoxEx_Type.SelectedIndex = 3 Then
            Me.LabelX_Auth.Visible = True
            Me.TextBoxX_Auth.Visible = True
            Me.LabelX_LimitDate.Visible = True
            Me.DateTimeInput_LimitDate.Visible = True
        Else
            Me.LabelX_Auth.Visible = False
            Me.TextBoxX_Auth.Visible = False
            Me.LabelX_LimitDate.Visible = False
            Me.DateTimeInput_LimitDate.Visible = False
            Me.TextBoxX_Auth.Text = ""
            Me.DateTimeInput_LimitDate.Text = ""
        End If
    End Sub
End Class
