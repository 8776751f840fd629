' Stand-in for the CRM sign-in service, which is outside this program: no password, no user store.
' Given a whole-number UserCode it signs that user in (Session("UserCode")) and sends him on to ReturnUrl;
' without one it shows a one-field form that asks for it. Mapped in web.config at CRM/CRMLogin.aspx.
Public Class CRMLogin
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim userCode As Integer
        If Integer.TryParse(context.Request("UserCode"), userCode) Then
            context.Session("UserCode") = userCode
            context.Response.Redirect(If(context.Request.QueryString("ReturnUrl"), "~/CRM/CRMDepartments.aspx"))
        Else
            context.Response.Write("<html><body><form method=""post"">User code: <input name=""UserCode"" /> <input type=""submit"" value=""Sign in"" /></form></body></html>")
        End If
    End Sub

End Class
