' Provides a drawing overlay whose bitmap in PictureBox1 is marked by the mouse and by a Wintab
' tablet. With the mouse, mode 0 draws freehand lines and mode 1 stamps text on the next press.
' Tablet packets are scaled to screen pixels, move the system cursor, and plot dots sized by pen
' pressure. setFormInit must run before any drawing, because it creates the bitmap and gx, and
' FormTablet_Load supplies the monitor offsets used for the tablet mapping. TablePen opens or
' closes the tablet context, WndProc feeds messages to the messenger while it is open, and
' SaveScreen writes the bitmap to png_file as PNG.
Imports System.Windows.Forms.MessageBox
Imports System.Drawing.Imaging
Imports WinTabDotnet

Public Class FormTablet
    ''' <summary>
    ''' Graphics over the PictureBox bitmap, created in setFormInit and disposed on close; every
    ''' drawing path writes through it.
    ''' </summary>
    Dim gx As Graphics
    Dim g As Drawing.Graphics
    Dim MyPen As New Pen(Color.Black)
    Dim EraserPen As Pen
    Dim sw_pen As Boolean
    Dim px As Integer 'prior down point
    Dim py As Integer 'prior down point
    Public png_file As String
    Public frmForm1 As Form1
    ''' <summary>
    ''' 0 draws freehand lines and 1 places text on mouse down; the shown mouse handlers ignore any
    ''' other value.
    ''' </summary>
    Public mode As Integer
    Dim text_x As Integer, text_y As Integer
    Dim point_x As Integer, point_y As Integer
    Dim bmp As Bitmap
    Public icon7 As System.Windows.Forms.Cursor
    Public icon3 As System.Windows.Forms.Cursor
    Dim mDown As Boolean
    Public topmarging As Integer
    ''' <summary>
    ''' Set True by every stroke, dot or text stamp; nothing here clears it.
    ''' </summary>
    Public modify_flag As Boolean
    Dim m_wtMessenger As WinTabMessenger
    Dim m_wtContext As WinTabContext
    Dim pen_px As Integer
    Dim pen_py As Integer
    Dim prs As Integer
    Dim maxprs As Integer
    Dim wtOpen As Boolean
    ''' <summary>
    ''' l1 and t1 hold the main form's offset from its monitor's top-left corner, and w1 and h1 hold
    ''' that monitor's size, all set in FormTablet_Load.
    ''' </summary>
    Dim screen_no As Integer, l1 As Integer, t1 As Integer, w1 As Integer, h1 As Integer
    Dim g_size_x As Integer, g_size_y As Integer, g_pos_x As Integer, g_pos_y As Integer
    ''' <summary>
    ''' When True, WndProc stops passing any message to the base form.
    ''' </summary>
    Public g_close As Boolean
    Dim cur_point As Point

    Private Sub m_wtMessenger_ButtonDown(ByVal e As PacketEventArgs)
    End Sub

    ''' <summary>
    ''' Keeps the latest pressure for dot sizing in CursorMove.
    ''' </summary>
    Private Sub m_wtMessenger_NPressureChange(ByVal e As PacketEventArgs)
        prs = e.pkts.pkNormalPressure
        System.Diagnostics.Trace.WriteLine("change prs=" + CStr(prs) + " stat=" + CStr(e.pkts.pkStatus))
    End Sub
    Private Sub m_wtMessenger_CursorMove(ByVal e As PacketEventArgs)
        Dim dot_size As Integer
        Dim pen_x As Integer
        Dim pen_y As Integer
        pen_px = e.pkts.pkX
        pen_py = e.pkts.pkY
        ' Division yields a Double before CInt rounds; e.g. pkX 4096, g_size_x 8192, width 1600,
        ' l1 and g_pos_x 0 gives 800.
        pen_x = CInt(pen_px / g_size_x * frmForm1.Width - l1 - g_pos_x)
        pen_y = CInt(pen_py / g_size_y * frmForm1.Height - t1 - g_pos_y)
        LabelX1.Text = "pen move x=" + CStr(pen_px) + " y=" + CStr(pen_py) + " prs=" + CStr(prs) + " x=" + CStr(pen_x) + " y=" + CStr(pen_y) + " prs=" + CStr(e.pkts.pkNormalPressure)
        System.Diagnostics.Trace.WriteLine(LabelX1.Text)
        prs = e.pkts.pkNormalPressure
        ' Lets pending UI messages run, so other handlers may execute before the cursor moves.
        Application.DoEvents()
        cur_point.X = pen_x
        cur_point.Y = pen_y
        Cursor.Position = cur_point
        ' Thresholds pick the dot size, e.g. prs 800 passes 400 and 700 but not 900, giving 3;
        ' zero pressure draws nothing.
        dot_size = 1
        If prs > 400 Then dot_size = 2
        If prs > 700 Then dot_size = 3
        If prs > 900 Then dot_size = 4
        If prs > 1000 Then dot_size = 5
        If prs > 0 Then
            ' Hit zones for the main form's toolbar; x from 48 to 57 lies in both the first and
            ' second zone, so close and pen both fire there.
            If pen_x > 5 And pen_x < 58 And pen_y > 10 And pen_y < 85 Then
                frmForm1.ButtonItem_Paint_Close_Click(Nothing, Nothing)
            End If
            If pen_x > 47 And pen_x < 70 And pen_y > 10 And pen_y < 85 Then
                frmForm1.ButtonItem_Paint_Pen_Click(Nothing, Nothing)
            End If
            If pen_x > 135 And pen_x < 175 And pen_y > 10 And pen_y < 85 Then
                frmForm1.ButtonItem_Paint_Text_Click(Nothing, Nothing)
            End If
            ' Converts to overlay-relative coordinates; points left of or above the overlay are
            ' skipped, and the bitmap clips anything past its right or bottom.
            If pen_x - Me.Left < 0 Or pen_y - Me.Top < 0 Then Exit Sub
            gx.FillRectangle(Drawing.Brushes.Black, pen_x - Me.Left, pen_y - Me.Top, dot_size, dot_size)
            PictureBox1.Invalidate()
            modify_flag = True
        End If
    End Sub

    ''' <summary>
    ''' The messenger sees messages first while the context is open; its exceptions are swallowed,
    ''' so the message still reaches the base form unless it was marked processed.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Dim wtProcessed As Boolean = False
        If wtOpen Then
            Try
                wtProcessed = m_wtMessenger.WndProc(m)
            Catch ex As Exception
            End Try
        End If

        If Not (wtProcessed) And Not (g_close) Then
            MyBase.WndProc(m)
        End If
    End Sub
    Private Sub FormTablet_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Capture = True
        ' Closing the context stops tablet messages addressed to this handle.
        If wtOpen Then
            m_wtContext.Close()
            wtOpen = False
        End If
        If Not gx Is Nothing Then gx.Dispose()
    End Sub

    ''' <summary>
    ''' Sets up the pen and the main window's place on its monitor.
    ''' </summary>
    Private Sub FormTablet_Load(sender As Object, e As EventArgs) Handles Me.Load
        MyPen.DashStyle = Drawing2D.DashStyle.Solid
        MyPen.Width = 4
        mode = 0

        icon7 = New Cursor(My.Resources.Icon7.Handle)
        icon3 = New Cursor(My.Resources.Icon3.Handle)
        Me.Capture = False
        ' The index selects from Screen.AllScreens; CursorMove subtracts the resulting offsets.
        screen_no = frmForm1.getMonitorPostion()
        l1 = frmForm1.Left - Screen.AllScreens(screen_no).Bounds.Left
        t1 = frmForm1.Top - Screen.AllScreens(screen_no).Bounds.Top
        w1 = Screen.AllScreens(screen_no).Bounds.Width
        h1 = Screen.AllScreens(screen_no).Bounds.Height
    End Sub

    Public Sub setFormInit()
        Dim f As FormDocument = frmForm1.ActiveMdiChild

        ' The picture is mapped back from the page view's top-left, so the overlay lies there.
        Me.Location = f.PdfPageView1.PointToScreen(Point.Empty)
        Me.Width = f.SplitContainer2.Panel2.Width - 14
        Me.Height = f.SplitContainer2.Panel2.Height

        ' The bitmap is made once at the PictureBox's current size, so later calls keep existing
        ' marks even if the form is resized.
        If Me.PictureBox1.Image Is Nothing Then
            bmp = New Bitmap(Me.PictureBox1.Width, Me.PictureBox1.Height)
            Me.PictureBox1.Image = bmp
            gx = Graphics.FromImage(PictureBox1.Image)
        End If
    End Sub
    ''' <summary>
    ''' Opens the context on this form's handle with message delivery and resets pressure, or closes
    ''' it; wtOpen makes repeat calls harmless, and any exception returns False with wtOpen
    ''' unchanged.
    ''' </summary>
    Public Function TablePen(flag As Boolean) As Boolean
        Try
            If flag Then
                If Not wtOpen Then
                    m_wtContext.Open(Me.Handle, True, 0, 0, 8192, 8192, ContextOption.CXO_MESSAGES, RelativeField.wtCursor)
                    wtOpen = True
                End If
                prs = 0
            Else
                If wtOpen Then
                    m_wtContext.Close()
                    wtOpen = False
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Sub SaveScreen()
        ' Pixels never drawn stay transparent in a new 32-bit ARGB bitmap, and PNG keeps that
        ' alpha.
        PictureBox1.Image.Save(png_file, ImageFormat.Png)
    End Sub
    Private Sub FormTablet_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        If mode = 1 Then
            text_x = e.X
            text_y = e.Y
            Dim mybrush As Brush
            ' Needs a selected font size item whose text converts with CInt.
            Dim f1 As String = frmForm1.ComboBoxItem_Paint_FontSize.Items(frmForm1.ComboBoxItem_Paint_FontSize.SelectedIndex).Text
            Dim f As Font = New Font(frmForm1.ComboBoxItem_Paint_Font.Text, CInt(f1))
            mybrush = New SolidBrush(frmForm1.ColorPicker_Piant_FontColor.SelectedColor)
            gx.DrawString(frmForm1.TextBoxItem_Text.Text, f, mybrush, text_x, text_y)
            f.Dispose()
            mybrush.Dispose()
            ' Only the button is unchecked; mode stays 1, so later presses keep stamping text.
            frmForm1.ButtonItem_Paint_Text.Checked = False
            modify_flag = True
            Me.Cursor = Cursors.Default
            LabelX1.Text = "text x=" + CStr(e.X) + " y=" + CStr(e.Y)
        End If
        If mode = 0 Then
            point_x = e.X
            point_y = e.Y
            ' Colour is taken at press time, so changes during a stroke do not apply until the
            ' next one.
            MyPen.Color = frmForm1.ColorPicker_Paint_Line.SelectedColor
            mDown = True
            LabelX1.Text = "down x=" + CStr(e.X) + " y=" + CStr(e.Y)
        End If
    End Sub

    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        If mDown = True AndAlso mode = 0 Then
            LabelX1.Text = "move x=" + CStr(e.X) + " y=" + CStr(e.Y)
            ' Each segment joins the previous point to the current one, giving a polyline; Refresh
            ' repaints at once.
            gx.DrawLine(MyPen, point_x, point_y, e.X, e.Y)
            point_x = e.X
            point_y = e.Y
            modify_flag = True
            PictureBox1.Refresh()
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp
        LabelX1.Text = "Up x=" + CStr(e.X) + " y=" + CStr(e.Y)
        PictureBox1.Refresh()
        ' Ends the stroke in every mode.
        mDown = False
    End Sub

End Class
