Option Strict On
Option Explicit On


Partial Public Class NegociacionesVisitas
    Inherits Global.System.Web.UI.UserControl

    Public Sub New()
    End Sub

End Class
