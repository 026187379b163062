Imports Microsoft.Win32

' The proxy dialog frmOPTKonfiguration (here from frmDBEingabe's proxy button).
Public Class ProxyTests

    <Fact>
    Public Sub Proxy_GespeichertVerschluesseltUndWiederGelesen()
        ' A stored local path: the button shows with the licence panel.
        Dim strPfad As String = KopieDaten()
        RegistryLeeren()
        RegDatenschreiben(strPfad, strPfad, "", "", "", "")
        Dim bolNachFehlerGespeichert As Boolean
        Dim strGelesen As String = Nothing
        Dim aktEingabe As Action(Of frmOPTKonfiguration) =
            Sub(f)
                ' The passwords first differ, so the save is refused with a message.
                f.txtSYSProxyServer.Text = "http://127.0.0.1:3128"
                f.txtSYSProxyUser.Text = "proxyuser"
                f.txtSYSProxyPassword.Text = "geheim"
                f.txtSYSProxyPassword2.Text = "geheim2"
                f.txtSYSProxyDomain.Text = "DOM"
                f.butSchreiben.PerformClick()
                ' The registry was cleared before, so a ProxyServer value here could only come
                ' from the refused save.
                bolNachFehlerGespeichert = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor").GetValue("ProxyServer") IsNot Nothing
                f.txtSYSProxyPassword2.Text = "geheim"
                f.butSchreiben.PerformClick()
            End Sub
        Dim aktLesen As Action(Of frmOPTKonfiguration) =
            Sub(f)
                strGelesen = String.Join("|", f.txtSYSProxyServer.Text, f.txtSYSProxyUser.Text, f.txtSYSProxyPassword.Text, f.txtSYSProxyPassword2.Text, f.txtSYSProxyDomain.Text)
                f.butBeenden.PerformClick()
            End Sub
        ' The answers in order: the input form, OK for the mismatch message, and the form opened
        ' again for reading.
        Using aktForm = DatenpfadTests.OeffneDBEingabe(), aktDialoge As New Dialoge(Spaeter(aktEingabe), DialogResult.OK, Spaeter(aktLesen))
            aktForm.butProxy.PerformClick()
            Assert.Equal("Die Passwörter sind nicht ident!", aktDialoge.Meldungen(1))
            Assert.False(bolNachFehlerGespeichert)
            ' Opening the dialog again loads the stored values, with both password boxes showing
            ' the decrypted password.
            aktForm.butProxy.PerformClick()
        End Using
        Assert.Equal("http://127.0.0.1:3128|proxyuser|geheim|geheim|DOM", strGelesen)

        ' The password is kept encrypted; the web service client gets it back plain.
        Dim strGespeichert As String = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor").GetValue("ProxyPassword")
        ' The stored password differs from the plain text and ends with two bars.
        Assert.EndsWith("||", strGespeichert)
        Assert.DoesNotContain("geheim", strGespeichert)
        ' GetProxydaten reads the registry and decrypts the password into the shared proxy fields.
        GetProxydaten()
        Assert.Equal("geheim", strSYSProxyPassword)
        Assert.Equal("DOM", strSYSProxyDomain)
    End Sub

End Class
