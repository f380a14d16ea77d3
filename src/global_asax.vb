Namespace ASP
    ''' <summary>
    ''' The application class that the page's designer file names. The site has no Global.asax, so
    ''' ASP.NET generates no class of this name beside it.
    ''' </summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
