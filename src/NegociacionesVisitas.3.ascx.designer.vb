Partial Public Class NegociacionesVisitas
    Inherits Global.System.Web.UI.UserControl

End Class
