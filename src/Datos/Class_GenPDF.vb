' TRANSITIONAL SIGNATURES: bodies are being written; each member throws until then.
Public Module Class_GenPDF

    Public Sub GenerarPDFTC(ByVal p1 As String, ByVal credito As String, ByVal usuario As String, ByVal subprod As String, ByVal tipo As String, ByVal p6 As String)
        Throw New NotImplementedException("Class_GenPDF.GenerarPDFTC")
    End Sub

End Module
