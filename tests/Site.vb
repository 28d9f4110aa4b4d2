Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Web.Script.Serialization

''' <summary>The site that "./run.sh test" serves for the tests: its address and its folder.</summary>
Public Module Site
    Public ReadOnly Url As String = Environment.GetEnvironmentVariable("SITE_URL")
    Public ReadOnly Folder As String = Environment.GetEnvironmentVariable("SITE_DIR")
    Public Const PagePath As String = "/CRM/CRMAnalysisReportDept.aspx"

    ''' <summary>A client that follows no redirect, so each step of the sign-in can be seen.</summary>
    Public Function NewClient() As HttpClient
        Return New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer}) With {.BaseAddress = New Uri(Url)}
    End Function

    ''' <summary>Calls a page method as the page's script does and returns its answer, "d".</summary>
    Public Function CallPageMethod(name As String, args As Object) As Object
        Dim serializer As New JavaScriptSerializer
        Using client = NewClient()
            Dim body As New StringContent(serializer.Serialize(args), Encoding.UTF8, "application/json")
            Dim response = client.PostAsync(PagePath & "/" & name, body).Result
            Return serializer.Deserialize(Of Dictionary(Of String, Object))(response.Content.ReadAsStringAsync().Result)("d")
        End Using
    End Function

    Public Function AppData(file As String) As String
        Return Path.Combine(Folder, "App_Data", file)
    End Function
End Module
