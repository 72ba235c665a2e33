' Opens a window that covers one monitor and closes when Escape is pressed. The caller must set
' Screen_No and Form1 before showing it, because the Shown handler reads Form1.ActiveMdiChild and
' sizes the window from Screen.AllScreens(Screen_No).
Imports System.Windows.Forms

Imports DevComponents.DotNetBar

Public Class FormFileShow
    Public Form1 As Form1
    ''' <summary>
    ''' Zero-based index into Screen.AllScreens that picks the monitor to cover.
    ''' </summary>
    Public Screen_No As Integer
    Public newForm As FormDocument

    Public Sub New()
        Common.setLocale()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()
    End Sub

    Private Sub FormFileShow_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Handles the KeyDown Event
        If (e.KeyCode = Keys.Escape) Then
            ' Escape Key
            Me.Close()
        End If
    End Sub

    Private Sub FormFull_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Dim activeMdiChild As FormDocument = DirectCast(Me.Form1.ActiveMdiChild, FormDocument)

        ' Screen_No must be below the monitor count, or this indexing throws
        ' IndexOutOfRangeException.
        Me.Bounds = Screen.AllScreens(Screen_No).Bounds

        Me.Left = Screen.AllScreens(Screen_No).Bounds.Left
        Me.Top = Screen.AllScreens(Screen_No).Bounds.Top
        Me.Width = Screen.AllScreens(Screen_No).Bounds.Width
        Me.Height = Screen.AllScreens(Screen_No).Bounds.Height
    End Sub
End Class
