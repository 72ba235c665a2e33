Partial Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Friend WithEvents RibbonControl1 As DevComponents.DotNetBar.RibbonControl
    Friend WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBar_Comment As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents RibbonTabItem_Expert As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents Office2007StartButton1 As DevComponents.DotNetBar.Office2007StartButton
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_New As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Open As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Save As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Share As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Print As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Close As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GalleryContainer1 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents labelItem8 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem_File1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_File2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_File3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_File4 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_Option As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Exit As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_EditHand As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_HieghLight As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar_Page As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem_Line As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Rectangle As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Ellipse As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Pen As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Text As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Clear As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Strike As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Underline As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar_Search As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem_Find As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_ScreenShot As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_ArrowLine As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Stamp As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Paint As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer10 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer9 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer12 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents TextBoxItem_FindString As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ItemContainer11 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem_Status As DevComponents.DotNetBar.LabelItem
    Friend WithEvents SliderItem_Zoom As DevComponents.DotNetBar.SliderItem
    Friend WithEvents SuperTooltip As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents ButtonItem_Left As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem_TotalPage As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem_Right As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonTabItemGroup1 As DevComponents.DotNetBar.RibbonTabItemGroup
    Friend WithEvents ItemContainer15 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_Delete As DevComponents.DotNetBar.ButtonItem

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RibbonControl1 = New DevComponents.DotNetBar.RibbonControl()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar_Comment = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonTabItem_Expert = New DevComponents.DotNetBar.RibbonTabItem()
        Me.Office2007StartButton1 = New DevComponents.DotNetBar.Office2007StartButton()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_New = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Open = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Save = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Share = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Print = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Close = New DevComponents.DotNetBar.ButtonItem()
        Me.GalleryContainer1 = New DevComponents.DotNetBar.GalleryContainer()
        Me.labelItem8 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem_File1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_File2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_File3 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_File4 = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Option = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Exit = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_EditHand = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_HieghLight = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_Page = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_Line = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Rectangle = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Ellipse = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Pen = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Text = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Clear = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Strike = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Underline = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_Search = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_Find = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ScreenShot = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ArrowLine = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Stamp = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Paint = New DevComponents.DotNetBar.ButtonItem()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer10 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer9 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer12 = New DevComponents.DotNetBar.ItemContainer()
        Me.TextBoxItem_FindString = New DevComponents.DotNetBar.TextBoxItem()
        Me.ItemContainer11 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItem_Status = New DevComponents.DotNetBar.LabelItem()
        Me.SliderItem_Zoom = New DevComponents.DotNetBar.SliderItem()
        Me.SuperTooltip = New DevComponents.DotNetBar.SuperTooltip()
        Me.ButtonItem_Left = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem_TotalPage = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem_Right = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonTabItemGroup1 = New DevComponents.DotNetBar.RibbonTabItemGroup()
        Me.ItemContainer15 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Delete = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer16 = New DevComponents.DotNetBar.ItemContainer()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ItemContainer_A = New DevComponents.DotNetBar.ItemContainer()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ItemContainer17_V = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Hand = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer18 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer19 = New DevComponents.DotNetBar.ItemContainer()
        Me.TextBoxItem_currpage = New DevComponents.DotNetBar.TextBoxItem()
        Me.TabStrip1 = New DevComponents.DotNetBar.TabStrip()
        Me.ButtonItem_QuickSave = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_QuickSaveAll = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer20 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer21 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_PaintInLine = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Link = New DevComponents.DotNetBar.ButtonItem()
        Me.ColorPicker_Text = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.ColorPicker_BackColor = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.ItemContainer22 = New DevComponents.DotNetBar.ItemContainer()
        Me.ColorPicker_Line = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.ItemContainer23 = New DevComponents.DotNetBar.ItemContainer()
        Me.ComboItem_Approved = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.ButtonItem_Stamp_List = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Approved = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_AsIs = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Confidential = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Departmental = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Draft = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Experimental = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Expired = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ForComment = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ForPublicRelease = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_NotApproved = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_NotForPublicRelease = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Sold = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_TopSecret = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Final = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer()
        Me.ComboItem_Fontsize6 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize7 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize8 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize9 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize10 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize11 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize12 = New DevComponents.Editors.ComboItem()
        Me.ItemContainer24 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Layout1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Layout2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer_Slider = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer_PageMode = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_custom1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_custom2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_custom3 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboItem_Fontsize14 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize16 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize18 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize20 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize24 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize28 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize32 = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Fontsize36 = New DevComponents.Editors.ComboItem()
        Me.RibbonBar_Show = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonPanel2 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar_Comment2 = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemConttaner22 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_EditHand2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Hand2 = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonTabItem_Entry = New DevComponents.DotNetBar.RibbonTabItem()
        Me.ButtonItem_HieghLight2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Stamp1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Stamp2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer29 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer28 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Pen2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ArrowLine2 = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_Show2 = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_ViewNote2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ViewPdf2 = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_Page2 = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer32 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_PageLayout_100_2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Pagelayout_2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer33 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Pagelayout_Width_2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_FullScreen_2 = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_Search2 = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer27 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer30 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Find2 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem_FindString2 = New DevComponents.DotNetBar.TextBoxItem()
        Me.ItemContainer31 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_NextFind2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ClsFind2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_NextFind = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ClsFind = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Rectangle2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Text2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer34 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Stamp3 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ViewTab2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_List = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem_TabMsg = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem_Logo = New DevComponents.DotNetBar.ButtonItem()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ButtonItem_Ellipse2 = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonPanel3 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonTabItem_Admin = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonBar_Admin = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_VNC = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_SendToAdmin = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_PostMsg = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_VLabDisplay = New DevComponents.DotNetBar.RibbonBar()
        Me.ComboBoxItem_VLabView = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem6 = New DevComponents.Editors.ComboItem()
        Me.ComboItem7 = New DevComponents.Editors.ComboItem()
        Me.RibbonPanel4 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar_PaintOP = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_Paint_Close = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Paint_Pen = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Paint_Text = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonTabItem_Paint = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonBar_PaintEdit = New DevComponents.DotNetBar.RibbonBar()
        Me.ColorPicker_Piant_FontColor = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.ComboBoxItem_Paint_Font = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer17 = New DevComponents.DotNetBar.ItemContainer()
        Me.ComboBoxItem_Paint_FontSize = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem8 = New DevComponents.Editors.ComboItem()
        Me.ComboItem9 = New DevComponents.Editors.ComboItem()
        Me.ComboItem10 = New DevComponents.Editors.ComboItem()
        Me.ComboItem11 = New DevComponents.Editors.ComboItem()
        Me.ComboItem12 = New DevComponents.Editors.ComboItem()
        Me.ComboItem13 = New DevComponents.Editors.ComboItem()
        Me.ComboItem14 = New DevComponents.Editors.ComboItem()
        Me.ComboItem15 = New DevComponents.Editors.ComboItem()
        Me.ItemContainer41 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer38 = New DevComponents.DotNetBar.ItemContainer()
        Me.ColorPicker_Paint_Line = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.ButtonItem_Paint_TabPen = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer42 = New DevComponents.DotNetBar.ItemContainer()
        Me.CheckBoxItem_LabSDI = New DevComponents.DotNetBar.CheckBoxItem()
        Me.RibbonBar_Interactive = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_QuizeWiz = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_QuizeGraph = New DevComponents.DotNetBar.ButtonItem()
        Me.StyleManager1 = New DevComponents.DotNetBar.StyleManager()
        Me.RibbonPanel6 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar_OnDemand = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_OnDemandPrint = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonTabItem_Service = New DevComponents.DotNetBar.RibbonTabItem()
        Me.ButtonItem_Reset = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem_Text = New DevComponents.DotNetBar.TextBoxItem()
        Me.RibbonBar_DisplaySetting = New DevComponents.DotNetBar.RibbonBar()
        Me.ComboBoxItem_AdminDisplay = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem16 = New DevComponents.Editors.ComboItem()
        Me.ComboItem17 = New DevComponents.Editors.ComboItem()
        Me.ComboItem18 = New DevComponents.Editors.ComboItem()
        Me.RibbonBar_RoomSetting = New DevComponents.DotNetBar.RibbonBar()
        Me.ComboBoxItem_LabServer = New DevComponents.DotNetBar.ComboBoxItem()
        Me.CheckBoxItem_Rotate90 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem_Freetext = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_RefDoc = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ShowSlide = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_Minutes = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_Minutes = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ViewMenu = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ViewTab = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ViewNote = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ViewPdf = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Window = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_WhiteBoard = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer25 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_NewWhitePage = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_RDP = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_Sync = New DevComponents.DotNetBar.RibbonBar()
        Me.CheckBoxItem_Sync = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ItemContainer35 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Clear2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Delete2 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem_UserName = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.RibbonBar_Message = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_SendMsg = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxItem_Msg = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem_Preview = New DevComponents.DotNetBar.ButtonItem()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ButtonItem_Connect = New DevComponents.DotNetBar.ButtonItem()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem_RSS = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem_OpenSrv = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Window2 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem_ToolTips = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ProgressBarItem1 = New DevComponents.DotNetBar.ProgressBarItem()
        Me.ItemContainer36 = New DevComponents.DotNetBar.ItemContainer()
        Me.CheckBoxItem_Repeate = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ComboBoxItem_Monitor = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboItem_Monitor_Primary = New DevComponents.Editors.ComboItem()
        Me.ComboItem_Monitor_Second = New DevComponents.Editors.ComboItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonItem_SendPage = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer37 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_FileAtt = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonPanel5 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar_VLab1 = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_LabStart1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_LabStop1 = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonTabItem_Lab = New DevComponents.DotNetBar.RibbonTabItem()
        Me.ColorPicker_BoxLine = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.ItemContainer39 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Copy = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer40 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer18_V = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_SelectText = New DevComponents.DotNetBar.ButtonItem()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.RibbonBar_ValbControl = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBar_VLab3 = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBar_VLab2 = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_LabCAD = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_LabStart3 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_LabStop3 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_LabStart2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_LabStop2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Lab_Past = New DevComponents.DotNetBar.ButtonItem()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem_NewSharePage = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_PageMenu = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_PageLayout_100 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Pagelayout = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Pagelayout_Width = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_FullScreen = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer13 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Picture = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Video = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer14 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_Fusen = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_ConnectLine = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_Group = New DevComponents.DotNetBar.RibbonBar()
        Me.TextBoxItem_Group = New DevComponents.DotNetBar.TextBoxItem()
        Me.ButtonItem_ReloadDoc = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem_NoRecive = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem_OABoard = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Pointer = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_httpstatus = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem_OnlySync = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar_Meeting = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_UserList = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_Report = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_CommentReport = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_QuizReport = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_SelfTest = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer43 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItem_ReportSelfTest = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem_recaction = New DevComponents.DotNetBar.ButtonItem()
        Me.ImageList_Type = New System.Windows.Forms.ImageList(Me.components)
        Me.LabelItem_MeetingStatus = New DevComponents.DotNetBar.LabelItem()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.RibbonBar_ValueService = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItem_VoiceMeeting = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem_Lock = New DevComponents.DotNetBar.CheckBoxItem()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TextBoxItem_LockPass = New DevComponents.DotNetBar.TextBoxItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_Unlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelItem7 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem_RStatus = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxItem_LockItem = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ButtonItem_AddDoc = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem9 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem_Help = New DevComponents.DotNetBar.ButtonItem()
        Me.ColorPicker_BoxLine_ButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ColorPicker_Line_ButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ColorPicker_BackColor_ButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl1
        '
        Me.RibbonControl1.Name = "RibbonControl1"
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonBar_Show, Me.RibbonBar_Page, Me.RibbonBar_Comment, Me.RibbonBar_Search, Me.RibbonBar_WhiteBoard, Me.RibbonBar_Minutes, Me.RibbonBar_Group, Me.RibbonBar_Meeting})
        '
        'RibbonBar_Comment
        '
        Me.RibbonBar_Comment.Name = "RibbonBar_Comment"
        Me.RibbonBar_Comment.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_EditHand, Me.ButtonItem_Hand, Me.ButtonItem_SelectText, Me.ButtonItem_Copy, Me.ButtonItem_HieghLight, Me.ButtonItem_Strike, Me.ButtonItem_Underline, Me.ButtonItem_Pen, Me.ButtonItem_Line, Me.ButtonItem_ArrowLine, Me.ButtonItem_Rectangle, Me.ButtonItem_Ellipse, Me.ButtonItem_Text, Me.ButtonItem_Freetext, Me.ButtonItem_Fusen, Me.ButtonItem_Link, Me.ButtonItem_FileAtt, Me.ButtonItem_Picture, Me.ButtonItem_Video, Me.ButtonItem_Stamp, Me.ButtonItem_Stamp_List, Me.ButtonItem_Paint, Me.ButtonItem_PaintInLine, Me.ButtonItem_Pointer, Me.ButtonItem_ScreenShot, Me.ColorPicker_Text, Me.ColorPicker_Line, Me.ColorPicker_BoxLine, Me.ColorPicker_BackColor, Me.CheckBoxItem_Repeate, Me.CheckBoxItem_LockItem, Me.ButtonItem_Delete, Me.ButtonItem_Clear})
        Me.RibbonBar_Comment.Text = "Comment"
        '
        'RibbonTabItem_Expert
        '
        Me.RibbonTabItem_Expert.Name = "RibbonTabItem_Expert"
        Me.RibbonTabItem_Expert.Text = "Expert"
        '
        'Office2007StartButton1
        '
        Me.Office2007StartButton1.Name = "Office2007StartButton1"
        Me.Office2007StartButton1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_New, Me.ButtonItem_Open, Me.ButtonItem_Save, Me.ButtonItem_QuickSave, Me.ButtonItem_QuickSaveAll, Me.ButtonItem_Share, Me.ButtonItem_List, Me.ButtonItem_OpenSrv, Me.ButtonItem_RefDoc, Me.ButtonItem_Print, Me.ButtonItem_Preview, Me.ButtonItem_Close, Me.GalleryContainer1, Me.ButtonItem_Connect, Me.ButtonItem_RSS, Me.CheckBoxItem_ToolTips, Me.ButtonItem_Option, Me.ButtonItem_Help, Me.ButtonItem_Exit})
        '
        'ButtonItem_New
        '
        Me.ButtonItem_New.Name = "ButtonItem_New"
        Me.ButtonItem_New.Text = "New"
        '
        'ButtonItem_Open
        '
        Me.ButtonItem_Open.Name = "ButtonItem_Open"
        Me.ButtonItem_Open.Text = "Open"
        '
        'ButtonItem_Save
        '
        Me.ButtonItem_Save.Name = "ButtonItem_Save"
        Me.ButtonItem_Save.Text = "Save"
        '
        'ButtonItem_Share
        '
        Me.ButtonItem_Share.Name = "ButtonItem_Share"
        Me.ButtonItem_Share.Text = "Share"
        '
        'ButtonItem_Print
        '
        Me.ButtonItem_Print.Name = "ButtonItem_Print"
        Me.ButtonItem_Print.Text = "Print"
        '
        'ButtonItem_Close
        '
        Me.ButtonItem_Close.Name = "ButtonItem_Close"
        Me.ButtonItem_Close.Text = "Close"
        '
        'GalleryContainer1
        '
        Me.GalleryContainer1.Name = "GalleryContainer1"
        Me.GalleryContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.labelItem8, Me.ButtonItem_File1, Me.ButtonItem_File2, Me.ButtonItem_File3, Me.ButtonItem_File4})
        '
        'labelItem8
        '
        Me.labelItem8.Name = "labelItem8"
        '
        'ButtonItem_File1
        '
        Me.ButtonItem_File1.Name = "ButtonItem_File1"
        Me.ButtonItem_File1.Text = "File 1"
        '
        'ButtonItem_File2
        '
        Me.ButtonItem_File2.Name = "ButtonItem_File2"
        Me.ButtonItem_File2.Text = "File 2"
        '
        'ButtonItem_File3
        '
        Me.ButtonItem_File3.Name = "ButtonItem_File3"
        Me.ButtonItem_File3.Text = "File 3"
        '
        'ButtonItem_File4
        '
        Me.ButtonItem_File4.Name = "ButtonItem_File4"
        Me.ButtonItem_File4.Text = "File 4"
        '
        'ButtonItem_Option
        '
        Me.ButtonItem_Option.Name = "ButtonItem_Option"
        Me.ButtonItem_Option.Text = "Option"
        '
        'ButtonItem_Exit
        '
        Me.ButtonItem_Exit.Name = "ButtonItem_Exit"
        Me.ButtonItem_Exit.Text = "Exit"
        '
        'ButtonItem_EditHand
        '
        Me.ButtonItem_EditHand.Name = "ButtonItem_EditHand"
        Me.ButtonItem_EditHand.Text = "Edit"
        Me.ButtonItem_EditHand.Image = My.Resources.icon_cursor
        '
        'ButtonItem_HieghLight
        '
        Me.ButtonItem_HieghLight.Name = "ButtonItem_HieghLight"
        Me.ButtonItem_HieghLight.Text = My.Resources.TEXT_HIGHLIGHT
        Me.ButtonItem_HieghLight.Image = My.Resources.icon_heilight
        '
        'RibbonBar_Page
        '
        Me.RibbonBar_Page.Name = "RibbonBar_Page"
        Me.RibbonBar_Page.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_Left, Me.TextBoxItem_currpage, Me.LabelItem_TotalPage, Me.ButtonItem_Right, Me.ButtonItem_PageMenu, Me.ButtonItem_FullScreen, Me.ButtonItem_ShowSlide, Me.CheckBoxItem_Rotate90})
        Me.RibbonBar_Page.Text = My.Resources.TEXT_PAGE
        '
        'ButtonItem_Line
        '
        Me.ButtonItem_Line.Name = "ButtonItem_Line"
        Me.ButtonItem_Line.Text = My.Resources.TEXT_LINE
        Me.ButtonItem_Line.Image = My.Resources.icon_line
        '
        'ButtonItem_Rectangle
        '
        Me.ButtonItem_Rectangle.Name = "ButtonItem_Rectangle"
        Me.ButtonItem_Rectangle.Text = My.Resources.TEXT_RECTANGLE
        Me.ButtonItem_Rectangle.Image = My.Resources.icon_rectangle
        '
        'ButtonItem_Ellipse
        '
        Me.ButtonItem_Ellipse.Name = "ButtonItem_Ellipse"
        Me.ButtonItem_Ellipse.Text = My.Resources.TEXT_ELLIPSE
        '
        'ButtonItem_Pen
        '
        Me.ButtonItem_Pen.Name = "ButtonItem_Pen"
        Me.ButtonItem_Pen.Text = My.Resources.TEXT_PEN
        Me.ButtonItem_Pen.Image = My.Resources.icon_pen
        '
        'ButtonItem_Text
        '
        Me.ButtonItem_Text.Name = "ButtonItem_Text"
        Me.ButtonItem_Text.Text = My.Resources.TEXT_TEXT
        '
        'ButtonItem_Clear
        '
        Me.ButtonItem_Clear.Name = "ButtonItem_Clear"
        Me.ButtonItem_Clear.Text = "Clear"
        '
        'ButtonItem_Strike
        '
        Me.ButtonItem_Strike.Name = "ButtonItem_Strike"
        Me.ButtonItem_Strike.Text = My.Resources.TEXT_STRIKEOUT
        '
        'ButtonItem_Underline
        '
        Me.ButtonItem_Underline.Name = "ButtonItem_Underline"
        Me.ButtonItem_Underline.Text = My.Resources.TEXT_UNDERLINE
        '
        'RibbonBar_Search
        '
        Me.RibbonBar_Search.Name = "RibbonBar_Search"
        Me.RibbonBar_Search.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.TextBoxItem_FindString, Me.ButtonItem_Find, Me.ButtonItem_NextFind, Me.ButtonItem_ClsFind})
        Me.RibbonBar_Search.Text = "Search"
        '
        'ButtonItem_Find
        '
        Me.ButtonItem_Find.Name = "ButtonItem_Find"
        Me.ButtonItem_Find.Text = My.Resources.TEXT_FIND
        '
        'ButtonItem_ScreenShot
        '
        Me.ButtonItem_ScreenShot.Name = "ButtonItem_ScreenShot"
        Me.ButtonItem_ScreenShot.Text = My.Resources.TEXT_CAPTUTE
        Me.ButtonItem_ScreenShot.Image = My.Resources.icon_snapshort
        '
        'ButtonItem_ArrowLine
        '
        Me.ButtonItem_ArrowLine.Name = "ButtonItem_ArrowLine"
        Me.ButtonItem_ArrowLine.Text = My.Resources.TEXT_ARROWLINE
        Me.ButtonItem_ArrowLine.Image = My.Resources.icon_arrowline
        '
        'ButtonItem_Stamp
        '
        Me.ButtonItem_Stamp.Name = "ButtonItem_Stamp"
        Me.ButtonItem_Stamp.Text = My.Resources.TEXT_STAMP
        '
        'ButtonItem_Paint
        '
        Me.ButtonItem_Paint.Name = "ButtonItem_Paint"
        Me.ButtonItem_Paint.Text = "Paint"
        '
        'Bar1
        '
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_Logo, Me.LabelItem_Status, Me.ProgressBarItem1, Me.LabelItem_MeetingStatus, Me.LabelItem_TabMsg, Me.LabelItem_UserName, Me.ItemContainer_PageMode, Me.LabelItem1, Me.ItemContainer_Slider})
        '
        'TextBoxItem_FindString
        '
        Me.TextBoxItem_FindString.Name = "TextBoxItem_FindString"
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.Text = My.Resources.TEXT_ZOOM
        '
        'LabelItem_Status
        '
        Me.LabelItem_Status.Name = "LabelItem_Status"
        '
        'SliderItem_Zoom
        '
        Me.SliderItem_Zoom.Name = "SliderItem_Zoom"
        Me.SliderItem_Zoom.Minimum = 10
        Me.SliderItem_Zoom.Maximum = 400
        '
        'ButtonItem_Left
        '
        Me.ButtonItem_Left.Name = "ButtonItem_Left"
        Me.ButtonItem_Left.Text = "Left"
        '
        'LabelItem_TotalPage
        '
        Me.LabelItem_TotalPage.Name = "LabelItem_TotalPage"
        '
        'ButtonItem_Right
        '
        Me.ButtonItem_Right.Name = "ButtonItem_Right"
        Me.ButtonItem_Right.Text = "Right"
        '
        'RibbonTabItemGroup1
        '
        '
        'ButtonItem_Delete
        '
        Me.ButtonItem_Delete.Name = "ButtonItem_Delete"
        Me.ButtonItem_Delete.Text = "Delete"
        '
        'ComboItem1
        '
        '
        'ComboItem2
        '
        '
        'ComboItem3
        '
        '
        'ButtonItem_Hand
        '
        Me.ButtonItem_Hand.Name = "ButtonItem_Hand"
        Me.ButtonItem_Hand.Text = "Move page"
        Me.ButtonItem_Hand.Image = My.Resources.icon_hand
        '
        'TextBoxItem_currpage
        '
        Me.TextBoxItem_currpage.Name = "TextBoxItem_currpage"
        '
        'TabStrip1
        '
        Me.TabStrip1.Name = "TabStrip1"
        '
        'ButtonItem_QuickSave
        '
        Me.ButtonItem_QuickSave.Name = "ButtonItem_QuickSave"
        Me.ButtonItem_QuickSave.Text = "Quick Save"
        '
        'ButtonItem_QuickSaveAll
        '
        Me.ButtonItem_QuickSaveAll.Name = "ButtonItem_QuickSaveAll"
        Me.ButtonItem_QuickSaveAll.Text = "Quick Save All"
        '
        'ButtonItem_PaintInLine
        '
        Me.ButtonItem_PaintInLine.Name = "ButtonItem_PaintInLine"
        Me.ButtonItem_PaintInLine.Text = "Paint on page"
        '
        'ButtonItem_Link
        '
        Me.ButtonItem_Link.Name = "ButtonItem_Link"
        Me.ButtonItem_Link.Text = My.Resources.TEXT_LINK
        '
        'ColorPicker_Text
        '
        Me.ColorPicker_Text.Name = "ColorPicker_Text"
        '
        'ColorPicker_BackColor
        '
        Me.ColorPicker_BackColor.Name = "ColorPicker_BackColor"
        '
        'ColorPicker_Line
        '
        Me.ColorPicker_Line.Name = "ColorPicker_Line"
        '
        'ComboItem_Approved
        '
        Me.ComboItem_Approved.Text = "Approved"
        '
        'ComboItem4
        '
        '
        'ButtonItem_Stamp_List
        '
        Me.ButtonItem_Stamp_List.Name = "ButtonItem_Stamp_List"
        Me.ButtonItem_Stamp_List.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_Approved, Me.ButtonItem_AsIs, Me.ButtonItem_Confidential, Me.ButtonItem_Departmental, Me.ButtonItem_Draft, Me.ButtonItem_Experimental, Me.ButtonItem_Expired, Me.ButtonItem_Final, Me.ButtonItem_ForComment, Me.ButtonItem_ForPublicRelease, Me.ButtonItem_NotApproved, Me.ButtonItem_NotForPublicRelease, Me.ButtonItem_Sold, Me.ButtonItem_TopSecret, Me.ButtonItem_custom1, Me.ButtonItem_custom2, Me.ButtonItem_custom3})
        Me.ButtonItem_Stamp_List.Text = "Choose stamp"
        '
        'ButtonItem_Approved
        '
        Me.ButtonItem_Approved.Name = "ButtonItem_Approved"
        Me.ButtonItem_Approved.Text = "Approved"
        '
        'ButtonItem_AsIs
        '
        Me.ButtonItem_AsIs.Name = "ButtonItem_AsIs"
        Me.ButtonItem_AsIs.Text = "As Is"
        '
        'ButtonItem_Confidential
        '
        Me.ButtonItem_Confidential.Name = "ButtonItem_Confidential"
        Me.ButtonItem_Confidential.Text = "Confidential"
        '
        'ButtonItem_Departmental
        '
        Me.ButtonItem_Departmental.Name = "ButtonItem_Departmental"
        Me.ButtonItem_Departmental.Text = "Departmental"
        '
        'ButtonItem_Draft
        '
        Me.ButtonItem_Draft.Name = "ButtonItem_Draft"
        Me.ButtonItem_Draft.Text = "Draft"
        '
        'ButtonItem_Experimental
        '
        Me.ButtonItem_Experimental.Name = "ButtonItem_Experimental"
        Me.ButtonItem_Experimental.Text = "Experimental"
        '
        'ButtonItem_Expired
        '
        Me.ButtonItem_Expired.Name = "ButtonItem_Expired"
        Me.ButtonItem_Expired.Text = "Expired"
        '
        'ButtonItem_ForComment
        '
        Me.ButtonItem_ForComment.Name = "ButtonItem_ForComment"
        Me.ButtonItem_ForComment.Text = "For Comment"
        '
        'ButtonItem_ForPublicRelease
        '
        Me.ButtonItem_ForPublicRelease.Name = "ButtonItem_ForPublicRelease"
        Me.ButtonItem_ForPublicRelease.Text = "For Public Release"
        '
        'ButtonItem_NotApproved
        '
        Me.ButtonItem_NotApproved.Name = "ButtonItem_NotApproved"
        Me.ButtonItem_NotApproved.Text = "Not Approved"
        '
        'ButtonItem_NotForPublicRelease
        '
        Me.ButtonItem_NotForPublicRelease.Name = "ButtonItem_NotForPublicRelease"
        Me.ButtonItem_NotForPublicRelease.Text = "Not For Public Release"
        '
        'ButtonItem_Sold
        '
        Me.ButtonItem_Sold.Name = "ButtonItem_Sold"
        Me.ButtonItem_Sold.Text = "Sold"
        '
        'ButtonItem_TopSecret
        '
        Me.ButtonItem_TopSecret.Name = "ButtonItem_TopSecret"
        Me.ButtonItem_TopSecret.Text = "Top Secret"
        '
        'ButtonItem_Final
        '
        Me.ButtonItem_Final.Name = "ButtonItem_Final"
        Me.ButtonItem_Final.Text = "Final"
        '
        'ComboItem_Fontsize6
        '
        '
        'ComboItem_Fontsize7
        '
        '
        'ComboItem_Fontsize8
        '
        '
        'ComboItem_Fontsize9
        '
        '
        'ComboItem_Fontsize10
        '
        '
        'ComboItem_Fontsize11
        '
        '
        'ComboItem_Fontsize12
        '
        '
        'ButtonItem_Layout1
        '
        Me.ButtonItem_Layout1.Name = "ButtonItem_Layout1"
        Me.ButtonItem_Layout1.Text = "Single page"
        '
        'ButtonItem_Layout2
        '
        Me.ButtonItem_Layout2.Name = "ButtonItem_Layout2"
        Me.ButtonItem_Layout2.Text = "Two pages"
        '
        'ItemContainer_Slider
        '
        Me.ItemContainer_Slider.Name = "ItemContainer_Slider"
        Me.ItemContainer_Slider.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SliderItem_Zoom})
        '
        'ItemContainer_PageMode
        '
        Me.ItemContainer_PageMode.Name = "ItemContainer_PageMode"
        Me.ItemContainer_PageMode.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_Layout1, Me.ButtonItem_Layout2})
        '
        'ButtonItem_custom1
        '
        Me.ButtonItem_custom1.Name = "ButtonItem_custom1"
        Me.ButtonItem_custom1.Text = "Custom stamp 1"
        '
        'ButtonItem_custom2
        '
        Me.ButtonItem_custom2.Name = "ButtonItem_custom2"
        Me.ButtonItem_custom2.Text = "Custom stamp 2"
        '
        'ButtonItem_custom3
        '
        Me.ButtonItem_custom3.Name = "ButtonItem_custom3"
        Me.ButtonItem_custom3.Text = "Custom stamp 3"
        '
        'ComboItem_Fontsize14
        '
        '
        'ComboItem_Fontsize16
        '
        '
        'ComboItem_Fontsize18
        '
        '
        'ComboItem_Fontsize20
        '
        '
        'ComboItem_Fontsize24
        '
        '
        'ComboItem_Fontsize28
        '
        '
        'ComboItem_Fontsize32
        '
        '
        'ComboItem_Fontsize36
        '
        '
        'RibbonBar_Show
        '
        Me.RibbonBar_Show.Name = "RibbonBar_Show"
        Me.RibbonBar_Show.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_ViewMenu, Me.ButtonItem_Window})
        Me.RibbonBar_Show.Text = "Show"
        '
        'RibbonPanel2
        '
        Me.RibbonPanel2.Name = "RibbonPanel2"
        Me.RibbonPanel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonBar_Show2, Me.RibbonBar_Page2, Me.RibbonBar_Comment2, Me.RibbonBar_Search2})
        '
        'RibbonBar_Comment2
        '
        Me.RibbonBar_Comment2.Name = "RibbonBar_Comment2"
        Me.RibbonBar_Comment2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_EditHand2, Me.ButtonItem_Hand2, Me.ButtonItem_HieghLight2, Me.ButtonItem_Pen2, Me.ButtonItem_ArrowLine2, Me.ButtonItem_Rectangle2, Me.ButtonItem_Ellipse2, Me.ButtonItem_Text2, Me.ButtonItem_Stamp1, Me.ButtonItem_Stamp2, Me.ButtonItem_Stamp3, Me.ButtonItem_Delete2, Me.ButtonItem_Clear2})
        Me.RibbonBar_Comment2.Text = "Comment"
        '
        'ButtonItem_EditHand2
        '
        Me.ButtonItem_EditHand2.Name = "ButtonItem_EditHand2"
        Me.ButtonItem_EditHand2.Text = "Edit"
        '
        'ButtonItem_Hand2
        '
        Me.ButtonItem_Hand2.Name = "ButtonItem_Hand2"
        Me.ButtonItem_Hand2.Text = "Move page"
        '
        'RibbonTabItem_Entry
        '
        Me.RibbonTabItem_Entry.Name = "RibbonTabItem_Entry"
        Me.RibbonTabItem_Entry.Text = "Entry"
        '
        'ButtonItem_HieghLight2
        '
        Me.ButtonItem_HieghLight2.Name = "ButtonItem_HieghLight2"
        Me.ButtonItem_HieghLight2.Text = My.Resources.TEXT_HIGHLIGHT
        '
        'ButtonItem_Stamp1
        '
        Me.ButtonItem_Stamp1.Name = "ButtonItem_Stamp1"
        Me.ButtonItem_Stamp1.Text = My.Resources.TEXT_STAMP1
        '
        'ButtonItem_Stamp2
        '
        Me.ButtonItem_Stamp2.Name = "ButtonItem_Stamp2"
        Me.ButtonItem_Stamp2.Text = My.Resources.TEXT_STAMP2
        '
        'ButtonItem_Pen2
        '
        Me.ButtonItem_Pen2.Name = "ButtonItem_Pen2"
        Me.ButtonItem_Pen2.Text = My.Resources.TEXT_PEN
        '
        'ButtonItem_ArrowLine2
        '
        Me.ButtonItem_ArrowLine2.Name = "ButtonItem_ArrowLine2"
        Me.ButtonItem_ArrowLine2.Text = My.Resources.TEXT_ARROWLINE
        '
        'RibbonBar_Show2
        '
        Me.RibbonBar_Show2.Name = "RibbonBar_Show2"
        Me.RibbonBar_Show2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_ViewTab2, Me.ButtonItem_ViewNote2, Me.ButtonItem_ViewPdf2, Me.ButtonItem_Window2})
        Me.RibbonBar_Show2.Text = "Show"
        '
        'ButtonItem_ViewNote2
        '
        Me.ButtonItem_ViewNote2.Name = "ButtonItem_ViewNote2"
        Me.ButtonItem_ViewNote2.Text = "Page and note"
        '
        'ButtonItem_ViewPdf2
        '
        Me.ButtonItem_ViewPdf2.Name = "ButtonItem_ViewPdf2"
        Me.ButtonItem_ViewPdf2.Text = "Page only"
        '
        'RibbonBar_Page2
        '
        Me.RibbonBar_Page2.Name = "RibbonBar_Page2"
        Me.RibbonBar_Page2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_PageLayout_100_2, Me.ButtonItem_Pagelayout_2, Me.ButtonItem_Pagelayout_Width_2, Me.ButtonItem_FullScreen_2})
        Me.RibbonBar_Page2.Text = My.Resources.TEXT_PAGE
        '
        'ButtonItem_PageLayout_100_2
        '
        Me.ButtonItem_PageLayout_100_2.Name = "ButtonItem_PageLayout_100_2"
        Me.ButtonItem_PageLayout_100_2.Text = "Actual size"
        '
        'ButtonItem_Pagelayout_2
        '
        Me.ButtonItem_Pagelayout_2.Name = "ButtonItem_Pagelayout_2"
        Me.ButtonItem_Pagelayout_2.Text = "Fit page"
        '
        'ButtonItem_Pagelayout_Width_2
        '
        Me.ButtonItem_Pagelayout_Width_2.Name = "ButtonItem_Pagelayout_Width_2"
        Me.ButtonItem_Pagelayout_Width_2.Text = "Fit width"
        '
        'ButtonItem_FullScreen_2
        '
        Me.ButtonItem_FullScreen_2.Name = "ButtonItem_FullScreen_2"
        Me.ButtonItem_FullScreen_2.Text = "Full screen"
        '
        'RibbonBar_Search2
        '
        Me.RibbonBar_Search2.Name = "RibbonBar_Search2"
        Me.RibbonBar_Search2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.TextBoxItem_FindString2, Me.ButtonItem_Find2, Me.ButtonItem_NextFind2, Me.ButtonItem_ClsFind2})
        Me.RibbonBar_Search2.Text = "Search"
        '
        'ButtonItem_Find2
        '
        Me.ButtonItem_Find2.Name = "ButtonItem_Find2"
        Me.ButtonItem_Find2.Text = My.Resources.TEXT_FIND
        '
        'TextBoxItem_FindString2
        '
        Me.TextBoxItem_FindString2.Name = "TextBoxItem_FindString2"
        '
        'ButtonItem_NextFind2
        '
        Me.ButtonItem_NextFind2.Name = "ButtonItem_NextFind2"
        Me.ButtonItem_NextFind2.Text = "Find results"
        '
        'ButtonItem_ClsFind2
        '
        Me.ButtonItem_ClsFind2.Name = "ButtonItem_ClsFind2"
        Me.ButtonItem_ClsFind2.Text = "Clear search"
        '
        'ButtonItem_NextFind
        '
        Me.ButtonItem_NextFind.Name = "ButtonItem_NextFind"
        Me.ButtonItem_NextFind.Text = "Find results"
        '
        'ButtonItem_ClsFind
        '
        Me.ButtonItem_ClsFind.Name = "ButtonItem_ClsFind"
        Me.ButtonItem_ClsFind.Text = "Clear search"
        '
        'ButtonItem_Rectangle2
        '
        Me.ButtonItem_Rectangle2.Name = "ButtonItem_Rectangle2"
        Me.ButtonItem_Rectangle2.Text = My.Resources.TEXT_RECTANGLE
        '
        'ButtonItem_Text2
        '
        Me.ButtonItem_Text2.Name = "ButtonItem_Text2"
        Me.ButtonItem_Text2.Text = My.Resources.TEXT_TEXT
        '
        'ButtonItem_Stamp3
        '
        Me.ButtonItem_Stamp3.Name = "ButtonItem_Stamp3"
        Me.ButtonItem_Stamp3.Text = My.Resources.TEXT_STAMP3
        '
        'ButtonItem_ViewTab2
        '
        Me.ButtonItem_ViewTab2.Name = "ButtonItem_ViewTab2"
        Me.ButtonItem_ViewTab2.Text = "Tabs and note"
        '
        'ButtonItem_List
        '
        Me.ButtonItem_List.Name = "ButtonItem_List"
        Me.ButtonItem_List.Text = "List"
        '
        'LabelItem_TabMsg
        '
        Me.LabelItem_TabMsg.Name = "LabelItem_TabMsg"
        '
        'ButtonItem_Logo
        '
        Me.ButtonItem_Logo.Name = "ButtonItem_Logo"
        Me.ButtonItem_Logo.Text = ""
        '
        'ButtonItem_Ellipse2
        '
        Me.ButtonItem_Ellipse2.Name = "ButtonItem_Ellipse2"
        Me.ButtonItem_Ellipse2.Text = My.Resources.TEXT_ELLIPSE
        '
        'RibbonPanel3
        '
        Me.RibbonPanel3.Name = "RibbonPanel3"
        Me.RibbonPanel3.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonBar_Admin, Me.RibbonBar_Sync, Me.RibbonBar_Message, Me.RibbonBar_Interactive, Me.RibbonBar_DisplaySetting, Me.RibbonBar_RoomSetting, Me.RibbonBar_VLabDisplay})
        '
        'RibbonTabItem_Admin
        '
        Me.RibbonTabItem_Admin.Name = "RibbonTabItem_Admin"
        Me.RibbonTabItem_Admin.Text = My.Resources.TEXT_ADMIN
        '
        'RibbonBar_Admin
        '
        Me.RibbonBar_Admin.Name = "RibbonBar_Admin"
        Me.RibbonBar_Admin.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_VNC, Me.ButtonItem_RDP, Me.ButtonItem_SendPage, Me.ButtonItem_Reset, Me.CheckBoxItem_Lock, Me.TextBoxItem_LockPass})
        Me.RibbonBar_Admin.Text = "Admin"
        '
        'ButtonItem_VNC
        '
        Me.ButtonItem_VNC.Name = "ButtonItem_VNC"
        Me.ButtonItem_VNC.Text = "VNC"
        '
        'ButtonItem_SendToAdmin
        '
        Me.ButtonItem_SendToAdmin.Name = "ButtonItem_SendToAdmin"
        Me.ButtonItem_SendToAdmin.Text = My.Resources.TEXT_SENDMSGALL
        '
        'ButtonItem_PostMsg
        '
        Me.ButtonItem_PostMsg.Name = "ButtonItem_PostMsg"
        Me.ButtonItem_PostMsg.Text = "Message board"
        '
        'RibbonBar_VLabDisplay
        '
        Me.RibbonBar_VLabDisplay.Name = "RibbonBar_VLabDisplay"
        Me.RibbonBar_VLabDisplay.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ComboBoxItem_VLabView, Me.CheckBoxItem_LabSDI})
        Me.RibbonBar_VLabDisplay.Text = "Lab view"
        '
        'ComboBoxItem_VLabView
        '
        Me.ComboBoxItem_VLabView.Name = "ComboBoxItem_VLabView"
        Me.ComboBoxItem_VLabView.Items.AddRange(New Object() {Me.ComboItem5, Me.ComboItem6, Me.ComboItem7})
        '
        'ComboItem5
        '
        Me.ComboItem5.Text = "Fit"
        '
        'ComboItem6
        '
        Me.ComboItem6.Text = "Scroll"
        '
        'ComboItem7
        '
        Me.ComboItem7.Text = "Stretch"
        '
        'RibbonPanel4
        '
        Me.RibbonPanel4.Name = "RibbonPanel4"
        Me.RibbonPanel4.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonBar_PaintOP, Me.RibbonBar_PaintEdit})
        '
        'RibbonBar_PaintOP
        '
        Me.RibbonBar_PaintOP.Name = "RibbonBar_PaintOP"
        Me.RibbonBar_PaintOP.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_Paint_Pen, Me.ButtonItem_Paint_TabPen, Me.ButtonItem_Paint_Text, Me.ButtonItem_Paint_Close})
        Me.RibbonBar_PaintOP.Text = "Paint tools"
        '
        'ButtonItem_Paint_Close
        '
        Me.ButtonItem_Paint_Close.Name = "ButtonItem_Paint_Close"
        Me.ButtonItem_Paint_Close.Text = "Finish painting"
        '
        'ButtonItem_Paint_Pen
        '
        Me.ButtonItem_Paint_Pen.Name = "ButtonItem_Paint_Pen"
        Me.ButtonItem_Paint_Pen.Text = "Pen"
        '
        'ButtonItem_Paint_Text
        '
        Me.ButtonItem_Paint_Text.Name = "ButtonItem_Paint_Text"
        Me.ButtonItem_Paint_Text.Text = "Text"
        '
        'RibbonTabItem_Paint
        '
        Me.RibbonTabItem_Paint.Name = "RibbonTabItem_Paint"
        Me.RibbonTabItem_Paint.Text = "Paint"
        '
        'RibbonBar_PaintEdit
        '
        Me.RibbonBar_PaintEdit.Name = "RibbonBar_PaintEdit"
        Me.RibbonBar_PaintEdit.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ColorPicker_Paint_Line, Me.ColorPicker_Piant_FontColor, Me.ComboBoxItem_Paint_Font, Me.ComboBoxItem_Paint_FontSize, Me.TextBoxItem_Text})
        Me.RibbonBar_PaintEdit.Text = "Colour and font"
        '
        'ColorPicker_Piant_FontColor
        '
        Me.ColorPicker_Piant_FontColor.Name = "ColorPicker_Piant_FontColor"
        '
        'ComboBoxItem_Paint_Font
        '
        Me.ComboBoxItem_Paint_Font.Name = "ComboBoxItem_Paint_Font"
        '
        'ComboBoxItem_Paint_FontSize
        '
        Me.ComboBoxItem_Paint_FontSize.Name = "ComboBoxItem_Paint_FontSize"
        Me.ComboBoxItem_Paint_FontSize.Items.AddRange(New Object() {Me.ComboItem8, Me.ComboItem9, Me.ComboItem10, Me.ComboItem11, Me.ComboItem12, Me.ComboItem13, Me.ComboItem14, Me.ComboItem15})
        '
        'ComboItem8
        '
        Me.ComboItem8.Text = "8"
        '
        'ComboItem9
        '
        Me.ComboItem9.Text = "9"
        '
        'ComboItem10
        '
        Me.ComboItem10.Text = "10"
        '
        'ComboItem11
        '
        Me.ComboItem11.Text = "12"
        '
        'ComboItem12
        '
        Me.ComboItem12.Text = "14"
        '
        'ComboItem13
        '
        Me.ComboItem13.Text = "18"
        '
        'ComboItem14
        '
        Me.ComboItem14.Text = "24"
        '
        'ComboItem15
        '
        Me.ComboItem15.Text = "36"
        '
        'ColorPicker_Paint_Line
        '
        Me.ColorPicker_Paint_Line.Name = "ColorPicker_Paint_Line"
        '
        'ButtonItem_Paint_TabPen
        '
        Me.ButtonItem_Paint_TabPen.Name = "ButtonItem_Paint_TabPen"
        Me.ButtonItem_Paint_TabPen.Text = "Tablet pen"
        '
        'CheckBoxItem_LabSDI
        '
        Me.CheckBoxItem_LabSDI.Name = "CheckBoxItem_LabSDI"
        Me.CheckBoxItem_LabSDI.Text = "Lab in own window"
        '
        'RibbonBar_Interactive
        '
        Me.RibbonBar_Interactive.Name = "RibbonBar_Interactive"
        Me.RibbonBar_Interactive.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_QuizeWiz, Me.ButtonItem_QuizeGraph})
        Me.RibbonBar_Interactive.Text = My.Resources.TEXT_QUIZ
        '
        'ButtonItem_QuizeWiz
        '
        Me.ButtonItem_QuizeWiz.Name = "ButtonItem_QuizeWiz"
        Me.ButtonItem_QuizeWiz.Text = My.Resources.TEXT_QUIZ
        '
        'ButtonItem_QuizeGraph
        '
        Me.ButtonItem_QuizeGraph.Name = "ButtonItem_QuizeGraph"
        Me.ButtonItem_QuizeGraph.Text = My.Resources.TEXT_RESULT_GRAPH
        '
        'RibbonPanel6
        '
        Me.RibbonPanel6.Name = "RibbonPanel6"
        Me.RibbonPanel6.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonBar_OnDemand, Me.RibbonBar_ValueService})
        '
        'RibbonBar_OnDemand
        '
        Me.RibbonBar_OnDemand.Name = "RibbonBar_OnDemand"
        Me.RibbonBar_OnDemand.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_OnDemandPrint})
        Me.RibbonBar_OnDemand.Text = "On Demand"
        '
        'ButtonItem_OnDemandPrint
        '
        Me.ButtonItem_OnDemandPrint.Name = "ButtonItem_OnDemandPrint"
        Me.ButtonItem_OnDemandPrint.Text = "On Demand Print"
        '
        'RibbonTabItem_Service
        '
        Me.RibbonTabItem_Service.Name = "RibbonTabItem_Service"
        Me.RibbonTabItem_Service.Text = "Service"
        '
        'ButtonItem_Reset
        '
        Me.ButtonItem_Reset.Name = "ButtonItem_Reset"
        Me.ButtonItem_Reset.Text = "Reset"
        '
        'TextBoxItem_Text
        '
        Me.TextBoxItem_Text.Name = "TextBoxItem_Text"
        '
        'RibbonBar_DisplaySetting
        '
        Me.RibbonBar_DisplaySetting.Name = "RibbonBar_DisplaySetting"
        Me.RibbonBar_DisplaySetting.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ComboBoxItem_AdminDisplay, Me.ComboBoxItem_Monitor})
        Me.RibbonBar_DisplaySetting.Text = "Screens"
        '
        'ComboBoxItem_AdminDisplay
        '
        Me.ComboBoxItem_AdminDisplay.Name = "ComboBoxItem_AdminDisplay"
        Me.ComboBoxItem_AdminDisplay.Items.AddRange(New Object() {Me.ComboItem16, Me.ComboItem17, Me.ComboItem18})
        '
        'ComboItem16
        '
        Me.ComboItem16.Text = "Window"
        '
        'ComboItem17
        '
        Me.ComboItem17.Text = "Second monitor"
        '
        'ComboItem18
        '
        Me.ComboItem18.Text = "Full screen"
        '
        'RibbonBar_RoomSetting
        '
        Me.RibbonBar_RoomSetting.Name = "RibbonBar_RoomSetting"
        Me.RibbonBar_RoomSetting.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ComboBoxItem_LabServer})
        Me.RibbonBar_RoomSetting.Text = "Lab computer"
        '
        'ComboBoxItem_LabServer
        '
        Me.ComboBoxItem_LabServer.Name = "ComboBoxItem_LabServer"
        '
        'CheckBoxItem_Rotate90
        '
        Me.CheckBoxItem_Rotate90.Name = "CheckBoxItem_Rotate90"
        Me.CheckBoxItem_Rotate90.Text = "Rotate 90"
        '
        'ButtonItem_Freetext
        '
        Me.ButtonItem_Freetext.Name = "ButtonItem_Freetext"
        Me.ButtonItem_Freetext.Text = My.Resources.TEXT_FREETEXT
        Me.ButtonItem_Freetext.Image = My.Resources.icon_freetext
        '
        'ButtonItem_RefDoc
        '
        Me.ButtonItem_RefDoc.Name = "ButtonItem_RefDoc"
        Me.ButtonItem_RefDoc.Text = "References"
        '
        'ButtonItem_ShowSlide
        '
        Me.ButtonItem_ShowSlide.Name = "ButtonItem_ShowSlide"
        Me.ButtonItem_ShowSlide.Text = "Slide show"
        '
        'RibbonBar_Minutes
        '
        Me.RibbonBar_Minutes.Name = "RibbonBar_Minutes"
        Me.RibbonBar_Minutes.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_Minutes})
        Me.RibbonBar_Minutes.Text = My.Resources.TEXT_MINUTS
        '
        'ButtonItem_Minutes
        '
        Me.ButtonItem_Minutes.Name = "ButtonItem_Minutes"
        Me.ButtonItem_Minutes.Text = My.Resources.TEXT_MINUTS
        '
        'ButtonItem_ViewMenu
        '
        Me.ButtonItem_ViewMenu.Name = "ButtonItem_ViewMenu"
        Me.ButtonItem_ViewMenu.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_ViewTab, Me.ButtonItem_ViewNote, Me.ButtonItem_ViewPdf})
        Me.ButtonItem_ViewMenu.Text = "View"
        '
        'ButtonItem_ViewTab
        '
        Me.ButtonItem_ViewTab.Name = "ButtonItem_ViewTab"
        Me.ButtonItem_ViewTab.Text = "Tabs and note"
        '
        'ButtonItem_ViewNote
        '
        Me.ButtonItem_ViewNote.Name = "ButtonItem_ViewNote"
        Me.ButtonItem_ViewNote.Text = "Page and note"
        Me.ButtonItem_ViewNote.Image = My.Resources.icon_viewnote
        '
        'ButtonItem_ViewPdf
        '
        Me.ButtonItem_ViewPdf.Name = "ButtonItem_ViewPdf"
        Me.ButtonItem_ViewPdf.Text = "Page only"
        Me.ButtonItem_ViewPdf.Image = My.Resources.icon_viewpdf
        '
        'ButtonItem_Window
        '
        Me.ButtonItem_Window.Name = "ButtonItem_Window"
        Me.ButtonItem_Window.Text = "Window"
        '
        'RibbonBar_WhiteBoard
        '
        Me.RibbonBar_WhiteBoard.Name = "RibbonBar_WhiteBoard"
        Me.RibbonBar_WhiteBoard.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_NewWhitePage, Me.ButtonItem_NewSharePage})
        Me.RibbonBar_WhiteBoard.Text = My.Resources.TEXT_WHITEBOARD
        '
        'ButtonItem_NewWhitePage
        '
        Me.ButtonItem_NewWhitePage.Name = "ButtonItem_NewWhitePage"
        Me.ButtonItem_NewWhitePage.Text = My.Resources.TEXT_WHITEBOARD
        '
        'ButtonItem_RDP
        '
        Me.ButtonItem_RDP.Name = "ButtonItem_RDP"
        Me.ButtonItem_RDP.Text = "RDP"
        '
        'RibbonBar_Sync
        '
        Me.RibbonBar_Sync.Name = "RibbonBar_Sync"
        Me.RibbonBar_Sync.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CheckBoxItem_Sync, Me.ButtonItem_OnlySync, Me.CheckBoxItem_NoRecive, Me.ButtonItem_RStatus, Me.ButtonItem_httpstatus, Me.ButtonItem_recaction, Me.ButtonItem_ConnectLine})
        Me.RibbonBar_Sync.Text = "Sync"
        '
        'CheckBoxItem_Sync
        '
        Me.CheckBoxItem_Sync.Name = "CheckBoxItem_Sync"
        Me.CheckBoxItem_Sync.Text = "Sync"
        '
        'ButtonItem_Clear2
        '
        Me.ButtonItem_Clear2.Name = "ButtonItem_Clear2"
        Me.ButtonItem_Clear2.Text = "Clear page"
        '
        'ButtonItem_Delete2
        '
        Me.ButtonItem_Delete2.Name = "ButtonItem_Delete2"
        Me.ButtonItem_Delete2.Text = "Delete"
        '
        'LabelItem_UserName
        '
        Me.LabelItem_UserName.Name = "LabelItem_UserName"
        '
        'LabelItem2
        '
        Me.LabelItem2.Name = "LabelItem2"
        '
        'RibbonBar_Message
        '
        Me.RibbonBar_Message.Name = "RibbonBar_Message"
        Me.RibbonBar_Message.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.TextBoxItem_Msg, Me.ButtonItem_SendMsg, Me.ButtonItem_SendToAdmin, Me.ButtonItem_PostMsg, Me.ButtonItem_OABoard})
        Me.RibbonBar_Message.Text = "Message"
        '
        'ButtonItem_SendMsg
        '
        Me.ButtonItem_SendMsg.Name = "ButtonItem_SendMsg"
        Me.ButtonItem_SendMsg.Text = My.Resources.TEXT_SEND
        '
        'TextBoxItem_Msg
        '
        Me.TextBoxItem_Msg.Name = "TextBoxItem_Msg"
        '
        'ButtonItem_Preview
        '
        Me.ButtonItem_Preview.Name = "ButtonItem_Preview"
        Me.ButtonItem_Preview.Text = "Preview"
        '
        'ButtonItem_Connect
        '
        Me.ButtonItem_Connect.Name = "ButtonItem_Connect"
        Me.ButtonItem_Connect.Text = "Connect"
        Me.ButtonItem_Connect.Image = My.Resources.button_vncoff
        '
        'LabelItem4
        '
        Me.LabelItem4.Name = "LabelItem4"
        '
        'ButtonItem_RSS
        '
        Me.ButtonItem_RSS.Name = "ButtonItem_RSS"
        Me.ButtonItem_RSS.Text = My.Resources.TEXT_ISTUDYSITE
        '
        'LabelItem3
        '
        Me.LabelItem3.Name = "LabelItem3"
        '
        'ButtonItem_OpenSrv
        '
        Me.ButtonItem_OpenSrv.Name = "ButtonItem_OpenSrv"
        Me.ButtonItem_OpenSrv.Text = "Open from server"
        '
        'ButtonItem_Window2
        '
        Me.ButtonItem_Window2.Name = "ButtonItem_Window2"
        Me.ButtonItem_Window2.Text = "Tile windows"
        '
        'CheckBoxItem_ToolTips
        '
        Me.CheckBoxItem_ToolTips.Name = "CheckBoxItem_ToolTips"
        Me.CheckBoxItem_ToolTips.Text = "Annotation tips"
        '
        'ProgressBarItem1
        '
        Me.ProgressBarItem1.Name = "ProgressBarItem1"
        '
        'CheckBoxItem_Repeate
        '
        Me.CheckBoxItem_Repeate.Name = "CheckBoxItem_Repeate"
        Me.CheckBoxItem_Repeate.Text = "Keep tool"
        '
        'ComboBoxItem_Monitor
        '
        Me.ComboBoxItem_Monitor.Name = "ComboBoxItem_Monitor"
        Me.ComboBoxItem_Monitor.Items.AddRange(New Object() {Me.ComboItem_Monitor_Primary, Me.ComboItem_Monitor_Second})
        '
        'ComboItem_Monitor_Primary
        '
        Me.ComboItem_Monitor_Primary.Text = "Primary monitor"
        '
        'ComboItem_Monitor_Second
        '
        Me.ComboItem_Monitor_Second.Text = "Second monitor"
        '
        'Timer1
        '
        '
        'ButtonItem_SendPage
        '
        Me.ButtonItem_SendPage.Name = "ButtonItem_SendPage"
        Me.ButtonItem_SendPage.Text = "Send Page"
        '
        'ButtonItem_FileAtt
        '
        Me.ButtonItem_FileAtt.Name = "ButtonItem_FileAtt"
        Me.ButtonItem_FileAtt.Text = My.Resources.TEXT_FILEATT
        '
        'RibbonPanel5
        '
        Me.RibbonPanel5.Name = "RibbonPanel5"
        Me.RibbonPanel5.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonBar_VLab1, Me.RibbonBar_VLab2, Me.RibbonBar_VLab3, Me.RibbonBar_ValbControl})
        '
        'RibbonBar_VLab1
        '
        Me.RibbonBar_VLab1.Name = "RibbonBar_VLab1"
        Me.RibbonBar_VLab1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_LabStart1, Me.ButtonItem_LabStop1})
        Me.RibbonBar_VLab1.Text = "Lab 1"
        '
        'ButtonItem_LabStart1
        '
        Me.ButtonItem_LabStart1.Name = "ButtonItem_LabStart1"
        Me.ButtonItem_LabStart1.Text = "Start lab"
        '
        'ButtonItem_LabStop1
        '
        Me.ButtonItem_LabStop1.Name = "ButtonItem_LabStop1"
        Me.ButtonItem_LabStop1.Text = "Stop lab"
        '
        'RibbonTabItem_Lab
        '
        Me.RibbonTabItem_Lab.Name = "RibbonTabItem_Lab"
        Me.RibbonTabItem_Lab.Text = "Lab"
        '
        'ColorPicker_BoxLine
        '
        Me.ColorPicker_BoxLine.Name = "ColorPicker_BoxLine"
        '
        'ButtonItem_Copy
        '
        Me.ButtonItem_Copy.Name = "ButtonItem_Copy"
        Me.ButtonItem_Copy.Text = "Copy"
        '
        'ButtonItem_SelectText
        '
        Me.ButtonItem_SelectText.Name = "ButtonItem_SelectText"
        Me.ButtonItem_SelectText.Text = "Select Text"
        '
        'Timer2
        '
        '
        'RibbonBar_ValbControl
        '
        Me.RibbonBar_ValbControl.Name = "RibbonBar_ValbControl"
        Me.RibbonBar_ValbControl.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_LabCAD, Me.ButtonItem_Lab_Past})
        Me.RibbonBar_ValbControl.Text = "Lab control"
        '
        'RibbonBar_VLab3
        '
        Me.RibbonBar_VLab3.Name = "RibbonBar_VLab3"
        Me.RibbonBar_VLab3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_LabStart3, Me.ButtonItem_LabStop3})
        Me.RibbonBar_VLab3.Text = "Lab 3"
        '
        'RibbonBar_VLab2
        '
        Me.RibbonBar_VLab2.Name = "RibbonBar_VLab2"
        Me.RibbonBar_VLab2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_LabStart2, Me.ButtonItem_LabStop2})
        Me.RibbonBar_VLab2.Text = "Lab 2"
        '
        'ButtonItem_LabCAD
        '
        Me.ButtonItem_LabCAD.Name = "ButtonItem_LabCAD"
        Me.ButtonItem_LabCAD.Text = "Ctrl+Alt+Del"
        '
        'ButtonItem_LabStart3
        '
        Me.ButtonItem_LabStart3.Name = "ButtonItem_LabStart3"
        Me.ButtonItem_LabStart3.Text = "Start lab"
        '
        'ButtonItem_LabStop3
        '
        Me.ButtonItem_LabStop3.Name = "ButtonItem_LabStop3"
        Me.ButtonItem_LabStop3.Text = "Stop lab"
        '
        'ButtonItem_LabStart2
        '
        Me.ButtonItem_LabStart2.Name = "ButtonItem_LabStart2"
        Me.ButtonItem_LabStart2.Text = "Start lab"
        '
        'ButtonItem_LabStop2
        '
        Me.ButtonItem_LabStop2.Name = "ButtonItem_LabStop2"
        Me.ButtonItem_LabStop2.Text = "Stop lab"
        '
        'ButtonItem_Lab_Past
        '
        Me.ButtonItem_Lab_Past.Name = "ButtonItem_Lab_Past"
        Me.ButtonItem_Lab_Past.Text = "Paste to lab"
        '
        'LabelItem5
        '
        Me.LabelItem5.Name = "LabelItem5"
        '
        'ButtonItem_NewSharePage
        '
        Me.ButtonItem_NewSharePage.Name = "ButtonItem_NewSharePage"
        Me.ButtonItem_NewSharePage.Text = My.Resources.TEXT_SHAREDWHITEBOARD
        '
        'ButtonItem_PageMenu
        '
        Me.ButtonItem_PageMenu.Name = "ButtonItem_PageMenu"
        Me.ButtonItem_PageMenu.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_PageLayout_100, Me.ButtonItem_Pagelayout, Me.ButtonItem_Pagelayout_Width})
        Me.ButtonItem_PageMenu.Text = My.Resources.TEXT_ZOOM
        '
        'ButtonItem_PageLayout_100
        '
        Me.ButtonItem_PageLayout_100.Name = "ButtonItem_PageLayout_100"
        Me.ButtonItem_PageLayout_100.Text = "Actual size"
        '
        'ButtonItem_Pagelayout
        '
        Me.ButtonItem_Pagelayout.Name = "ButtonItem_Pagelayout"
        Me.ButtonItem_Pagelayout.Text = "Fit page"
        '
        'ButtonItem_Pagelayout_Width
        '
        Me.ButtonItem_Pagelayout_Width.Name = "ButtonItem_Pagelayout_Width"
        Me.ButtonItem_Pagelayout_Width.Text = "Fit width"
        '
        'ButtonItem_FullScreen
        '
        Me.ButtonItem_FullScreen.Name = "ButtonItem_FullScreen"
        Me.ButtonItem_FullScreen.Text = "Full Screen"
        '
        'ButtonItem_Picture
        '
        Me.ButtonItem_Picture.Name = "ButtonItem_Picture"
        Me.ButtonItem_Picture.Text = My.Resources.TEXT_PICTURE
        '
        'ButtonItem_Video
        '
        Me.ButtonItem_Video.Name = "ButtonItem_Video"
        Me.ButtonItem_Video.Text = My.Resources.TEXT_VIDEOFILE
        '
        'ButtonItem_Fusen
        '
        Me.ButtonItem_Fusen.Name = "ButtonItem_Fusen"
        Me.ButtonItem_Fusen.Text = "Sticky note"
        '
        'ButtonItem_ConnectLine
        '
        Me.ButtonItem_ConnectLine.Name = "ButtonItem_ConnectLine"
        Me.ButtonItem_ConnectLine.Text = "Connector line"
        '
        'RibbonBar_Group
        '
        Me.RibbonBar_Group.Name = "RibbonBar_Group"
        Me.RibbonBar_Group.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem6, Me.TextBoxItem_Group, Me.ButtonItem_ReloadDoc, Me.ButtonItem_AddDoc})
        Me.RibbonBar_Group.Text = "Group"
        '
        'TextBoxItem_Group
        '
        Me.TextBoxItem_Group.Name = "TextBoxItem_Group"
        '
        'ButtonItem_ReloadDoc
        '
        Me.ButtonItem_ReloadDoc.Name = "ButtonItem_ReloadDoc"
        Me.ButtonItem_ReloadDoc.Text = "Change meeting"
        '
        'CheckBoxItem_NoRecive
        '
        Me.CheckBoxItem_NoRecive.Name = "CheckBoxItem_NoRecive"
        Me.CheckBoxItem_NoRecive.Text = "Do not receive"
        '
        'ButtonItem_OABoard
        '
        Me.ButtonItem_OABoard.Name = "ButtonItem_OABoard"
        Me.ButtonItem_OABoard.Text = "OA board"
        '
        'ButtonItem_Pointer
        '
        Me.ButtonItem_Pointer.Name = "ButtonItem_Pointer"
        Me.ButtonItem_Pointer.Text = "Pointer"
        Me.ButtonItem_Pointer.Image = My.Resources.Pointing
        '
        'ButtonItem_httpstatus
        '
        Me.ButtonItem_httpstatus.Name = "ButtonItem_httpstatus"
        Me.ButtonItem_httpstatus.Text = "Receive messages"
        '
        'LabelItem6
        '
        Me.LabelItem6.Name = "LabelItem6"
        '
        'ButtonItem_OnlySync
        '
        Me.ButtonItem_OnlySync.Name = "ButtonItem_OnlySync"
        Me.ButtonItem_OnlySync.Text = "Take over sync"
        '
        'RibbonBar_Meeting
        '
        Me.RibbonBar_Meeting.Name = "RibbonBar_Meeting"
        Me.RibbonBar_Meeting.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_UserList, Me.ButtonItem_Report, Me.ButtonItem_SelfTest})
        Me.RibbonBar_Meeting.Text = "Meeting"
        '
        'ButtonItem_UserList
        '
        Me.ButtonItem_UserList.Name = "ButtonItem_UserList"
        Me.ButtonItem_UserList.Text = My.Resources.TEXT_ATTENDEE
        '
        'ButtonItem_Report
        '
        Me.ButtonItem_Report.Name = "ButtonItem_Report"
        Me.ButtonItem_Report.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_CommentReport, Me.ButtonItem_QuizReport, Me.ButtonItem_ReportSelfTest})
        Me.ButtonItem_Report.Text = My.Resources.TEXT_REPORT_TITLE
        '
        'ButtonItem_CommentReport
        '
        Me.ButtonItem_CommentReport.Name = "ButtonItem_CommentReport"
        Me.ButtonItem_CommentReport.Text = "Comment Report"
        '
        'ButtonItem_QuizReport
        '
        Me.ButtonItem_QuizReport.Name = "ButtonItem_QuizReport"
        Me.ButtonItem_QuizReport.Text = My.Resources.TEXT_RESPONSE_HISTORY
        '
        'ButtonItem_SelfTest
        '
        Me.ButtonItem_SelfTest.Name = "ButtonItem_SelfTest"
        Me.ButtonItem_SelfTest.Text = "Self Test"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Name = "ButtonItem1"
        '
        'ButtonItem_ReportSelfTest
        '
        Me.ButtonItem_ReportSelfTest.Name = "ButtonItem_ReportSelfTest"
        Me.ButtonItem_ReportSelfTest.Text = "Self-test results"
        '
        'ButtonItem_recaction
        '
        Me.ButtonItem_recaction.Name = "ButtonItem_recaction"
        Me.ButtonItem_recaction.Text = My.Resources.TEXT_RECORDER
        '
        'LabelItem_MeetingStatus
        '
        Me.LabelItem_MeetingStatus.Name = "LabelItem_MeetingStatus"
        '
        'Timer3
        '
        '
        'RibbonBar_ValueService
        '
        Me.RibbonBar_ValueService.Name = "RibbonBar_ValueService"
        Me.RibbonBar_ValueService.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem_VoiceMeeting})
        Me.RibbonBar_ValueService.Text = "Value Service"
        '
        'ButtonItem_VoiceMeeting
        '
        Me.ButtonItem_VoiceMeeting.Name = "ButtonItem_VoiceMeeting"
        Me.ButtonItem_VoiceMeeting.Text = "Voice Meeting"
        '
        'CheckBoxItem_Lock
        '
        Me.CheckBoxItem_Lock.Name = "CheckBoxItem_Lock"
        Me.CheckBoxItem_Lock.Text = "Lock"
        '
        'NotifyIcon1
        '
        '
        'TextBoxItem_LockPass
        '
        Me.TextBoxItem_LockPass.Name = "TextBoxItem_LockPass"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'ToolStripMenuItem_Unlock
        '
        Me.ToolStripMenuItem_Unlock.Name = "ToolStripMenuItem_Unlock"
        '
        'LabelItem7
        '
        Me.LabelItem7.Name = "LabelItem7"
        '
        'ButtonItem_RStatus
        '
        Me.ButtonItem_RStatus.Name = "ButtonItem_RStatus"
        Me.ButtonItem_RStatus.Text = "Free view"
        '
        'CheckBoxItem_LockItem
        '
        Me.CheckBoxItem_LockItem.Name = "CheckBoxItem_LockItem"
        Me.CheckBoxItem_LockItem.Text = "Lock annotations"
        '
        'ButtonItem_AddDoc
        '
        Me.ButtonItem_AddDoc.Name = "ButtonItem_AddDoc"
        Me.ButtonItem_AddDoc.Text = "Add document"
        '
        'LabelItem9
        '
        Me.LabelItem9.Name = "LabelItem9"
        '
        'ButtonItem_Help
        '
        Me.ButtonItem_Help.Name = "ButtonItem_Help"
        Me.ButtonItem_Help.Text = "Help"
        Me.ButtonItem_Help.Image = My.Resources.icon_help
        '
        'ColorPicker_BoxLine_ButtonItem
        '
        Me.ColorPicker_BoxLine_ButtonItem.Name = "ColorPicker_BoxLine_ButtonItem"
        Me.ColorPicker_BoxLine_ButtonItem.Text = "No line"
        '
        'ColorPicker_Line_ButtonItem
        '
        Me.ColorPicker_Line_ButtonItem.Name = "ColorPicker_Line_ButtonItem"
        Me.ColorPicker_Line_ButtonItem.Text = "No line"
        '
        'ColorPicker_BackColor_ButtonItem
        '
        Me.ColorPicker_BackColor_ButtonItem.Name = "ColorPicker_BackColor_ButtonItem"
        Me.ColorPicker_BackColor_ButtonItem.Text = "No fill"
        Me.RibbonTabItem_Entry.Panel = Me.RibbonPanel2
        Me.RibbonTabItem_Expert.Panel = Me.RibbonPanel1
        Me.RibbonTabItem_Admin.Panel = Me.RibbonPanel3
        Me.RibbonTabItem_Paint.Panel = Me.RibbonPanel4
        Me.RibbonTabItem_Lab.Panel = Me.RibbonPanel5
        Me.RibbonTabItem_Service.Panel = Me.RibbonPanel6
        Me.RibbonControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonPanel2, Me.RibbonPanel1, Me.RibbonPanel3, Me.RibbonPanel4, Me.RibbonPanel5, Me.RibbonPanel6})
        Me.RibbonControl1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Office2007StartButton1, Me.RibbonTabItem_Entry, Me.RibbonTabItem_Expert, Me.RibbonTabItem_Admin, Me.RibbonTabItem_Paint, Me.RibbonTabItem_Lab, Me.RibbonTabItem_Service})
        Me.RibbonControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TabStrip1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabStrip1.MdiForm = Me
        Me.Timer3.Interval = 60000
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Unlock})
        Me.ToolStripMenuItem_Unlock.Visible = False
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Text = My.Resources.TITLE
        Me.NotifyIcon1.Icon = Me.Icon
        Me.NotifyIcon1.Visible = True
        Me.ImageList_Type.Images.AddRange(New System.Drawing.Image() {My.Resources.icon_rectangle, My.Resources.icon_line, My.Resources.custom_stamp1, My.Resources.icon_pen, My.Resources.icon_heilight, My.Resources.Icon1.ToBitmap(), My.Resources.icon_freetext, My.Resources.Icon2.ToBitmap(), My.Resources.Icon3.ToBitmap(), My.Resources.Icon4.ToBitmap(), My.Resources.Icon5.ToBitmap()})
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.AllowSomePages = True
        Me.HelpProvider1.HelpNamespace = System.AppDomain.CurrentDomain.BaseDirectory & "lorvaDex.htm"
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.ClientSize = New System.Drawing.Size(1024, 720)
        Me.Controls.Add(Me.TabStrip1)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "Form1"
        Me.Text = My.Resources.TITLE
        Me.RibbonControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
