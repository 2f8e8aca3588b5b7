' The action and no-payment code applied to the loaded credit, passed on with each contact record.
<Serializable()>
Public Class Aplicacion
    Public Property ACCION As String = ""
    Public Property NOPAGO As String = ""
End Class
