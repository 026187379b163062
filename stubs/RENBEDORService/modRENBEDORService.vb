' Stand-in for the maker's licence and update web service (RENBEDORService.asmx, the SOAP client in
' Reference.vb): a small SOAP 1.1 server (document/literal, namespace http://msdn.microsoft.com/vbasic/)
' on 127.0.0.1. The program reaches it as its HTTP proxy (registry value ProxyServer), so each request
' arrives with the service's absolute address; no address of the code is called.
' - CheckSoftware answers the client software version from vgSoftwareClient (IDSoftwareClient =
'   intProgrammart) of <Datenordner>\RENBEDOR.fgd, an SQLite file;
' - About says what this server is;
' - AktivateLicense, ReAktivateLicense, CheckLizenz, UpdateServerDaten, UpdateGetFile and
'   UpdateGetFileIndex are bound to a licence and always refuse, with the reason in strMeldung.
'
' usage: mono RENBEDORService.exe <Datenordner> [Port]      (Port 8731 when not given)

Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Xml
Imports Mono.Data.Sqlite

Module modRENBEDORService

    Private Const strNamespace As String = "http://msdn.microsoft.com/vbasic/"
    Private Const strSoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const strAblehnung As String = "Die Lizenz wurde nicht von diesem Lizenzserver ausgegeben und wird daher abgelehnt."
    Private Const strAbout As String = "RENBEDORService-Stand-in (Testserver): nennt die Version der Clientsoftware und lehnt jede Lizenz ab."

    Private strDatenordner As String

    Sub Main(ByVal args() As String)
        Dim intPort As Integer = 8731
        Dim objListener As TcpListener

        If args.Length < 1 Then
            Console.Error.WriteLine("usage: RENBEDORService.exe <Datenordner> [Port]")
            Environment.Exit(2)
        End If
        strDatenordner = args(0)
        If args.Length > 1 Then intPort = CInt(args(1))

        objListener = New TcpListener(IPAddress.Loopback, intPort)
        objListener.Start()
        Console.WriteLine("RENBEDORService-Stand-in auf 127.0.0.1:" & intPort & ", Datenordner " & strDatenordner)

        ' One request per connection (the proxied client sends HTTP/1.0 without keep-alive).
        Do
            Using objClient As TcpClient = objListener.AcceptTcpClient()
                Try
                    Bearbeiten(objClient.GetStream())
                Catch ex As Exception
                    Console.WriteLine(CStr(Now) & " Fehler: " & ex.Message)
                End Try
            End Using
        Loop
    End Sub

    ''' <summary>
    ''' Reads one HTTP request (request line, headers, body of Content-Length bytes) and writes the
    ''' SOAP answer.
    ''' </summary>
    Private Sub Bearbeiten(ByVal objStream As NetworkStream)
        Dim strKopf As String
        Dim intLaenge As Integer = 0
        Dim bytInhalt() As Byte
        Dim intGelesen As Integer = 0
        Dim intAnzahl As Integer
        Dim docAnfrage As New XmlDocument
        Dim nodeMethode As XmlElement = Nothing
        Dim bytAntwort() As Byte
        Dim intStatus As Integer = 200
        Dim bytKopf() As Byte

        strKopf = LeseKopf(objStream)
        For Each strZeile As String In strKopf.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            If strZeile.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then
                intLaenge = CInt(strZeile.Substring(15).Trim)
            End If
        Next

        ReDim bytInhalt(intLaenge - 1)
        Do While intGelesen < intLaenge
            intAnzahl = objStream.Read(bytInhalt, intGelesen, intLaenge - intGelesen)
            If intAnzahl = 0 Then Exit Do
            intGelesen += intAnzahl
        Loop

        ' The method is the first element in soap:Body (its SOAPAction header names the same).
        Try
            docAnfrage.LoadXml(Encoding.UTF8.GetString(bytInhalt, 0, intGelesen))
            For Each node As XmlNode In docAnfrage.GetElementsByTagName("Body", strSoapNamespace)(0).ChildNodes
                If node.NodeType = XmlNodeType.Element Then
                    nodeMethode = CType(node, XmlElement)
                    Exit For
                End If
            Next
            bytAntwort = MakeAntwort(nodeMethode)
        Catch ex As Exception
            intStatus = 500
            bytAntwort = MakeFehler(ex.Message)
        End Try

        Console.WriteLine(CStr(Now) & " " & strKopf.Split(CChar(vbCr))(0) & " : " & _
                          If(nodeMethode Is Nothing, "?", nodeMethode.LocalName) & " -> " & intStatus)

        bytKopf = Encoding.ASCII.GetBytes("HTTP/1.1 " & intStatus & If(intStatus = 200, " OK", " Internal Server Error") & vbCrLf & _
                                          "Content-Type: text/xml; charset=utf-8" & vbCrLf & _
                                          "Content-Length: " & bytAntwort.Length & vbCrLf & _
                                          "Connection: close" & vbCrLf & vbCrLf)
        objStream.Write(bytKopf, 0, bytKopf.Length)
        objStream.Write(bytAntwort, 0, bytAntwort.Length)
        objStream.Flush()
    End Sub

    Private Function LeseKopf(ByVal objStream As NetworkStream) As String
        Dim objKopf As New StringBuilder
        Dim intByte As Integer

        Do Until objKopf.Length >= 4 AndAlso objKopf.ToString(objKopf.Length - 4, 4) = vbCrLf & vbCrLf
            intByte = objStream.ReadByte()
            If intByte < 0 Then Exit Do
            objKopf.Append(ChrW(intByte))
        Loop
        Return objKopf.ToString
    End Function

    ''' <summary>
    ''' Writes the SOAP envelope with &lt;Method&gt;Response/&lt;Method&gt;Result as the proxy's
    ''' XmlSerializer reads them (wrapped, literal, fields as elements in the service namespace).
    ''' </summary>
    Private Function MakeAntwort(ByVal nodeMethode As XmlElement) As Byte()
        Dim strMethode As String = nodeMethode.LocalName
        Dim objStream As New MemoryStream
        Dim objSettings As New XmlWriterSettings

        If nodeMethode.NamespaceURI <> strNamespace Then Throw New ArgumentException("Unbekannter Namespace: " & nodeMethode.NamespaceURI)

        objSettings.Encoding = New UTF8Encoding(False)
        Using w As XmlWriter = XmlWriter.Create(objStream, objSettings)
            w.WriteStartDocument()
            w.WriteStartElement("soap", "Envelope", strSoapNamespace)
            w.WriteStartElement("soap", "Body", strSoapNamespace)
            w.WriteStartElement(strMethode & "Response", strNamespace)
            w.WriteStartElement(strMethode & "Result", strNamespace)
            Select Case strMethode
                Case "CheckSoftware"
                    w.WriteString(XmlConvert.ToString(GetSoftwareVersion(CShort(Wert(nodeMethode, "intProgrammart")))))
                Case "About"
                    w.WriteString(strAbout)
                Case "AktivateLicense", "ReAktivateLicense"
                    ' LizenzWebDetail: the sent customer data back, no keys, the refusal.
                    w.WriteElementString("intLizenznummer", strNamespace, "0")
                    w.WriteElementString("strKunde", strNamespace, Wert(nodeMethode, "strKunde"))
                    w.WriteElementString("strOrt", strNamespace, Wert(nodeMethode, "strOrt"))
                    w.WriteElementString("strLizenzkey", strNamespace, Wert(nodeMethode, "strLizenzkey"))
                    w.WriteElementString("strRegistrierkey", strNamespace, "")
                    w.WriteElementString("strFreischaltkey", strNamespace, "")
                    w.WriteElementString("strIDLizenztyp", strNamespace, "")
                    w.WriteElementString("intLizenzart", strNamespace, "0")
                    w.WriteElementString("intIDProduktgruppe", strNamespace, "0")
                    w.WriteElementString("strMeldung", strNamespace, strAblehnung)
                Case "CheckLizenz"
                    ' CheckLizenzDetail: the sent dates back, not valid, the refusal.
                    w.WriteElementString("datStichdatum", strNamespace, Wert(nodeMethode, "datStichdatum"))
                    w.WriteElementString("datLetztesStichdatum", strNamespace, Wert(nodeMethode, "datLetztesStichdatum"))
                    w.WriteElementString("bolGueltig", strNamespace, "false")
                    w.WriteElementString("strMeldung", strNamespace, strAblehnung)
                Case "UpdateServerDaten"
                    ' UpdateWebDetail: no dsServerDaten.
                    w.WriteElementString("strMeldung", strNamespace, strAblehnung)
                Case "UpdateGetFile"
                    ' UpdateWebFileDetail: no bytFile.
                    w.WriteElementString("dblFileSize", strNamespace, "0")
                    w.WriteElementString("strMeldung", strNamespace, strAblehnung)
                    w.WriteElementString("bolInOrdnung", strNamespace, "false")
                    w.WriteElementString("strIDIndex", strNamespace, "")
                Case "UpdateGetFileIndex"
                    ' UpdateWebFileIndexDetail: no dsIndex.
                    w.WriteElementString("strMeldung", strNamespace, strAblehnung)
                    w.WriteElementString("bolInOrdnung", strNamespace, "false")
                Case Else
                    Throw New ArgumentException("Unbekannte Methode: " & strMethode)
            End Select
            w.WriteEndElement()
            w.WriteEndElement()
            w.WriteEndElement()
            w.WriteEndElement()
            w.WriteEndDocument()
        End Using
        Return objStream.ToArray
    End Function

    ''' <summary>
    ''' A SOAP 1.1 fault; the client raises it as a SoapException with the message.
    ''' </summary>
    Private Function MakeFehler(ByVal strMeldung As String) As Byte()
        Dim objStream As New MemoryStream
        Dim objSettings As New XmlWriterSettings

        objSettings.Encoding = New UTF8Encoding(False)
        Using w As XmlWriter = XmlWriter.Create(objStream, objSettings)
            w.WriteStartDocument()
            w.WriteStartElement("soap", "Envelope", strSoapNamespace)
            w.WriteStartElement("soap", "Body", strSoapNamespace)
            w.WriteStartElement("soap", "Fault", strSoapNamespace)
            w.WriteElementString("faultcode", "soap:Server")
            w.WriteElementString("faultstring", strMeldung)
            w.WriteEndElement()
            w.WriteEndElement()
            w.WriteEndElement()
            w.WriteEndDocument()
        End Using
        Return objStream.ToArray
    End Function

    Private Function Wert(ByVal nodeMethode As XmlElement, ByVal strName As String) As String
        Dim nodeWert As XmlElement = nodeMethode.Item(strName, strNamespace)

        If nodeWert Is Nothing Then Return ""
        Return nodeWert.InnerText
    End Function

    ''' <summary>
    ''' vgSoftwareClient.Version of the row IDSoftwareClient = intProgrammart; 0 (no newer version
    ''' needed) when there is no such row.
    ''' </summary>
    Private Function GetSoftwareVersion(ByVal intProgrammart As Short) As Double
        Dim objWert As Object

        Using objConnection As New SqliteConnection("Data Source=" & Path.Combine(strDatenordner, "RENBEDOR.fgd") & ";Read Only=True")
            objConnection.Open()
            Using objCommand As New SqliteCommand("SELECT Version FROM vgSoftwareClient WHERE IDSoftwareClient = @ID", objConnection)
                objCommand.Parameters.AddWithValue("@ID", intProgrammart)
                objWert = objCommand.ExecuteScalar()
            End Using
        End Using
        If objWert Is Nothing OrElse IsDBNull(objWert) Then Return 0
        Return Convert.ToDouble(objWert, CultureInfo.InvariantCulture)
    End Function

End Module
