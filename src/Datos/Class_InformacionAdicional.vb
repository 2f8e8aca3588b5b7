' Phones and e-mails captured as additional information during a contact.
Public Module Class_InformacionAdicional

    ' Mode 4: the phone types of catalogue clave ("700"), in the column Descripcion.
    Public Function LlenarElementosAgregar(ByVal clave As String, ByVal modo As Integer) As DataSet
        Return Consulta("SELECT descripcion AS ""Descripcion"" FROM tipos_telefono WHERE catalogo = @p1 ORDER BY id", "ELEMENTOS", clave)
    End Function

    ' Mode 4: whether the phone is black-listed for the client number clave. Mode 3: whether the
    ' phone is already on the credit clave. "0" = not found, otherwise the count found.
    Public Function ValidarTelefono(ByVal clave As String, ByVal telefono As String, ByVal p3 As String, ByVal modo As Integer) As String
        Select Case modo
            Case 4
                Return CStr(Ejecuta("SELECT count(*) FROM lista_negra WHERE numcliente = @p1 AND telefono = @p2", clave, telefono))
            Case 3
                Return CStr(Ejecuta("SELECT count(*) FROM telefonos WHERE credito = @p1 AND telefono = @p2", clave, telefono))
        End Select
        Return "0"
    End Function

    ' Adds phone p5 of type p6 to credit p2; it is listed from then on with the credit's phones.
    Public Sub AgregarTelefono_IA(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String)
        Ejecuta("INSERT INTO telefonos (dato1, credito, producto, dato4, telefono, tipo_campo, telefono_llamada, nombre, extension, hora_de, hora_a, " &
                "usuario, agencia, campo, grupo, comentario, modo) VALUES (@p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17)",
                p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17)
    End Sub

    ' Adds e-mail p6 to credit p2; it is listed from then on with the credit's e-mails.
    Public Sub AgregarCorreo_IA(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String)
        Ejecuta("INSERT INTO correos (dato1, credito, producto, dato4, telefono_llamada, correo, dato7, usuario, agencia, origen, tipo, grupo, comentario, modo) " &
                "VALUES (@p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14)",
                p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14)
    End Sub

End Module
