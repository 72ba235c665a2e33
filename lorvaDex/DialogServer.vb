''' <summary>
''' Picks one of the servers found by UPnP or autolist; the caller reads ListBox1.SelectedIndex
''' and, for UPnP, CheckBoxX1 (keep the choice in the registry).
''' </summary>
Public Class DialogServer

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Sub DialogServer_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedIndex <> -1 Then Me.DialogResult = DialogResult.OK
    End Sub
End Class
