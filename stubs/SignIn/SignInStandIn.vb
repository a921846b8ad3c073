''' <summary>
''' Stand-in for the sign-in of the larger hospital system, which is not part of this project.
''' That sign-in puts the user's hospital, user code, user name and outlet into the session before
''' the diet booking page opens. This module does the same for a request whose session has no user
''' yet, taking the four values from the site's settings (SignIn.HoCode, SignIn.UserCode,
''' SignIn.UserName, SignIn.OutletCode). It checks no password.
''' </summary>
Public Class SignInStandIn
    Implements IHttpModule

    Public Sub Init(application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.PostAcquireRequestState, AddressOf FillSession
    End Sub

    Private Sub FillSession(sender As Object, e As EventArgs)
        Dim session As SessionState.HttpSessionState = HttpContext.Current.Session
        If session Is Nothing OrElse session("UserCode") IsNot Nothing Then Return
        For Each key As String In {"HoCode", "UserCode", "UserName", "OutletCode"}
            session(key) = System.Configuration.ConfigurationManager.AppSettings("SignIn." & key)
        Next
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub

End Class
