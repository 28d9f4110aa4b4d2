Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.Security
Imports System.Web.UI

Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>The CRM pages' own helpers: the sign-in gate, dates, scripts and the log.</summary>
    Public Class GenFunction

        ''' <summary>Sends a request without a signed-in CRM user to the sign-in page, with the way back.</summary>
        Public Sub CheckCRMSession()
            Dim context As HttpContext = HttpContext.Current
            If Not context.Request.IsAuthenticated Then
                context.Response.Redirect(FormsAuthentication.LoginUrl & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        Public Function GetDateString(ByVal dt As Date, ByVal format As String) As String
            Return dt.ToString(format, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Parses text in exactly that format; dt stays as it was when it does not parse.</summary>
        Public Sub ConvertToDate(ByVal text As String, ByRef dt As Date, ByVal format As String)
            Dim parsed As Date
            If Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then dt = parsed
        End Sub

        ''' <summary>Runs the script once the page has loaded, on a full load and on an async postback alike.</summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTags As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, addScriptTags)
        End Sub

        ''' <summary>Appends a dated entry to the log file named by the LogFile setting.</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal user As String, ByVal source As String)
            Dim entry As String = String.Format("{0:yyyy-MM-dd HH:mm:ss} {1} {2} {3}{4}{5}{4}", Date.Now, message, user, source, Environment.NewLine, ex)
            File.AppendAllText(HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile")), entry)
        End Sub
    End Class
End Namespace
