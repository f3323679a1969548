' STAND-IN for the hospital's sign-in service, which is not part of this project: it checks no password.
' It puts the session values the page reads (UserCode, UserName, HoCode, OutletCode, CACounterCode,
' CAMedReqToOuCode) from what it is given, then returns to ReturnUrl. Mapped in web.config as ~/SignIn.ashx.
Imports System.Web.SessionState

Public Class SignInStub
    Implements IHttpHandler, IRequiresSessionState

    Private Shared ReadOnly Fields() As String = {"UserCode", "UserName", "HoCode", "OutletCode", "CACounterCode", "CAMedReqToOuCode"}

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = context.Request("ReturnUrl")
        If returnUrl = "" OrElse Not returnUrl.StartsWith("/") OrElse returnUrl.StartsWith("//") Then returnUrl = "~/NS/MedicineRequest.aspx"
        If context.Request.HttpMethod = "POST" Then
            For Each field As String In Fields
                context.Session(field) = context.Request.Form(field)
            Next
            context.Response.Redirect(returnUrl, False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in (stand-in)</title></head><body><h3>Sign in (stand-in)</h3><form method=""post"">")
        For Each field As String In Fields
            context.Response.Write("<p><label>" & field & " <input name=""" & field & """ /></label></p>")
        Next
        context.Response.Write("<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ /><button type=""submit"">Sign in</button></form></body></html>")
    End Sub
End Class
