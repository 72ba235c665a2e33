' Keeps the main ribbon window in step with the active MDI child, and lets the user jump to a page
' by typing its number. Pressing Enter in the page box saves the notes box text for the page being
' left, then loads the target page's notes and moves the viewer. Clicking a tab opens the
' document's PDF if it is not loaded yet, and can broadcast or record the switch. Before each tab
' change the sync box is reset from the global sync mode. After the change, the ribbon is rebuilt:
' lab, minutes and browser windows hide the page controls, and PDF documents have their page,
' zoom, save, print and view-mode state copied into the ribbon.
Imports Xceed.Zip
Imports ZedGraph
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDF4NET.Advanced
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFRender4NET
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Rendering
Imports DevComponents.Editors
Imports System.Security.Permissions
Imports EventSource4Net
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.Web.HttpUtility
Partial Public Class Form1
	Inherits DevComponents.DotNetBar.Office2007RibbonForm

	''' <summary>
	''' The box is one-based while PageNumber and the notes arrays are zero-based, so typing "3"
	''' selects page index 2 and notes_text(2).
	''' </summary>
	Private Sub TextBoxItem_currpage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxItem_currpage.KeyDown
		If e.KeyCode = Keys.Enter Then
			If TextBoxItem_currpage.Text = "" Then
				Exit Sub
			End If
			' Pasted text that is not a number is replaced by the current page number, because other
			' handlers read the box as a number.
			Dim enteredPage As Integer
			' Typed text that is not an integer is put back to the shown page, so on page index 4
			' it becomes "5". Nothing else happens.
			If Not Integer.TryParse(TextBoxItem_currpage.Text, enteredPage) Then
				If GetFormDocument() IsNot Nothing Then TextBoxItem_currpage.Text = GetFormDocument().PdfPageView1.PageNumber + 1
				Exit Sub
			End If
			' Zero and negative numbers are ignored, and the text stays as typed.
			If enteredPage <= 0 Then
				Exit Sub
			End If

			Dim vdoc As FormDocument = GetFormDocument()
			If vdoc Is Nothing Then Exit Sub

			vdoc.PdfPageView1.Cursor = Cursors.WaitCursor

			' The page being left is saved only when the notes box differs from its stored text.
			' The creation stamp is set once, and the modified stamp is set on every save. Both
			' use the yyyy/MM/dd HH:mm:ss form.
			If vdoc.notes_text(vdoc.PdfPageView1.PageNumber) <> vdoc.RichTextBox1.Text Then
				vdoc.notes_text(vdoc.PdfPageView1.PageNumber) = vdoc.RichTextBox1.Text
				If vdoc.notes_creationDate(vdoc.PdfPageView1.PageNumber) = "" Then
					vdoc.notes_creationDate(vdoc.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
				End If
				vdoc.notes_modifiedDate(vdoc.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
			End If

			' A number past the end is replaced by the page count without moving the view. With 10
			' pages, typing 12 shows "10", and a second Enter goes to page 10.
			If CInt(TextBoxItem_currpage.Text) > vdoc.PdfDocument1.PageCount Then
				TextBoxItem_currpage.Text = vdoc.PdfDocument1.PageCount
				vdoc.PdfPageView1.Cursor = Cursors.Default
				Exit Sub
			End If

			' Nothing happens when the typed page is already shown. Otherwise the target page's
			' notes are loaded into the box with program_change raised, and then the view moves.
			If vdoc.PdfPageView1.PageNumber <> CInt(TextBoxItem_currpage.Text) - 1 Then
				vdoc.program_change = True							'for middle click
				vdoc.RichTextBox1.Text = vdoc.notes_text(CInt(TextBoxItem_currpage.Text) - 1)
				vdoc.program_change = False						'for middle click
				vdoc.PdfPageView1.PageNumber = CInt(TextBoxItem_currpage.Text) - 1
			End If
			vdoc.PdfPageView1.Cursor = Cursors.Default
		End If
	End Sub

	''' <summary>
	''' Clicking a tab loads the PDF from doc_filename when the viewer has no file path yet. A wrong
	''' password shows a message, and other load errors are ignored.
	''' </summary>
	Private Sub TabStrip1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabStrip1.Click
		Dim sdoc As FormDocument = GetFormDocument()
		If sdoc Is Nothing Then Exit Sub
		If sdoc.PdfDocument1.FilePath Is Nothing Or sdoc.PdfDocument1.FilePath = "" Then
			Try
				sdoc.PdfDocument1.FilePath = sdoc.doc_filename
			Catch pfe As O2S.Components.PDFView4NET.InvalidPasswordException
				MsgBox(My.Resources.MSG_PASSWORD, MsgBoxStyle.OkOnly, oTitle)
			Catch ex As Exception

			End Try
		End If
		' Only an admin with sync checked broadcasts the switch, as a control-tab message carrying
		' the document's file name.
		If viewer_admin And CheckBoxItem_Sync.Checked Then
			sendBroadcastMessage("control-tab", sdoc.PdfFileName)
		End If
		' While recording, the switch is logged as one comma-separated line: control-tab, file
		' name, room and group.
		If ButtonItem_recaction.Checked = True Then
			writeRecData(0, "control-tab," & sdoc.PdfFileName & "," & my_room & "," & g_group)
		End If
	End Sub

	Private Sub TabStrip1_SelectedTabChanging(ByVal sender As System.Object, ByVal e As DevComponents.DotNetBar.TabStripTabChangingEventArgs) Handles TabStrip1.SelectedTabChanging
		' Unless sync-only mode is set, every tab change resets the sync box to the global sync
		' mode. This drops a manual toggle made on the previous tab.
		If g_synconly = False Then
			CheckBoxItem_Sync.Checked = g_syncmode
		End If
	End Sub

	''' <summary>
	''' Lab, minutes and browser windows are checked in that order. The first two exit early, so the
	''' PDF-specific part below runs only for other children, and only when GetFormDocument returns
	''' a document.
	''' </summary>
	Private Sub TabStrip1_SelectedTabChanged(sender As Object, e As TabStripTabChangedEventArgs)

		' The lab branch runs only on a 32-bit OS. On 64-bit, a lab window falls through to the
		' generic branches below.
		If System.Environment.Is64BitOperatingSystem = False Then
			If Not Me.ActiveMdiChild Is Nothing Then
				If Me.ActiveMdiChild.Name = "FormVLAB" Then
					Dim vform2 As FormVLAB = Me.ActiveMdiChild
					' Each lab number has its own start/stop pair, while CAD is shared. When
					' connected, start is off and stop and CAD are on; when disconnected, the
					' opposite.
					If vform2.VLabNO = 1 Then
						If vform2.AxCSC_ViewerXControl1.Connected = True Then
							ButtonItem_LabStart1.Enabled = False
							ButtonItem_LabStop1.Enabled = True
							ButtonItem_LabCAD.Enabled = True
						Else
							ButtonItem_LabStart1.Enabled = True
							ButtonItem_LabStop1.Enabled = False
							ButtonItem_LabCAD.Enabled = False
						End If
					End If
					If vform2.VLabNO = 2 Then
						If vform2.AxCSC_ViewerXControl1.Connected = True Then
							ButtonItem_LabStart2.Enabled = False
							ButtonItem_LabStop2.Enabled = True
							ButtonItem_LabCAD.Enabled = True
						Else
							ButtonItem_LabStart2.Enabled = True
							ButtonItem_LabStop2.Enabled = False
							ButtonItem_LabCAD.Enabled = False
						End If
					End If
					If vform2.VLabNO = 3 Then
						If vform2.AxCSC_ViewerXControl1.Connected = True Then
							ButtonItem_LabStart3.Enabled = False
							ButtonItem_LabStop3.Enabled = True
							ButtonItem_LabCAD.Enabled = True
						Else
							ButtonItem_LabStart3.Enabled = True
							ButtonItem_LabStop3.Enabled = False
							ButtonItem_LabCAD.Enabled = False
						End If
					End If

					ButtonItem_Lab_Past.Enabled = True

					' Lab windows force the Lab ribbon tab and hide page navigation, the paint tab
					' and rotation.
					If RibbonControl1.SelectedRibbonTabItem.Name <> "RibbonTabItem_Lab" Then
						RibbonTabItem_Lab.Select()
					End If

					TextBoxItem_currpage.Visible = False
					LabelItem_TotalPage.Visible = False
					ButtonItem_Left.Visible = False
					ButtonItem_Right.Visible = False
					CheckBoxItem_ToolTips.Visible = False
					ItemContainer_PageMode.Visible = False
					ItemContainer_Slider.Visible = False
					LabelItem1.Visible = False
					RibbonTabItem_Paint.Visible = False
					CheckBoxItem_Rotate90.Visible = False
					ButtonItem_Report.Enabled = False

					Exit Sub
				End If
			End If
		End If

		If Not Me.ActiveMdiChild Is Nothing Then
			If Me.ActiveMdiChild.Name = "FormMinutes" Then
				' Minutes windows disable the comment, page and search bars in both ribbon copies,
				' hide the page controls, and stop.
				RibbonBar_Comment.Enabled = False
				RibbonBar_Page.Enabled = False
				RibbonBar_Search.Enabled = False
				RibbonBar_Comment2.Enabled = False
				RibbonBar_Search2.Enabled = False
				RibbonBar_Page2.Enabled = False

				TextBoxItem_currpage.Visible = False
				LabelItem_TotalPage.Visible = False
				ButtonItem_Left.Visible = False
				ButtonItem_Right.Visible = False
				CheckBoxItem_ToolTips.Visible = False
				ItemContainer_PageMode.Visible = False
				ItemContainer_Slider.Visible = False
				LabelItem1.Visible = False
				RibbonTabItem_Paint.Visible = False
				CheckBoxItem_Rotate90.Visible = False
				ButtonItem_Report.Enabled = False
				Exit Sub
			End If
		End If

		' Browser windows also hide the admin tab and disable every save button. Any other child,
		' or none, gets the bars and page controls back.
		If Me.ActiveMdiChild IsNot Nothing AndAlso Me.ActiveMdiChild.Name = "FormWebBrowser" Then
			RibbonBar_Comment.Enabled = False
			RibbonBar_Page.Enabled = False
			RibbonBar_Search.Enabled = False
			RibbonBar_Comment2.Enabled = False
			RibbonBar_Search2.Enabled = False
			RibbonBar_Page2.Enabled = False

			RibbonTabItem_Admin.Visible = False
			TextBoxItem_currpage.Visible = False
			LabelItem_TotalPage.Visible = False
			ButtonItem_Left.Visible = False
			ButtonItem_Right.Visible = False
			CheckBoxItem_ToolTips.Visible = False
			ItemContainer_PageMode.Visible = False
			ItemContainer_Slider.Visible = False
			LabelItem1.Visible = False
			RibbonTabItem_Paint.Visible = False
			CheckBoxItem_Rotate90.Visible = False
			ButtonItem_Save.Enabled = False
			ButtonItem_QuickSave.Enabled = False
			ButtonItem_QuickSaveAll.Enabled = False
			ButtonItem_Report.Enabled = False
		Else
			ButtonItem_Report.Enabled = True
			RibbonBar_Comment.Enabled = True
			RibbonBar_Page.Enabled = True
			RibbonBar_Search.Enabled = True
			RibbonBar_Comment2.Enabled = True
			RibbonBar_Search2.Enabled = True
			RibbonBar_Page2.Enabled = True
			' The admin tab is shown only for admins, and for others it keeps its earlier
			' visibility. The paint tab is not shown again in this branch.
			If viewer_admin = True Then
				RibbonTabItem_Admin.Visible = True
			End If
			TextBoxItem_currpage.Visible = True
			LabelItem_TotalPage.Visible = True
			ButtonItem_Left.Visible = True
			ButtonItem_Right.Visible = True
			CheckBoxItem_ToolTips.Visible = True
			ItemContainer_PageMode.Visible = True
			ItemContainer_Slider.Visible = True
			LabelItem1.Visible = True
			CheckBoxItem_Rotate90.Visible = True
			' Items were just made visible, so the bar's layout is recalculated to place them.
			Bar1.RecalcLayout()

			If g_vlabcount > 0 Then
				RibbonTabItem_Lab.Visible = True
			Else
				RibbonTabItem_Lab.Visible = False
			End If
		End If

		If RibbonControl1.SelectedRibbonTabItem.Name = "RibbonTabItem_Expert" Then
			RibbonTabItem_Expert.Select()
		End If

		' The caption becomes oTitle followed by the child's caption in square brackets.
		If Not Me.ActiveMdiChild Is Nothing Then
			RibbonControl1.TitleText = oTitle + " [" + Me.ActiveMdiChild.Text + "]"
		End If

		Dim vdoc As FormDocument = GetFormDocument()
		If vdoc Is Nothing Then Exit Sub
		' Same lazy loading of the PDF file as in TabStrip1_Click.
		If vdoc.PdfDocument1.FilePath Is Nothing Or vdoc.PdfDocument1.FilePath = "" Then
			Try
				vdoc.PdfDocument1.FilePath = vdoc.doc_filename
			Catch pfe As O2S.Components.PDFView4NET.InvalidPasswordException
				MsgBox(My.Resources.MSG_PASSWORD, MsgBoxStyle.OkOnly, oTitle)
			Catch ex As Exception
			End Try
		End If
		' A selected index of -1 means no tab, so the page, zoom, save and print controls are left
		' as they were. Left is disabled on the first page. Right is disabled on the last page,
		' for example page index 9 of 10.
		If TabStrip1.SelectedTabIndex > -1 Then

			TextBoxItem_currpage.Text = vdoc.PdfPageView1.PageNumber + 1

			If vdoc.PdfPageView1.PageNumber > 0 Then
				ButtonItem_Left.Enabled = True
			Else
				ButtonItem_Left.Enabled = False
			End If

			If vdoc.PdfDocument1.PageCount = vdoc.PdfPageView1.PageNumber + 1 Then
				ButtonItem_Right.Enabled = False
			Else
				ButtonItem_Right.Enabled = True
			End If
			LabelItem_TotalPage.Text = " / " & vdoc.PdfDocument1.PageCount
			SliderItem_Zoom.Value = CInt(vdoc.PdfPageView1.Zoom)
			' Save and QuickSave follow the active document's change flag. QuickSaveAll is turned
			' on if any open FormDocument has changes. Reset is only ever turned off here, never
			' on.
			ButtonItem_QuickSave.Enabled = vdoc.DocumentChange
			ButtonItem_QuickSaveAll.Enabled = False
			ButtonItem_Save.Enabled = vdoc.DocumentChange

			If ButtonItem_Save.Enabled = False Then
				ButtonItem_Reset.Enabled = False
			End If
			For Each cf As Form In Me.MdiChildren
				If cf.Name = "FormDocument" Then
					Dim doc As FormDocument = CType(cf, FormDocument)
					If doc.DocumentChange = True Then
						ButtonItem_QuickSaveAll.Enabled = True
					End If
				End If
			Next
			SliderItem_Zoom.Value = CInt(vdoc.PdfPageView1.Zoom)

			' If the PDF's security settings forbid printing, print and preview are off.
			' Otherwise, with g_opencourse set they need g_cashe, and without it they are on.
			If Not vdoc.PdfDocument1.SecurityManager Is Nothing Then
				If vdoc.PdfDocument1.SecurityManager.AllowPrint Then
					If g_opencourse = False Then
						ButtonItem_Print.Enabled = True
						ButtonItem_Preview.Enabled = True
					Else
						If g_cashe = True Then
							ButtonItem_Print.Enabled = True
							ButtonItem_Preview.Enabled = True
						Else
							ButtonItem_Print.Enabled = False
							ButtonItem_Preview.Enabled = False
						End If
					End If
				Else
					ButtonItem_Print.Enabled = False
					ButtonItem_Preview.Enabled = False
				End If
			Else
				If g_opencourse = True Then
					If g_cashe = True Then
						ButtonItem_Print.Enabled = True
						ButtonItem_Preview.Enabled = True
					Else
						ButtonItem_Print.Enabled = False
						ButtonItem_Preview.Enabled = False
					End If
				Else
					ButtonItem_Print.Enabled = True
					ButtonItem_Preview.Enabled = True
				End If
			End If

			Reset_Button_Checked()
		End If

		' Each view mode has two buttons, one per ribbon copy, checked to match vdoc.ViewMode. A
		' mode other than these three leaves all of them unchecked.
		If vdoc.ViewMode = "viewtab" Then
			ButtonItem_ViewTab.Checked = True
			ButtonItem_ViewTab2.Checked = True
		Else
			ButtonItem_ViewTab.Checked = False
			ButtonItem_ViewTab2.Checked = False
		End If

		If vdoc.ViewMode = "viewnote" Then
			ButtonItem_ViewNote.Checked = True
			ButtonItem_ViewNote2.Checked = True
		Else
			ButtonItem_ViewNote.Checked = False
			ButtonItem_ViewNote2.Checked = False
		End If

		If vdoc.ViewMode = "viewpdf" Then
			ButtonItem_ViewPdf.Checked = True
			ButtonItem_ViewPdf2.Checked = True
		Else
			ButtonItem_ViewPdf.Checked = False
			ButtonItem_ViewPdf2.Checked = False
		End If


		' The zoom buttons mirror ZoomMode, with PDFZoomMode.None mapped to the 100% buttons.
		If vdoc.PdfPageView1.ZoomMode = PDFZoomMode.None Then
			ButtonItem_PageLayout_100.Checked = True
			ButtonItem_PageLayout_100_2.Checked = True
		Else
			ButtonItem_PageLayout_100.Checked = False
			ButtonItem_PageLayout_100_2.Checked = False
		End If

		If vdoc.PdfPageView1.ZoomMode = PDFZoomMode.FitWidth Then
			' Setting FitPage first makes the FitWidth assignment a real mode change, so the width
			' fit is applied again. The FitPage check below still sees FitWidth.
			vdoc.PdfPageView1.ZoomMode = PDFZoomMode.FitPage
			vdoc.PdfPageView1.ZoomMode = PDFZoomMode.FitWidth
			ButtonItem_Pagelayout_Width.Checked = True
			ButtonItem_Pagelayout_Width_2.Checked = True
		Else
			ButtonItem_Pagelayout_Width.Checked = False
			ButtonItem_Pagelayout_Width_2.Checked = False
		End If

		If vdoc.PdfPageView1.ZoomMode = PDFZoomMode.FitPage Then
			ButtonItem_Pagelayout.Checked = True
			ButtonItem_Pagelayout_2.Checked = True
		Else
			ButtonItem_Pagelayout.Checked = False
			ButtonItem_Pagelayout_2.Checked = False
		End If

		' The tooltip box reflects whether the view currently has an AnnotationToolTips object,
		' not a stored setting.
		If Not vdoc.PdfPageView1.AnnotationToolTips Is Nothing Then
			CheckBoxItem_ToolTips.Checked = True
		Else
			CheckBoxItem_ToolTips.Checked = False
		End If

		vdoc.PdfPageView1.ShowAnnotations = g_ShowComment

		' A file name ending in "_whiteshare.pdf" forces sync on and locks both the sync box and
		' RStatus. Other documents unlock them but keep the box's current state.
		If vdoc.FileName IsNot Nothing AndAlso vdoc.FileName.EndsWith("_whiteshare.pdf") = True Then
			CheckBoxItem_Sync.Checked = True
			CheckBoxItem_Sync.Enabled = False
			ButtonItem_RStatus.Enabled = False
		Else
			CheckBoxItem_Sync.Enabled = True
			ButtonItem_RStatus.Enabled = True
		End If

		' The EditHand button's click handler is run as if it were clicked, with no event
		' arguments.
		ButtonItem_EditHand_Click(ButtonItem_EditHand, Nothing)

		CheckBoxItem_Rotate90.Checked = vdoc.rotate90
		' The page is read back from the box, set to 0, events are pumped, and then the page is
		' set back. This gives the view a real page change even when the page is unchanged: on
		' page 5 the box holds "5", so the view goes to 0 and then 4.
		Dim pagenum As Integer = CInt(TextBoxItem_currpage.Text) - 1
		vdoc.PdfPageView1.PageNumber = 0
		Application.DoEvents()
		vdoc.PdfPageView1.PageNumber = pagenum
	End Sub
End Class
