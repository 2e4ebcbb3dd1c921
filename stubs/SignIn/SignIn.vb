' STAND-IN: not the lab portal's sign-in, which is not part of this program. It asks for a user code,
' hospital code and referring-centre code (no password, any values), puts them in the session and
' returns to the page that sent the browser here.
Public Class SignIn
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = If(context.Request("ReturnUrl"), "")
        If Not returnUrl.StartsWith("/") OrElse returnUrl.StartsWith("//") Then returnUrl = VirtualPathUtility.ToAbsolute("~/LP/LPLabSampleCollection.aspx")
        If context.Request.HttpMethod = "POST" Then
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Session("LPRHCode") = context.Request.Form("LPRHCode")
            context.Response.Redirect(returnUrl)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in (stand-in)</title></head><body><h3>Lab portal sign-in (stand-in)</h3>" &
            "<form method='post'><input type='hidden' name='ReturnUrl' value='" & HttpUtility.HtmlAttributeEncode(returnUrl) & "'/>" &
            "<p><label>User code <input name='UserCode' required/></label></p>" &
            "<p><label>Hospital code <input name='HoCode' required/></label></p>" &
            "<p><label>Referring centre code <input name='LPRHCode' required/></label></p>" &
            "<p><button type='submit'>Sign in</button></p></form></body></html>")
    End Sub

End Class
