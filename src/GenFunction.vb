Imports System.Web
Imports System.Web.UI

''' <summary>Helpers shared by the site's pages.</summary>
Public Class GenFunction

    ''' <summary>Sends a visitor with no signed-in user to the sign-in page, which brings the visitor back.</summary>
    Public Sub CheckSession()
        Dim context = HttpContext.Current
        If context.Session("UserCode") Is Nothing OrElse context.Session("UserCode").ToString() = "" Then
            context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
        End If
    End Sub

    ''' <summary>Appends the message and the exception to the site's log file, App_Data/Error.log.</summary>
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal source As String, ByVal extra As String)
        Dim folder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data")
        IO.Directory.CreateDirectory(folder)
        IO.File.AppendAllText(IO.Path.Combine(folder, "Error.log"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & vbCrLf & If(ex Is Nothing, "", ex.ToString() & vbCrLf))
    End Sub

    ''' <summary>Runs the script in the browser after the page (or the async postback) loads.</summary>
    Public Sub RunScript(ByVal page As Page, ByVal script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            script = "$(document).ready(function() { " & "  " & script & "});"
        End If
        ScriptManager.RegisterClientScriptBlock(page, page.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), script, True)
    End Sub

    ''' <summary>Parses the text exactly in the format; False when it does not fit.</summary>
    Public Function ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String) As Boolean
        Return Date.TryParseExact(text, format, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, value)
    End Function
End Class
