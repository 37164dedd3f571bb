Imports System.Web.Services
Imports System.Web.Security

<System.Web.Services.WebService(Namespace:="http://tempuri.org/")> _
Public Class Service1
    Inherits System.Web.Services.WebService

#Region " Web Services Designer Generated Code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Web Services Designer.
        InitializeComponent()

    End Sub

    'Required by the Web Services Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Services Designer
    'It can be modified using the Web Services Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        'CODEGEN: This procedure is required by the Web Services Designer
        'Do not modify it using the code editor.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

    <WebMethod()> _
    Public Function Login(ByVal UserID As String, ByVal Password As String) As String
        ' The Password MUST be empty, or else you'll get an exception!
        '   You authenticate however you like, and you 
        '   don't need to get the Password from the client; the client is really
        '   just computing a session key in this approach.
        If Password = "" Then

            Dim t As New System.Web.Security.FormsAuthenticationTicket( _
            UserID, False, 1) ' 1-minute timeout

            ' Sure, you could use the built-in FormsAuthentication.SetAuthCookie
            ' and pass that cookie back, but it's XML-encoded and more verbose
            ' than we need, and this way we let the client do the storing
            ' so more than one different login can be active at once on the same
            ' domain without the cookies bumping heads.

            Return System.Web.Security.FormsAuthentication.Encrypt(t)
        Else
            Throw New Exception("Password must be blank")
        End If
    End Function


    <WebMethod()> _
    Public Function GetArticle( _
    ByVal SessionKey As String, ByVal ArticleID As String) As String
        ' This is the code you actually want to use. 
        '   It checks the session key's expiration--just make sure sensitive
        '   internal methods are marked Private or at least Friend!
        Dim UserID As String = MyOwnDecodeAndVerify(SessionKey)
        Return "Hi, " & UserID & ", the text of article #" & _
        ArticleID & " would go here"

    End Function

    Private Function MyOwnDecodeAndVerify( _
    ByVal SessionKey As String) As String
        ' Decrypts the session key and makes sure it has not expired.
        Dim t As System.Web.Security.FormsAuthenticationTicket
        t = System.Web.Security.FormsAuthentication.Decrypt(SessionKey)

        If t.Expired Then
            ' Throw an exception or otherwise report the expiration
            Throw New Exception("Expired")
        End If

        ' Return the UserID.
        Return t.Name

    End Function

End Class
