' Stand-in for the larger program's sign-in, which is not part of this page: it signs nobody in for
' real. Opened as ~/Login.aspx?UserCode=...&HoCode=..., it puts the two codes it is given into the
' session and sends the browser on to the page; without them it shows a form that asks for them.
Imports System.Web

Public Class SignInStandIn
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If Len(context.Request("UserCode")) > 0 AndAlso Len(context.Request("HoCode")) > 0 Then
            context.Session("UserCode") = context.Request("UserCode")
            context.Session("HoCode") = context.Request("HoCode")
            context.Response.Redirect("~/FAInterface/HospitalIncomeGroupMapping.aspx", False)
        Else
            context.Response.Write("<html><body><form method=""get"">User code <input name=""UserCode"" /> Hospital code <input name=""HoCode"" /> <input type=""submit"" value=""Sign in"" /></form></body></html>")
        End If
    End Sub

End Class
