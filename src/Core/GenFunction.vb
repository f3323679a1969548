Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Helpers the pages share: sign-in check, browser scripts, the log file, dates.</summary>
    Public Class GenFunction
        ''' <summary>Sends a request without a signed-in user to the sign-in address (appSettings SignInUrl), which
        ''' brings the user back to ReturnUrl.</summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("UserCode") Is Nothing OrElse context.Session("UserCode").ToString = "" Then
                context.Response.Redirect(VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("SignInUrl")) &
                                          "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>Runs the script in the browser once this response (full or partial postback) is loaded;
        ''' with afterReady it waits for the document to be ready.</summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal afterReady As Boolean)
            If afterReady Then script = "$(function(){" & script & "});"
            ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString, script, True)
        End Sub

        ''' <summary>Appends the message and the exception to the log file (appSettings LogFile).</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal extra As String)
            Dim path As String = ConfigurationManager.AppSettings("LogFile")
            If path.StartsWith("~") Then path = HostingEnvironment.MapPath(path)
            File.AppendAllText(path, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message &
                               Environment.NewLine & If(ex Is Nothing, "", ex.ToString & Environment.NewLine))
        End Sub

        Public Function ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String) As Boolean
            Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
        End Function

        Public Function GetDateString(ByVal value As Object, ByVal format As String) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return CDate(value).ToString(format, CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
