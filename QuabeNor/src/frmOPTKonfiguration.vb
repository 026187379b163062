' Edits the program's proxy settings (server, user, password, domain) kept under the
' Software\\QuabeNor key of the LocalMachine registry hive. On load, Datenlesen fills the text
' boxes while bolAufbau is set, so the TextChanged handlers ignore that filling; after that, any
' edit turns the field red and enables the save button. Saving runs Datenschreiben, which checks
' that both password boxes match, writes the values back, copies them into the strSYSProxy*
' variables and lets the form close only on success. The password is written through strEncrypt
' and read back through strDecrypt.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Public Class frmOPTKonfiguration
    Inherits System.Windows.Forms.Form
    ' ------------------------------------------------------------------------------------------------------------
    ' Bildschirm für die Systemkonfiguration - Proxyserver

    Private intArt As Integer
    ''' <summary>
    ''' True only while Load fills the fields; the TextChanged handlers check it so that text set by
    ''' code is not taken as a user edit.
    ''' </summary>
    Private bolAufbau As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Datenlesen()

        Try
            ' The key is opened read-only because it is only read here, so reading also works
            ' without write rights on LocalMachine.
            Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\\QuabeNor", False)
            If Not regKey Is Nothing Then
                ' A missing registry value is read as an empty string, so the remaining fields
                ' are still filled.
                Try
                    txtSYSProxyServer.Text = regKey.GetValue("ProxyServer", "").ToString
                    txtSYSProxyUser.Text = regKey.GetValue("ProxyUser", "").ToString
                    txtSYSProxyPassword.Text = strDecrypt(regKey.GetValue("ProxyPassword", "").ToString)
                    ' The confirmation box gets the same text, so the match check in
                    ' Datenschreiben passes when the user leaves the password untouched.
                    txtSYSProxyPassword2.Text = txtSYSProxyPassword.Text
                    txtSYSProxyDomain.Text = regKey.GetValue("ProxyDomain", "").ToString
                Catch exx As Exception

                End Try
                regKey.Close()
            End If

        Catch argEx As ArgumentException
        Catch ex As Exception
            MsgBox(ex.GetType.ToString)
        Finally

        End Try
    End Sub
    Private Function Datenschreiben() As Boolean

        ' Stays False unless every SetValue ran, so the caller keeps the form open on a password
        ' mismatch or a registry error.
        Datenschreiben = False
        If txtSYSProxyPassword.Text <> txtSYSProxyPassword2.Text Then
            MsgBox("Die Passwörter sind nicht ident!", MsgBoxStyle.Critical)
            txtSYSProxyPassword.Focus()
        Else
            Dim regKey As RegistryKey = Nothing
            Try
                ' Opened writable; if the key does not exist yet it is created, so the first save
                ' also works where no settings were stored before.
                regKey = Registry.LocalMachine.OpenSubKey("Software\\QuabeNor", True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("Software\\QuabeNor")
                End If

                regKey.SetValue("ProxyServer", txtSYSProxyServer.Text)
                regKey.SetValue("ProxyUser", txtSYSProxyUser.Text)
                regKey.SetValue("ProxyPassword", strEncrypt(txtSYSProxyPassword.Text))
                regKey.SetValue("ProxyDomain", txtSYSProxyDomain.Text)
                strSYSProxyServer = txtSYSProxyServer.Text
                strSYSProxyUser = txtSYSProxyUser.Text
                ' The strSYSProxy* variables receive the plain entered password, while the
                ' registry gets the strEncrypt result.
                strSYSProxyPassword = txtSYSProxyPassword.Text
                strSYSProxyDomain = txtSYSProxyDomain.Text


                Datenschreiben = True


            Catch ex As Exception
                MsgBox(ex.GetType.ToString)
            Finally
                ' Closes the key whether writing succeeded or failed; regKey is still Nothing if
                ' opening threw, hence the check.
                If Not regKey Is Nothing Then regKey.Close()
            End Try
        End If



    End Function
    Private Sub frmOPTKonfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ------------------------------------------------------------------------------------------------------------
        ' Formularvorbelegung

        bolAufbau = True
        ' The flag is raised around the read so that filling the boxes neither marks them red nor
        ' enables saving.
        Call Datenlesen()
        bolAufbau = False

    End Sub
    Private Sub butSchreiben_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butSchreiben.Click
        ' ------------------------------------------------------------------------------------------------------------
        ' Systemeinstellungen abspeichern

        If Datenschreiben() Then
            ' Closes only after a successful save; otherwise the form stays open with the entered
            ' values.
            Me.Close()
        End If

    End Sub
    Private Sub butBeenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butBeenden.Click

        ' Closes without writing, so unsaved edits are discarded.
        Me.Close()

    End Sub

    Private Sub txtSYSProxyServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSYSProxyServer.TextChanged

        If bolAufbau = True Then Exit Sub

        txtSYSProxyServer.ForeColor = System.Drawing.Color.Red
        butSchreiben.Enabled = True

    End Sub

    Private Sub txtSYSProxyUser_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSYSProxyUser.TextChanged

        If bolAufbau = True Then Exit Sub

        txtSYSProxyUser.ForeColor = System.Drawing.Color.Red
        butSchreiben.Enabled = True

    End Sub

    Private Sub txtSYSProxyPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSYSProxyPassword.TextChanged, txtSYSProxyPassword2.TextChanged

        If bolAufbau = True Then Exit Sub

        ' Handles both password boxes; with Option Strict Off, ForeColor on sender is resolved at
        ' run time, so whichever box changed turns red.
        sender.ForeColor = System.Drawing.Color.Red
        butSchreiben.Enabled = True

    End Sub

    Private Sub txtSYSProxyDomain_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSYSProxyDomain.TextChanged

        If bolAufbau = True Then Exit Sub

        txtSYSProxyDomain.ForeColor = System.Drawing.Color.Red
        butSchreiben.Enabled = True

    End Sub
End Class
