''' <summary>
''' Stand-in for the hospital application's sign-in, which is not part of this project:
''' ~/SignIn.ashx?UserCode=...&amp;ReturnUrl=... puts UserCode into Session("UserCode"), as the
''' real sign-in does for a signed-in user, and goes on to ReturnUrl in this application.
''' </summary>
Public Class SignIn
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        context.Session("UserCode") = context.Request("UserCode")
        context.Response.Redirect("~/" & If(context.Request("ReturnUrl"), "").TrimStart("/"c))
    End Sub
End Class
