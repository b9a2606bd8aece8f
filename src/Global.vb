Namespace ASP
    ''' <summary>
    ''' The site's application class. There is no Global.asax: the host would generate its own class of this name.
    ''' </summary>
    Public Class global_asax
        Inherits HttpApplication
    End Class
End Namespace
