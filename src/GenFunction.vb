Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

' Helpers that the site's pages share.
Public Class GenFunction

    ' Sends a user without a signed-in session to the sign-in page, and back here after it.
    Public Sub CheckSession()
        Dim context = HttpContext.Current
        If context.Session("UserCode") Is Nothing Then
            context.Response.Redirect("/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
        End If
    End Sub

    ' Runs a script in the browser once the page (or the partial postback) is loaded; onReady waits for the DOM.
    Public Sub RunScript(page As Page, script As String, onReady As Boolean)
        If onReady Then script = "$(function () { " & script & " });"
        ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), script, True)
    End Sub

    ' Reads a date in the given format; False when it is not one.
    Public Function ConvertToDate(text As String, ByRef value As DateTime, format As String) As Boolean
        Return DateTime.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
    End Function

    Public Sub AddToLogFile(message As String, ex As Exception, userCode As String, machine As String)
        Dim path = HttpContext.Current.Server.MapPath("~/App_Data/error.log")
        File.AppendAllText(path, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " " & userCode & " " & machine & vbLf & If(ex IsNot Nothing, ex.ToString() & vbLf, ""))
    End Sub

    Public Function GetClientIPAddress() As String
        Return HttpContext.Current.Request.UserHostAddress
    End Function

End Class
