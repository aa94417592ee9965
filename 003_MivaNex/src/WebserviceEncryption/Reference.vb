' Client-side SOAP proxy for a service offering three operations: getPublicKey, Login and
' getBalance. All three are document-literal, wrapped calls to the URL set in the constructor,
' each with synchronous and Begin/End forms. getBalance alone attaches a SOAP header taken from
' the shared UserInfoValue field. Set that field to a UserInfo holding UserID and Password before
' calling either form of getBalance.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebserviceEncryption
    
    <System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The SoapHeader attribute on getBalance names this field by its string. Whatever it holds
        ''' when getBalance is invoked is serialized into the request header. Renaming the field
        ''' requires changing that string too.
        ''' </summary>
        Public UserInfoValue As UserInfo
        
        Public Sub New()
            MyBase.New
            ' Default endpoint; assign Url afterwards to point the proxy elsewhere.
            Me.Url = "http://localhost/PelvoTra/Service1.asmx"
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getPublicKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getPublicKey() As String
            ' No request parameters; element zero of the results is the returned string.
            Dim results() As Object = Me.Invoke("getPublicKey", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Function BegingetPublicKey(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getPublicKey", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetPublicKey(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Login", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Login(ByVal UserID As String, ByVal password As String) As Boolean
            ' Array order must match the method's parameter order, UserID then password, because
            ' Invoke maps the values to the wire elements by position.
            Dim results() As Object = Me.Invoke("Login", New Object() {UserID, password})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginLogin(ByVal UserID As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same argument shape as Login, so the asynchronous request is identical on the wire.
            Return Me.BeginInvoke("Login", New Object() {UserID, password}, callback, asyncState)
        End Function
        
        Public Function EndLogin(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The header attribute ties this operation to UserInfoValue, so credentials travel in the
        ''' SOAP header rather than as parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getBalance", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("UserInfoValue")>  _
        Public Function getBalance() As String
            ' This service returns the balance as a String, unlike the Double-returning proxy in
            ' BasicAuth.
            Dim results() As Object = Me.Invoke("getBalance", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Function BegingetBalance(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' BeginInvoke resolves the same "getBalance" metadata by name, so the UserInfoValue
            ' header is sent here as well.
            Return Me.BeginInvoke("getBalance", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetBalance(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class
    
    ''' <summary>
    ''' Header type serialized as an element in the tempuri.org namespace. IsNullable false means no
    ''' nil element is written for it.
    ''' </summary>
    <System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserInfo
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Each public field becomes a child element of the header, sent in plain form with no
        ''' transformation here.
        ''' </summary>
        Public UserID As String
        
        Public Password As String
    End Class
End Namespace
