' STAND-IN for the hospital's sign-in service, which is not part of this project. Served at
' ~/Login.aspx (web.config), where GenFunction.CheckSession sends the browser. It takes a user code,
' reads that user's name and group from the users table, sets Session("UserCode"),
' Session("UserName") and Session("grpID"), and returns to ReturnUrl. It checks no password.
Imports Cylaza.Mediware.CAS.Core

Public Class SignInStandIn
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return False
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim userCode As String = context.Request("UserCode")
        Dim returnUrl As String = context.Request("ReturnUrl")
        Dim message As String = ""
        If userCode <> "" Then
            Dim dt As DataTable = GetDataTable("SELECT us_name, grp_id FROM users WHERE us_code = @p0", userCode)
            If dt.Rows.Count > 0 Then
                context.Session("UserCode") = userCode
                context.Session("UserName") = dt.Rows(0)("us_name")
                context.Session("grpID") = dt.Rows(0)("grp_id")
                context.Response.Redirect(If(returnUrl, "~/"), False)
                Return
            End If
            context.Response.StatusCode = Net.HttpStatusCode.Forbidden
            message = "<p>Unknown user code.</p>"
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<html><body><form method=""get"">" & message & "User code <input name=""UserCode"" />" &
            "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ /><input type=""submit"" value=""Sign in"" /></form></body></html>")
    End Sub
End Class
