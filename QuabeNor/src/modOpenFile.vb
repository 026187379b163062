Option Strict Off
Option Explicit On

Imports Microsoft.Win32

Module modOpenFile

    ''' <summary>
    ''' Finds the program through the extension key under HKEY_CLASSES_ROOT and then its
    ''' shell\open\command default value. Any missing key ends the call silently.
    ''' </summary>
    Public Sub MakeFileOpen(ByVal strFile As String)

        Dim strFileExt As String
        Dim myRegKey As RegistryKey
        Dim myRegKey2 As RegistryKey
        Dim keyClasses As RegistryKey
        Dim strKeyClasses As String
        Dim strKeyAnwendung As String
        Dim strAnwendung As String
        Dim intPos As Integer

        Dim Fehler As Exception

        If strFile = "" Then Exit Sub

        ' Returns 0 when there is no dot; Mid$ then throws and the call ends.
        intPos = InStrRev(strFile, ".")
        Try
            strFileExt = Mid$(strFile, intPos)
        Catch Fehler
            Exit Sub
        End Try

        keyClasses = Registry.ClassesRoot
        'suche eintrag bei classes
        Try
            myRegKey = keyClasses.OpenSubKey(strFileExt)
            strKeyClasses = myRegKey.GetValue(Nothing)
            myRegKey.Close()
        Catch Fehler
            Exit Sub
        End Try
        Try
            'anwendung ermitteln
            myRegKey2 = keyClasses.OpenSubKey(strKeyClasses & "\shell\open\command")
            strAnwendung = myRegKey2.GetValue(Nothing)
            myRegKey2.Close()
        Catch Fehler
            Exit Sub
        End Try


        'suchen, ob bei strAnwendung nach der Anwendung der Platzhalter auftritt
        intPos = InStr(1, strAnwendung, "%1")

        ' Keeps the program and any switches before "%1"; an unquoted program is quoted. "C:\P\a.exe" "%1" becomes
        ' "C:\P\a.exe". Any arguments after %1 are dropped.
        If intPos > 0 Then
            'Falls JA - Anwendungsnamen extrahieren
            strAnwendung = strAnwendung.Substring(0, intPos - 1)
            If (Len(strAnwendung) - Len(Replace(strAnwendung, Chr(34), ""))) Mod 2 = 1 Then strAnwendung = strAnwendung.Remove(strAnwendung.LastIndexOf(Chr(34)))
            strAnwendung = Trim(strAnwendung)
            If InStr(strAnwendung, Chr(34)) = 0 Then strAnwendung = Chr(34) & strAnwendung & Chr(34)
            strAnwendung = strAnwendung & " "
        End If


        ' Quotes are removed from the file name so it can be wrapped in exactly one pair.
        strKeyAnwendung = strAnwendung & " " & Chr(34) & Replace(strFile, Chr(34), "") & Chr(34)
        Shell(strKeyAnwendung, AppWinStyle.NormalFocus)

    End Sub
End Module
