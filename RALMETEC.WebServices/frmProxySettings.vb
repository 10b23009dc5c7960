' Modal dialog that edits the proxy settings held in a WebProxyArgument. GetProxySetting copies
' the argument into the controls, shows the form, and after OK rebuilds the proxy and credentials
' from the fields; after Cancel it returns the argument as it stood. The OK and Cancel buttons
' only set SettingCanceled and hide the form, and GetProxySetting reads that flag once ShowDialog
' returns. OK stays enabled only while address and port both hold text.
Imports System.Net
Imports RALMETEC.WebServices.Abstracts

Friend Class frmProxySettings

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

    Friend Function GetProxySetting(ByVal wp As WebProxyArgument) As WebProxyArgument

        Try

            If wp.UseProxy Then
                Me.cbUseProxy.CheckState = CheckState.Checked
            Else
                Me.cbUseProxy.CheckState = CheckState.Unchecked
            End If

            Me.SettingPort.Text = wp.WebProxy.Address.Port
            Me.SettingAddress.Text = wp.WebProxy.Address.Host
            Me.SettingUsername.Text = wp.NetWorkCredential.UserName
            Me.SettingPassword.Text = wp.NetWorkCredential.Password
            Me.SettingDomain.Text = wp.NetWorkCredential.Domain

        Catch

            ' If any part of the argument is missing, such as a proxy with no address, a blank
            ' argument replaces it and the fields keep whatever text they already had.
            wp = New WebProxyArgument

        End Try

        Me.ShowDialog()


        If Me.SettingCanceled Then
            Return wp
        End If

        Try

            wp.UseProxy = cbUseProxy.Checked
            ' A port that does not convert to Integer throws here, so the result comes back with
            ' UseProxy turned off.
            wp.WebProxy = New WebProxy(SettingAddress.Text, CType(SettingPort.Text, Integer))

            Try
                Dim c As New NetworkCredential
                ' A credential is filled in only when both user name and password are given;
                ' otherwise an empty NetworkCredential is attached.
                If Not SettingPassword.Text = Nothing And Not SettingUsername.Text = Nothing Then

                    With c
                        .Domain = SettingDomain.Text
                        .UserName = SettingUsername.Text
                        .Password = SettingPassword.Text
                    End With

                End If
                wp.WebProxy.Credentials = c
                wp.NetWorkCredential = c

            Catch
            End Try

            Return wp

        Catch
            wp.UseProxy = False
            Return wp
        End Try

    End Function

	Friend SettingCanceled As Boolean

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

		' Hide rather than Close ends ShowDialog while keeping the control values readable by
		' GetProxySetting.
		Me.SettingCanceled = False
		Me.Hide()

	End Sub

	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

		Me.SettingCanceled = True
		Me.Hide()

	End Sub

	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Try
            Process.Start("http://proxyhelp.example")
        Catch
            MessageBox.Show("Problems occurred while attempting to navigate to 'http://proxyhelp.example'.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

	End Sub

	Private Sub SettingAddress_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SettingAddress.TextChanged
		ValidateProxy()
	End Sub

	Private Sub ValidateProxy()
		' For example, an address with an empty port disables OK.
		Me.btnOK.Enabled = Me.SettingAddress.Text <> "" And Me.SettingPort.Text <> ""
	End Sub

	Private Sub SettingPort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SettingPort.TextChanged
		ValidateProxy()
	End Sub

	Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyDefaultProxy.Click

        Try
            ' Copies host and port from the system default proxy; if none is set, the resulting
            ' exception shows the warning instead.
            With System.Net.WebProxy.GetDefaultProxy.Address
                Me.SettingAddress.Text = .Host
                Me.SettingPort.Text = .Port
            End With
            Me.cbUseProxy.CheckState = CheckState.Checked
        Catch
            MessageBox.Show("Could not retrieve settings from Internet Explorer. The proxy settings may be disabled or do not exist within Internet Explorer.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Me.ValidateProxy()

	End Sub
End Class
