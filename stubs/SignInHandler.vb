' Stand-in for the larger program's sign-in: it signs nobody in for real. Given HoCode (and StoreCounter, PHCode) in
' the query or the form, it puts them into the session under those names and sends the user back to ReturnUrl;
' without a HoCode it answers a small form for the three.
Imports System.Web
Imports System.Web.SessionState

Public Class SignInHandler
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = If(context.Request("ReturnUrl"), "~/PharmacyStore/ItemSearch.aspx")
        If Trim(context.Request("HoCode")) <> "" Then
            For Each name As String In {"HoCode", "StoreCounter", "PHCode"}
                context.Session(name) = Trim(context.Request(name))
            Next
            context.Response.Redirect(returnUrl)
        Else
            context.Response.ContentType = "text/html"
            context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method='post'>" &
                "<p>HO code <input name='HoCode' /></p><p>Store <input name='StoreCounter' /></p><p>Pharmacy <input name='PHCode' /></p>" &
                "<input type='hidden' name='ReturnUrl' value='" & HttpUtility.HtmlAttributeEncode(returnUrl) & "' />" &
                "<input type='submit' value='Sign in' /></form></body></html>")
        End If
    End Sub
End Class
