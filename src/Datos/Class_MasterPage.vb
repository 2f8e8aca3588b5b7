' TRANSITIONAL SIGNATURES: bodies are being written; each member throws until then.
Public Module Class_MasterPage

    Public Sub LlenarElementosMaster(ByVal lista As DropDownList, ByVal clave As String, ByVal producto As String, ByVal perfil As String, ByVal listaA As String, ByVal listaB As String, ByVal modo As Integer)
        Throw New NotImplementedException("Class_MasterPage.LlenarElementosMaster")
    End Sub

    Public Function Telefonos(ByVal credito As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal modo As Integer, ByVal p7 As String, ByVal p8 As String) As DataSet
        Throw New NotImplementedException("Class_MasterPage.Telefonos")
    End Function

    Public Function GuradarGestion(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal p25 As String, ByVal p26 As String, ByVal p27 As String, ByVal p28 As String, ByVal p29 As String, ByVal p30 As String) As Object
        Throw New NotImplementedException("Class_MasterPage.GuradarGestion")
    End Function

    Public Function DDVObligatorio(ByVal codigo As String, ByVal p2 As String, ByVal modo As Integer) As DataSet
        Throw New NotImplementedException("Class_MasterPage.DDVObligatorio")
    End Function

    Public Sub CancelarPP(ByVal motivo As String, ByVal supervisor As String, ByVal modo As Integer)
        ' Cancels the promise in force of a credit. motivo = the reason & "," & the credit (split
        ' at the last comma, the reason may hold commas); supervisor = who authorised it. Both are kept.
        Dim Coma As Integer = If(motivo, "").LastIndexOf(",")
        Dim Credito As String = If(motivo, "").Substring(Coma + 1)
        Dim Razon As String = If(Coma < 0, "", motivo.Substring(0, Coma))
        Ejecuta("UPDATE promesas SET estatus = 'CANCELADA', motivo_cancelacion = @p2, supervisor_cancela = @p3, fecha_cancelacion = now() WHERE credito = @p1 AND estatus = 'VIGENTE'", Credito, Razon, supervisor)
    End Sub

End Module
