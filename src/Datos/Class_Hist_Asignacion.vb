' TRANSITIONAL SIGNATURES: bodies are being written; each member throws until then.
Public Module Class_Hist_Asignacion

    Public Function LlenarElementosHist_Asig(ByVal credito As String, ByVal modo As Integer) As DataSet
        Throw New NotImplementedException("Class_Hist_Asignacion.LlenarElementosHist_Asig")
    End Function

End Module
