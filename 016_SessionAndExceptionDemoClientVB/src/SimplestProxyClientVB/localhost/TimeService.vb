' Calls a SOAP web service's GetTime operation over HTTP, either blocking or through a Begin/End
' asynchronous pair. The base SoapHttpClientProtocol turns the ShowSeconds flag into a literal,
' wrapped request, posts it to Url and returns the response values as an object array. EndGetTime
' must be given the IAsyncResult that BeginGetTime returned.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace SimplestProxyClientVB.localhost
    
    '''<remarks/>
    <System.Web.Services.WebServiceBindingAttribute(Name:="TimeServiceSoap", [Namespace]:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TimeService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Each call posts to whatever Url holds at that moment, so callers can reassign it
            ' after construction.
            Me.Url = "http://localhost/simplestwebservicevb/timeservicevb.asmx"
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTime", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTime(ByVal ShowSeconds As Boolean) As String
            ' The name passed to Invoke selects this method's SOAP attribute, so it must match the
            ' method name.
            Dim results() As Object = Me.Invoke("GetTime", New Object() {ShowSeconds})
            ' The return value is the first element, and CType fails if it is not a string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetTime(ByVal ShowSeconds As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTime", New Object() {ShowSeconds}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetTime(ByVal asyncResult As System.IAsyncResult) As String
            ' Waits for the call begun by BeginGetTime and raises any failure from that call here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class
End Namespace
