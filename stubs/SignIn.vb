Imports System.Web
Imports System.Web.SessionState

''' <summary>
''' Stand-in for the hospital system's sign-in page, which is not part of this project. The same
''' application serves it, so it shares the page's session. /SignIn.ashx?hocode=CODE&amp;ReturnUrl=URL
''' stores the hospital code as Session("hocode") and returns to ReturnUrl; without hocode it shows
''' a form that asks for one.
''' </summary>
Public Class SignInStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = If(context.Request("ReturnUrl"), "~/EMR/NursesAssessment.aspx")
        If String.IsNullOrEmpty(context.Request("hocode")) Then
            context.Response.Write("<!DOCTYPE html><html><body><form method=""get"">Hospital code: <input name=""hocode"" />" &
                "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ /> " &
                "<input type=""submit"" value=""Sign in"" /></form></body></html>")
        Else
            context.Session("hocode") = context.Request("hocode")
            context.Response.Redirect(returnUrl, False)
        End If
    End Sub
End Class
