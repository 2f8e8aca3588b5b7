Option Strict On
Option Explicit On


Partial Public Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl

End Class
