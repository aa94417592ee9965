' Client-side SOAP proxy for one remote operation that returns an account balance as a Double.
' Each call is sent as a document-literal, wrapped SOAP request to the URL set in the constructor.
' The synchronous method and the Begin/End pair reach the same operation by the name "getBalance".
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BasicAuth
    
    <System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' Default endpoint only; callers can assign Url after construction to target another
            ' server.
            Me.Url = "http://localhost/TALRONORWebServiceBasic/Service1.asmx"
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getBalance", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getBalance() As Double
            ' The empty array means the request carries no parameters; Invoke finds this method's
            ' SOAP attribute by the name passed.
            Dim results() As Object = Me.Invoke("getBalance", New Object(-1) {})
            ' Element zero of the results array holds the deserialized return value.
            Return CType(results(0),Double)
        End Function
        
        Public Function BegingetBalance(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getBalance", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetBalance(ByVal asyncResult As System.IAsyncResult) As Double
            ' EndInvoke must get the IAsyncResult returned by BegingetBalance, and it blocks until
            ' the response arrives.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Double)
        End Function
    End Class
End Namespace
