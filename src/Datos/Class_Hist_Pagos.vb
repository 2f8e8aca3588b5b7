' Payments the client reports during a contact.
Public Module Class_Hist_Pagos

    ' Stores credit, product, user, payment number, amount, date ("dd/MM/yyyy"), channel, medium and
    ' agency as given.
    Public Sub AgregarPago(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String)
        Ejecuta("INSERT INTO pagos (credito, producto, usuario, numero, monto, fecha_pago, canal, medio, agencia) VALUES (@p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)",
                p1, p2, p3, p4, p5, p6, p7, p8, p9)
    End Sub

End Module
