' Acts as a SOAP client proxy that sends three parameterless operations to a web service over HTTP
' and hands back their results. Each operation has a blocking form built on Invoke, plus a
' Begin/End pair built on BeginInvoke and EndInvoke. All of them share the endpoint Url held by
' the base class. Every reply arrives as an object array whose first element is the operation's
' return value.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace SessionAndExceptionDemoClientVB.localhost
    
    ''' <summary>
    ''' The binding name and namespace here, together with each method's SOAPAction attribute, set
    ''' the SOAP envelope and action header that are sent, so they must agree with what the service
    ''' expects.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://www.sampleco.example/")>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' The default endpoint is a local server; callers can assign Url after construction to
            ' target another host.
            Me.Url = "http://localhost/sessionandexceptiondemoservicevb/service1.asmx"
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.sampleco.example/IncrementAndReturnSessionHitCount", RequestNamespace:="http://www.sampleco.example/", ResponseNamespace:="http://www.sampleco.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IncrementAndReturnSessionHitCount() As String
            ' New Object(-1) {} is a zero-length argument array, because the operation takes no
            ' parameters; if the service replies with a SOAP fault, Invoke raises a SoapException
            ' instead of returning.
            Dim results() As Object = Me.Invoke("IncrementAndReturnSessionHitCount", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The request runs in the background; callback, if given, fires on completion, and
        ''' asyncState is passed through on the returned IAsyncResult.
        ''' </summary>
        Public Function BeginIncrementAndReturnSessionHitCount(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("IncrementAndReturnSessionHitCount", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' asyncResult must come from the matching Begin call; EndInvoke blocks until the reply
        ''' arrives and throws on a fault, and Option Strict Off permits the narrowing CType from
        ''' Object to String.
        ''' </summary>
        Public Function EndIncrementAndReturnSessionHitCount(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.sampleco.example/IncrementAndReturnApplicationHitCount", RequestNamespace:="http://www.sampleco.example/", ResponseNamespace:="http://www.sampleco.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IncrementAndReturnApplicationHitCount() As Object
            ' This result comes back as an untyped Object with no conversion, so callers must cast
            ' it themselves.
            Dim results() As Object = Me.Invoke("IncrementAndReturnApplicationHitCount", New Object(-1) {})
            Return results(0)
        End Function
        
        Public Function BeginIncrementAndReturnApplicationHitCount(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("IncrementAndReturnApplicationHitCount", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndIncrementAndReturnApplicationHitCount(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.sampleco.example/CauseAnException", RequestNamespace:="http://www.sampleco.example/", ResponseNamespace:="http://www.sampleco.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CauseAnException() As Object
            Dim results() As Object = Me.Invoke("CauseAnException", New Object(-1) {})
            Return results(0)
        End Function
        
        Public Function BeginCauseAnException(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CauseAnException", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndCauseAnException(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
    End Class
    
End Namespace
