' Client proxy for a SOAP web service reached over HTTP. Each remote operation comes as a blocking
' call plus a Begin/End pair for asynchronous use, and each passes its arguments through the base
' protocol's Invoke machinery and casts the first returned element to the declared type. Login
' receives credentials as ordinary parameters. getBalance instead sends the credentials held in
' the shared UserInfoValue field as a SOAP header, so callers must fill that field before calling
' it, synchronously or asynchronously.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(name:="Service1Soap", [Namespace]:="http://tempuri.org/")>  _
Public Class Service1
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Holds the header sent by getBalance, which names this field by its string name in
    ''' SoapHeaderAttribute. Renaming the field without changing that string breaks the header
    ''' binding.
    ''' </summary>
    Public UserInfoValue As UserInfo
    
    Public Sub New()
        MyBase.New
        ' Default endpoint set at construction. Callers may assign Url again before any call to
        ' target another server.
        Me.Url = "http://localhost/PelvoTra/Service1.asmx"
    End Sub
    
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getPublicKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function getPublicKey() As String
        ' New Object(-1) {} is a zero-length array, so the request carries no arguments. Invoke
        ' matches array elements to this method's parameters by position, and element 0 of the
        ' result is the return value.
        Dim results() As Object = Me.Invoke("getPublicKey", New Object(-1) {})
        Return CType(results(0),String)
    End Function
    
    Public Function BegingetPublicKey(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Returns at once. The supplied callback runs when the response arrives, and asyncState is
        ' handed back unchanged through the IAsyncResult.
        Return Me.BeginInvoke("getPublicKey", New Object(-1) {}, callback, asyncState)
    End Function
    
    Public Function EndgetPublicKey(ByVal asyncResult As System.IAsyncResult) As String
        ' EndInvoke waits for the request started by the matching Begin call if it has not
        ' finished yet, then yields the same result array layout as Invoke.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/decryptstring", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function decryptstring(ByVal str As String) As String
        ' The single argument must stay in the same position as the str parameter, because Invoke
        ' maps values by order.
        Dim results() As Object = Me.Invoke("decryptstring", New Object() {str})
        Return CType(results(0),String)
    End Function
    
    Public Function Begindecryptstring(ByVal str As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("decryptstring", New Object() {str}, callback, asyncState)
    End Function
    
    Public Function Enddecryptstring(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Login", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function Login(ByVal UserID As String, ByVal password As String) As Boolean
        Dim results() As Object = Me.Invoke("Login", New Object() {UserID, password})
        ' The SOAP response is deserialized to Boolean through the method's declared return type,
        ' so the cast only unboxes it.
        Return CType(results(0),Boolean)
    End Function
    
    Public Function BeginLogin(ByVal UserID As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("Login", New Object() {UserID, password}, callback, asyncState)
    End Function
    
    Public Function EndLogin(ByVal asyncResult As System.IAsyncResult) As Boolean
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    ''' <summary>
    ''' Only this operation attaches UserInfoValue. The other methods never send the header even
    ''' when it is set.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getBalance", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
     System.Web.Services.Protocols.SoapHeaderAttribute("UserInfoValue")>  _
    Public Function getBalance() As String
        Dim results() As Object = Me.Invoke("getBalance", New Object(-1) {})
        Return CType(results(0),String)
    End Function
    
    Public Function BegingetBalance(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("getBalance", New Object(-1) {}, callback, asyncState)
    End Function
    
    Public Function EndgetBalance(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
End Class

''' <summary>
''' Header payload serialized under the service namespace. IsNullable false means a Nothing instance
''' is not written as an explicit nil element.
''' </summary>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class UserInfo
    Inherits System.Web.Services.Protocols.SoapHeader
    
    ''' <summary>
    ''' UserID and Password are serialized as child elements of the header in declaration order.
    ''' </summary>
    Public UserID As String
    
    Public Password As String
End Class
