Imports System.Web

' STAND-IN for the hospital system's sign-in, which is not part of this code and is not rebuilt.
' It checks nothing: it puts UserCode and DoCode from its query string into the session and sends
' the browser back to ReturnUrl; without a UserCode it shows a form that asks for them.
Public Class SignInStub
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = If(context.Request("ReturnUrl"), "/")
        If String.IsNullOrEmpty(context.Request("UserCode")) Then
            context.Response.Write("<form>Sign-in stand-in. User <input name=""UserCode""> Doctor <input name=""DoCode""><input type=""hidden"" name=""ReturnUrl"" value=""" + HttpUtility.HtmlAttributeEncode(returnUrl) + """><input type=""submit"" value=""Sign in""></form>")
            Return
        End If
        context.Session("UserCode") = context.Request("UserCode")
        context.Session("DoCode") = context.Request("DoCode")
        context.Response.Redirect(returnUrl)
    End Sub
End Class
