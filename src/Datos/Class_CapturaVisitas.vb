Imports System.Globalization

Public Module Class_CapturaVisitas

    ' Mode 7: the promise in force of credit p1 as "amount,date" (plain number, dd/MM/yyyy): its
    ' next instalment due from today on, or its last one when every date has passed; "0,0"
    ' without a promise in force. p2 (the agent) is not needed.
    ' Mode 11: p1 = password, p2 = login: "INCORRECTO" when they match no user, otherwise
    ' character 1 of the user's cat_lo_pgestion ("1" = may authorise negotiations).
    ' Mode 6: p1 = visit date dd/MM/yyyy: "NO VALIDA" when it is later than today or no date,
    ' else "VALIDA".
    ' Mode 14: records the DI dictamen request of credit p1, p2 = code|text; answers its id.
    Public Function VariosQ(ByVal p1 As String, ByVal p2 As String, ByVal modo As Integer) As String
        Select Case modo
            Case 7
                Dim Pago As DataSet = Consulta("SELECT g.monto::text AS monto, coalesce(to_char(g.fecha, 'DD/MM/YYYY'), g.fecha_texto) AS fecha FROM promesa_pagos g JOIN promesas p ON p.id = g.promesa WHERE p.credito = @p1 AND p.estatus = 'VIGENTE' ORDER BY g.fecha >= current_date DESC, CASE WHEN g.fecha >= current_date THEN g.fecha END, g.fecha DESC, g.id LIMIT 1", "ELEMENTOS", p1)
                If Pago.Tables(0).Rows.Count = 0 Then Return "0,0"
                Return Pago.Tables(0).Rows(0)("monto") & "," & CStr(Pago.Tables(0).Rows(0)("fecha")).Replace(",", "")
            Case 11
                Dim Permiso As Object = Ejecuta("SELECT substr(cat_lo_pgestion, 1, 1) FROM cat_login WHERE cat_lo_usuario = @p1 AND cat_lo_contrasena = @p2", If(p2, ""), If(p1, ""))
                If Permiso Is Nothing Then Return "INCORRECTO"
                Return CStr(Permiso)
            Case 6
                Dim Fecha As Object = LeerFecha(p1)
                If Fecha Is Nothing OrElse CDate(Fecha) > Date.Today Then Return "NO VALIDA"
                Return "VALIDA"
            Case 14
                Dim Partes() As String = If(p2, "").Split(New Char() {"|"c}, 2)
                Return CStr(Ejecuta("INSERT INTO dictamenes_di (credito, codigo, resultado) VALUES (@p1, @p2, @p3) RETURNING id", p1, Partes(0), If(Partes.Length > 1, Partes(1), "")))
        End Select
        Return ""
    End Function

    ' Stores one visit (see db/04_negociacion.sql, visitas, for the meaning of each argument);
    ' from the grid p20 it keeps the days whose CbxDia is ticked. Answers the visit's id.
    Public Function GuardarVisita(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As GridView, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal p25 As String, ByVal p26 As String, ByVal p27 As String, ByVal p28 As String, ByVal p29 As String, ByVal p30 As String, ByVal p31 As String, ByVal p32 As String, ByVal p33 As String, ByVal p34 As String, ByVal p35 As String) As String
        Dim Dias As New List(Of String)
        If p20 IsNot Nothing Then
            For Each Fila As GridViewRow In p20.Rows
                Dim Dia As CheckBox = CType(Fila.FindControl("CbxDia"), CheckBox)
                Dim Nombre As Label = CType(Fila.FindControl("LblDia"), Label)
                If Dia IsNot Nothing AndAlso Nombre IsNot Nothing AndAlso Dia.Checked Then Dias.Add(Nombre.Text)
            Next
        End If
        Return CStr(Ejecuta("INSERT INTO visitas (credito, producto, visitador, usuario, fecha_visita, grupo, resultado_valor, resultado, dato9, comentario, nombre, parentesco, tipodomicilio, nivelsocio, niveles, caracteristicas, colorf, colorp, hcontacto, dias, referencia, tipo_contacto, agencia, entrecalle1, entrecalle2, codigovisita, accion, nopago, orden, dato30, dato31, dato32, dato33, folio, segmento) " &
                "VALUES (@p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29, @p30, @p31, @p32, @p33, @p34, @p35) RETURNING id",
                p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, String.Join(",", Dias), p21, p22, p23, p24, p25, p26, p27, p28, p29, p30, p31, p32, p33, p34, p35))
    End Function

    ' Mode "0": the visit days (DIA, Lunes to Domingo). Mode "2": the visitors (Nombre, Usuario).
    ' Mode "4": the address data of the credit's last visit, never NULL; an empty colour is white
    ' and an empty list value "Seleccione", so that the screen can show them.
    Public Function LlenarElementosVisitas(ByVal credito As String, ByVal modo As String) As DataSet
        Select Case modo
            Case "0"
                Return Consulta("SELECT dia AS ""DIA"" FROM (VALUES (1, 'Lunes'), (2, 'Martes'), (3, 'Miércoles'), (4, 'Jueves'), (5, 'Viernes'), (6, 'Sábado'), (7, 'Domingo')) AS d (n, dia) ORDER BY n", "ELEMENTOS")
            Case "2"
                Return Consulta("SELECT nombre AS ""Nombre"", usuario AS ""Usuario"" FROM visitadores ORDER BY nombre", "ELEMENTOS")
            Case "4"
                Return Consulta("SELECT coalesce(entrecalle1, '') AS ""Hist_Vi_Entrecalle1"", coalesce(entrecalle2, '') AS ""Hist_Vi_Entrecalle2"", coalesce(referencia, '') AS ""Hist_Vi_Referencia"", " &
                                "coalesce(nullif(colorf, ''), 'FFFFFF') AS ""Hist_Vi_Colorf"", coalesce(nullif(colorp, ''), 'FFFFFF') AS ""Hist_Vi_Colorp"", coalesce(nullif(tipodomicilio, ''), 'Seleccione') AS ""Hist_Vi_Tipodomicilio"", " &
                                "coalesce(nullif(caracteristicas, ''), 'Seleccione') AS ""Hist_Vi_Caracteristicas"", coalesce(niveles, '') AS ""Hist_Vi_Niveles"", coalesce(nullif(nivelsocio, ''), 'Seleccione') AS ""Hist_Vi_Nivelsocio"" " &
                                "FROM visitas WHERE credito = @p1 ORDER BY alta DESC, id DESC LIMIT 1", "ELEMENTOS", credito)
        End Select
        Return Nothing
    End Function

End Module
