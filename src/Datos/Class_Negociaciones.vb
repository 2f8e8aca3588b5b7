Imports System.Globalization

Public Module Class_Negociaciones

    ' Dates as the screens type them; "ddMMyy" is the 6-digit date of a partial payment.
    Private ReadOnly FormatosFecha() As String = {"dd/MM/yyyy", "d/M/yyyy", "ddMMyy"}

    ' A typed date, or Nothing when it is none of FormatosFecha.
    Public Function LeerFecha(ByVal Texto As String) As Object
        Dim Fecha As Date
        If Date.TryParseExact(If(Texto, "").Trim, FormatosFecha, CultureInfo.InvariantCulture, DateTimeStyles.None, Fecha) Then Return Fecha
        Return Nothing
    End Function

    ' Mode 1: Fecha (text dd/MM/yyyy) = p2 + (p3 - 1) months, the due date of calendar row p3 + 1.
    ' Mode 5: Permiso = 1 when p1/p2 are a user's login and password and character 5 of its
    ' cat_lo_pgestion is "1" (may cancel a promise), else 0. Mode 7: the same with character 7
    ' (may authorise a DI dictamen). Modes 1, 5 and 7 answer in table ELEMENTOS, always one row.
    ' Mode 6: the instalments (Pago, Fecha, Monto) of the promise in force of credit p1.
    Public Function LlenarElementosNego(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal modo As Integer) As DataSet
        Select Case modo
            Case 1
                Dim Fecha As Date = Date.ParseExact(If(p2, "").Trim, FormatosFecha, CultureInfo.InvariantCulture, DateTimeStyles.None)
                Dim Dst As New DataSet
                Dim Tabla As DataTable = Dst.Tables.Add("ELEMENTOS")
                Tabla.Columns.Add("Fecha", GetType(String))
                Tabla.Rows.Add(Fecha.AddMonths(CInt(p3) - 1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
                Return Dst
            Case 5, 7
                Return Consulta("SELECT coalesce((SELECT CASE WHEN substr(cat_lo_pgestion, @p3, 1) = '1' THEN 1 ELSE 0 END FROM cat_login WHERE cat_lo_usuario = @p1 AND cat_lo_contrasena = @p2), 0) AS ""Permiso""", "ELEMENTOS", If(p1, ""), If(p2, ""), modo)
            Case 6
                Return Consulta("SELECT row_number() OVER (ORDER BY g.fecha, g.id)::integer AS ""Pago"", coalesce(to_char(g.fecha, 'DD/MM/YYYY'), g.fecha_texto) AS ""Fecha"", to_char(g.monto, 'FM$999,999,999,990.00') AS ""Monto"" FROM promesa_pagos g JOIN promesas p ON p.id = g.promesa WHERE p.credito = @p1 AND p.estatus = 'VIGENTE' ORDER BY g.fecha, g.id", "ELEMENTOS", p1)
        End Select
        Return Nothing
    End Function

    ' Stores one instalment of a promise (see db/04_negociacion.sql, promesa_pagos, for the
    ' meaning of each argument). The instalments join the promise in force of the credit; the
    ' first one opens it.
    Public Sub GuardarNego(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal p25 As String, ByVal p26 As String, ByVal p27 As String, ByVal p28 As String, ByVal p29 As String, ByVal p30 As String, ByVal p31 As String)
        Dim Promesa As Object = Ejecuta("SELECT id FROM promesas WHERE credito = @p1 AND estatus = 'VIGENTE' ORDER BY id DESC LIMIT 1", p1)
        If Promesa Is Nothing Then Promesa = Ejecuta("INSERT INTO promesas (credito, usuario) VALUES (@p1, @p2) RETURNING id", p1, p5)
        Ejecuta("INSERT INTO promesa_pagos (promesa, credito, producto, monto, fecha, fecha_texto, usuario, gestion, numero_pago, medio, agencia, grupo, resultado, subcodigo, dato13, comentario, dato15, telefono, entrante, codigo, ultimo_pago, dato20, etiqueta, dato22, frecuencia, compras_disp, monto_negociado, dato26, correo, orden, call_id, telefono_marcado, total_pagos) " &
                "VALUES (@p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29, @p30, @p31, @p32, @p33)",
                Promesa, p1, p2, CDec(Val(No_money(p3))), LeerFecha(p4), p4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30, p31)
    End Sub

    ' The negotiation label: the prefix of the most specific rule of etiquetas_nego for that type,
    ' product and subproduct whose range holds the discount p1, followed by the discount as two
    ' digits (e.g. "PFU60"); "No existe etiqueta" when no rule applies.
    Public Function Etiquetar(ByVal p1 As String, ByVal tipo As String, ByVal producto As String, ByVal subprod As String) As String
        Dim Descuento As Integer = CInt(Val(p1))
        Dim Prefijo As Object = Ejecuta("SELECT prefijo FROM etiquetas_nego WHERE tipo = @p1 AND producto IN (@p2, '*') AND subprod IN (@p3, '*') AND @p4 BETWEEN descuento_min AND descuento_max ORDER BY producto = '*', subprod = '*' LIMIT 1", If(tipo, ""), If(producto, ""), If(subprod, ""), Descuento)
        If Prefijo Is Nothing Then Return "No existe etiqueta"
        Return CStr(Prefijo) & Descuento.ToString("00")
    End Function

End Module
