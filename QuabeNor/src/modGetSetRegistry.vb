#Region " Imports "

Imports Microsoft.Win32

#End Region

''' <summary>
''' Every function here works on the same key under LocalMachine. Readers never throw: failures come
''' back as empty strings, defaults or a message text. Writers return False instead of throwing.
''' </summary>
Module modGetSetRegistry

#Region " Structure "

    ''' <summary>
    ''' The database paths as stored under the program key. strMeldung carries an error text and is
    ''' not itself a registry value.
    ''' </summary>
    Structure DBPfadeDetail

        Dim strLastDB As String
        Dim strLocalDB As String
        Dim strServerDB As String
        Dim strServerDBLast As String
        Dim strOfflineDB As String
        ''' <summary>
        ''' An empty strMeldung after RegDatenlesen means no exception occurred; it does not mean
        ''' the values were present.
        ''' </summary>
        Dim strMeldung As String

    End Structure

#End Region

#Region " Public functions "

    ''' <summary>
    ''' Reads all five path values with read-only access. Each value is checked for Nothing first,
    ''' so a missing value leaves its field at the preset instead of ending the read.
    ''' </summary>
    Public Function RegDatenlesen() As DBPfadeDetail

        ''-- Die letzte DB sowie die LokalDB und ServerDB aus der Registry lesen
        ''-- für logische Angaben die Fun RegisterRechnerschreiben verwenden
        'RegistryKey.OpenSubKey("SOFTWARE\\ProgName", Boolean)
        'Parameter: Key Namespace, Boolean für readyonly(ohne änderung)
        Dim DBPfad As DBPfadeDetail
        ' strLastDB is not preset here, so it is Nothing when the key or the value is missing. The
        ' other paths come back as empty strings.
        DBPfad.strLocalDB = ""
        DBPfad.strServerDB = ""
        DBPfad.strServerDBLast = ""
        DBPfad.strOfflineDB = ""
        DBPfad.strMeldung = ""
        Dim RegistryKey As RegistryKey

        Try
            'Zeigt auf den Key der dem Pfad am nähesten ist.
            RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor", False)

            If Not RegistryKey Is Nothing Then
                'Aktueller Key gefunden, nun Name Wert Paar auslesen.
                Try

                    If Not RegistryKey.GetValue("LastDB") Is Nothing Then
                        DBPfad.strLastDB = RegistryKey.GetValue("LastDB").ToString
                    End If
                    If Not RegistryKey.GetValue("LocalDB") Is Nothing Then
                        DBPfad.strLocalDB = RegistryKey.GetValue("LocalDB").ToString
                    End If
                    If Not RegistryKey.GetValue("ServerDB") Is Nothing Then
                        DBPfad.strServerDB = RegistryKey.GetValue("ServerDB").ToString
                    End If
                    If Not RegistryKey.GetValue("ServerDBLast") Is Nothing Then
                        DBPfad.strServerDBLast = RegistryKey.GetValue("ServerDBLast").ToString
                    End If
                    If Not RegistryKey.GetValue("OfflineDB") Is Nothing Then
                        DBPfad.strOfflineDB = RegistryKey.GetValue("OfflineDB").ToString
                    End If

                Catch exc As Exception
                    ' Fields read before the failure keep their values. The caller sees the
                    ' exception type and message in strMeldung.
                    DBPfad.strMeldung = exc.GetType.ToString + " " + exc.Message
                End Try
                'RegistryKey close
                RegistryKey.Close()
            End If

        Catch exc As Exception
            DBPfad.strMeldung = exc.GetType.ToString + " " + exc.Message
        Finally
            'Nichts
        End Try

        Return DBPfad
    End Function

    ''' <summary>
    ''' Returns LastDB, or "" when the key or the value is missing or unreadable.
    ''' </summary>
    Public Function RegDatenlesenLetzte() As String

        ''-- nur die letzte DB angabe aus der Regietry lesen
        ''-- für logische Angaben die Fun RegisterRechnerschreiben verwenden
        'RegistryKey.OpenSubKey("SOFTWARE\\ProgName", Boolean)
        'Parameter: Key Namespace, Boolean für readyonly(ohne änderung)

        Dim strLast As String = ""
        Dim RegistryKey As Microsoft.Win32.RegistryKey


        Try
            'Zeigt auf den Key der dem Pfad am nähesten ist.
            RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor", False)

            If Not RegistryKey Is Nothing Then
                'Aktueller Key gefunden, nun Name Wert Paar auslesen.
                Try
                    ' A missing value gives Nothing, and ToString then throws. The catch turns
                    ' that into "".
                    strLast = RegistryKey.GetValue("LastDB").ToString
                Catch exc As Exception
                    strLast = ""
                End Try
                'RegistryKey close
                RegistryKey.Close()
            End If

        Catch exc As Exception
            strLast = ""
        Finally
            'Nichts
        End Try

        Return strLast
    End Function

    ''' <summary>
    ''' Same pattern as RegDatenlesenLetzte, for the value LastLizenz.
    ''' </summary>
    Public Function RegDatenlesenLetzteLizenz() As String

        ''-- nur die letzte Lizenz angabe aus der Regietry lesen
        ''-- für logische Angaben die Fun RegisterRechnerschreiben verwenden
        'RegistryKey.OpenSubKey("SOFTWARE\\ProgName", Boolean)
        'Parameter: Key Namespace, Boolean für readyonly(ohne änderung)

        Dim strLast As String = ""
        Dim RegistryKey As Microsoft.Win32.RegistryKey


        Try
            'Zeigt auf den Key der dem Pfad am nähesten ist.
            RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor", False)

            If Not RegistryKey Is Nothing Then
                'Aktueller Key gefunden, nun Name Wert Paar auslesen.
                Try
                    strLast = RegistryKey.GetValue("LastLizenz").ToString
                Catch exc As Exception
                    strLast = ""
                End Try
                'RegistryKey close
                RegistryKey.Close()
            End If

        Catch exc As Exception
            strLast = ""
        Finally
            'Nichts
        End Try

        Return strLast
    End Function

    ''' <summary>
    ''' Fills the shared proxy fields from the program key. The password value is passed through
    ''' strDecrypt before it is stored.
    ''' </summary>
    Public Sub GetProxydaten()

        Dim RegistryKey As Microsoft.Win32.RegistryKey

        Try
            RegistryKey = Registry.LocalMachine.OpenSubKey("Software\\QuabeNor", False)

            If Not RegistryKey Is Nothing Then
                Try

                    ' The fields are cleared first, so no value from an earlier call is kept. A
                    ' missing value is read as "", so the fields after it are still filled.
                    strSYSProxyServer = ""
                    strSYSProxyUser = ""
                    strSYSProxyPassword = ""
                    strSYSProxyDomain = ""

                    strSYSProxyServer = RegistryKey.GetValue("ProxyServer", "").ToString
                    strSYSProxyUser = RegistryKey.GetValue("ProxyUser", "").ToString
                    strSYSProxyPassword = strDecrypt(RegistryKey.GetValue("ProxyPassword", "").ToString)
                    strSYSProxyDomain = RegistryKey.GetValue("ProxyDomain", "").ToString

                Catch exc As Exception

                End Try
                RegistryKey.Close()
            End If
        Catch exc As System.ArgumentException
        Catch exc As Exception
            ' An ArgumentException is swallowed with no message. Any other exception shows only
            ' its type name to the user.
            MsgBox(exc.GetType.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Returns the Start value, or "" when the key or the value is missing or unreadable.
    ''' </summary>
    Public Function RegDatenlesenStart() As String

        ''-- nur die Start angabe aus der Registry lesen
        ''-- für logische Angaben die Fun RegisterRechnerschreiben verwenden
        'RegistryKey.OpenSubKey("SOFTWARE\\ProgName", Boolean)
        'Parameter: Key Namespace, Boolean für readyonly(ohne änderung)

        Dim strStart As String = ""
        Dim RegistryKey As Microsoft.Win32.RegistryKey


        Try
            'Zeigt auf den Key der dem Pfad am nähesten ist.
            RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor", False)

            If Not RegistryKey Is Nothing Then
                'Aktueller Key gefunden, nun Name Wert Paar auslesen.
                Try
                    strStart = RegistryKey.GetValue("Start").ToString
                Catch exc As Exception
                    strStart = ""
                End Try
                'RegistryKey close
                RegistryKey.Close()
            End If

        Catch exc As Exception
            strStart = ""
        Finally
            'Nichts
        End Try

        Return strStart
    End Function

    ''' <summary>
    ''' Reads the update reminder choice as stored text, "Ja" or "Nein".
    ''' </summary>
    Public Function RegDatenlesenUpdateRemember() As String

        ''-- nur die UpdateRemember angabe aus der Registry lesen
        ''-- für logische Angaben die Fun RegisterRechnerschreiben verwenden
        'RegistryKey.OpenSubKey("SOFTWARE\\ProgName", Boolean)
        'Parameter: Key Namespace, Boolean für readyonly(ohne änderung)

        Dim strR As String = ""
        Dim RegistryKey As Microsoft.Win32.RegistryKey


        Try
            'Zeigt auf den Key der dem Pfad am nähesten ist.
            RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor", False)

            If Not RegistryKey Is Nothing Then
                'Aktueller Key gefunden, nun Name Wert Paar auslesen.
                Try
                    ' An empty or missing value counts as "Ja". If the key itself is missing,
                    ' though, "" is returned.
                    strR = RegistryKey.GetValue("UpdateRemember").ToString
                    If strR = "" Then strR = "Ja"
                Catch exc As Exception
                    strR = "Ja"
                End Try
                'RegistryKey close
                RegistryKey.Close()
            End If

        Catch exc As Exception
            strR = "Ja"
        Finally
            'Nichts
        End Try

        Return strR
    End Function

    ''' <summary>
    ''' Returns True only when the value was written. Writing under LocalMachine usually needs
    ''' administrator rights, and a denied write returns False.
    ''' </summary>
    Public Function RegDatenschreibenStart(strStart As String) As Boolean

        Dim bolReturn As Boolean = False
        Dim RegistryKey As Microsoft.Win32.RegistryKey

        Try
            'Zeigt auf den Key der dem Pfad am nähesten ist.
            RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor", True)

            'Wird nur ausgeführt, wenn der Key nicht existiert, denn sonst würde er die alten Einstellungen löschen.
            If RegistryKey Is Nothing Then
                'Key existiert nicht, erzeuge Key
                RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\QuabeNor")
            End If

            ' SetValue with a String stores a string value, so RegDatenlesenStart reads back
            ' exactly this text.
            RegistryKey.SetValue("Start", strStart)
            RegistryKey.Close()

            bolReturn = True

        Catch exc As Exception
            bolReturn = False
        Finally
            'Nichts
        End Try

        Return bolReturn
    End Function

    ''' <summary>
    ''' Stores the reminder choice as the text "Ja" or "Nein", which RegDatenlesenUpdateRemember
    ''' returns unchanged.
    ''' </summary>
    Public Function RegDatenschreibenUpdateRemember(bolUpdateRemember As Boolean) As Boolean

        Dim bolReturn As Boolean = False
        Dim RegistryKey As Microsoft.Win32.RegistryKey

        Try
            'Zeigt auf den Key der dem Pfad am nähesten ist.
            RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor", True)

            'Wird nur ausgeführt, wenn der Key nicht existiert, denn sonst würde er die alten Einstellungen löschen.
            If RegistryKey Is Nothing Then
                'Key existiert nicht, erzeuge Key
                RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\QuabeNor")
            End If

            If bolUpdateRemember Then
                RegistryKey.SetValue("UpdateRemember", "Ja")
            Else
                RegistryKey.SetValue("UpdateRemember", "Nein")
            End If

            RegistryKey.Close()

            bolReturn = True

        Catch exc As Exception
            bolReturn = False
        Finally
            'Nichts
        End Try

        Return bolReturn
    End Function

    ''' <summary>
    ''' Writes only LastDB and leaves the other paths unchanged.
    ''' </summary>
    Public Function RegDatenschreibenLast(strLastDB As String) As Boolean

        ''-- die Letzte DB in die Registry schreiben
        ''-- für logische Angaben die Fun RegisterRechnerschreiben verwenden
        'RegistryKey.OpenSubKey("SOFTWARE\\ProgName", Boolean)
        'Parameter: Key Namespace, Boolean für readyonly(ohne änderung)

        Dim bolReturn As Boolean = False
        Dim RegistryKey As Microsoft.Win32.RegistryKey

        Try
            'Zeigt auf den Key der dem Pfad am nähesten ist.
            RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor", True)

            'Wird nur ausgeführt, wenn der Key nicht existiert, denn sonst würde er die alten Einstellungen löschen.
            If RegistryKey Is Nothing Then
                'Key existiert nicht, erzeuge Key
                RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\QuabeNor")
            End If

            RegistryKey.SetValue("LastDB", strLastDB)
            RegistryKey.Close()

            bolReturn = True

        Catch exc As Exception
            bolReturn = False
        Finally
            'Nichts
        End Try

        Return bolReturn
    End Function

    ''' <summary>
    ''' Writes all five paths, overwriting existing values. strMeldung is only assigned on failure,
    ''' so the caller should reset it before the call.
    ''' </summary>
    Public Function RegDatenschreiben(strLastDB As String, strLocalDB As String, strServerDB As String, strServerDBLast As String, strOfflineDB As String, ByRef strMeldung As String) As Boolean

        ''-- die Pfade für Client und Server in die Registry schreiben
        ''-- für logische Angaben die Fun RegisterRechnerschreiben verwenden
        'RegistryKey.OpenSubKey("SOFTWARE\\ProgName", Boolean)
        'Parameter: Key Namespace, Boolean für readyonly(ohne änderung)

        Dim bolReturn As Boolean = False
        Dim RegistryKey As Microsoft.Win32.RegistryKey

        Try
            'Zeigt auf den Key der dem Pfad am nähesten ist.
            RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor", True)

            'Wird nur ausgeführt, wenn der Key nicht existiert, denn sonst würde er die alten Einstellungen löschen.
            If RegistryKey Is Nothing Then
                'Key existiert nicht, erzeuge Key
                RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\QuabeNor")
            End If

            RegistryKey.SetValue("LastDB", strLastDB)
            RegistryKey.SetValue("LocalDB", strLocalDB)
            RegistryKey.SetValue("ServerDB", strServerDB)
            RegistryKey.SetValue("ServerDBLast", strServerDBLast)
            RegistryKey.SetValue("OfflineDB", strOfflineDB)
            RegistryKey.Close()

            bolReturn = True

        Catch exc As Exception
            strMeldung = exc.GetType.ToString + " " + exc.Message
        Finally
            'Nichts
        End Try

        Return bolReturn
    End Function

    ''' <summary>
    ''' Writes LastDB plus either the local path or the three server-side paths, depending on
    ''' bolLocal. The values of the other branch are left as they are.
    ''' </summary>
    Public Function RegDatenschreibenSmall(bolLocal As Boolean, strLastDB As String, strLocalDB As String, strServerDB As String, strServerDBLast As String, strOfflineDB As String, ByRef strMeldung As String) As Boolean

        ''-- die Pfade für Client und Server in die Registry schreiben
        ''-- für logische Angaben die Fun RegisterRechnerschreiben verwenden
        'RegistryKey.OpenSubKey("SOFTWARE\\ProgName", Boolean)
        'Parameter: Key Namespace, Boolean für readyonly(ohne änderung)

        Dim bolReturn As Boolean = False
        Dim RegistryKey As Microsoft.Win32.RegistryKey

        Try
            'Zeigt auf den Key der dem Pfad am nähesten ist.
            RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor", True)

            'Wird nur ausgeführt, wenn der Key nicht existiert, denn sonst würde er die alten Einstellungen löschen.
            If RegistryKey Is Nothing Then
                'Key existiert nicht, erzeuge Key
                RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\QuabeNor")
            End If

            RegistryKey.SetValue("LastDB", strLastDB)

            If bolLocal Then
                RegistryKey.SetValue("LocalDB", strLocalDB)
            Else
                RegistryKey.SetValue("ServerDB", strServerDB)
                RegistryKey.SetValue("ServerDBLast", strServerDBLast)
                RegistryKey.SetValue("OfflineDB", strOfflineDB)
            End If

            ' Any value that has never been written is created as "". After this, a later
            ' RegDatenlesen finds all five values, and the ones not written here come back as
            ' empty strings.
            If RegistryKey.GetValue("LastDB") Is Nothing Then
                RegistryKey.SetValue("LastDB", "")
            End If
            If RegistryKey.GetValue("LocalDB") Is Nothing Then
                RegistryKey.SetValue("LocalDB", "")
            End If
            If RegistryKey.GetValue("ServerDB") Is Nothing Then
                RegistryKey.SetValue("ServerDB", "")
            End If
            If RegistryKey.GetValue("ServerDBLast") Is Nothing Then
                RegistryKey.SetValue("ServerDBLast", "")
            End If
            If RegistryKey.GetValue("OfflineDB") Is Nothing Then
                RegistryKey.SetValue("OfflineDB", "")
            End If

            RegistryKey.Close()

            bolReturn = True

        Catch exc As Exception
            strMeldung = exc.GetType.ToString + " " + exc.Message
        Finally
            'Nichts
        End Try

        Return bolReturn
    End Function

#End Region

End Module
