' Wraps a remote GetTime SOAP operation as a client class that sends one Boolean and reads back
' one string. GetTime blocks until the reply arrives, while BeginGetTime starts the same request
' and returns at once; EndGetTime must later get that call's IAsyncResult to collect the string.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="TimeServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class TimeService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' Every request goes to this address unless a caller changes Url first.
            Me.Url = "http://localhost/simplestwebservicevb/timeservicevb.asmx"
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTime", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTime(ByVal ShowSeconds As Boolean) As String
            ' The operation name and argument order must match the service's method, and the
            ' reply's first element holds the string.
            Dim results() As Object = Me.Invoke("GetTime", New Object() {ShowSeconds})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetTime(ByVal ShowSeconds As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTime", New Object() {ShowSeconds}, callback, asyncState)
        End Function
        
        Public Function EndGetTime(ByVal asyncResult As System.IAsyncResult) As String
            ' A failed request raises its error here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class
    
End Namespace
