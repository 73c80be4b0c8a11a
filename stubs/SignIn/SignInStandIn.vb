''' <summary>
''' Stand-in for the sign-in of the larger hospital program, which is not part of this project. That
''' sign-in puts the user's codes into the session; this HTTP module puts those of the user named in
''' the site's appSettings (SignIn.UserCode, SignIn.UserName, SignIn.HoCode, SignIn.IpCounter) into
''' every session that has none. There is no log-in screen and no password.
''' </summary>
Public Class SignInStandIn
    Implements IHttpModule

    Public Sub Init(ByVal application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.PostAcquireRequestState, AddressOf SignIn
    End Sub

    Private Sub SignIn(ByVal sender As Object, ByVal e As EventArgs)
        Dim session As SessionState.HttpSessionState = CType(sender, HttpApplication).Context.Session
        If session Is Nothing OrElse session("UserCode") IsNot Nothing Then Return
        For Each name As String In New String() {"UserCode", "UserName", "HoCode", "IpCounter"}
            session(name) = Configuration.ConfigurationManager.AppSettings("SignIn." & name)
        Next
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub

End Class
