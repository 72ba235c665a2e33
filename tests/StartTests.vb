Imports Microsoft.Win32

''' <summary>Job 1: the start reads the registry and the config file, configures itself from the server and opens its sockets.</summary>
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

End Class
