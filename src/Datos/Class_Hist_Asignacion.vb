' The credit's balances as they stood when it was assigned (table hist_asignacion).
Public Module Class_Hist_Asignacion

    ' Mode 1: the balances of the credit's latest assignment, in table "ELEMENTOS" with the
    ' HIST_AS_* columns; no row when the credit has no assignment history.
    Public Function LlenarElementosHist_Asig(ByVal credito As String, ByVal modo As Integer) As DataSet
        Select Case modo
            Case 1
                Return Consulta("SELECT hist_as_comprasdisp, hist_as_saldoactual, hist_as_saldovencido, hist_as_comisiones, hist_as_gastoscbz, " &
                                "hist_as_interesesordinarios, hist_as_ivainteresordinario, hist_as_interesmoratorstasa, hist_as_ivaintermoratorio, " &
                                "hist_as_interesmoratotardio, hist_as_onusoffus FROM hist_asignacion WHERE hist_as_credito = @p1 " &
                                "ORDER BY hist_as_fechasigna DESC", "ELEMENTOS", credito)
        End Select
        Return New DataSet
    End Function

End Module
