' Designer-side part of an Office2007Form options form: it holds the Form1 reference, a user32
' hotkey import and a Dispose override that frees components before the base form.
Imports System.Math
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports Xceed.Zip
Imports Xceed.FileSystem
Imports Xceed.Compression
Imports Xceed.Compression.Formats
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports System.Runtime.InteropServices

Imports Microsoft.Win32

Imports RDPCOMAPILib
Imports System.Runtime.CompilerServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormOption
    Inherits Office2007Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public frmForm1 As Form1
    Private speaker_cnt As Integer

    ''' <summary>
    ''' Win32 UnregisterHotKey needs the window handle and id used when the hotkey was registered,
    ''' and returns nonzero on success.
    ''' </summary>
    Private Declare Function UnregisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Int32) As Int32

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False on the finalizer path, where managed components must not be
            ' touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
