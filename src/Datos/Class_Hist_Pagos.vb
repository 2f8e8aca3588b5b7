' TRANSITIONAL SIGNATURES: bodies are being written; each member throws until then.
Public Module Class_Hist_Pagos

    Public Sub AgregarPago(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String)
        Throw New NotImplementedException("Class_Hist_Pagos.AgregarPago")
    End Sub

End Module
