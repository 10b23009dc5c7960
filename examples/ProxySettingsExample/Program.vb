' Opens the proxy settings dialog with a sample proxy and prints what it returns.
Module Program
    Sub Main()
        Dim Settings As New RALMETEC.WebServices.Abstracts.WebProxyArgument
        Settings.UseProxy = True
        Settings.WebProxy = New Net.WebProxy("proxy.example", 8080)
        Settings.NetWorkCredential = New Net.NetworkCredential("user", "secret")
        Settings = New RALMETEC.WebServices.Client.ClientApplication("").ShowProxySettingDialog(Settings)
        Console.WriteLine("UseProxy={0} Address={1} User={2}", Settings.UseProxy, Settings.WebProxy.Address, Settings.NetWorkCredential.UserName)
    End Sub
End Module
