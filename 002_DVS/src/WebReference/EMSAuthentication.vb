'*****************************************************************************************************/
'EMSAuthentication.vb
'Proxy of the EMSAuthentication web service (the web reference's class). Callers set Url from the
'application settings before each call.
'*****************************************************************************************************/
Namespace Global.DVS.WebReference
    ''' <summary>
    ''' The binding name and namespace given here set the XML namespace of every SOAP message this
    ''' proxy sends, so they must match the service's own.
    ''' </summary>
    <System.Web.Services.WebServiceBinding(Name:="EMSAuthenticationSoap", [Namespace]:="http://tempuri.org/")>
    Public Class EMSAuthentication
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        <System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/GetIPAddress")>
        Public Function GetIPAddress() As String
            ' Invoke blocks until the reply arrives and returns its values as an array whose first
            ' element is the method's return value; CType throws if that element isn't a String.
            Return CType(Me.Invoke("GetIPAddress", New Object() {})(0), String)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/VersionConutrolentry")>
        Public Function VersionConutrolentry(ByVal strKey As String, ByVal strVersionNo As String) As DataSet
            ' The argument array maps by position onto the web method's parameters, so its order
            ' must follow theirs.
            Return CType(Me.Invoke("VersionConutrolentry", New Object() {strKey, strVersionNo})(0), DataSet)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/CallEncrypt")>
        Public Function CallEncrypt(ByVal strKey As String, ByVal str1 As String, ByVal str2 As String, ByVal str3 As String, ByVal str4 As String) As String()
            ' A Nothing reply casts to Nothing, not to an empty array.
            Return CType(Me.Invoke("CallEncrypt", New Object() {strKey, str1, str2, str3, str4})(0), String())
        End Function
    End Class
End Namespace
