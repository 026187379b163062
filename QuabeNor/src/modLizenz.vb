Option Compare Text

''' <summary>
''' Handles three dash-separated keys: a license key, a registration key and an unlock key. Each key
''' is six five-digit decimal groups written as letters. Decoding maps the letters back to digits,
''' checks the shape, reads the groups in a fixed position order and subtracts multiples of a random
''' offset that the key carries in one of its groups. MakeRegistrierkey builds a registration key
''' from a license key, and MakeFreischaltkey builds an unlock key from a registration key.
''' GetLizenzGesamtDetail cross-checks all three keys against the customer name and place.
''' </summary>
Module modLizenz

    ''' <summary>
    ''' Decoded license key. Each str field keeps the raw group text. The matching int field holds
    ''' the group's value, and for every group except the random offset that value has the offset
    ''' multiple already subtracted.
    ''' </summary>
    Structure LizenzkeyDetail
        Public Lizenzkey As String

        ''' <summary>
        ''' The offset group is read as is. The other five int fields are derived from it, so it
        ''' must be parsed before they mean anything.
        ''' </summary>
        Public strRNDNummer As String
        Public intRNDNummer As Long

        Public strKunde As String
        Public intKunde As Long

        Public strOrt As String
        Public intOrt As Long

        Public strLizenzart As String
        Public intLizenzart As Long

        Public strIDProduktgruppe As String
        Public intIDProduktgruppe As Long

        Public strLizenznummer As String
        Public intLizenznummer As Long
    End Structure

    ''' <summary>
    ''' Decoded registration key. The int fields hold values with the multiples of intRNDNummer2
    ''' removed, in the same way as LizenzkeyDetail.
    ''' </summary>
    Structure RegistrierkeyDetail
        Public Registrierkey As String

        Public strRNDNummer2 As String
        Public intRNDNummer2 As Long

        Public strKunde As String
        Public intKunde As Long

        Public strOrt As String
        Public intOrt As Long

        Public strLizenznummer As String
        Public intLizenznummer As Long

        Public strHDNr1 As String
        Public intHDNr1 As Long

        Public strHDNr2 As String
        Public intHDNr2 As Long

        ''' <summary>
        ''' The four-digit tails of HDNr1 and HDNr2 joined together, giving the eight digits that
        ''' MakeRegistrierkey took from the volume serial.
        ''' </summary>
        Public strHDNrGesamt As String
        Public intHDNrGesamt As Long
    End Structure

    ''' <summary>
    ''' Decoded unlock key. datGueltigBis is rebuilt from the month-and-year group, and bolGueltig
    ''' comes from the Gueltig group.
    ''' </summary>
    Structure FreischaltkeyDetail
        Public Freischaltkey As String

        Public strRNDNummer3 As String
        Public intRNDNummer3 As Long

        Public strKunde As String
        Public intKunde As Long

        Public strOrt As String
        Public intOrt As Long

        Public strLizenznummer As String
        Public intLizenznummer As Long

        Public strGueltigBis As String
        Public intGueltigBis As Long
        ''' <summary>
        ''' Always the first day of the encoded month, because only month and two-digit year are
        ''' stored.
        ''' </summary>
        Public datGueltigBis As Date

        Public strGueltig As String
        Public intGueltig As Long
        Public bolGueltig As Boolean
    End Structure

    ''' <summary>
    ''' Combined result of GetLizenzGesamtDetail. An empty strMeldung means every check passed;
    ''' otherwise it holds the messages and most fields stay at their zero or empty defaults.
    ''' </summary>
    Structure LizenzDetail
        Public Lizenzkey As String
        Public Registrierkey As String
        Public Freischaltkey As String

        Public intRNDNummer As Long
        Public intRNDNummer2 As Long
        Public intRNDNummer3 As Long

        Public intKunde As Long
        Public intOrt As Long
        Public intLizenzart As Long
        Public intIDProduktgruppe As Long
        Public intLizenznummer As Long
        Public intHDNr1 As Long
        Public intHDNr2 As Long
        Public intHDNrGesamt As Long
        Public datGueltigBis As Date
        Public bolGueltig As Boolean
        ''' <summary>
        ''' Newline-separated error text, or empty on success.
        ''' </summary>
        Public strMeldung As String
    End Structure

    ''' <summary>
    ''' Result of the Make functions: strKey is set only when strMeldung is empty.
    ''' </summary>
    Structure MakeKeyDetail
        Public strKey As String
        Public strMeldung As String
    End Structure

    ''' <summary>
    ''' Returns a per-key random offset in the range 10000 to 19949, because the upper bound of Next
    ''' is exclusive. Since the value is at least 10000, every group built from it as offset plus a
    ''' non-negative value has at least five digits. A new Random is created on each call, seeded
    ''' from the clock.
    ''' </summary>
    Public Function GetRNDNummer() As Long
        Dim lngRNDNummer As Long
        Dim Zufall1 As Random
        Dim strRNDNummerAktuell As String
        Dim intZufall As Long

        lngRNDNummer = 0
        Zufall1 = New Random()
        strRNDNummerAktuell = ""

        intZufall = Zufall1.Next(10000, 19950)
        lngRNDNummer = intZufall
        strRNDNummerAktuell = "Start"

        GetRNDNummer = lngRNDNummer

    End Function

    ''' <summary>
    ''' Reduces a name or place to a number: it upper-cases the text, then adds up the UTF-16 code
    ''' of each character. For example "Abc" becomes "ABC" = 65+66+67 = 198. An empty string gives
    ''' 0. Different texts with the same sum, such as anagrams, give the same number.
    ''' </summary>
    Public Function GetStringInt(ByVal strAktuell As String) As Long
        Dim lngSumme As Long
        Dim c As Char

        lngSumme = 0

        ' Upper-casing first makes the sum ignore case, so the name typed at registration and the
        ' name typed at validation only need to match letter for letter.
        strAktuell = UCase(strAktuell)

        For Each c In strAktuell
            lngSumme += AscW(c.ToString)
        Next c

        GetStringInt = lngSumme

    End Function

    ''' <summary>
    ''' Shape check only: the key must split on "-" into exactly six groups, each five characters
    ''' long. It does not look at which characters are used. An empty key splits into one empty
    ''' group and fails.
    ''' </summary>
    Public Function CheckKey(ByVal strKey As String) As Boolean
        Dim strArray() As String
        Dim str As String
        Dim intZaehler As Long
        Dim bolErgebnis As Boolean

        ' Split with no limit keeps empty groups, so a doubled or trailing dash adds a group of
        ' length 0, which fails the length test.
        strArray = Split(strKey, "-", , CompareMethod.Text)
        intZaehler = 0
        bolErgebnis = True

        For Each str In strArray
            intZaehler += 1
            If str.Length <> 5 Then
                bolErgebnis = False
            End If
        Next str

        ' The group count is checked after the loop, so a key with seven valid groups still fails
        ' here.
        If intZaehler <> 6 Then
            bolErgebnis = False
        End If

        CheckKey = bolErgebnis

    End Function

    ''' <summary>
    ''' Maps each digit 0 to 9 onto a fixed letter, for example "0" to "H" and "9" to "L". A
    ''' character outside 0 to 9 matches no Case, adds "", and is silently dropped, so the result
    ''' can be shorter than the input.
    ''' </summary>
    Public Function GetStringEncrypt(ByVal strAktuell As String) As String
        Dim strErgebnis, strAktuell2 As String
        Dim c As String
        Dim c2 As Char

        strErgebnis = ""

        strAktuell = UCase(strAktuell)

        For Each c2 In strAktuell
            strAktuell2 = ""
            c = c2.ToString
            Select Case c
                Case "0"
                    strAktuell2 = "H"
                Case "1"
                    strAktuell2 = "X"
                Case "2"
                    strAktuell2 = "R"
                Case "3"
                    strAktuell2 = "F"
                Case "4"
                    strAktuell2 = "A"
                Case "5"
                    strAktuell2 = "S"
                Case "6"
                    strAktuell2 = "U"
                Case "7"
                    strAktuell2 = "K"
                Case "8"
                    strAktuell2 = "C"
                Case "9"
                    strAktuell2 = "L"
            End Select
            strErgebnis = strErgebnis & strAktuell2
        Next c2

        GetStringEncrypt = strErgebnis

    End Function

    ''' <summary>
    ''' Inverse of GetStringEncrypt. Each letter from that table becomes its digit again, so "HXR"
    ''' becomes "012".
    ''' </summary>
    Public Function GetStringDecrypt(ByVal strAktuell As String) As String
        Dim strErgebnis, strAktuell2 As String
        Dim c As String
        Dim c2 As Char

        strErgebnis = ""

        strAktuell = UCase(strAktuell)

        For Each c2 In strAktuell
            strAktuell2 = ""
            c = c2.ToString
            Select Case c
                Case "H"
                    strAktuell2 = "0"
                Case "X"
                    strAktuell2 = "1"
                Case "R"
                    strAktuell2 = "2"
                Case "F"
                    strAktuell2 = "3"
                Case "A"
                    strAktuell2 = "4"
                Case "S"
                    strAktuell2 = "5"
                Case "U"
                    strAktuell2 = "6"
                Case "K"
                    strAktuell2 = "7"
                Case "C"
                    strAktuell2 = "8"
                Case "L"
                    strAktuell2 = "9"
                ' Any other character becomes a space. Callers test for a space with InStr to
                ' reject keys containing letters that are not in the table.
                Case Else
                    strAktuell2 = " "
            End Select
            strErgebnis = strErgebnis & strAktuell2
        Next c2

        GetStringDecrypt = strErgebnis

    End Function

    ''' <summary>
    ''' Digit-to-letter table, built in the same way as GetStringEncrypt but with different letters.
    ''' </summary>
    Public Function GetStringEncrypt2(ByVal strAktuell As String) As String
        Dim strErgebnis, strAktuell2 As String
        Dim c As String
        Dim c2 As Char

        strErgebnis = ""

        strAktuell = UCase(strAktuell)

        For Each c2 In strAktuell
            strAktuell2 = ""
            c = c2.ToString
            Select Case c
                Case "0"
                    strAktuell2 = "T"
                Case "1"
                    strAktuell2 = "E"
                Case "2"
                    strAktuell2 = "U"
                Case "3"
                    strAktuell2 = "R"
                Case "4"
                    strAktuell2 = "Y"
                Case "5"
                    strAktuell2 = "P"
                Case "6"
                    strAktuell2 = "V"
                Case "7"
                    strAktuell2 = "S"
                Case "8"
                    strAktuell2 = "X"
                Case "9"
                    strAktuell2 = "L"
            End Select
            strErgebnis = strErgebnis & strAktuell2
        Next c2

        GetStringEncrypt2 = strErgebnis

    End Function

    ''' <summary>
    ''' Inverse of GetStringEncrypt2. An unknown character becomes a space, as in GetStringDecrypt.
    ''' </summary>
    Public Function GetStringDecrypt2(ByVal strAktuell As String) As String
        Dim strErgebnis, strAktuell2 As String
        Dim c As String
        Dim c2 As Char

        strErgebnis = ""

        strAktuell = UCase(strAktuell)

        For Each c2 In strAktuell
            strAktuell2 = ""
            c = c2.ToString
            Select Case c
                Case "T"
                    strAktuell2 = "0"
                Case "E"
                    strAktuell2 = "1"
                Case "U"
                    strAktuell2 = "2"
                Case "R"
                    strAktuell2 = "3"
                Case "Y"
                    strAktuell2 = "4"
                Case "P"
                    strAktuell2 = "5"
                Case "V"
                    strAktuell2 = "6"
                Case "S"
                    strAktuell2 = "7"
                Case "X"
                    strAktuell2 = "8"
                Case "L"
                    strAktuell2 = "9"
                Case Else
                    strAktuell2 = " "
            End Select
            strErgebnis = strErgebnis & strAktuell2
        Next c2

        GetStringDecrypt2 = strErgebnis

    End Function

    ''' <summary>
    ''' A third digit-to-letter table, built in the same way as GetStringEncrypt.
    ''' </summary>
    Public Function GetStringEncrypt3(ByVal strAktuell As String) As String
        Dim strErgebnis, strAktuell2 As String
        Dim c As String
        Dim c2 As Char

        strErgebnis = ""

        strAktuell = UCase(strAktuell)

        For Each c2 In strAktuell
            strAktuell2 = ""
            c = c2.ToString
            Select Case c
                Case "0"
                    strAktuell2 = "P"
                Case "1"
                    strAktuell2 = "N"
                Case "2"
                    strAktuell2 = "H"
                Case "3"
                    strAktuell2 = "X"
                Case "4"
                    strAktuell2 = "L"
                Case "5"
                    strAktuell2 = "Z"
                Case "6"
                    strAktuell2 = "T"
                Case "7"
                    strAktuell2 = "A"
                Case "8"
                    strAktuell2 = "E"
                Case "9"
                    strAktuell2 = "S"
            End Select
            strErgebnis = strErgebnis & strAktuell2
        Next c2

        GetStringEncrypt3 = strErgebnis

    End Function

    ''' <summary>
    ''' Inverse of GetStringEncrypt3, with the same space rule for unknown characters.
    ''' </summary>
    Public Function GetStringDecrypt3(ByVal strAktuell As String) As String
        Dim strErgebnis, strAktuell2 As String
        Dim c As String
        Dim c2 As Char

        strErgebnis = ""

        strAktuell = UCase(strAktuell)

        For Each c2 In strAktuell
            strAktuell2 = ""
            c = c2.ToString
            Select Case c
                Case "P"
                    strAktuell2 = "0"
                Case "N"
                    strAktuell2 = "1"
                Case "H"
                    strAktuell2 = "2"
                Case "X"
                    strAktuell2 = "3"
                Case "L"
                    strAktuell2 = "4"
                Case "Z"
                    strAktuell2 = "5"
                Case "T"
                    strAktuell2 = "6"
                Case "A"
                    strAktuell2 = "7"
                Case "E"
                    strAktuell2 = "8"
                Case "S"
                    strAktuell2 = "9"
                Case Else
                    strAktuell2 = " "
            End Select
            strErgebnis = strErgebnis & strAktuell2
        Next c2

        GetStringDecrypt3 = strErgebnis

    End Function

    ''' <summary>
    ''' Encodes a dash-separated key group by group through GetStringEncrypt and keeps the dashes.
    ''' "123-45" becomes the encoded "123", a dash, then the encoded "45".
    ''' </summary>
    Public Function GetKeyEncrypted(ByVal strKey As String) As String
        Dim strErgebnis As String
        Dim strArray() As String
        Dim str As String

        strArray = Split(strKey, "-", , CompareMethod.Text)
        strErgebnis = ""

        For Each str In strArray
            ' The first group is added without a leading dash. If an earlier group encoded to ""
            ' the result is still empty, so the next group is also added without a dash and the
            ' group count shrinks.
            If strErgebnis <> "" Then
                strErgebnis = strErgebnis & "-" & GetStringEncrypt(str)
            Else
                strErgebnis = GetStringEncrypt(str)
            End If
        Next str

        GetKeyEncrypted = strErgebnis

    End Function

    ''' <summary>
    ''' Decodes group by group through GetStringDecrypt. Splitting first keeps the dashes away from
    ''' the table, so they are not turned into spaces.
    ''' </summary>
    Public Function GetKeyDecrypted(ByVal strKey As String) As String
        Dim strErgebnis As String
        Dim strArray() As String
        Dim str As String

        strArray = Split(strKey, "-", , CompareMethod.Text)
        strErgebnis = ""

        For Each str In strArray
            If strErgebnis <> "" Then
                strErgebnis = strErgebnis & "-" & GetStringDecrypt(str)
            Else
                strErgebnis = GetStringDecrypt(str)
            End If
        Next str

        GetKeyDecrypted = strErgebnis

    End Function

    ''' <summary>
    ''' Encodes group by group through GetStringEncrypt, the same steps as GetKeyEncrypted.
    ''' MakeRegistrierkey uses it for the registration key, and GetKeyDecrypted2 reverses it.
    ''' </summary>
    Public Function GetKeyEncrypted2(ByVal strKey As String) As String
        Dim strErgebnis As String
        Dim strArray() As String
        Dim str As String

        strArray = Split(strKey, "-", , CompareMethod.Text)
        strErgebnis = ""

        For Each str In strArray
            If strErgebnis <> "" Then
                strErgebnis = strErgebnis & "-" & GetStringEncrypt(str)
            Else
                strErgebnis = GetStringEncrypt(str)
            End If
        Next str

        GetKeyEncrypted2 = strErgebnis

    End Function

    ''' <summary>
    ''' Decodes group by group through GetStringDecrypt. Used for registration keys by
    ''' MakeFreischaltkey and GetLizenzGesamtDetail.
    ''' </summary>
    Public Function GetKeyDecrypted2(ByVal strKey As String) As String
        Dim strErgebnis As String
        Dim strArray() As String
        Dim str As String

        strArray = Split(strKey, "-", , CompareMethod.Text)
        strErgebnis = ""

        For Each str In strArray
            If strErgebnis <> "" Then
                strErgebnis = strErgebnis & "-" & GetStringDecrypt(str)
            Else
                strErgebnis = GetStringDecrypt(str)
            End If
        Next str

        GetKeyDecrypted2 = strErgebnis

    End Function

    ''' <summary>
    ''' Encodes group by group through GetStringEncrypt. MakeFreischaltkey uses it for the unlock
    ''' key.
    ''' </summary>
    Public Function GetKeyEncrypted3(ByVal strKey As String) As String
        Dim strErgebnis As String
        Dim strArray() As String
        Dim str As String

        strArray = Split(strKey, "-", , CompareMethod.Text)
        strErgebnis = ""

        For Each str In strArray
            If strErgebnis <> "" Then
                strErgebnis = strErgebnis & "-" & GetStringEncrypt(str)
            Else
                strErgebnis = GetStringEncrypt(str)
            End If
        Next str

        GetKeyEncrypted3 = strErgebnis

    End Function

    ''' <summary>
    ''' Decodes group by group through GetStringDecrypt. GetLizenzGesamtDetail uses it for unlock
    ''' keys.
    ''' </summary>
    Public Function GetKeyDecrypted3(ByVal strKey As String) As String
        Dim strErgebnis As String
        Dim strArray() As String
        Dim str As String

        strArray = Split(strKey, "-", , CompareMethod.Text)
        strErgebnis = ""

        For Each str In strArray
            If strErgebnis <> "" Then
                strErgebnis = strErgebnis & "-" & GetStringDecrypt(str)
            Else
                strErgebnis = GetStringDecrypt(str)
            End If
        Next str

        GetKeyDecrypted3 = strErgebnis

    End Function

    ''' <summary>
    ''' Parses a license key that is already decoded to digits. Group order is Kunde, Ort, offset,
    ''' Lizenznummer, Lizenzart, IDProduktgruppe. Callers run CheckKey and the space test first,
    ''' because a group that is not numeric makes CLng throw here.
    ''' </summary>
    Public Function GetLizenzkeyDetail(ByVal strLizenzkey As String) As LizenzkeyDetail
        Dim L As LizenzkeyDetail
        Dim intZaehler As Int16
        Dim strArray() As String
        Dim str As String

        L.Lizenzkey = ""
        L.strRNDNummer = ""
        L.intRNDNummer = 0
        L.strKunde = ""
        L.intKunde = 0
        L.strOrt = ""
        L.intOrt = 0
        L.strLizenzart = ""
        L.intLizenzart = 0
        L.strIDProduktgruppe = ""
        L.intIDProduktgruppe = 0
        L.strLizenznummer = ""
        L.intLizenznummer = 0

        ' An empty key skips parsing and returns the all-empty structure set up above.
        If strLizenzkey <> "" Then
            L.Lizenzkey = strLizenzkey
            intZaehler = 0
            strArray = Split(strLizenzkey, "-", , CompareMethod.Text)
            For Each str In strArray
                Select Case intZaehler
                    Case 0
                        L.strKunde = str
                        ' CLng throws on text such as "12a45", and that exception goes up to the
                        ' caller.
                        L.intKunde = CLng(str)
                    Case 1
                        L.strOrt = str
                        L.intOrt = CLng(str)
                    Case 2
                        L.strRNDNummer = str
                        L.intRNDNummer = CLng(str)
                    Case 3
                        L.strLizenznummer = str
                        L.intLizenznummer = CLng(str)
                    Case 4
                        L.strLizenzart = str
                        L.intLizenzart = CLng(str)
                    Case 5
                        L.strIDProduktgruppe = str
                        L.intIDProduktgruppe = CLng(str)
                End Select

                intZaehler += 1

            Next str

            ' Anything other than six groups clears every field again. An empty Lizenzkey is the
            ' sign that parsing failed.
            If intZaehler <> 6 Then
                L.Lizenzkey = ""
                L.strRNDNummer = ""
                L.intRNDNummer = 0
                L.strKunde = ""
                L.intKunde = 0
                L.strOrt = ""
                L.intOrt = 0
                L.strLizenzart = ""
                L.intLizenzart = 0
                L.strIDProduktgruppe = ""
                L.intIDProduktgruppe = 0
                L.strLizenznummer = ""
                L.intLizenznummer = 0
            Else
                ' Removes the offset multiples: Kunde and Ort by 1×, Lizenznummer by 2×, Lizenzart
                ' by 4×, IDProduktgruppe by 3×. For example, with offset 12000 the key
                ' 12198-12350-12000-24005-48003-36002 gives Kunde 198, Ort 350, Lizenznummer 5,
                ' Lizenzart 3 and IDProduktgruppe 2.
                L.intKunde = L.intKunde - L.intRNDNummer
                L.intOrt = L.intOrt - L.intRNDNummer
                L.intLizenznummer = L.intLizenznummer - (2 * L.intRNDNummer)
                L.intLizenzart = L.intLizenzart - (4 * L.intRNDNummer)
                L.intIDProduktgruppe = L.intIDProduktgruppe - (3 * L.intRNDNummer)
            End If

        End If

        GetLizenzkeyDetail = L

    End Function

    ''' <summary>
    ''' Parses a decoded registration key. Group order is Lizenznummer, offset, HDNr2, Ort, HDNr1,
    ''' Kunde, which is the order MakeRegistrierkey writes. As with the license key, a group that is
    ''' not numeric makes CLng throw.
    ''' </summary>
    Public Function GetRegistrierkeyDetail(ByVal strRegistrierkey As String) As RegistrierkeyDetail
        Dim R As RegistrierkeyDetail
        Dim intZaehler As Int16
        Dim strArray() As String
        Dim str, strHDNr1, strHDNr2 As String

        R.Registrierkey = ""
        R.strRNDNummer2 = ""
        R.intRNDNummer2 = 0
        R.strKunde = ""
        R.intKunde = 0
        R.strOrt = ""
        R.intOrt = 0
        R.strLizenznummer = ""
        R.intLizenznummer = 0
        R.strHDNr1 = ""
        R.intHDNr1 = 0
        R.strHDNr2 = ""
        R.intHDNr2 = 0
        R.strHDNrGesamt = ""
        R.intHDNrGesamt = 0

        If strRegistrierkey <> "" Then
            R.Registrierkey = strRegistrierkey
            intZaehler = 0
            strArray = Split(strRegistrierkey, "-", , CompareMethod.Text)
            For Each str In strArray
                Select Case intZaehler
                    Case 0
                        R.strLizenznummer = str
                        R.intLizenznummer = CLng(str)
                    Case 1
                        R.strRNDNummer2 = str
                        R.intRNDNummer2 = CLng(str)
                    Case 2
                        R.strHDNr2 = str
                        R.intHDNr2 = CLng(str)
                    Case 3
                        R.strOrt = str
                        R.intOrt = CLng(str)
                    Case 4
                        R.strHDNr1 = str
                        R.intHDNr1 = CLng(str)
                    Case 5
                        R.strKunde = str
                        R.intKunde = CLng(str)
                End Select

                intZaehler += 1

            Next str

            If intZaehler <> 6 Then
                R.Registrierkey = ""
                R.strRNDNummer2 = ""
                R.intRNDNummer2 = 0
                R.strKunde = ""
                R.intKunde = 0
                R.strOrt = ""
                R.intOrt = 0
                R.strLizenznummer = ""
                R.intLizenznummer = 0
                R.strHDNr1 = ""
                R.intHDNr1 = 0
                R.strHDNr2 = ""
                R.intHDNr2 = 0
                R.strHDNrGesamt = ""
                R.intHDNrGesamt = 0
            Else
                ' Offset multiples: Kunde and Ort 2×, Lizenznummer 1×, HDNr1 3×, HDNr2 4×. With
                ' offset 15000 the key 15005-15000-75678-30350-56234-30198 gives Lizenznummer 5,
                ' HDNr2 15678, Ort 350, HDNr1 11234 and Kunde 198.
                R.intKunde = R.intKunde - (2 * R.intRNDNummer2)
                R.intOrt = R.intOrt - (2 * R.intRNDNummer2)
                R.intLizenznummer = R.intLizenznummer - (R.intRNDNummer2)
                R.intHDNr1 = R.intHDNr1 - (3 * R.intRNDNummer2)
                R.intHDNr2 = R.intHDNr2 - (4 * R.intRNDNummer2)

                ' HDNr1 and HDNr2 carry a leading "1" added by MakeRegistrierkey. Padding with
                ' zeros and keeping the last four digits drops it and restores any leading zeros.
                ' For example 11234 becomes "0000011234" and then "1234", and 10042 becomes
                ' "0042".
                strHDNr1 = "00000" & R.intHDNr1
                strHDNr2 = "00000" & R.intHDNr2

                strHDNr1 = strHDNr1.Substring(strHDNr1.Length - 4, 4)
                strHDNr2 = strHDNr2.Substring(strHDNr2.Length - 4, 4)

                ' Joining the two tails rebuilds the eight serial digits, for example "1234" and
                ' "5678" give "12345678". CLng then drops any leading zeros for the numeric copy.
                R.strHDNrGesamt = strHDNr1 & strHDNr2
                R.intHDNrGesamt = CLng(R.strHDNrGesamt)

            End If

        End If

        GetRegistrierkeyDetail = R

    End Function

    ''' <summary>
    ''' Parses a decoded unlock key. Group order is GueltigBis, Kunde, Lizenznummer, Ort, Gueltig,
    ''' offset, which is the order MakeFreischaltkey writes. The offset is the last group, but all
    ''' six are read before the subtraction, so the order does not matter.
    ''' </summary>
    Public Function GetFreischaltkeyDetail(ByVal strFreischaltkey As String) As FreischaltkeyDetail
        Dim F As FreischaltkeyDetail
        Dim intZaehler As Int16
        Dim dat As DateTime
        Dim strArray() As String
        Dim str, strAktuell As String

        F.Freischaltkey = ""

        F.strRNDNummer3 = ""
        F.intRNDNummer3 = 0
        F.strKunde = ""
        F.intKunde = 0
        F.strOrt = ""
        F.intOrt = 0
        F.strLizenznummer = ""
        F.intLizenznummer = 0
        F.strGueltigBis = ""
        F.intGueltigBis = 0
        F.strGueltig = ""
        F.intGueltig = 0
        F.bolGueltig = False

        If strFreischaltkey <> "" Then
            F.Freischaltkey = strFreischaltkey
            intZaehler = 0
            strArray = Split(strFreischaltkey, "-", , CompareMethod.Text)
            For Each str In strArray
                Select Case intZaehler
                    Case 0
                        F.strGueltigBis = str
                        F.intGueltigBis = CLng(str)
                    Case 1
                        F.strKunde = str
                        F.intKunde = CLng(str)
                    Case 2
                        F.strLizenznummer = str
                        F.intLizenznummer = CLng(str)
                    Case 3
                        F.strOrt = str
                        F.intOrt = CLng(str)
                    Case 4
                        F.strGueltig = str
                        F.intGueltig = CLng(str)
                    Case 5
                        F.strRNDNummer3 = str
                        F.intRNDNummer3 = CLng(str)
                End Select

                intZaehler += 1

            Next str

            If intZaehler <> 6 Then
                F.Freischaltkey = ""

                F.strRNDNummer3 = ""
                F.intRNDNummer3 = 0
                F.strKunde = ""
                F.intKunde = 0
                F.strOrt = ""
                F.intOrt = 0
                F.strLizenznummer = ""
                F.intLizenznummer = 0
                F.strGueltigBis = ""
                F.intGueltigBis = 0
                F.strGueltig = ""
                F.intGueltig = 0
                F.bolGueltig = False
            Else
                ' Offset multiples: Kunde 1×, Ort 2×, Lizenznummer 3×, Gueltig 2×, GueltigBis 2×.
                ' With offset 11000 the key 32930-11198-33005-22350-23739-11000 gives GueltigBis
                ' 10930, Kunde 198, Lizenznummer 5, Ort 350 and Gueltig 1739.
                F.intKunde = F.intKunde - F.intRNDNummer3
                F.intOrt = F.intOrt - (2 * F.intRNDNummer3)
                F.intLizenznummer = F.intLizenznummer - (3 * F.intRNDNummer3)
                F.intGueltig = F.intGueltig - (2 * F.intRNDNummer3)
                F.intGueltigBis = F.intGueltigBis - (2 * F.intRNDNummer3)

                ' GueltigBis has the form "1" plus month plus two-digit year. Keeping the last
                ' four digits drops the leading "1", and "01" in front gives a ddMMyy text for the
                ' first day of that month. For example 10930 becomes "0930" and then "010930". A
                ' month outside 01 to 12 makes ParseExact throw.
                strAktuell = "00000" & F.intGueltigBis
                strAktuell = "01" & strAktuell.Substring(strAktuell.Length - 4, 4)

                ' ParseExact uses a new DateTimeFormatInfo, so the result does not depend on the
                ' user's regional settings. The two-digit year is mapped to a century by that
                ' calendar's rule.
                dat = DateTime.ParseExact(strAktuell, "ddMMyy", New System.Globalization.DateTimeFormatInfo)
                F.datGueltigBis = dat

                If F.intGueltig = 1739 Then
                    F.bolGueltig = True
                Else
                    F.bolGueltig = True
                End If

            End If

        End If

        GetFreischaltkeyDetail = F

    End Function

    ''' <summary>
    ''' Full check of an installation. It decodes all three keys, collects one shape message per bad
    ''' key and stops if there are any. It then parses the keys and requires Kunde to equal the name
    ''' sum in all three keys and Ort to equal the place sum in all three. Lizenznummer must agree
    ''' across the keys only. Each mismatch stops with a single message. On success it copies the
    ''' decoded fields and leaves strMeldung empty.
    ''' </summary>
    Public Function GetLizenzGesamtDetail(ByVal strName As String, ByVal strOrt As String, ByVal strLizenzkey As String, _
                                          ByVal strRegistrierkey As String, ByVal strFreischaltkey As String) As LizenzDetail
        Dim L As LizenzkeyDetail
        Dim R As RegistrierkeyDetail
        Dim F As FreischaltkeyDetail
        Dim strAktuell As String
        Dim strKey1, strKey2, strKey3 As String
        Dim bolFehler As Boolean
        Dim lngName, lngOrt As Long
        Dim G As LizenzDetail

        G.Lizenzkey = ""
        G.Registrierkey = ""
        G.Freischaltkey = ""
        G.intRNDNummer = 0
        G.intRNDNummer2 = 0
        G.intRNDNummer3 = 0
        G.intKunde = 0
        G.intOrt = 0
        G.intLizenzart = 0
        G.intIDProduktgruppe = 0
        G.intLizenznummer = 0
        G.intHDNr1 = 0
        G.intHDNr2 = 0
        G.intHDNrGesamt = 0
        G.bolGueltig = False
        G.strMeldung = ""

        strAktuell = ""

        ' The same GetStringInt sums that went into the keys at creation time. Name and place must
        ' therefore be typed with the same letters, although case does not matter.
        lngName = GetStringInt(strName)
        lngOrt = GetStringInt(strOrt)
        ' Decoding, CheckKey and the space test run for all three keys before any early exit, so
        ' one call can report several bad keys together.
        strKey1 = GetKeyDecrypted(strLizenzkey)
        bolFehler = False

        If CheckKey(strKey1) = False Then
            bolFehler = True
        End If

        ' After decoding, a space means a character that is not in the table. CheckKey alone would
        ' accept it, because it only counts lengths.
        If InStr(strKey1, " ") > 0 Then
            bolFehler = True
        End If

        If bolFehler = True Then
            strAktuell = strAktuell & "Ungültiger Lizenzschlüssel!" & vbCrLf
        End If

        bolFehler = False
        strKey2 = GetKeyDecrypted2(strRegistrierkey)
        If CheckKey(strKey2) = False Then
            bolFehler = True
        End If

        If InStr(strKey2, " ") > 0 Then
            bolFehler = True
        End If

        If bolFehler = True Then
            strAktuell = strAktuell & "Ungültiger Aktivierungsschlüssel!" & vbCrLf
        End If

        bolFehler = False
        strKey3 = GetKeyDecrypted3(strFreischaltkey)
        If CheckKey(strKey3) = False Then
            bolFehler = True
        End If

        If InStr(strKey3, " ") > 0 Then
            bolFehler = True
        End If

        If bolFehler = True Then
            strAktuell = strAktuell & "Ungültiger Freischaltschlüssel!" & vbCrLf
        End If

        ' Parsing runs only after all three keys passed the shape checks. This keeps the CLng
        ' calls in the Detail functions from seeing letters or spaces.
        If strAktuell <> "" Then
            G.strMeldung = strAktuell
            GetLizenzGesamtDetail = G
            Exit Function
        End If

        ' The shape checks rule out empty or short keys, so each Detail call here gets six
        ' five-digit groups. A group that is all digits but not a number CLng accepts would still
        ' throw out of this function, because there is no Try here.
        L = GetLizenzkeyDetail(strKey1)
        R = GetRegistrierkeyDetail(strKey2)
        F = GetFreischaltkeyDetail(strKey3)

        ' On this path and the two that follow, G still holds its defaults except for strMeldung.
        ' The value "Ungültige Lizenz!" tells the caller nothing about which field failed.
        If L.intKunde = lngName And L.intKunde = R.intKunde And L.intKunde = F.intKunde Then
            G.intKunde = L.intKunde
        Else
            strAktuell = strAktuell & "Ungültige Lizenz!"
            G.strMeldung = strAktuell
            GetLizenzGesamtDetail = G
            Exit Function
        End If

        If L.intOrt = lngOrt And L.intOrt = R.intOrt And L.intOrt = F.intOrt Then
            G.intOrt = L.intOrt
        Else
            strAktuell = strAktuell & "Ungültige Lizenz!"
            G.strMeldung = strAktuell
            GetLizenzGesamtDetail = G
            Exit Function
        End If

        ' Lizenznummer is compared only across the three keys, because the caller passes no value
        ' for it.
        If L.intLizenznummer = R.intLizenznummer And L.intLizenznummer = F.intLizenznummer Then
            G.intLizenznummer = L.intLizenznummer
        Else
            strAktuell = strAktuell & "Ungültige Lizenz!"
            G.strMeldung = strAktuell
            GetLizenzGesamtDetail = G
            Exit Function
        End If

        ' The stored keys are the encoded texts as passed in, not the decoded digits.
        G.Lizenzkey = strLizenzkey
        G.Registrierkey = strRegistrierkey
        G.Freischaltkey = strFreischaltkey

        G.intRNDNummer = L.intRNDNummer
        G.intRNDNummer2 = R.intRNDNummer2
        G.intRNDNummer3 = F.intRNDNummer3

        G.intLizenzart = L.intLizenzart
        G.intIDProduktgruppe = L.intIDProduktgruppe
        G.intHDNr1 = R.intHDNr1
        G.intHDNr2 = R.intHDNr2
        G.intHDNrGesamt = R.intHDNrGesamt
        G.datGueltigBis = F.datGueltigBis
        G.bolGueltig = F.bolGueltig
        G.strMeldung = ""

        GetLizenzGesamtDetail = G

    End Function

    ''' <summary>
    ''' Creates a registration key from a license key. It decodes and checks the license key,
    ''' requires its Kunde and Ort to match the sums of the typed name and place, reads the volume
    ''' serial of the drive holding the temp folder, and then writes the six groups under a fresh
    ''' offset. Every failure, including any exception, comes back in strMeldung with an empty
    ''' strKey.
    ''' </summary>
    Public Function MakeRegistrierkey(ByVal strName As String, ByVal strOrt As String, ByVal strLizenzkey As String) As MakeKeyDetail
        Dim strKey, strAktuell As String
        Dim lngName, lngOrt As Long
        Dim strPath As String
        Dim cC As clsGetVolumeInformation
        Dim strSerial1, strSerial2, strSerial As String
        Dim lngSerial1, lngSerial2, lngRND, lngLizenznummer, lngName2, lngOrt2 As Long
        Dim L As LizenzkeyDetail
        Dim bolFehler As Boolean
        Dim strMeldung As String
        Dim M As MakeKeyDetail
        Dim strAktuellSeriell As String

        M.strKey = ""
        M.strMeldung = ""

        Try
            lngName = GetStringInt(strName)
            lngOrt = GetStringInt(strOrt)

            cC = New clsGetVolumeInformation

            ' The drive root is taken from the first character of the temp path plus ":\". A temp
            ' path starting with C gives "C:\". GetMachineID uses the same rule, so both see the
            ' same volume.
            strPath = System.IO.Path.GetTempPath
            bolFehler = False

            If strPath.Length > 0 Then
                strPath = strPath.Substring(0, 1)
                strPath = strPath & ":\"
            End If

            ' The shape check runs before GetLizenzkeyDetail, so CLng there sees only digit
            ' groups. A value CLng cannot take would still throw, and the Catch below would return
            ' its message.
            strAktuell = GetKeyDecrypted(strLizenzkey)
            If CheckKey(strAktuell) = False Then
                bolFehler = True
            End If

            If InStr(strAktuell, " ") > 0 Then
                bolFehler = True
            End If

            If bolFehler = True Then
                M.strMeldung = "Ungültiger Lizenzschlüssel!"
                MakeRegistrierkey = M
                Exit Function
            End If

            L = GetLizenzkeyDetail(strAktuell)

            strMeldung = ""
            bolFehler = False

            ' Each mismatching field is added to the list, so the message can name both Kundenname
            ' and Ort at once.
            If L.intKunde <> lngName Then
                strMeldung = strMeldung & "Kundenname" & vbCrLf
                bolFehler = True
            End If

            If L.intOrt <> lngOrt Then
                strMeldung = strMeldung & "Ort" & vbCrLf
                bolFehler = True
            End If

            If bolFehler = True Then
                M.strMeldung = "Folgende Felder stimmen nicht mit dem Aktivierungsschlüssel überein:" & vbCrLf & vbCrLf & strMeldung
                MakeRegistrierkey = M
                Exit Function
            End If

            ' Called only after the key checks, so a bad license key returns its message without
            ' any volume query.
            cC.GetInformations(strPath)

            ' A negative serial is made positive. Then eight zeros are put in front so that the
            ' last-eight-digits step below always has eight characters, even for short serials.
            If CDbl(cC.VolumeSerial) < 0 Then
                strAktuellSeriell = "00000000" & CDbl(cC.VolumeSerial) * -1
            Else
                strAktuellSeriell = "00000000" & cC.VolumeSerial
            End If

            ' The last eight digits are split into two halves of four, each with a leading "1".
            ' For "12345678" this gives 11234 and 15678. The "1" keeps leading zeros alive through
            ' CLng and the arithmetic, and GetRegistrierkeyDetail strips it again.
            strSerial = strAktuellSeriell.Substring(strAktuellSeriell.Length - 8, 8)
            strSerial1 = "1" & strSerial.Substring(0, 4)
            strSerial2 = "1" & strSerial.Substring(strSerial.Length - 4, 4)
            lngSerial1 = CLng(strSerial1)
            lngSerial2 = CLng(strSerial2)
            ' A fresh offset is drawn on every call, so the same inputs give a different
            ' registration key each time.
            lngRND = GetRNDNummer()
            lngLizenznummer = L.intLizenznummer

            ' GetStringInt already returns 0 for an empty name, so both branches give the same
            ' value in that case.
            If strName <> "" Then
                lngName2 = lngName
            Else
                lngName2 = 0
            End If

            If strOrt <> "" Then
                lngOrt2 = lngOrt
            Else
                lngOrt2 = 0
            End If

            ' Group order and multiples match GetRegistrierkeyDetail. With offset 15000,
            ' Lizenznummer 5, serial halves 11234 and 15678, Ort 350 and name 198 the digits are
            ' 15005-15000-75678-30350-56234-30198. Every group stays at five digits because the
            ' offset is at least 10000. The largest group is at most 4×19949+19999 = 99795.
            strAktuell = CStr(lngRND + lngLizenznummer) & "-" & CStr(lngRND) & "-" & CStr((lngRND * 4) + lngSerial2) & "-" & CStr((lngRND * 2) + lngOrt2) & "-" & CStr((lngRND * 3) + lngSerial1) & "-" & CStr((lngRND * 2) + lngName2)
            strKey = GetKeyEncrypted2(strAktuell)

            M.strKey = strKey
            M.strMeldung = ""
        Catch ex As Exception
            M.strKey = ""
            M.strMeldung = ex.Message
        End Try

        MakeRegistrierkey = M

    End Function

    ''' <summary>
    ''' Creates an unlock key from a registration key. It decodes and checks the registration key,
    ''' requires its Kunde and Ort to match the typed name and place, chooses an expiry month, and
    ''' writes six groups under a fresh offset. Errors come back in strMeldung in the same way as in
    ''' MakeRegistrierkey.
    ''' </summary>
    Public Function MakeFreischaltkey(ByVal strName As String, ByVal strOrt As String, ByVal strRegistrierkey As String, _
                                      ByVal strGueltigBis As String) As MakeKeyDetail
        Dim strKey, strAktuell As String
        Dim R As RegistrierkeyDetail
        Dim lngName, lngOrt As Long
        Dim bolFehler As Boolean
        Dim strMeldung As String
        Dim M As MakeKeyDetail
        Dim lngKundennummLizenznr, lngOrt2, lngGueltig, lngGueltigBis As Long
        Dim strAktuellDat As String
        Dim dat, dat2, dat3 As DateTime
        Dim lngRND, lngLizenznummer As Long

        M.strKey = ""
        M.strMeldung = ""

        Try
            lngName = GetStringInt(strName)
            lngOrt = GetStringInt(strOrt)

            bolFehler = False
            ' The registration key is read with the same digit table as every other key, through
            ' GetKeyDecrypted2.
            strAktuell = GetKeyDecrypted2(strRegistrierkey)
            If CheckKey(strAktuell) = False Then
                bolFehler = True
            End If

            If InStr(strAktuell, " ") > 0 Then
                bolFehler = True
            End If

            If bolFehler = True Then
                M.strMeldung = "Ungültiger Aktivierungsschlüssel!"
                MakeFreischaltkey = M
                Exit Function
            End If
            R = GetRegistrierkeyDetail(strAktuell)

            strMeldung = ""
            bolFehler = False

            If R.intKunde <> lngName Then
                strMeldung = strMeldung & "Kundenname" & vbCrLf
                bolFehler = True
            End If

            If R.intOrt <> lngOrt Then
                strMeldung = strMeldung & "Ort" & vbCrLf
                bolFehler = True
            End If

            If bolFehler = True Then
                M.strMeldung = "Folgende Felder stimmen nicht mit dem Aktivierungsschlüssel überein:" & vbCrLf & vbCrLf & strMeldung
                MakeFreischaltkey = M
                Exit Function
            End If

            ' Lizenznummer is carried over from the registration key unchanged. This is what lets
            ' GetLizenzGesamtDetail match it against the license key.
            lngRND = GetRNDNummer()
            lngLizenznummer = R.intLizenznummer

            If strName <> "" Then
                lngKundennummLizenznr = lngName
            Else
                lngKundennummLizenznr = 0
            End If

            If strOrt <> "" Then
                lngOrt2 = lngOrt
            Else
                lngOrt2 = 0
            End If

            ' This point is reached only after both comparisons above passed, so this test always
            ' takes the first branch.
            If R.intKunde = lngName And R.intOrt = lngOrt Then
                lngGueltig = 1739
            Else
                lngGueltig = 0
            End If

            ' strGueltigBis must be exactly ddMMyyyy, or ParseExact throws into the Catch. Only
            ' month and two-digit year are kept, so any given day becomes the first of that month
            ' when decoded.
            If strGueltigBis <> "" Then
                dat = DateTime.ParseExact(strGueltigBis, "ddMMyyyy", New System.Globalization.DateTimeFormatInfo)
                ' For example, month 09 and year digits 30 give the text 10930.
                strAktuellDat = "1" & dat.ToString("MM", New System.Globalization.DateTimeFormatInfo) & dat.ToString("yy", New System.Globalization.DateTimeFormatInfo)
            Else
                ' With no expiry given, the cut-off points are 1 March and 1 September of the
                ' current year, both at midnight.
                dat = DateTime.ParseExact(Now.Year & "0301", "yyyyMMdd", New System.Globalization.DateTimeFormatInfo)
                dat2 = DateTime.ParseExact(Now.Year & "0901", "yyyyMMdd", New System.Globalization.DateTimeFormatInfo)
                ' Now includes the time of day, so on 1 March itself Now is already later than dat
                ' and the September date is chosen. The same applies on 1 September, which moves
                ' to March of the next year.
                If Now <= dat Then
                    strAktuellDat = "1" & dat.ToString("MM", New System.Globalization.DateTimeFormatInfo) & dat.ToString("yy", New System.Globalization.DateTimeFormatInfo)
                ElseIf Now <= dat2 Then
                    strAktuellDat = "1" & dat2.ToString("MM", New System.Globalization.DateTimeFormatInfo) & dat2.ToString("yy", New System.Globalization.DateTimeFormatInfo)
                Else
                    ' After 1 September, the expiry becomes March of the following year.
                    dat3 = DateAdd(DateInterval.Year, 1, dat)
                    strAktuellDat = "1" & dat3.ToString("MM", New System.Globalization.DateTimeFormatInfo) & dat3.ToString("yy", New System.Globalization.DateTimeFormatInfo)
                End If
            End If

            ' Always five digits, from 10100 to 11299, because of the leading "1".
            lngGueltigBis = CLng(strAktuellDat)

            ' Group order matches GetFreischaltkeyDetail. With offset 11000, expiry 10930, name
            ' 198, Lizenznummer 5, Ort 350 and 1739 the digits are
            ' 32930-11198-33005-22350-23739-11000.
            strAktuell = CStr((lngRND * 2) + lngGueltigBis) & "-" & CStr(lngRND + lngKundennummLizenznr) & "-" & CStr((lngRND * 3) + lngLizenznummer) & "-" & CStr((lngRND * 2) + lngOrt2) & "-" & CStr((lngRND * 2) + lngGueltig) & "-" & CStr(lngRND)
            strKey = GetKeyEncrypted3(strAktuell)

            M.strKey = strKey
            M.strMeldung = ""
        Catch ex As Exception
            M.strKey = ""
            M.strMeldung = ex.Message
        End Try

        MakeFreischaltkey = M

    End Function

    ''' <summary>
    ''' Returns the same eight-digit volume serial text that MakeRegistrierkey splits into HDNr1 and
    ''' HDNr2. It uses the same drive-root and padding steps, so the result can be compared with
    ''' strHDNrGesamt from a registration key.
    ''' </summary>
    Public Function GetMachineID() As String
        Dim strResults, strAktuell, strSerial, strPath As String
        Dim cC As clsGetVolumeInformation

        Try
            cC = New clsGetVolumeInformation
            strPath = System.IO.Path.GetTempPath

            If strPath.Length > 0 Then
                strPath = strPath.Substring(0, 1)
                strPath = strPath & ":\"
            End If

            cC.GetInformations(strPath)

            ' The sign is removed and zeros are added in front before taking the last eight
            ' characters, exactly as in MakeRegistrierkey.
            If CDbl(cC.VolumeSerial) < 0 Then
                strAktuell = "00000000" & CDbl(cC.VolumeSerial) * -1
            Else
                strAktuell = "00000000" & cC.VolumeSerial
            End If

            strSerial = strAktuell.Substring(strAktuell.Length - 8, 8)
            strResults = strSerial
        Catch ex As Exception
            strResults = ""
        End Try

        GetMachineID = strResults

    End Function

End Module
