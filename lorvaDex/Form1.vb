' Declares the members of a ribbon-style main window derived from the DotNetBar
' Office2007RibbonForm. The members are WithEvents references to ribbon bars, buttons, check
' boxes, combo items, timers, dialogs and a tray icon, then plain fields for session, course,
' proxy, recording, drawing-default, socket and viewer state, and Win32 imports for device
' contexts, screen copying, window lookup, hotkeys, registered messages and synthetic mouse input.
' Every field starts at its type's default (Nothing, False or 0) until it is assigned. WithEvents
' lets Handles clauses bind handlers to these items, and assigning a new object to such a field
' moves those handlers from the old object to the new one.
Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing.Imaging
Imports DevComponents.DotNetBar
Imports O2S.Components.PDFRender4NET
Imports Xceed.Zip
Imports O2S.Components.PDF4NET
Imports Xceed.Compression
Imports Interop.ServerX
Imports System.Net.Mail
Imports DevComponents.DotNetBar.Ribbon
Imports System.Windows.Forms
Imports System.Threading
Imports System.Runtime.InteropServices

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Designer container for non-visual components; disposing it disposes every component that was
    ''' added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ButtonItem_RDP As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar_Sync As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents CheckBoxItem_Sync As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ItemContainer35 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_Clear2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Delete2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem_UserName As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents RibbonBar_Message As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem_SendMsg As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TextBoxItem_Msg As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem_Preview As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' PrintPreviewDialog renders whatever the PrintDocument draws in its PrintPage events, so
    ''' preview and real printing share one drawing path.
    ''' </summary>
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ButtonItem_Connect As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem_RSS As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem_OpenSrv As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Window2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem_ToolTips As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ProgressBarItem1 As DevComponents.DotNetBar.ProgressBarItem
    Friend WithEvents ItemContainer36 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents CheckBoxItem_Repeate As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ComboBoxItem_Monitor As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboItem_Monitor_Primary As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem_Monitor_Second As DevComponents.Editors.ComboItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can change ribbon items
    ''' without Invoke, but a slow handler freezes the window.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ButtonItem_SendPage As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer37 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_FileAtt As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonPanel5 As DevComponents.DotNetBar.RibbonPanel
    ''' <summary>
    ''' Three virtual-lab ribbon bars each have their own start and stop buttons, matching the three
    ''' FormVLAB fields lab_form1 to lab_form3 further down.
    ''' </summary>
    Friend WithEvents RibbonBar_VLab1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem_LabStart1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_LabStop1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonTabItem_Lab As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents ColorPicker_BoxLine As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents ItemContainer39 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_Copy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer40 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer18_V As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_SelectText As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents RibbonBar_ValbControl As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents RibbonBar_VLab3 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents RibbonBar_VLab2 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem_LabCAD As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_LabStart3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_LabStop3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_LabStart2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_LabStop2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Lab_Past As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem_NewSharePage As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_PageMenu As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_PageLayout_100 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Pagelayout As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Pagelayout_Width As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_FullScreen As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer13 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_Picture As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Video As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer14 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_Fusen As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_ConnectLine As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar_Group As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents TextBoxItem_Group As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ButtonItem_ReloadDoc As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem_NoRecive As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem_OABoard As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Pointer As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_httpstatus As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem6 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem_OnlySync As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar_Meeting As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem_UserList As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_Report As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_CommentReport As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_QuizReport As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_SelfTest As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer43 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItem_ReportSelfTest As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem_recaction As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ImageList_Type As System.Windows.Forms.ImageList
    Friend WithEvents LabelItem_MeetingStatus As DevComponents.DotNetBar.LabelItem
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents RibbonBar_ValueService As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem_VoiceMeeting As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem_Lock As DevComponents.DotNetBar.CheckBoxItem
    ''' <summary>
    ''' A NotifyIcon stays in the tray until it is hidden or disposed, even after the form closes.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents TextBoxItem_LockPass As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem_Unlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelItem7 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem_RStatus As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItem_LockItem As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ButtonItem_AddDoc As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem9 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem_Help As DevComponents.DotNetBar.ButtonItem

    Public g_rec As Boolean
    Public g_recfile As String
    Public g_recaction As Boolean
    ''' <summary>
    ''' The FileStream stays open, and the file stays locked, until Close or Dispose is called on
    ''' it.
    ''' </summary>
    Public g_recwriter As FileStream
    Public g_edition As String
    Private g_serverversion As Integer
    Private autoconfig_fail As Boolean
    Private currentPage As Integer
    ''' <summary>
    ''' PDF document object from the PDFRender4NET library, kept as a field so it is not reopened
    ''' between uses.
    ''' </summary>
    Dim pdfFile As O2S.Components.PDFRender4NET.PDFFile
    Public g_tabmax As Integer
    Public g_filename As String
    Public g_pdf_filename As String
    Dim g_xml_filename As String
    Public g_title As String
    Public g_recvmode As Boolean
    Public g_courseid As String
    Public g_coursename As String
    Public g_courseschid As String
    Public g_coursedate As String
    Public g_coursestart As String
    Public g_courseend As String
    Public g_provider As String
    Public g_opencourse As Boolean
    Dim g_Email As String
    Public g_stampmode As Integer
    Public g_rssshow As Boolean
    Public g_ekitpath As String
    Public g_savepath As String
    Public g_username As String
    Public g_roles As String
    Public g_screencapturepath As String
    Public g_screencapturemode As String
    Public g_screencapturekey As String
    Public g_Save_ServerSync As Boolean
    Public g_Open_ServerSync As Boolean
    Public g_SyncScroll As Boolean
    Public g_BackToWindowsStart As Boolean
    Public g_NewPDFasSave As Boolean
    Public g_printMode As Integer
    Public g_greenoption As Boolean
    ''' <summary>
    ''' Proxy settings are kept as text, so the port has to be converted to a number before a
    ''' WebProxy or Uri is built from host and port.
    ''' </summary>
    Public g_ProxyAddr As String
    Public g_ProxyPort As String
    Public g_ProxyUser As String
    Public g_ProxyPass As String
    Public g_Proxy As WebProxy
    Public g_PaintPath As String
    Public g_thumbnail As Boolean
    Public g_windows_auth As Boolean
    Public msg_rec As Boolean
    Public oTitle As String
    Public viewerlogo As Bitmap
    Dim g_localpdf As String
    Public msg_mousedown As Boolean
    Public autoconfig As Boolean
    Public configserver_url As String
    Dim g_recovert_mode As Boolean
    Dim g_colorMode As Boolean
    Dim g_cdPath As String

    ''' <summary>
    ''' UdpClient.Receive blocks until a datagram arrives; if a worker thread such as ThreadProc
    ''' runs it, anything that thread does to controls must go through Invoke.
    ''' </summary>
    Public broadcast As UdpClient
    Dim udprecv As UdpClient
    Dim ThreadProc As Thread
    Dim full As FormFull
    Dim fileshow As FormFileShow
    Public g_adminname As String
    Public g_servertype As Integer
    Public g_viewertype As ViewerType
    Dim screenshort_hwnd As IntPtr
    Public g_iesSucess As Boolean
    Public g_iesLoginID As String
    Public g_iesPassword As String
    Public g_iesUserID As String
    Public g_iesUserName As String
    Public g_iesCustCD As String
    Public cashserver As Boolean
    Public ipaduse As Boolean
    Dim g_currentPath As String
    Dim g_windowState As Integer
    Public g_Locale As String

    Public g_OEMVender As String
    Public g_AutoSave_Interval As Integer

    Public g_CustCourseOnly As Boolean

    Dim formVNC As FormVNC
    Dim formRDP As FormRDP
    Dim formVNCServer As FormVNCServer
    Dim formMinutes As FormMinutes
    Dim logoImage_reg As String
    Dim splashImage_reg As String

    ''' <summary>
    ''' RegisterWindowMessage returns a UInteger in the range &amp;HC000 to &amp;HFFFF (49152 to
    ''' 65535), so the value fits in this Integer without overflow.
    ''' </summary>
    Dim Wacom_MessageID As Integer
    Public id As Integer
    Public lParam As IntPtr
    Public id_x As Integer
    Public lParam_x As IntPtr

    ''' <summary>
    ''' Down codes are odd and up codes even: button n goes down as 2n-1 and up as 2n, so button 3
    ''' gives 5 and 6.
    ''' </summary>
    Private Const WAC_BUTTON1_DOWN As Integer = 1
    Private Const WAC_BUTTON1_UP As Integer = 2
    Private Const WAC_BUTTON2_DOWN As Integer = 3
    Private Const WAC_BUTTON2_UP As Integer = 4
    Private Const WAC_BUTTON3_DOWN As Integer = 5
    Private Const WAC_BUTTON3_UP As Integer = 6
    Private Const WAC_BUTTON4_DOWN As Integer = 7
    Private Const WAC_BUTTON4_UP As Integer = 8
    Private Const WAC_BUTTON5_DOWN As Integer = 9
    Private Const WAC_BUTTON5_UP As Integer = 10

    ''' <summary>
    ''' Windows sends WM_HOTKEY (786 decimal) when a combination registered with RegisterHotKey is
    ''' pressed, and its wParam carries the id given at registration.
    ''' </summary>
    Private Const WM_HOTKEY As Integer = &H312
    ''' <summary>
    ''' Written in decimal: 528 is &amp;H210 and 516 is &amp;H204, the standard Win32 values for
    ''' these two messages.
    ''' </summary>
    Private Const WM_PARENTNOTIFY As Integer = 528
    Private Const WM_RBUTTONDOWN As Integer = 516

    ''' <summary>
    ''' Shared, so one Mutex reference is held per process no matter how many forms exist; keeping
    ''' it in a field stops it from being collected while held.
    ''' </summary>
    Private Shared mutexObject As System.Threading.Mutex

    ''' <summary>
    ''' An HttpWebResponse holds an open network stream and must be closed after it is read.
    ''' </summary>
    Private HTTPSend_error As System.Net.HttpWebResponse
    Private HTTPSend_ProtcolError As Boolean
    Private HTTPSend_StausError As Boolean
    Public HTTPSend_Status As Integer

    Public preview_click As Boolean

    ''' <summary>
    ''' The request stream and byte buffer are Shared across all instances, so only one request at a
    ''' time may use them.
    ''' </summary>
    Private Shared requestData As System.IO.MemoryStream

    Private Shared bufferData As Byte()

    ''' <summary>
    ''' A cancelled CancellationTokenSource cannot be reset, so a new one is needed for each run
    ''' that should be cancellable again.
    ''' </summary>
    Dim eventSource As EventSource4Net.EventSource
    Dim cts As CancellationTokenSource

    Private Shared responseWait As Boolean
    Private Shared responseData_filename As String

    ''' <summary>
    ''' Long rather than Integer, so lengths above 2,147,483,647 bytes (about 2 GB) do not overflow.
    ''' </summary>
    Private Shared responseLength As Long
    Private Shared responseSize As Long
    Private Shared responseLastModified As DateTime

    '仮想環境全体で使用
    Public g_vlabpass As String
    Public g_httptunnel As Boolean
    Public g_tunnelport As String

    Public g_saveConfirm As Boolean

    Public temp_path As String

    Public username_64 As String
    ''' <summary>
    ''' COM object from the Windows desktop sharing API; as a runtime-callable wrapper it keeps the
    ''' COM session alive until it is released or collected.
    ''' </summary>
    Private m_pRdpSession As RDPCOMAPILib.RDPSession
    Private printDocuemnt_PrintPostion As Integer
    Private printDocument_preview As Boolean
    Private p_ExitFlag As Boolean

    Public g_ShowComment As Boolean
    ''' <summary>
    ''' Colors are stored as text and widths as Single; only rectangle and ellipse also have a back
    ''' color, while underline, strike-out and highlight have a color alone.
    ''' </summary>
    Public g_Default_Line_Color As String
    Public g_Default_Line_Width As Single
    Public g_Default_FreeLine_Color As String
    Public g_Default_FreeLine_Width As Single
    Public g_Default_UnderLine_Color As String
    Public g_Default_StrikeOut_Color As String
    Public g_Default_Rectangle_Color As String
    Public g_Default_Rectangle_BackColor As String
    Public g_Default_Rectangle_Width As Single
    Public g_Default_Ellipse_Color As String
    Public g_Default_Ellipse_BackColor As String
    Public g_Default_Ellipse_Width As Single
    Public g_Default_Highlight_Color As String

    Public g_socket_packet_size As Integer
    Public g_socket_packet_compress As Boolean
    Public g_socket_packet_delay As Integer

    '表示モード

    'syncモードかどうか

    'ロックモードかどうか

    '同期モード
    Private g_broadcast As Boolean

    Private PostMsg As FormPostMsg
    Public PostMsg_init_flag As Integer

    Private paint_png_file As String

    Dim Tablet As FormTablet

    Private rss As FormRSS

    Public QGraph As FormQGraph
    Public response_count As Integer
    Public ans_count As Integer
    Public QGraph_init_flag As Integer
    ''' <summary>
    ''' String arrays start as Nothing, so they must be allocated (for example with ReDim) before
    ''' any element is assigned.
    ''' </summary>
    Public response_username As String()
    Public response_userselect As String()
    Public response_usertime As String()
    Public QGraph_question As String
    Public QGraph_mode As String

    Public g_freetextmode As Boolean

    Public g_picturemode As Boolean
    Public g_videomode As Boolean
    Public g_fusenmode As Boolean
    Public g_connectmode As Boolean
    Public g_pointermode As Boolean
    Public g_group As String

    Public pic_filename As String
    Public video_filename As String

    Dim pid As Integer
    Dim pid_vnc As Integer

    ''' <summary>
    ''' Three separate FormVLAB references, one for each virtual-lab ribbon bar.
    ''' </summary>
    Public lab_form1 As FormVLAB
    Public lab_form2 As FormVLAB
    Public lab_form3 As FormVLAB

    Dim pass As DialogLockPass

    Public WithEvents ColorPicker_BoxLine_ButtonItem As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ColorPicker_Line_ButtonItem As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ColorPicker_BackColor_ButtonItem As DevComponents.DotNetBar.ButtonItem

    Public program_change As Boolean

    ''' <summary>
    ''' Raster operation for BitBlt that copies source pixels unchanged onto the destination.
    ''' </summary>
    Private Const SRCCOPY As Integer = &HCC0020

    ' Declare the constants for using in class.
    Public Const WM_CLOSE As Integer = &H10

    ''' <summary>
    ''' Modifier flags combine with Or: Ctrl+Shift is 2 Or 4 = 6. They are Byte here but widen to
    ''' the Integer that RegisterHotKey takes.
    ''' </summary>
    Private Const MOD_ALT As Byte = 1
    Private Const MOD_CONTROL As Byte = 2
    Private Const MOD_SHIFT As Byte = 4

    ' MOUSE_MOVED - Indicates that movement occurred
    ' MOUSEEVENTF_ABSOLUTE - Indicates that the dx and dy
    '                        values are normalized absolute
    '                        coordinates between 0 and 65,535
    Private Const INPUT_MOUSE As Integer = 0
    Private Const MOUSE_MOVED As Integer = 1
    ''' <summary>
    ''' Worked example: on a 1920-pixel-wide screen, pixel x maps to x * 65535 / 1920, so x = 960
    ''' becomes about 32767.
    ''' </summary>
    Private Const MOUSEEVENTF_ABSOLUTE As Integer = &H8000
    ''' <summary>
    ''' A full click is LEFTDOWN (2) followed by LEFTUP (4); sending only the down leaves the button
    ''' held.
    ''' </summary>
    Private Const MOUSEEVENTF_LEFTUP As Integer = 4
    Private Const MOUSEEVENTF_LEFTDOWN As Integer = 2

    ''' <summary>
    ''' Each DC obtained from GetDC or GetWindowDC must be returned with ReleaseDC using the same
    ''' window handle, or the system runs out of shared DCs.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetDC")>
    Private Shared Function GetDC(ByVal hwnd As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Returns nonzero on success and 0 on failure, so callers test the result rather than
    ''' expecting an exception.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="BitBlt")>
    Private Shared Function BitBlt(ByVal hDestDC As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="ReleaseDC")>
    Private Shared Function ReleaseDC(ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Unlike GetDC, which covers only the client area, the window DC also includes the title bar
    ''' and borders.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowDC")>
    Private Shared Function GetWindowDC(ByVal hwnd As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Can return IntPtr.Zero when no window is in the foreground, for instance while focus is
    ''' changing.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetForegroundWindow")>
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function

    ''' <summary>
    ''' Fills the rectangle with screen coordinates of the outer window frame, title bar and borders
    ''' included.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowRect")>
    Private Shared Function GetWindowRect(ByVal hwnd As IntPtr, ByRef lpRect As RECT) As Integer
    End Function

    ''' <summary>
    ''' Returns 0 if another program already owns the key combination; the id must be unique for the
    ''' window and is what WM_HOTKEY reports back.
    ''' </summary>
    <DllImport("user32", EntryPoint:="RegisterHotKey")>
    Private Shared Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifier As Integer, ByVal vk As Integer) As Integer
    End Function

    ''' <summary>
    ''' Must be called with the same window handle and id used for registration, before that window
    ''' is destroyed.
    ''' </summary>
    <DllImport("user32", EntryPoint:="UnregisterHotKey")>
    Private Shared Function UnregisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer) As Integer
    End Function

    ''' <summary>
    ''' Windows may refuse the request and only flash the taskbar button, in which case the result
    ''' is False.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetForegroundWindow")>
    Public Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' nCmdShow takes the standard show codes, for example 0 to hide and 5 to show.
    ''' </summary>
    Public Declare Function ShowWindow Lib "user32.dll" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer

    ''' <summary>
    ''' Nothing for the class or window name matches any; hWnd2 names the child after which the
    ''' search starts, and IntPtr.Zero is returned when nothing matches.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="FindWindowEx", CharSet:=CharSet.Auto)>
    Public Shared Function FindWindowEx(ByVal hWnd1 As IntPtr, ByVal hWnd2 As IntPtr, ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    ''' <summary>
    ''' Every caller passing the same string gets the same message id system-wide, which lets
    ''' separate processes agree on a message; 0 means failure.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="RegisterWindowMessage", CharSet:=CharSet.Auto)>
    Private Shared Function RegisterWindowMessage(ByVal lpString As String) As UInteger
    End Function

    ''' <summary>
    ''' cbsize must equal the marshalled size of one INPUT; the return value is how many events were
    ''' inserted, and fewer than nInputs means input was blocked.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendInput", CharSet:=CharSet.Auto)>
    Private Shared Function SendInput(ByVal nInputs As Integer, ByVal pInputs As INPUT(), ByVal cbsize As Integer) As Integer
    End Function

End Class
