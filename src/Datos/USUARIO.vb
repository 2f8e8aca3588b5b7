' The logged-in user, a row of cat_login; Licencias is the count of concurrent sessions allowed.
<Serializable()>
Public Class USUARIO
    Public Property CAT_LO_USUARIO As String = ""
    Public Property CAT_LO_NOMBRE As String = ""
    Public Property CAT_PE_PERFIL As String = ""
    Public Property CAT_LO_PERFIL As String = ""
    Public Property CAT_LO_PRODUCTOS As String = ""
    Public Property CAT_LO_ENTRADA As String = ""
    Public Property CAT_LO_SALIDA As String = ""
    Public Property CAT_LO_MGESTION As String = ""
    Public Property CAT_LO_MSESSION As Integer
    Public Property CAT_LO_PGESTION As String = ""
    Public Property Licencias As Integer
End Class
