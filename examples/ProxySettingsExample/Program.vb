' Opens the proxy settings dialog with a sample proxy and prints what it returns.
Module Program
    Sub Main()
        Dim Settings As New RALMETEC.WebServices.Abstracts.WebProxyArgument
        Settings.UseProxy = True
        Settings.WebProxy = New Net.WebProxy("proxy.example", 8080)
        Settings.NetWorkCredential = New Net.NetworkCredential("user", "secret", "office")
        Settings = New RALMETEC.WebServices.Client.ClientApplication("").ShowProxySettingDialog(Settings)
        With Settings.NetWorkCredential
            Console.WriteLine("UseProxy={0} Address={1} User={2} Domain={3} Password given={4}", Settings.UseProxy, Settings.WebProxy.Address, .UserName, .Domain, .Password <> "")
        End With
    End Sub
End Module
