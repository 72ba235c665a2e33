Imports Microsoft.Win32

''' <summary>The start reads the registry and the config file, configures itself from the server and opens its sockets.</summary>
<Collection("program")>
Public Class StartTests

    <Fact>
    Public Sub StartConfiguresFromServer()
        Host.Run(GetType(StartTests), NameOf(StartConfiguresFromServerBody))
    End Sub

    Public Shared Sub StartConfiguresFromServerBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.DialogServer Then CType(d, lorvaDex.DialogServer).ListBox1.SelectedIndex = 0
                            d.DialogResult = If(TypeOf d Is lorvaDex.DialogServer, DialogResult.OK, DialogResult.Cancel)
                        End Sub
    End Sub

    Public Shared Sub StartConfiguresFromServerBody(f As lorvaDex.Form1)
        Assert.Equal(Path.Combine(Host.Work, "eKitPath") & Path.DirectorySeparatorChar, f.g_ekitpath)
        Assert.Equal(2, f.g_servertype)
        Assert.StartsWith(Host.ServerUrl, f.server_URL)
        Assert.True(f.RibbonTabItem_Entry.Visible)
    End Sub

    ' The window place and the recent files kept by the last exit come back; the message socket binds to the address set.
    <Fact>
    Public Sub StartRestoresRegistrySettings()
        Host.Run(GetType(StartTests), NameOf(StartRestoresRegistrySettingsBody), New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing}})
    End Sub

    Public Shared Sub StartRestoresRegistrySettingsBody_Prepare(key As RegistryKey)
        For Each v In {"WindowState", "0", "Left", "40", "Top", "30", "Width", "900", "Height", "600", "FileList1", "/tmp/a/notes.pdf", "VNCServer_IP", "127.0.0.1"}.Select(Function(x, i) New With {x, i}).GroupBy(Function(p) p.i \ 2)
            key.SetValue(v(0).x, v(1).x)
        Next
    End Sub

    Public Shared Sub StartRestoresRegistrySettingsBody(f As lorvaDex.Form1)
        Assert.Equal({40, 30}, {f.Left, f.Top})
        Assert.Equal("notes.pdf", f.ButtonItem_File1.Text)
        Assert.Equal("127.0.0.1", CType(f.broadcast.Client.LocalEndPoint, Net.IPEndPoint).Address.ToString())
    End Sub

    ' A configuration server that does not answer: the start says so and stops before the login.
    <Fact>
    Public Sub StartStopsWithoutConfigServer()
        Host.Run(GetType(StartTests), NameOf(StartStopsWithoutConfigServerBody), New Dictionary(Of String, String) From {{"configserver_url", "http://127.0.0.1:1/ivserver3"}})
    End Sub

    Shared ReadOnly shown As New List(Of String)

    Public Shared Sub StartStopsWithoutConfigServerBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d)
                            shown.Add(d.GetType().Name)
                            d.DialogResult = DialogResult.OK
                        End Sub
    End Sub

    Public Shared Sub StartStopsWithoutConfigServerBody(f As lorvaDex.Form1)
        Assert.Equal({"MessageBoxForm"}, shown.Distinct())
        Assert.False(f.g_iesSucess)
        Assert.Empty(f.MdiChildren)
    End Sub

    ' Auto-configuration with several servers: the one picked in DialogServer configures the viewer type and its ribbon.
    <Fact>
    Public Sub StartConfiguresFromPickedServer()
        Host.Run(GetType(StartTests), NameOf(StartConfiguresFromPickedServerBody), New Dictionary(Of String, String) From {{"configserver_url", Host.ServerUrl & "pick"}})
    End Sub

    Public Shared Sub StartConfiguresFromPickedServerBody_Prepare(key As RegistryKey)
        StartConfiguresFromServerBody_Prepare(key)
    End Sub

    Public Shared Sub StartConfiguresFromPickedServerBody(f As lorvaDex.Form1)
        Assert.Equal(lorvaDex.Form1.ViewerType.Meeting, f.g_viewertype)
        Assert.Equal(lorvaDex.My.Resources.Resources.TEXT_MEETING, f.RibbonTabItem_Admin.Text)
    End Sub

End Class
