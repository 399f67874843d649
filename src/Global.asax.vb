Namespace ASP
    '''<summary>The web application's class, which Global.asax inherits.</summary>
    Public Class GlobalParam
        Inherits System.Web.HttpApplication
    End Class
End Namespace
