Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RENBEDORWebService

''' <summary>
''' Calls a remote SOAP service over HTTP for a software check, license activation, reactivation and
''' checks, and fetching update data, files and file indexes. RENBEDORService derives from
''' SoapHttpClientProtocol, and every remote operation has a blocking method plus a Begin/End pair.
''' All of these go through the base Invoke, BeginInvoke and EndInvoke, which serialize the
''' arguments as document-literal wrapped XML and turn the reply back into objects. Each outgoing
''' request passes through the GetWebRequest override, which reads the shared strSYSProxy settings
''' and attaches a proxy with credentials when a proxy server is set. The remaining classes are the
''' reply shapes, whose public fields map to response elements in the service namespace.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="RENBEDORServiceSoap", [Namespace]:="http://msdn.microsoft.com/vbasic/")>  _
Public Class RENBEDORService
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    Public Sub New()
        MyBase.New
        ' The default endpoint is fixed here, and callers can replace it by setting Url before the
        ' first call; the base class reads Url for each request.
        Me.Url = "http://www.reader-updates.example/RENBEDORService/RENBEDORService.asmx"
    End Sub
    
    ''' <summary>
    ''' Called by the base class for every Invoke and BeginInvoke, so proxy settings are read again
    ''' on each call and changes to the shared strSYSProxy values apply to the next request without
    ''' rebuilding the client.
    ''' </summary>
    Protected Overrides Function GetWebRequest(ByVal uri As System.Uri) As System.Net.WebRequest
        Dim myObject1 As System.Net.HttpWebRequest
        ' The base returns a WebRequest, and under Option Strict Off it is narrowed to
        ' HttpWebRequest implicitly; that cast works only because the URL is http or https.
        myObject1 = MyBase.GetWebRequest(uri)
        ' An empty proxy server string leaves the base request untouched, with no proxy set here,
        ' default keep-alive and the default HTTP version.
        If strSYSProxyServer <> "" Then
            If InStr(LCase(strSYSProxyServer), "https://") = 0 Then
                strSYSProxyServer = Replace(strSYSProxyServer, "http://", "")
                strSYSProxyServer = "http://" & strSYSProxyServer
            End If
            ' The second argument makes the proxy bypass local addresses, so requests to local
            ' hosts go out directly.
            myObject1.Proxy = New System.Net.WebProxy(strSYSProxyServer, True)
            ' A non-empty domain switches the domain-aware schemes to three-part credentials; the
            ' user name and password are used in both branches.
            If strSYSProxyDomain <> "" Then
                Dim myCredentialCache1 As New System.Net.CredentialCache
                ' Every scheme is registered under the same proxy URI, so whichever challenge the
                ' proxy sends finds a matching entry. Basic gets no domain even in this branch,
                ' because Basic sends only the user name and password.
                myCredentialCache1.Add(New System.Uri(strSYSProxyServer), "Basic", New System.Net.NetworkCredential(strSYSProxyUser, strSYSProxyPassword))
                myCredentialCache1.Add(New System.Uri(strSYSProxyServer), "Digest", New System.Net.NetworkCredential(strSYSProxyUser, strSYSProxyPassword, strSYSProxyDomain))
                myCredentialCache1.Add(New System.Uri(strSYSProxyServer), "Negotiate", New System.Net.NetworkCredential(strSYSProxyUser, strSYSProxyPassword, strSYSProxyDomain))
                myCredentialCache1.Add(New System.Uri(strSYSProxyServer), "Kerberos", New System.Net.NetworkCredential(strSYSProxyUser, strSYSProxyPassword, strSYSProxyDomain))
                myCredentialCache1.Add(New System.Uri(strSYSProxyServer), "NTLM", New System.Net.NetworkCredential(strSYSProxyUser, strSYSProxyPassword, strSYSProxyDomain))
                myObject1.Proxy.Credentials = myCredentialCache1
            Else
                ' Without a domain, all five schemes share the same two-part user and password
                ' credential.
                Dim myCredentialCache1 As New System.Net.CredentialCache
                myCredentialCache1.Add(New System.Uri(strSYSProxyServer), "Basic", New System.Net.NetworkCredential(strSYSProxyUser, strSYSProxyPassword))
                myCredentialCache1.Add(New System.Uri(strSYSProxyServer), "Digest", New System.Net.NetworkCredential(strSYSProxyUser, strSYSProxyPassword))
                myCredentialCache1.Add(New System.Uri(strSYSProxyServer), "Negotiate", New System.Net.NetworkCredential(strSYSProxyUser, strSYSProxyPassword))
                myCredentialCache1.Add(New System.Uri(strSYSProxyServer), "Kerberos", New System.Net.NetworkCredential(strSYSProxyUser, strSYSProxyPassword))
                myCredentialCache1.Add(New System.Uri(strSYSProxyServer), "NTLM", New System.Net.NetworkCredential(strSYSProxyUser, strSYSProxyPassword))
                myObject1.Proxy.Credentials = myCredentialCache1
            End If
            ' Keep-alive is turned off and HTTP 1.0 is forced only when a proxy is configured, so
            ' each call through the proxy uses a fresh connection.
            myObject1.KeepAlive = False
            myObject1.ProtocolVersion = System.Net.HttpVersion.Version10
        End If
        Return myObject1
    End Function
    
    ''' <summary>
    ''' The SOAP action, request and response namespaces and the wrapped literal style must match
    ''' the service's contract, or the server will not match the request or the reply will not
    ''' deserialize.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://msdn.microsoft.com/vbasic/CheckSoftware", RequestNamespace:="http://msdn.microsoft.com/vbasic/", ResponseNamespace:="http://msdn.microsoft.com/vbasic/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function CheckSoftware(ByVal intProgrammart As Short) As Double
        ' Invoke finds this method by the name string and serializes the array elements in the
        ' order of the method's parameters, so the name and the array order must match the
        ' signature. It throws a SoapException when the service returns a fault.
        Dim results() As Object = Me.Invoke("CheckSoftware", New Object() {intProgrammart})
        ' The first element of the results array is the operation's return value. CType fails if
        ' the reply holds something that cannot convert to Double.
        Return CType(results(0),Double)
    End Function
    
    ''' <summary>
    ''' This starts the same call without blocking. The callback runs when the reply arrives, and
    ''' asyncState is handed back through the IAsyncResult.
    ''' </summary>
    Public Function BeginCheckSoftware(ByVal intProgrammart As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("CheckSoftware", New Object() {intProgrammart}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' This must receive the IAsyncResult from BeginCheckSoftware. It blocks until the reply
    ''' arrives and rethrows any fault or transport error from the call.
    ''' </summary>
    Public Function EndCheckSoftware(ByVal asyncResult As System.IAsyncResult) As Double
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Double)
    End Function
    
    ''' <summary>
    ''' Sends the four strings and returns the deserialized LizenzWebDetail. The Begin and End pair
    ''' below work like those of CheckSoftware.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://msdn.microsoft.com/vbasic/AktivateLicense", RequestNamespace:="http://msdn.microsoft.com/vbasic/", ResponseNamespace:="http://msdn.microsoft.com/vbasic/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function AktivateLicense(ByVal strKunde As String, ByVal strOrt As String, ByVal strLizenzkey As String, ByVal strRegistrierkey As String) As LizenzWebDetail
        Dim results() As Object = Me.Invoke("AktivateLicense", New Object() {strKunde, strOrt, strLizenzkey, strRegistrierkey})
        Return CType(results(0),LizenzWebDetail)
    End Function
    
    Public Function BeginAktivateLicense(ByVal strKunde As String, ByVal strOrt As String, ByVal strLizenzkey As String, ByVal strRegistrierkey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("AktivateLicense", New Object() {strKunde, strOrt, strLizenzkey, strRegistrierkey}, callback, asyncState)
    End Function
    
    Public Function EndAktivateLicense(ByVal asyncResult As System.IAsyncResult) As LizenzWebDetail
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),LizenzWebDetail)
    End Function
    
    ''' <summary>
    ''' Has the same parameters and reply type as AktivateLicense but calls a separate remote
    ''' operation.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://msdn.microsoft.com/vbasic/ReAktivateLicense", RequestNamespace:="http://msdn.microsoft.com/vbasic/", ResponseNamespace:="http://msdn.microsoft.com/vbasic/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ReAktivateLicense(ByVal strKunde As String, ByVal strOrt As String, ByVal strLizenzkey As String, ByVal strRegistrierkey As String) As LizenzWebDetail
        Dim results() As Object = Me.Invoke("ReAktivateLicense", New Object() {strKunde, strOrt, strLizenzkey, strRegistrierkey})
        Return CType(results(0),LizenzWebDetail)
    End Function
    
    Public Function BeginReAktivateLicense(ByVal strKunde As String, ByVal strOrt As String, ByVal strLizenzkey As String, ByVal strRegistrierkey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("ReAktivateLicense", New Object() {strKunde, strOrt, strLizenzkey, strRegistrierkey}, callback, asyncState)
    End Function
    
    Public Function EndReAktivateLicense(ByVal asyncResult As System.IAsyncResult) As LizenzWebDetail
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),LizenzWebDetail)
    End Function
    
    ''' <summary>
    ''' The eight arguments go out in the declared order, starting with the two dates. The reply's
    ''' CheckLizenzDetail carries the dates back along with a validity flag.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://msdn.microsoft.com/vbasic/CheckLizenz", RequestNamespace:="http://msdn.microsoft.com/vbasic/", ResponseNamespace:="http://msdn.microsoft.com/vbasic/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function CheckLizenz(ByVal datStichdatum As Date, ByVal datLetztesStichdatum As Date, ByVal strName As String, ByVal strOrt As String, ByVal strMachineID As String, ByVal strLizenzkey As String, ByVal strRegistrierkey As String, ByVal strFreischaltkey As String) As CheckLizenzDetail
        Dim results() As Object = Me.Invoke("CheckLizenz", New Object() {datStichdatum, datLetztesStichdatum, strName, strOrt, strMachineID, strLizenzkey, strRegistrierkey, strFreischaltkey})
        Return CType(results(0),CheckLizenzDetail)
    End Function
    
    Public Function BeginCheckLizenz(ByVal datStichdatum As Date, ByVal datLetztesStichdatum As Date, ByVal strName As String, ByVal strOrt As String, ByVal strMachineID As String, ByVal strLizenzkey As String, ByVal strRegistrierkey As String, ByVal strFreischaltkey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("CheckLizenz", New Object() {datStichdatum, datLetztesStichdatum, strName, strOrt, strMachineID, strLizenzkey, strRegistrierkey, strFreischaltkey}, callback, asyncState)
    End Function
    
    Public Function EndCheckLizenz(ByVal asyncResult As System.IAsyncResult) As CheckLizenzDetail
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),CheckLizenzDetail)
    End Function
    
    ''' <summary>
    ''' Takes the same identity arguments as CheckLizenz, with a product group id placed first, and
    ''' returns a DataSet inside UpdateWebDetail.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://msdn.microsoft.com/vbasic/UpdateServerDaten", RequestNamespace:="http://msdn.microsoft.com/vbasic/", ResponseNamespace:="http://msdn.microsoft.com/vbasic/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdateServerDaten(ByVal strIDProduktgruppe As String, ByVal datStichdatum As Date, ByVal datLetztesStichdatum As Date, ByVal strName As String, ByVal strOrt As String, ByVal strMachineID As String, ByVal strLizenzkey As String, ByVal strRegistrierkey As String, ByVal strFreischaltkey As String) As UpdateWebDetail
        Dim results() As Object = Me.Invoke("UpdateServerDaten", New Object() {strIDProduktgruppe, datStichdatum, datLetztesStichdatum, strName, strOrt, strMachineID, strLizenzkey, strRegistrierkey, strFreischaltkey})
        Return CType(results(0),UpdateWebDetail)
    End Function
    
    Public Function BeginUpdateServerDaten(ByVal strIDProduktgruppe As String, ByVal datStichdatum As Date, ByVal datLetztesStichdatum As Date, ByVal strName As String, ByVal strOrt As String, ByVal strMachineID As String, ByVal strLizenzkey As String, ByVal strRegistrierkey As String, ByVal strFreischaltkey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("UpdateServerDaten", New Object() {strIDProduktgruppe, datStichdatum, datLetztesStichdatum, strName, strOrt, strMachineID, strLizenzkey, strRegistrierkey, strFreischaltkey}, callback, asyncState)
    End Function
    
    Public Function EndUpdateServerDaten(ByVal asyncResult As System.IAsyncResult) As UpdateWebDetail
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),UpdateWebDetail)
    End Function
    
    ''' <summary>
    ''' Takes a table name and file id ahead of the same identity arguments and returns the file
    ''' bytes with status fields.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://msdn.microsoft.com/vbasic/UpdateGetFile", RequestNamespace:="http://msdn.microsoft.com/vbasic/", ResponseNamespace:="http://msdn.microsoft.com/vbasic/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdateGetFile(ByVal strDatatableName As String, ByVal strIDFilename As String, ByVal datStichdatum As Date, ByVal datLetztesStichdatum As Date, ByVal strName As String, ByVal strOrt As String, ByVal strMachineID As String, ByVal strLizenzkey As String, ByVal strRegistrierkey As String, ByVal strFreischaltkey As String) As UpdateWebFileDetail
        Dim results() As Object = Me.Invoke("UpdateGetFile", New Object() {strDatatableName, strIDFilename, datStichdatum, datLetztesStichdatum, strName, strOrt, strMachineID, strLizenzkey, strRegistrierkey, strFreischaltkey})
        Return CType(results(0),UpdateWebFileDetail)
    End Function
    
    Public Function BeginUpdateGetFile(ByVal strDatatableName As String, ByVal strIDFilename As String, ByVal datStichdatum As Date, ByVal datLetztesStichdatum As Date, ByVal strName As String, ByVal strOrt As String, ByVal strMachineID As String, ByVal strLizenzkey As String, ByVal strRegistrierkey As String, ByVal strFreischaltkey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("UpdateGetFile", New Object() {strDatatableName, strIDFilename, datStichdatum, datLetztesStichdatum, strName, strOrt, strMachineID, strLizenzkey, strRegistrierkey, strFreischaltkey}, callback, asyncState)
    End Function
    
    Public Function EndUpdateGetFile(ByVal asyncResult As System.IAsyncResult) As UpdateWebFileDetail
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),UpdateWebFileDetail)
    End Function
    
    ''' <summary>
    ''' This is the only update call that sends just a file id, without the dates or key values.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://msdn.microsoft.com/vbasic/UpdateGetFileIndex", RequestNamespace:="http://msdn.microsoft.com/vbasic/", ResponseNamespace:="http://msdn.microsoft.com/vbasic/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdateGetFileIndex(ByVal strIDFilename As String) As UpdateWebFileIndexDetail
        Dim results() As Object = Me.Invoke("UpdateGetFileIndex", New Object() {strIDFilename})
        Return CType(results(0),UpdateWebFileIndexDetail)
    End Function
    
    Public Function BeginUpdateGetFileIndex(ByVal strIDFilename As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("UpdateGetFileIndex", New Object() {strIDFilename}, callback, asyncState)
    End Function
    
    Public Function EndUpdateGetFileIndex(ByVal asyncResult As System.IAsyncResult) As UpdateWebFileIndexDetail
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),UpdateWebFileIndexDetail)
    End Function
    
    ''' <summary>
    ''' The operation takes no arguments and returns one string.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://msdn.microsoft.com/vbasic/About", RequestNamespace:="http://msdn.microsoft.com/vbasic/", ResponseNamespace:="http://msdn.microsoft.com/vbasic/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function About() As String
        ' New Object(-1) {} is an empty array, so the request carries no parameters.
        Dim results() As Object = Me.Invoke("About", New Object(-1) {})
        Return CType(results(0),String)
    End Function
    
    Public Function BeginAbout(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("About", New Object(-1) {}, callback, asyncState)
    End Function
    
    Public Function EndAbout(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
End Class

''' <summary>
''' Reply type for both license activation calls. Its public fields are serialized as elements named
''' after the fields, so renaming a field breaks deserialization of the server's reply.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://msdn.microsoft.com/vbasic/")>  _
Public Class LizenzWebDetail
    
    Public intLizenznummer As Long
    
    Public strKunde As String
    
    Public strOrt As String
    
    Public strLizenzkey As String
    
    Public strRegistrierkey As String
    
    Public strFreischaltkey As String
    
    Public strIDLizenztyp As String
    
    Public intLizenzart As Long
    
    Public intIDProduktgruppe As Long
    
    Public strMeldung As String
End Class

''' <summary>
''' Reply for UpdateGetFileIndex: a message, a status flag and an index DataSet, which the
''' XmlSerializer carries as embedded schema and data.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://msdn.microsoft.com/vbasic/")>  _
Public Class UpdateWebFileIndexDetail
    
    Public strMeldung As String
    
    Public bolInOrdnung As Boolean
    
    Public dsIndex As System.Data.DataSet
End Class

''' <summary>
''' Reply for UpdateGetFile; strIDIndex holds an index id as a string.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://msdn.microsoft.com/vbasic/")>  _
Public Class UpdateWebFileDetail
    
    ''' <summary>
    ''' The file content travels as base64 text in the XML and is decoded into this array when the
    ''' reply is read.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
    Public bytFile() As Byte
    
    ''' <summary>
    ''' The field is declared as Long, so the size is carried as a 64-bit integer.
    ''' </summary>
    Public dblFileSize As Long
    
    Public strMeldung As String
    
    Public bolInOrdnung As Boolean
    
    Public strIDIndex As String
End Class

''' <summary>
''' Reply for UpdateServerDaten: a DataSet of server data plus a message string.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://msdn.microsoft.com/vbasic/")>  _
Public Class UpdateWebDetail
    
    Public dsServerDaten As System.Data.DataSet
    
    Public strMeldung As String
End Class

''' <summary>
''' Reply for CheckLizenz; bolGueltig defaults to False when the element is absent from the reply.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://msdn.microsoft.com/vbasic/")>  _
Public Class CheckLizenzDetail
    
    Public datStichdatum As Date
    
    Public datLetztesStichdatum As Date
    
    Public bolGueltig As Boolean
    
    Public strMeldung As String
End Class
End Namespace
