Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

End Class
