''' <summary>
''' ~/BloodBank/ErrorForm.aspx: shows the Message from the query string, such as the page's
''' "Session Expired.".
''' </summary>
Public Class BloodBank_ErrorForm
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><meta charset=""utf-8"" /><title>Blood Bank - Error</title></head><body><p id=""errorMessage"">" &
            HttpUtility.HtmlEncode(context.Request.QueryString("Message")) & "</p></body></html>")
    End Sub
End Class
