Namespace ASP
    ' The application class that the designers name (Global.ASP.global_asax).
    Public Class global_asax
        Inherits HttpApplication
    End Class
End Namespace
