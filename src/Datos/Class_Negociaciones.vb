' TRANSITIONAL SIGNATURES: bodies are being written; each member throws until then.
Public Module Class_Negociaciones

    Public Function LlenarElementosNego(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal modo As Integer) As DataSet
        Throw New NotImplementedException("Class_Negociaciones.LlenarElementosNego")
    End Function

    Public Sub GuardarNego(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal p25 As String, ByVal p26 As String, ByVal p27 As String, ByVal p28 As String, ByVal p29 As String, ByVal p30 As String, ByVal p31 As String)
        Throw New NotImplementedException("Class_Negociaciones.GuardarNego")
    End Sub

    Public Function Etiquetar(ByVal p1 As String, ByVal tipo As String, ByVal producto As String, ByVal subprod As String) As String
        Throw New NotImplementedException("Class_Negociaciones.Etiquetar")
    End Function

End Module
