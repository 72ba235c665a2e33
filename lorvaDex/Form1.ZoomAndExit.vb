' Three handlers switch the active PDF document's page view to actual size, fit page or fit width,
' then copy the resulting zoom onto the zoom slider. When the user is a sync-enabled admin, each
' handler broadcasts the mode, records it when recording is on, and returns to the page in the
' current-page box. Each handler then updates the page menu's image and Tag and the checked state
' of both copies of every layout button. A call that passes Nothing for e changes the view and
' records it but never broadcasts. The last handler closes the form.
Imports System.Security.Permissions
Imports System.Xml.Serialization
Imports DevComponents.DotNetBar
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDFView4NET
Imports WinTabDotnet
Imports DevComponents.DotNetBar.SuperGrid
Imports System.Threading.Thread
Imports Xceed.Compression
Imports Xceed.FileSystem
Imports DevComponents.Composite
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports ZedGraph
Imports System.Security.AccessControl
Imports Microsoft.Web
Imports Microsoft.Ink

Partial Public Class Form1
    Inherits Office2007RibbonForm


#Region " Windows Form Designer generated code "

#End Region

    Private Sub ButtonItem_PageLayout_100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_PageLayout_100.Click, ButtonItem_PageLayout_100_2.Click
        Dim my_FormDocument As FormDocument = GetFormDocument()
        If my_FormDocument Is Nothing Then Exit Sub
        my_FormDocument.PdfPageView1.ZoomMode = PDFZoomMode.ActualSize
        my_FormDocument.PdfPageView1.Refresh()

        ' The slider is read after Refresh so that Zoom holds the percentage the new mode worked
        ' out. A Zoom of 75 shows "75%".
        SliderItem_Zoom.Value = my_FormDocument.PdfPageView1.Zoom
        SliderItem_Zoom.Text = SliderItem_Zoom.Value & "%"
        ' The e IsNot Nothing test stops a handler run with a Nothing argument from broadcasting
        ' again.
        If viewer_admin And CheckBoxItem_Sync.Checked = True And e IsNot Nothing Then
            sendBroadcastMessage("control-zoommode", 3 & "," & my_FormDocument.PdfFileName)
        End If
        If ButtonItem_recaction.Checked = True Then
            ' The sent and recorded code is a literal (3 actual size, 2 fit page, 1 fit width), not the
            ' PDFZoomMode value (SetData reads it). Record line:
            ' "control-zoommode,code,file,room,group".
            writeRecData(0, "control-zoommode," & 3 & "," & my_FormDocument.PdfFileName & "," & my_room & "," & g_group)
        End If
        ' The text box holds a 1-based page and PageNumber is 0-based, so "5" becomes 4. Text that
        ' is not numeric makes CInt throw after the zoom has already changed.
        my_FormDocument.PdfPageView1.PageNumber = CInt(TextBoxItem_currpage.Text) - 1
        ButtonItem_PageMenu.Image = ButtonItem_PageLayout_100.Image
        ' The menu Tag uses its own numbering: 0 actual size, 1 fit page, 2 fit width. This runs
        ' opposite to the broadcast codes 3, 2 and 1.
        ButtonItem_PageMenu.Tag = 0
        ' Each layout button has a "_2" twin. All six are set so that exactly one mode, shown on
        ' both copies, stays checked.
        ButtonItem_Pagelayout.Checked = False
        ButtonItem_Pagelayout_2.Checked = False
        ButtonItem_Pagelayout_Width.Checked = False
        ButtonItem_Pagelayout_Width_2.Checked = False
        ButtonItem_PageLayout_100.Checked = True
        ButtonItem_PageLayout_100_2.Checked = True
    End Sub

    Private Sub ButtonItem_Pagelayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Pagelayout.Click, ButtonItem_Pagelayout_2.Click

        Dim my_FormDocument As FormDocument = GetFormDocument()
        If my_FormDocument Is Nothing Then Exit Sub


        my_FormDocument.PdfPageView1.ZoomMode = PDFZoomMode.FitPage
        my_FormDocument.PdfPageView1.Refresh()

        SliderItem_Zoom.Value = my_FormDocument.PdfPageView1.Zoom
        SliderItem_Zoom.Text = SliderItem_Zoom.Value & "%"
        If viewer_admin And CheckBoxItem_Sync.Checked = True And e IsNot Nothing Then
            ' Code 2 marks fit page in both the broadcast and the recorded line.
            sendBroadcastMessage("control-zoommode", 2 & "," & my_FormDocument.PdfFileName)
        End If
        If ButtonItem_recaction.Checked = True Then
            writeRecData(0, "control-zoommode," & 2 & "," & my_FormDocument.PdfFileName & "," & my_room & "," & g_group)
        End If
        ' The page is set again after the mode change so that the reader stays on the page shown
        ' in the text box.
        my_FormDocument.PdfPageView1.PageNumber = CInt(TextBoxItem_currpage.Text) - 1

        ButtonItem_PageMenu.Image = ButtonItem_Pagelayout.Image
        ' Tag 1 marks fit page for code that reads ButtonItem_PageMenu.Tag.
        ButtonItem_PageMenu.Tag = 1
        ButtonItem_PageLayout_100.Checked = False
        ButtonItem_PageLayout_100_2.Checked = False
        ButtonItem_Pagelayout_Width.Checked = False
        ButtonItem_Pagelayout_Width_2.Checked = False
        ButtonItem_Pagelayout.Checked = True
        ButtonItem_Pagelayout_2.Checked = True

    End Sub

    Private Sub ButtonItem_Pagelayout_Width_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Pagelayout_Width.Click, ButtonItem_Pagelayout_Width_2.Click
        ' The document is taken directly from the active MDI child, and the handler exits when no
        ' child is open.
        Dim my_FormDocument As FormDocument = Me.ActiveMdiChild
        If my_FormDocument Is Nothing Then Exit Sub

        my_FormDocument.PdfPageView1.ZoomMode = PDFZoomMode.FitWidth
        my_FormDocument.PdfPageView1.Refresh()

        SliderItem_Zoom.Value = my_FormDocument.PdfPageView1.Zoom
        SliderItem_Zoom.Text = SliderItem_Zoom.Value & "%"
        If viewer_admin And CheckBoxItem_Sync.Checked = True And e IsNot Nothing Then
            ' Code 1 marks fit width.
            sendBroadcastMessage("control-zoommode", 1 & "," & my_FormDocument.PdfFileName)
        End If
        If ButtonItem_recaction.Checked = True Then
            writeRecData(0, "control-zoommode," & 1 & "," & my_FormDocument.PdfFileName & "," & my_room & "," & g_group)
        End If
        ButtonItem_PageMenu.Image = ButtonItem_Pagelayout_Width.Image
        ' Tag 2 marks fit width. Here the menu is updated before the page is restored, which the
        ' other two handlers do in the opposite order.
        ButtonItem_PageMenu.Tag = 2
        my_FormDocument.PdfPageView1.PageNumber = CInt(TextBoxItem_currpage.Text) - 1
        ButtonItem_PageLayout_100.Checked = False
        ButtonItem_PageLayout_100_2.Checked = False
        ButtonItem_Pagelayout.Checked = False
        ButtonItem_Pagelayout_2.Checked = False
        ButtonItem_Pagelayout_Width.Checked = True
        ButtonItem_Pagelayout_Width_2.Checked = True
    End Sub

    Private Sub ButtonItem_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Exit.Click
        ' Closing the main form runs its normal closing events.
        Me.Close()
    End Sub

End Class
