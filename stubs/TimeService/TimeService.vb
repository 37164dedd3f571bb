' Stand-in for the TimeService web service (/simplestwebservicevb/timeservicevb.asmx) that the
' proxies of 016 and 027 call; that service is not in this repository.
Imports System.Web.Services

<WebService(Namespace:="http://tempuri.org/")>
Public Class TimeService
    Inherits WebService

    ''' <summary>The long time, with seconds, or the short time.</summary>
    <WebMethod()>
    Public Function GetTime(ByVal ShowSeconds As Boolean) As String
        If ShowSeconds Then Return DateTime.Now.ToLongTimeString()
        Return DateTime.Now.ToShortTimeString()
    End Function

End Class
