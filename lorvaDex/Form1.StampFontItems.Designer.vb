Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Management
Imports System.Drawing.Printing
Imports DevComponents.Editors
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Interactive
Imports O2S.Components.PDFView4NET.Printing
Partial Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Friend WithEvents ItemContainer16 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ItemContainer_A As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ItemContainer17_V As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_Hand As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer18 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer19 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents TextBoxItem_currpage As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents TabStrip1 As DevComponents.DotNetBar.TabStrip
    Friend WithEvents ButtonItem_QuickSave As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_QuickSaveAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer20 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer21 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_PaintInLine As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Link As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ColorPicker_Text As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents ColorPicker_BackColor As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents ItemContainer22 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ColorPicker_Line As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents ItemContainer23 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ComboItem_Approved As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonItem_Stamp_List As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Approved As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_AsIs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Confidential As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Departmental As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Draft As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Experimental As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Expired As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_ForComment As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_ForPublicRelease As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_NotApproved As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_NotForPublicRelease As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Sold As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_TopSecret As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Final As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ComboItem_Fontsize6 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem_Fontsize7 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem_Fontsize8 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem_Fontsize9 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem_Fontsize10 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem_Fontsize11 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem_Fontsize12 As DevComponents.Editors.ComboItem
    Friend WithEvents ItemContainer24 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_Layout1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Layout2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer_Slider As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer_PageMode As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_custom1 As DevComponents.DotNetBar.ButtonItem
End Class
