' TRANSITIONAL SIGNATURES: bodies are being written; each member throws until then.
Public Module Class_InformacionAdicional

    Public Function LlenarElementosAgregar(ByVal clave As String, ByVal modo As Integer) As DataSet
        Throw New NotImplementedException("Class_InformacionAdicional.LlenarElementosAgregar")
    End Function

    Public Function ValidarTelefono(ByVal clave As String, ByVal telefono As String, ByVal p3 As String, ByVal modo As Integer) As String
        Throw New NotImplementedException("Class_InformacionAdicional.ValidarTelefono")
    End Function

    Public Sub AgregarTelefono_IA(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String)
        Throw New NotImplementedException("Class_InformacionAdicional.AgregarTelefono_IA")
    End Sub

    Public Sub AgregarCorreo_IA(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String)
        Throw New NotImplementedException("Class_InformacionAdicional.AgregarCorreo_IA")
    End Sub

End Module
