Imports System.Net
Imports System.Web.Services.Protocols

Namespace SessionAndExceptionDemoClientVB

    Public Module App

        ''' <summary>
        ''' Calls the operations named on the command line, in order, on one proxy, and prints
        ''' each result or the service's fault.
        ''' </summary>
        Sub Main(ByVal args() As String)
            Dim proxy As New localhost.Service1
            ' The session hit count goes on only if the session cookie is sent back.
            proxy.CookieContainer = New CookieContainer
            For Each operation As String In args
                Try
                    Console.WriteLine(operation & ": " & CStr(CallByName(proxy, operation, CallType.Method)))
                Catch ex As SoapException
                    Console.WriteLine(operation & ": " & ex.Message)
                End Try
            Next
        End Sub

    End Module

End Namespace
