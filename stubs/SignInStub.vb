''' <summary>
''' Stand-in for the larger system's sign-in, which is not part of this screen: it signs in
''' whoever asks, setting Session("UserCode"), Session("StoreCounter") and Session("HoCode") from
''' the query string, then redirects to ReturnUrl.
''' </summary>
Public Class SignInStub
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If String.IsNullOrEmpty(context.Request.QueryString("UserCode")) Then
            context.Response.Write("Sign-in stand-in: give UserCode, StoreCounter, HoCode and ReturnUrl in the query string.")
            Return
        End If
        For Each _key In {"UserCode", "StoreCounter", "HoCode"}
            context.Session(_key) = context.Request.QueryString(_key)
        Next
        context.Response.Redirect(context.Request.QueryString("ReturnUrl"), False)
    End Sub
End Class
