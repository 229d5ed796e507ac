' STAND-IN for the hospital program's sign-in page (not part of this screen): /Login.aspx puts the
' values it is given (UserCode, HoCode, OpCounter, IpCounter, CounterCode, PHCounter, BLCode) into
' the session, as a real sign-in would, and returns to ReturnUrl. It checks no password.
Imports System.Web
Public Class LoginHandler
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request("UserCode") = "" Then
            context.Response.ContentType = "text/plain"
            context.Response.Write("Sign-in stand-in: add UserCode, HoCode, OpCounter, IpCounter, CounterCode, PHCounter and BLCode to this address.")
            Return
        End If
        For Each key In {"UserCode", "HoCode", "OpCounter", "IpCounter", "CounterCode", "PHCounter", "BLCode"}
            context.Session(key) = context.Request(key)
        Next
        context.Response.Redirect(If(context.Request("ReturnUrl"), "/OP/AdvanceRefund.aspx?Module=OP"))
    End Sub

End Class
