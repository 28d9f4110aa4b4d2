' Stand-in for the larger CRM's sign-in service, which this program does not hold: it signs in
' whatever user name it is given, with no password check, and sends the browser back.
Imports System.Web
Imports System.Web.Security

Public Class SignIn
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim user As String = context.Request("user")
        If String.IsNullOrEmpty(user) Then
            context.Response.Write("<!DOCTYPE html><html><body><form method='get'><h3>CRM sign-in (stand-in)</h3>" &
                "User name: <input name='user' autofocus='autofocus' />" &
                "<input type='hidden' name='ReturnUrl' value='" & HttpUtility.HtmlAttributeEncode(context.Request("ReturnUrl")) & "' />" &
                "<input type='submit' value='Sign in' /></form></body></html>")
        Else
            FormsAuthentication.RedirectFromLoginPage(user, False)
        End If
    End Sub
End Class
