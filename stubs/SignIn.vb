' STAND-IN for the larger program's sign-in, which is not part of this site. It checks no password: it takes
' UserCode, HoCode, UserName and MRDVerify from a small form (or the query), keeps them in the session as the
' real sign-in does, and sends the visitor back to ReturnUrl. web.config maps it to ~/Login.aspx.
Imports System.Web

Public Class SignIn
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim request = context.Request
        Dim returnUrl = If(request("ReturnUrl"), "")
        If Not returnUrl.StartsWith("/") Then returnUrl = "/"
        If request("UserCode") <> "" Then
            For Each name In {"UserCode", "HoCode", "UserName", "MRDVerify"}
                context.Session(name) = If(request(name), "")
            Next
            context.Response.Redirect(returnUrl, False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in (stand-in)</title></head><body><h3>Sign in (stand-in, no password)</h3>" &
            "<form method=""post"" action=""Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(returnUrl) & """>" &
            "<p>User code <input name=""UserCode"" value=""U01"" /></p><p>Hospital code <input name=""HoCode"" value=""H01"" /></p>" &
            "<p>User name <input name=""UserName"" value=""Admin"" /></p><p>MRD verify <input name=""MRDVerify"" value=""Y"" /></p>" &
            "<p><input type=""submit"" id=""btnSignIn"" value=""Sign in"" /></p></form></body></html>")
    End Sub
End Class
