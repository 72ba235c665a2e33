' Routes window messages to the form's page and screenshot actions. A registered Wacom tablet
' message turns pages from its button code, a WM_HOTKEY message whose LParam matches the stored
' lParam takes a screenshot, and other messages go to the base handler.
Imports System.Threading
Imports System.Web
Imports System.Drawing.Imaging
Imports System.Media
Imports System.Security.Permissions
Imports AxRDPCOMAPILib
Imports RDPCOMAPILib
Imports VideoGrabberNET4
Imports Microsoft.Win32
Imports Xceed.Zip
Imports Xceed.FileSystem
Imports Xceed.Compression
Imports Xceed.Compression.Formats
Imports DevComponents.DotNetBar
Imports EventSource4Net
Imports DevComponents.Editors.ComboItem
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports O2S.Components.PDF4NET.PDFDocument
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFRender4NET

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' A Wacom_MessageID of zero means no message was registered, so the tablet branch is
        ' skipped.
        If Not Wacom_MessageID = Nothing And (m.Msg = Wacom_MessageID) Then
            Dim message As IntPtr
            Dim lParam As IntPtr
            message = m.WParam
            lParam = m.LParam

            ' The WParam code picks the button. WAC_BUTTON2_UP turns to the previous page and
            ' WAC_BUTTON5_UP to the next.
            If message = WAC_BUTTON2_UP Then
                ButtonItem_Left_Click(ButtonItem_Left, Nothing)
            End If
            If message = WAC_BUTTON5_UP Then
                ButtonItem_Right_Click(ButtonItem_Left, Nothing)
            End If
        Else

            ' The hotkey is identified by comparing its LParam with the stored lParam field.
            If m.Msg = WM_HOTKEY AndAlso m.LParam.Equals(lParam) Then
                ' The foreground window is read before Activate, since activating this form would
                ' make it the foreground window.
                screenshort_hwnd = GetForegroundWindow()
                Me.Activate()
                ButtonItem_ScreenShot_Click(Nothing, Nothing)
            ElseIf m.Msg = WM_HOTKEY AndAlso m.LParam.Equals(lParam_x) Then
            Else
                ' Passing unhandled messages to the base keeps normal form behaviour working.
                MyBase.WndProc(m)
            End If
        End If

    End Sub
End Class
