Namespace ASP
    ''' <summary>
    ''' The site's application class, which the host creates as the application instance.
    ''' </summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
