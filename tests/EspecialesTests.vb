' Drives the special-negotiation control end to end over HTTP and checks both the rendered HTML
' and the rows the control writes to the database. Each test opens one credit through Abrir, then
' alternates Cambiar, which sends an autopostback change, with Enviar, which posts the whole form.
' It reads the outcome back with Texto, Hay, Opciones and Filas, or with direct Bd queries. Field
' names are written relative to the control, and the helpers add the naming prefix found in the
' current page: "$" joins posted names and "_" joins rendered ids. Tests that edit shared rows
' restore them in a Finally block so other tests still see the original data.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

' The special-negotiation control (NegociacionesEpecialesV2) driven over HTTP from MasterPage.aspx
' as agente1, on the demo credits of db/08_especiales_demo.sql (copies of 1000000001: purchases
' 10,000.00, balance 12,000.00, single-payment rate 60, plan rates 20/30/40/50, phones 5512345678
' and 5587654321). 4000000001 is only looked at; every other one is used by one test.
Public Class EspecialesTests

    ' Logs in, loads the credit and picks the special negotiation on the main screen.
    Private Shared Function Abrir(ByVal Credito As String) As Navegador
        ' The credit number chosen here also scopes what each test checks afterwards, since its
        ' database queries filter on that same credit.
        Dim N As Navegador = Navegador.ConCredito("agente1", Credito)
        ' DdlControl is addressed by its plain name because it lives on the master page, outside
        ' the hosted control, and no prefix can be looked up before the control is loaded.
        N.Cambiar("DdlControl", "NegociacionesEpecialesV2.ascx")
        Return N
    End Function

    ' The names inside the hosted control carry its naming prefix ("ctl02$...").
    Private Shared Function Prefijo(ByVal N As Navegador) As String
        ' The lazy group stops at the first "_LblPR_MC_CREDITO" id, so the prefix is everything
        ' before it, for example "ctl02". If that label is not rendered, the group is empty and
        ' the names built from it begin with a bare "$" or "_".
        Return Regex.Match(N.Html, "id=""(\w+?)_LblPR_MC_CREDITO""").Groups(1).Value
    End Function

    ' Posts the form; Campos are pairs of id (relative to the control) and value.
    Private Shared Sub Enviar(ByVal N As Navegador, ByVal ParamArray Campos() As String)
        ' The prefix is read again on every call because each helper works on the latest response
        ' held by N.
        Dim P As String = Prefijo(N)
        ' Only the even positions are names; odd positions are values and are left untouched. For
        ' ("TxtMontoPV", "700") with prefix "ctl02", the pair posted is ("ctl02$TxtMontoPV",
        ' "700").
        For i As Integer = 0 To Campos.Length - 1 Step 2
            ' The ParamArray array is rewritten in place. A caller that passes its own array,
            ' rather than separate arguments, must pass a copy if it wants to reuse the array.
            ' That is why the tests send Captura.ToArray and Concat(...).ToArray instead of
            ' Captura itself.
            Campos(i) = P & "$" & Campos(i)
        Next
        N.Enviar(Campos)
    End Sub

    ' Changes an AutoPostBack list or box of the control, with other fields set on the way.
    Private Shared Sub Cambiar(ByVal N As Navegador, ByVal Id As String, ByVal Valor As String, ByVal ParamArray Otros() As String)
        ' Same prefixing as Enviar, applied to the extra fields that travel with the change. The
        ' changed control's own id is prefixed separately when the call is made.
        Dim P As String = Prefijo(N)
        For i As Integer = 0 To Otros.Length - 1 Step 2
            Otros(i) = P & "$" & Otros(i)
        Next
        N.Cambiar(P & "$" & Id, Valor, Otros)
    End Sub

    Private Shared Function Texto(ByVal N As Navegador, ByVal Id As String) As String
        ' Posted names use "$" between naming containers and rendered ids use "_". Converting lets
        ' callers pass grid paths such as "GvCalTelefonos$ctl03$ImgLike" to both kinds of helper.
        Return N.Texto(Prefijo(N) & "_" & Id.Replace("$", "_"))
    End Function

    Private Shared Function Hay(ByVal N As Navegador, ByVal Id As String) As Boolean
        ' Controls with Visible set to False are not rendered by ASP.NET, so a missing id means
        ' the control is hidden on this response. It does not mean the control was removed.
        Return N.Html.Contains("id=""" & Prefijo(N) & "_" & Id.Replace("$", "_") & """")
    End Function

    Private Shared Function Deshabilitado(ByVal N As Navegador, ByVal Id As String) As Boolean
        Return N.Deshabilitado(Prefijo(N) & "_" & Id)
    End Function

    ' The texts of a list's items.
    Private Shared Function Opciones(ByVal N As Navegador, ByVal Lista As String) As String()
        ' Singleline lets ".*?" run across line breaks up to the first closing select. If the list
        ' is not rendered, the match is empty and the function returns an empty array.
        Dim Sel As Match = Regex.Match(N.Html, "<select[^>]*id=""" & Prefijo(N) & "_" & Lista & """.*?</select>", RegexOptions.Singleline)
        ' The option texts are HTML-decoded so that accented captions such as "Cónyuge" compare
        ' equal to plain strings.
        Return Regex.Matches(Sel.Value, "<option[^>]*>([^<]*)<").Cast(Of Match).Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value)).ToArray
    End Function

    ' The value of a catalogue item ("code,id,colour") of a list.
    Private Shared Function Opcion(ByVal N As Navegador, ByVal Lista As String, ByVal Codigo As String) As String
        Dim Sel As Match = Regex.Match(N.Html, "<select[^>]*id=""" & Prefijo(N) & "_" & Lista & """.*?</select>", RegexOptions.Singleline)
        ' The code is matched as a prefix followed by a comma, so "GTPP" returns the whole
        ' "GTPP,id,colour" value the list expects to receive on a post. An unknown code returns
        ' "".
        Return Regex.Match(Sel.Value, "value=""(" & Codigo & ",[^""]*)""").Groups(1).Value
    End Function

    ' The rows (cell texts) of a grid of the control.
    Private Shared Function Filas(ByVal N As Navegador, ByVal Grid As String) As List(Of String)
        Dim Tabla As Match = Regex.Match(N.Html, "<table[^>]*id=""" & Prefijo(N) & "_" & Grid & """.*?</table>", RegexOptions.Singleline)
        ' Skip(1) drops the header row. Tags are replaced by spaces, entities are decoded and
        ' whitespace runs are collapsed, so a row reads like "1 dd/MM/yyyy $4,000.00".
        Return Regex.Matches(Tabla.Value, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline).Cast(Of Match).Skip(1).
            Select(Function(m) Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(m.Groups(1).Value, "<[^>]+>", " ")), "\s+", " ").Trim).ToList
    End Function

    Private Shared Function Dia(ByVal Dias As Integer, Optional ByVal Formato As String = "dd/MM/yyyy") As String
        ' In a custom date format, "/" means the culture's date separator. InvariantCulture keeps
        ' it a literal slash whatever culture the test machine uses. Other formats are passed in
        ' as needed, for example "ddMMyy" for the partial-payment box and "yyyy-MM-dd" to compare
        ' database dates.
        Return Date.Today.AddDays(Dias).ToString(Formato, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Cuenta(ByVal Sql As String, ByVal Credito As String) As Long
        ' The credit is passed as a separate argument so the query can refer to it as @p1. The
        ' single scalar returned is converted to Long for comparison with literals such as 0L.
        Return CLng(Bd.Valor(Sql, Credito))
    End Function

    ' A single payment of 5,000 in 5 days, previewed (the label is shown).
    Private Shared Sub PrevisualizarPagoUnico(ByVal N As Navegador)
        ' Choosing rate 60 selects the single-payment type. A saldo of 5,000 with a captured
        ' discount of 50 matches the 5,000 single payment, and that is what lets the preview
        ' succeed.
        Cambiar(N, "DdlTiposNegociaciones", "60")
        Cambiar(N, "RblTipo", "Saldo")
        Cambiar(N, "TxtSaldoNegociado", "5000")
        Enviar(N, "TxtDescuentoCapturado", "50", "TxtMontoPagosU", "5000", "TxtFechaPagoU", Dia(5), "BtnVisualizar", "Validar")
        ' The PFU label appears only after a successful preview. The saving tests rely on this
        ' precondition, since Guardar needs a previewed negotiation.
        Assert.Equal("PFU", Texto(N, "LblEtiquetaNego"))
    End Sub

    ' An outbound call on the credit's first phone, rated as valid.
    Private Shared Sub LlamarAlPrimerTelefono(ByVal N As Navegador)
        ' The call direction must be chosen before a phone can be rated. In the grid, ctl02 is the
        ' first data row because the header row takes ctl01.
        Cambiar(N, "RblHist_Ge_Inoutbound", "GT")
        Enviar(N, "GvCalTelefonos$ctl02$ImgValido.x", "1")
        ' Rating a phone copies its number into the contact-phone box. 5512345678 is the credit's
        ' first phone.
        Assert.Equal("5512345678", Texto(N, "TxtHist_Ge_Telefono"))
    End Sub

    <Fact>
    Public Sub Cargar_sin_promesa_ofrece_los_tipos_del_credito()
        Dim N As Navegador = Abrir("4000000001")
        Assert.Equal("4000000001", Texto(N, "LblPR_MC_CREDITO"))
        ' Loading a credit with no live promise offers the full list of negotiation types, with
        ' "Seleccione" first.
        Assert.Equal({"Seleccione", "Pago Unico", "Pago Unico Sin Quita De Capital", "Pago A 90 Dias", "Pago A 90 Dias Sin Quita De Capital",
                      "Pago A 12 Meses", "Pago A 36 Meses", "Pago A 60 Meses", "Plan De Pagos Sin Quita De Capital", "Pago Parcial"},
                     Opciones(N, "DdlTiposNegociaciones"))
        Assert.Equal("$10,000.00", Texto(N, "TxtPR_CF_COMPRASDISP"))
        Assert.Equal("$12,000.00", Texto(N, "TxtPR_CF_SALDOACTUAL"))
        ' No promise label is rendered, because this credit has no live promise.
        Assert.False(Hay(N, "LblPromesa"))
    End Sub

    <Fact>
    Public Sub Cargar_con_promesa_vigente_muestra_la_promesa_y_su_calendario()
        Dim N As Navegador = Abrir("4000000005")
        ' With a live promise, the promise and its calendar are shown instead of the type list.
        ' The second payment falls one calendar month after the first.
        Assert.Equal("Promesa Vigente Para " & Dia(5) & " Por $4,000.00", Texto(N, "LblPromesa"))
        Assert.Equal({"1 " & Dia(5) & " $4,000.00", "2 " & Date.Today.AddDays(5).AddMonths(1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & " $4,000.00"},
                     Filas(N, "GvCalendarioVig"))
        Assert.False(Hay(N, "DdlTiposNegociaciones"))
    End Sub

    <Fact>
    Public Sub Elegir_un_tipo_muestra_sus_limites_y_los_telefonos()
        Dim N As Navegador = Abrir("4000000001")
        Cambiar(N, "DdlTiposNegociaciones", "30")
        ' With rate 30, the minimum saldo of 7,000.00 equals the purchases of 10,000.00 less 30
        ' percent. The payment-count list is checked only by its number of entries.
        Assert.Equal("30", Texto(N, "LblDescuentoMaximo0"))
        Assert.Equal("11 Pagos + Pago Inicial", Texto(N, "LblNumPagos0"))
        Assert.Equal("$7,000.00", Texto(N, "LblMinSaldoNego"))
        Assert.Equal(12, Opciones(N, "DdlCat_Ne_Num_Pagos").Length)
        Assert.Equal("JUAN PEREZ GARCIA", Texto(N, "PR_CD_NOMBRE"))
        Dim Telefonos As List(Of String) = Filas(N, "GvCalTelefonos")
        Assert.Equal(2, Telefonos.Count)
        ' Filas returns one string per phone row, and the first row is expected to carry the
        ' "Casa" type.
        Assert.Contains("Casa", Telefonos(0))

        Cambiar(N, "DdlTiposNegociaciones", "60")
        ' Switching to rate 60 changes the page to a single date box limited to 29 days from
        ' today, and the payment-count list stops rendering.
        Assert.Equal("Fecha Maxima De Negociación " & Dia(29), Texto(N, "LblFechaMax"))
        Assert.True(Hay(N, "TxtFechaPagoU"))
        Assert.False(Hay(N, "DdlCat_Ne_Num_Pagos"))
    End Sub

    <Fact>
    Public Sub Negociar_por_descuento_calcula_el_saldo_minimo_y_cambiar_lo_limpia()
        Dim N As Navegador = Abrir("4000000001")
        Cambiar(N, "DdlTiposNegociaciones", "60")
        Cambiar(N, "RblTipo", "Descuento")
        Assert.Equal("Descuento", Texto(N, "LblSaldoNegociado"))
        Cambiar(N, "TxtSaldoNegociado", "30")
        ' A discount of 30 gives a minimum negotiated saldo of 10,000 × (1 − 0.30) = 7,000. It is
        ' shown unformatted here, unlike LblMinSaldoNego.
        Assert.Equal("7000", Texto(N, "LblMinSaldoNego0"))
        ' Changing the "negotiate by" option clears both the typed value and the derived minimum,
        ' so a discount is never read as a saldo.
        Cambiar(N, "RblTipo", "Saldo")
        Assert.Equal("Saldo", Texto(N, "LblSaldoNegociado"))
        Assert.Equal("", Texto(N, "TxtSaldoNegociado"))
        Assert.Equal("", Texto(N, "LblMinSaldoNego0"))
    End Sub

    <Fact>
    Public Sub Numero_de_pagos_propone_pago_inicial_y_mensualidad()
        Dim N As Navegador = Abrir("4000000001")
        Cambiar(N, "DdlTiposNegociaciones", "30")
        Cambiar(N, "DdlCat_Ne_Num_Pagos", "6")
        ' Choosing a payment count before the "negotiate by" option only gives a message. The
        ' count is chosen again after the saldo is set.
        Assert.Equal("Seleccione Una Opción De Negociar Por (1)", Texto(N, "LblMsj"))
        Cambiar(N, "RblTipo", "Saldo")
        Cambiar(N, "TxtSaldoNegociado", "6000")
        Cambiar(N, "DdlCat_Ne_Num_Pagos", "6")
        ' Initial 180 plus 6 monthly payments of 970 gives 180 + 5,820 = 6,000, which is the
        ' negotiated saldo.
        Assert.Equal("180", Texto(N, "TxtInicialPay"))
        Assert.Equal("970", Texto(N, "TxtMontoMenPay"))
    End Sub

    <Fact>
    Public Sub Visualizar_muestra_el_calendario_y_cancelar_vuelve_a_editar()
        Dim N As Navegador = Abrir("4000000001")
        Cambiar(N, "DdlTiposNegociaciones", "30")
        Cambiar(N, "RblTipo", "Saldo")
        Cambiar(N, "TxtSaldoNegociado", "6000")
        Cambiar(N, "DdlCat_Ne_Num_Pagos", "6")
        ' Posting the button's caption as its value is what triggers its Click event on the
        ' server.
        Enviar(N, "TxtDescuentoCapturado", "40", "TxtFechaInicialPay", Dia(3), "TxtFechaMenPay", Dia(20), "BtnVisualizar", "Visualizar Calendario")
        Dim Calendario As List(Of String) = Filas(N, "GvCalendario")
        ' Seven rows make up the calendar: the initial payment at day 3, then six monthly payments
        ' starting at day 20. The last monthly payment lands five months after day 20.
        Assert.Equal(7, Calendario.Count)
        Assert.Equal(Dia(3) & " 180", Calendario(0))
        Assert.Equal(Date.Today.AddDays(20).AddMonths(5).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & " 970", Calendario(6))
        Assert.Equal("6000", Texto(N, "LblSaldoReal"))
        ' PFS12 is the preview label. The saving test later finds it stored as PFS1240, with the
        ' captured discount 40 appended, in the same way PFU becomes PFU50.
        Assert.Equal("PFS12", Texto(N, "LblEtiquetaNego"))
        Assert.True(Hay(N, "BtnGuardar"))
        ' Saving and the supervisor box appear only after a valid preview. Cancelling the preview
        ' hides both and clears the calendar.
        Assert.True(Hay(N, "TxtHist_Pr_SupervisorAuto"))

        Enviar(N, "BtnCancelarVis", "Cancelar")
        Assert.False(Hay(N, "BtnGuardar"))
        Assert.False(Hay(N, "TxtHist_Pr_SupervisorAuto"))
        Assert.Empty(Filas(N, "GvCalendario"))
    End Sub

    <Fact>
    Public Sub Visualizar_con_datos_que_no_cuadran_da_el_mensaje()
        Dim N As Navegador = Abrir("4000000001")
        Cambiar(N, "DdlTiposNegociaciones", "60")
        ' Each failed preview replies with the first unmet check. The captures below fix one check
        ' at a time and so walk the checks in order.
        Enviar(N, "BtnVisualizar", "Validar")
        Assert.Equal("Seleccione La Opción Negociar Por (1)", Texto(N, "LblMsj"))
        Cambiar(N, "RblTipo", "Descuento")
        Cambiar(N, "TxtSaldoNegociado", "30")
        Enviar(N, "BtnVisualizar", "Validar")
        Assert.Equal("Capture El Descuento Real", Texto(N, "LblMsj"))
        Enviar(N, "TxtDescuentoCapturado", "30", "TxtMontoPagosU", "6000", "TxtFechaPagoU", Dia(5), "BtnVisualizar", "Validar")
        ' With a discount of 30 the negotiated saldo is 7,000, so a single payment of 6,000 fails
        ' the sum check.
        Assert.Equal("La suma De Los Pagos No Coincide Con El Saldo Negociado 7000 (2)", Texto(N, "LblMsj"))
        Enviar(N, "TxtMontoPagosU", "7000", "TxtFechaPagoU", Dia(40), "BtnVisualizar", "Validar")
        ' The amount now matches, but 40 days is beyond the 29-day limit for rate 60.
        Assert.Equal("La Fecha De Pago No Puede Ser Mayor A " & Dia(29) & " (4)", Texto(N, "LblMsj"))
        Assert.False(Hay(N, "BtnGuardar"))

        Cambiar(N, "DdlTiposNegociaciones", "30")
        Cambiar(N, "RblTipo", "Saldo")
        Cambiar(N, "TxtSaldoNegociado", "6000")
        Cambiar(N, "DdlCat_Ne_Num_Pagos", "6")
        ' Six monthly payments of 1,130 come to 6,780, more than the 6,000 negotiated, and the
        ' test expects the minimum-amount message. BtnGuardar still does not render.
        Enviar(N, "TxtMontoMenPay", "1130", "TxtFechaInicialPay", Dia(3), "TxtFechaMenPay", Dia(20), "BtnVisualizar", "Visualizar Calendario")
        Assert.Equal("Ningun Monto De Pago Puede Ser Menor A $500", Texto(N, "LblMsj"))
        Assert.False(Hay(N, "BtnGuardar"))
    End Sub

    <Fact>
    Public Sub Calificar_un_telefono_lo_anota_y_el_mismo_dia_no_se_repite()
        Dim N As Navegador = Abrir("4000000008")
        ' PP selects the partial-payment type, which needs no preview before the call panel can be
        ' used.
        Cambiar(N, "DdlTiposNegociaciones", "PP")
        Cambiar(N, "RblHist_Ge_Inoutbound", "GT")
        ' The valid mark goes on the second phone (ctl03) and the not-valid mark on the first
        ' (ctl02). After each mark the rated phone's number and field name are copied into the
        ' call panel.
        Enviar(N, "GvCalTelefonos$ctl03$ImgValido.x", "1")
        Assert.Equal("5587654321", Texto(N, "TxtHist_Ge_Telefono"))
        Assert.Equal("TEL_CELULAR", Texto(N, "LblCampo"))
        Assert.True(Hay(N, "GvCalTelefonos$ctl03$ImgLike"))
        Enviar(N, "GvCalTelefonos$ctl02$ImgNoValido.x", "1")
        ' Each mark updates that phone's counters and stamps the date, so the queries filter on
        ' fecha_like or fecha_dislike being current_date.
        Assert.Equal("1|1", Bd.Valor("SELECT likes || '|' || dislikes FROM telefonos WHERE credito = '4000000008' AND telefono = '5587654321' AND fecha_like = current_date"))
        Assert.Equal("2|1", Bd.Valor("SELECT likes || '|' || dislikes FROM telefonos WHERE credito = '4000000008' AND telefono = '5512345678' AND fecha_dislike = current_date"))

        Cambiar(N, "DdlTiposNegociaciones", "60")
        ' Rating the same phone a second time on the same day is refused with a message, and the
        ' likes counter stays at 1.
        Enviar(N, "GvCalTelefonos$ctl03$ImgValido.x", "1")
        Assert.Equal("No Puede Trabajar Hoy Esta Cuenta Con Este Teléfono", Texto(N, "LblMsj"))
        Assert.Equal(1L, Cuenta("SELECT likes FROM telefonos WHERE credito = @p1 AND telefono = '5587654321'", "4000000008"))
    End Sub

    <Fact>
    Public Sub Accion_llena_motivos_resultados_y_listas_de_la_llamada()
        Dim N As Navegador = Abrir("4000000001")
        Cambiar(N, "DdlTiposNegociaciones", "PP")
        ' The call direction decides which lists are filled. Inbound (IN) shows contact motives
        ' and excludes PROMESA DE PAGO from the results.
        Cambiar(N, "RblHist_Ge_Inoutbound", "IN")
        Assert.Contains("BLASTER RECIBIDO", Opciones(N, "DdlMotivo_Contacto"))
        Assert.Contains("PAGO EFECTUADO", Opciones(N, "DdlResultado_Gestion"))
        Assert.DoesNotContain("PROMESA DE PAGO", Opciones(N, "DdlResultado_Gestion"))
        Assert.Equal({"Seleccione", "TELEFONOS Y CORREOS ADICIONALES"}, Opciones(N, "DdlInformacion_Adicional"))
        Assert.Equal({"Seleccione", "RESTRINGIR TELEFONO O CORREO"}, Opciones(N, "DdlRS"))
        ' Each result item carries a colour flag as the last part of its value. INPE is flagged 1
        ' and is expected to render with a green background.
        Assert.Matches("value=""INPE,\d+,1"" style=""background-color:green""", N.Html)

        ' Switching to outbound (GT) hides the motive list, adds PROMESA DE PAGO and renders the
        ' save button.
        Cambiar(N, "RblHist_Ge_Inoutbound", "GT")
        Assert.False(Hay(N, "DdlMotivo_Contacto"))
        Assert.Contains("PROMESA DE PAGO", Opciones(N, "DdlResultado_Gestion"))
        Assert.True(Hay(N, "BtnGuardar"))
    End Sub

    <Fact>
    Public Sub Resultado_muestra_los_datos_que_pide()
        Dim N As Navegador = Abrir("4000000001")
        Cambiar(N, "DdlTiposNegociaciones", "PP")
        Cambiar(N, "RblHist_Ge_Inoutbound", "IN")
        ' Results are chosen by their full catalogue value, which Opcion looks up by code, because
        ' the list posts "code,id,colour" values.
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "INPE"))
        Assert.True(Hay(N, "TxtMedioPV"))
        Assert.Equal("Número De Autorización", Texto(N, "LblSecPV"))
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "INRD"))
        ' Each result change first hides the previous result's fields, so the INPE payment fields
        ' disappear when INRD is chosen.
        Assert.False(Hay(N, "TxtMedioPV"))
        Assert.Equal({"Seleccione", "Padre", "Madre", "Cónyuge", "Hijo(a)", "Hermano(a)", "Otro"}, Opciones(N, "DdlParentesco"))
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "GOEL"))
        Assert.Equal({"Seleccione", "cliente@example.com"}, Opciones(N, "DdlCorreoGO"))
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "GOSA"))
        Assert.Equal({"Seleccione", "Escenario 1", "Escenario 2"}, Opciones(N, "DdlEscenario"))
        ' The name box under GOSA appears only once "Escenario 2" is picked.
        Assert.False(Hay(N, "TxtNombreNS"))
        Cambiar(N, "DdlEscenario", "Escenario 2")
        Assert.True(Hay(N, "TxtNombreNS"))

        Cambiar(N, "RblHist_Ge_Inoutbound", "DI")
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "DIIL"))
        ' The scenario list depends on the result. Under DIIL its values are numbers, so "2" is
        ' posted rather than a caption.
        Assert.Equal({"Seleccione", "Acciones Mínimas Agotadas", "Documento Oficial"}, Opciones(N, "DdlEscenario"))
        Assert.False(Hay(N, "DdlMotivoIl"))
        Cambiar(N, "DdlEscenario", "2")
        Assert.True(Hay(N, "DdlMotivoIl"))
    End Sub

    <Fact>
    Public Sub Informacion_adicional_rechaza_datos_malos_y_cancelar_la_quita()
        Dim N As Navegador = Abrir("4000000001")
        Cambiar(N, "DdlTiposNegociaciones", "PP")
        Cambiar(N, "RblHist_Ge_Inoutbound", "GT")
        Cambiar(N, "DdlInformacion_Adicional", Opcion(N, "DdlInformacion_Adicional", "GOIA"))
        Assert.Equal("Información Adicional", Texto(N, "LblTituloTelefonos"))
        ' The phone-type list puts "Seleccione" last here, unlike the other lists.
        Assert.Equal({"Casa", "Celular", "Oficina", "Recados", "Seleccione"}, Opciones(N, "DdlHist_Te_Tipo1"))
        ' Each case gives phone 1, phone 2, email 1, email 2, the type of phone 1 and the expected
        ' error. 5512345678 is already one of the credit's phones, which is why the last case
        ' expects the "already exists" message.
        Dim Casos As String()() = {
            New String() {"", "", "", "", "Seleccione", "Debe De Capturar Por Lo Menos Un Teléfono O Correo Nuevo"},
            New String() {"5511112222", "5511112222", "", "", "Casa", "La Informació Proporcionada Es Incorrecta, Números Repetidos"},
            New String() {"", "", "a@x.com", "a@x.com", "Casa", "La Informació Proporcionada Es Incorrecta, Correos Repetidos"},
            New String() {"551111222", "", "", "", "Casa", "Teléfono 1 Incorrecto, Valide"},
            New String() {"", "", "correo malo", "", "Casa", "Correo 1 Incorrecto, Valide"},
            New String() {"5511112222", "", "", "", "Seleccione", "Seleccione El Tipo De Teléfono 1"},
            New String() {"5511112222", "", "", "", "Oficina", "Capture La Extensión Para El Teléfono 1"},
            New String() {"5599999999", "", "", "", "Casa", "El Teléfono 1 Se Encuentra En Lista Negra,Valide La Información Capturada"},
            New String() {"5512345678", "", "", "", "Casa", "El Teléfono 1 Ya Existe,Valide La Información Capturada"}}
        ' The popup stays open after each rejected post, so the cases run back to back without
        ' reopening it.
        For Each Caso As String() In Casos
            Enviar(N, "Telefono1", Caso(0), "Telefono2", Caso(1), "Correo1", Caso(2), "Correo2", Caso(3), "DdlHist_Te_Tipo1", Caso(4), "BtnAceptarTelefonos", "Aceptar")
            Assert.Equal(Caso(5), Texto(N, "LblTelefonosError"))
        Next
        Enviar(N, "BtnCancelarTelefonos", "Cancelar")
        ' Cancelling closes the popup, hides the review icon and resets the list, so the captured
        ' data is dropped.
        Assert.False(Hay(N, "LblTituloTelefonos"))
        Assert.False(Hay(N, "ImgVerIA"))
        Assert.Equal("Seleccione", Texto(N, "DdlInformacion_Adicional"))
    End Sub

    <Fact>
    Public Sub Restringir_sin_telefonos_ofrece_los_correos()
        ' Moving every phone row off this credit (by prefixing the credit with "X") makes it look
        ' phoneless without deleting data. The Finally block strips the prefix again even if an
        ' assertion fails.
        Bd.Valor("UPDATE telefonos SET credito = 'X' || credito WHERE credito = '4000000001'")
        Try
            Dim N As Navegador = Abrir("4000000001")
            Cambiar(N, "DdlTiposNegociaciones", "PP")
            Cambiar(N, "RblHist_Ge_Inoutbound", "GT")
            Cambiar(N, "DdlRS", Opcion(N, "DdlRS", "GTRS"))
            Assert.Equal("Restricción De Telefonos", Texto(N, "LblTituloTelefonos"))
            ' With no phones, the restriction popup still renders the emails grid with a
            ' selectable first row.
            Assert.True(Hay(N, "GvRSCoreos_ctl02_CbxRS"))
        Finally
            Bd.Valor("UPDATE telefonos SET credito = substr(credito, 2) WHERE credito = 'X4000000001'")
        End Try
    End Sub

    <Fact>
    Public Sub Restringir_con_un_resultado_de_restriccion_guarda_cada_marcado_una_vez()
        Dim N As Navegador = Abrir("4000000012")
        Cambiar(N, "DdlTiposNegociaciones", "PP")
        LlamarAlPrimerTelefono(N)
        Cambiar(N, "DdlRS", Opcion(N, "DdlRS", "GTRS"))
        ' One phone and one email are marked, each with its own scenario. The test expects exactly
        ' two restriction rows, one per mark.
        Enviar(N, "GvRSTelefonos$ctl02$CbxRS", "on", "GvRSTelefonos$ctl02$DdlEscenario", "Escenario 1", "GvRSCoreos$ctl02$CbxRS", "on", "GvRSCoreos$ctl02$DdlEscenario", "Escenario 2", "BtnAceptarTelefonos", "Aceptar")
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "GTRS"))
        Enviar(N, "DdlEscenario", "Escenario 1", "TxtHist_Ge_Comentario", "CLIENTE PIDE NO LLAMAR A ESE NUMERO", "TxtFechaPV", Dia(3, "ddMMyy"), "TxtMontoPV", "700", "BtnGuardar", "Guardar")
        Assert.EndsWith("/MasterPage.aspx", N.Url)
        ' Restriction rows are stored with tipo_registro 3 and ordered by id. The phone row
        ' carries group GT and the email row carries group IN.
        Assert.Equal("GT|TELEFONO RESTRINGIDO|5512345678,IN|RESTRINGIR EMAIL|cliente@example.com", Bd.Valor("SELECT string_agg(grupo || '|' || resultado || '|' || restringido, ',' ORDER BY id) FROM gestiones WHERE credito = '4000000012' AND tipo_registro = '3'"))
    End Sub

    <Fact>
    Public Sub Telefonos_correos_y_restricciones_de_la_llamada_se_guardan()
        Dim N As Navegador = Abrir("4000000009")
        Cambiar(N, "DdlTiposNegociaciones", "PP")
        LlamarAlPrimerTelefono(N)
        Cambiar(N, "DdlInformacion_Adicional", Opcion(N, "DdlInformacion_Adicional", "GOIA"))
        ' An extension box is enabled only for an Oficina phone. Moving the same row to Celular
        ' disables it again and clears the 123 typed in, while the other rows stay disabled.
        Assert.True(Deshabilitado(N, "TxtHist_Te_Extension1"))
        Cambiar(N, "DdlHist_Te_Tipo1", "Oficina", "Telefono1", "5511112222")
        Assert.False(Deshabilitado(N, "TxtHist_Te_Extension1"))
        Assert.True(Deshabilitado(N, "TxtHist_Te_Extension2"))
        Cambiar(N, "DdlHist_Te_Tipo1", "Celular", "TxtHist_Te_Extension1", "123")
        Assert.True(Deshabilitado(N, "TxtHist_Te_Extension1"))
        Assert.Equal("", Texto(N, "TxtHist_Te_Extension1"))
        ' The type change keeps the additional-information popup open with its title.
        Assert.Equal("Información Adicional", Texto(N, "LblTituloTelefonos"))
        Enviar(N, "Correo1", "nuevo@example.com", "BtnAceptarTelefonos", "Aceptar")
        Assert.False(Hay(N, "LblTituloTelefonos"))
        ' Reopening with ImgVerIA shows the phone accepted earlier, so the captured data outlives
        ' the popup closing.
        Enviar(N, "ImgVerIA.x", "1")
        Assert.Equal("5511112222", Texto(N, "Telefono1"))
        Enviar(N, "BtnAceptarTelefonos", "Aceptar")

        Cambiar(N, "DdlRS", Opcion(N, "DdlRS", "GTRS"))
        Assert.Equal("Restricción De Telefonos", Texto(N, "LblTituloTelefonos"))
        ' A marked phone without a scenario is refused. The next post supplies the scenario and
        ' the popup closes.
        Enviar(N, "GvRSTelefonos$ctl03$CbxRS", "on", "BtnAceptarTelefonos", "Aceptar")
        Assert.Equal("Debe De Seleccionar El Escenario Del Teléfono Seleccionado", Texto(N, "LblTelefonosError"))
        Enviar(N, "GvRSTelefonos$ctl03$CbxRS", "on", "GvRSTelefonos$ctl03$DdlEscenario", "Escenario 1", "BtnAceptarTelefonos", "Aceptar")
        Assert.False(Hay(N, "LblTituloTelefonos"))

        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "GTPP"))
        ' Phones, emails and restrictions captured during the call are written only when the visit
        ' itself is saved.
        Enviar(N, "TxtHist_Ge_Comentario", "CLIENTE DA NUEVOS DATOS DE CONTACTO", "TxtFechaPV", Dia(3, "ddMMyy"), "TxtMontoPV", "700", "BtnGuardar", "Guardar")
        Assert.EndsWith("/MasterPage.aspx", N.Url)
        ' The new phone is stored with the last type chosen (Celular), an "IA" comment and the
        ' agent as its user.
        Assert.Equal("Celular|IA 5511112222|agente1", Bd.Valor("SELECT tipo_campo || '|' || comentario || '|' || usuario FROM telefonos WHERE credito = '4000000009' AND telefono = '5511112222'"))
        Assert.Equal("IA nuevo@example.com", Bd.Valor("SELECT comentario FROM correos WHERE credito = '4000000009' AND correo = 'nuevo@example.com'"))
        Assert.Equal("5587654321 GT Telefono Restringido Escenario 1 Titular solicita restriccion del telefono por validacion de datos demograficos",
                     Bd.Valor("SELECT comentario FROM gestiones WHERE credito = '4000000009' AND tipo_registro = '3' AND restringido = '5587654321'"))
    End Sub

    <Fact>
    Public Sub Guardar_pide_supervisor_con_permiso_y_la_captura_completa()
        Dim N As Navegador = Abrir("4000000001")
        PrevisualizarPagoUnico(N)
        ' Saving checks the password before the user. Later posts supply each missing piece in
        ' turn.
        Enviar(N, "BtnGuardar", "Guardar")
        Assert.Equal("Capture Una Contraseña", Texto(N, "LblMsj"))
        Enviar(N, "TxtContrasenaAuto", "x", "BtnGuardar", "Guardar")
        Assert.Equal("Capture Un Usuario", Texto(N, "LblMsj"))
        Enviar(N, "TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "otra", "BtnGuardar", "Guardar")
        Assert.Equal("Usuario O Contraseña Incorrectos", Texto(N, "LblMsj"))
        Enviar(N, "TxtHist_Pr_SupervisorAuto", "agente1", "TxtContrasenaAuto", "agente1", "BtnGuardar", "Guardar")
        ' Valid credentials are not enough on their own: agente1 logs in but lacks the permission.
        Assert.Equal("El Usuario No Tiene Permiso Para Realizar Esta Acción", Texto(N, "LblMsj"))

        Cambiar(N, "RblHist_Ge_Inoutbound", "GT")
        Enviar(N, "TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "supervisor1", "BtnGuardar", "Guardar")
        ' Once the supervisor passes, the call data is checked next: the result, then the comment
        ' length ("CORTO" is refused), then the contact phone.
        Assert.Equal("Seleccione El Resultado De La Gestión", Texto(N, "LblMsj"))
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "GTPP"))
        Enviar(N, "TxtHist_Ge_Comentario", "CORTO", "TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "supervisor1", "BtnGuardar", "Guardar")
        Assert.Equal("Capture Un Comentario Valido", Texto(N, "LblMsj"))
        Enviar(N, "TxtHist_Ge_Comentario", "CLIENTE ACEPTA PAGO UNICO", "TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "supervisor1", "BtnGuardar", "Guardar")
        Assert.Equal("Seleccione Telefono De Contacto", Texto(N, "LblMsj"))
        ' Every refusal stops before writing, so no visit and no promise exist for the credit.
        Assert.Equal(0L, Cuenta("SELECT count(*) FROM gestiones WHERE credito = @p1", "4000000001"))
        Assert.Equal(0L, Cuenta("SELECT count(*) FROM promesas WHERE credito = @p1", "4000000001"))
    End Sub

    <Fact>
    Public Sub Sin_etiqueta_para_el_producto_no_se_guarda()
        ' With a product that has no label rule, saving is refused. The Finally block puts the
        ' product back so other tests still see 'Front End'.
        Bd.Valor("UPDATE creditos SET pr_mc_producto = 'Otro' WHERE pr_mc_credito = '4000000001'")
        Try
            Dim N As Navegador = Abrir("4000000001")
            Cambiar(N, "DdlTiposNegociaciones", "60")
            Cambiar(N, "RblTipo", "Saldo")
            Cambiar(N, "TxtSaldoNegociado", "5000")
            Enviar(N, "TxtDescuentoCapturado", "50", "TxtMontoPagosU", "5000", "TxtFechaPagoU", Dia(5), "BtnVisualizar", "Validar")
            Enviar(N, "TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "supervisor1", "BtnGuardar", "Guardar")
            Assert.Equal("Etiqueta De Negociacion No Valida", Texto(N, "LblMsj"))
        Finally
            Bd.Valor("UPDATE creditos SET pr_mc_producto = 'Front End' WHERE pr_mc_credito = '4000000001'")
        End Try
    End Sub

    <Fact>
    Public Sub Guardar_pago_unico_autorizado_escribe_promesa_gestion_y_convenio()
        Dim N As Navegador = Abrir("4000000002")
        PrevisualizarPagoUnico(N)
        LlamarAlPrimerTelefono(N)
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "GTPP"))
        Enviar(N, "TxtHist_Ge_Comentario", "CLIENTE ACEPTA PAGO UNICO", "TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "supervisor1", "BtnGuardar", "Guardar")

        ' A successful save returns to MasterPage.aspx, which now shows the new promise as live.
        Assert.EndsWith("/MasterPage.aspx", N.Url)
        Assert.Equal("Promesa Vigente Para " & Dia(5) & " Por $5,000.00", Texto(N, "LblPromesa"))
        ' The promise row joins its fields with "|". The stored comment repeats the phone,
        ' direction, amounts and ddMMyy dates of the single payment.
        Assert.Equal("5000.00|" & Dia(5, "yyyy-MM-dd") & "|1|PR|NEGOCIACIÓN ESPECIAL|N1|PFU50|DAILY|5000|1|1|5512345678 OUT S 5000 PI 5000 " & Dia(5, "ddMMyy") & " 5000 " & Dia(5, "ddMMyy"),
                     Bd.Valor("SELECT concat_ws('|', monto, fecha, numero_pago, grupo, resultado, subcodigo, etiqueta, frecuencia, monto_negociado, ultimo_pago, total_pagos, comentario) FROM promesa_pagos WHERE credito = '4000000002'"))
        Assert.Equal("GT|PP|CLIENTE ACEPTA PAGO UNICO|5512345678|TEL_CASA|1|supervisor1",
                     Bd.Valor("SELECT concat_ws('|', grupo, subcodigo, comentario, telefono, campo, tipo_registro, supervisor) FROM gestiones WHERE credito = '4000000002'"))
        ' The agreement PDF is expected two levels above the test binaries, under src/Salida,
        ' named after the credit.
        Dim Pdf As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "src", "Salida", "4000000002.pdf")
        ' A PDF file starts with the bytes "%PDF", which is checked here.
        Assert.StartsWith("%PDF", File.ReadAllText(Pdf).Substring(0, 4))
    End Sub

    <Fact>
    Public Sub Guardar_plan_a_12_meses_escribe_un_pago_por_fila_del_calendario()
        Dim N As Navegador = Abrir("4000000003")
        Cambiar(N, "DdlTiposNegociaciones", "30")
        Cambiar(N, "RblTipo", "Saldo")
        Cambiar(N, "TxtSaldoNegociado", "6000")
        Cambiar(N, "DdlCat_Ne_Num_Pagos", "6")
        Enviar(N, "TxtDescuentoCapturado", "40", "TxtFechaInicialPay", Dia(3), "TxtFechaMenPay", Dia(20), "BtnVisualizar", "Visualizar Calendario")
        LlamarAlPrimerTelefono(N)
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "GTPP"))
        Enviar(N, "TxtHist_Ge_Comentario", "CLIENTE ACEPTA PLAN A 12 MESES", "TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "supervisor1", "BtnGuardar", "Guardar")

        Assert.EndsWith("/MasterPage.aspx", N.Url)
        ' All seven calendar rows are stored as one monthly plan: they add up to 6,000, and
        ' exactly one is flagged as the last payment.
        Assert.Equal("7|6000.00|1", Bd.Valor("SELECT count(*) || '|' || sum(monto) || '|' || sum(ultimo_pago::integer) FROM promesa_pagos WHERE credito = '4000000003' AND etiqueta = 'PFS1240' AND frecuencia = 'MONTHLY' AND total_pagos = '7'"))
        ' The last payment is number 7, for 970, five months after the first monthly date.
        Assert.Equal("7|970.00|" & Date.Today.AddDays(20).AddMonths(5).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture),
                     Bd.Valor("SELECT concat_ws('|', numero_pago, monto, fecha) FROM promesa_pagos WHERE credito = '4000000003' AND ultimo_pago = '1'"))
        Assert.True(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "src", "Salida", "4000000003.pdf")))
    End Sub

    <Fact>
    Public Sub Guardar_pago_parcial_pide_monto_y_fecha_y_escribe_el_pago()
        Dim N As Navegador = Abrir("4000000004")
        Cambiar(N, "DdlTiposNegociaciones", "PP")
        Assert.True(Hay(N, "BtnGuardar"))
        LlamarAlPrimerTelefono(N)
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "GTPP"))
        Enviar(N, "TxtHist_Ge_Comentario", "CLIENTE DEJA UN PAGO PARCIAL", "BtnGuardar", "Guardar")
        ' For a partial payment, the amount and date are required even though no preview was made.
        Assert.Equal("Capture El Monto", Texto(N, "LblMsj"))
        Enviar(N, "TxtHist_Ge_Comentario", "CLIENTE DEJA UN PAGO PARCIAL", "TxtMontoPV", "1500", "TxtFechaPV", Dia(30, "ddMMyy"), "BtnGuardar", "Guardar")
        ' The partial-payment date may be at most 10 days ahead, so 30 days is refused and 3 days
        ' is accepted.
        Assert.Equal("La Fecha De Pago No Puede Ser Mayor A " & Dia(10), Texto(N, "LblMsj"))
        Enviar(N, "TxtHist_Ge_Comentario", "CLIENTE DEJA UN PAGO PARCIAL", "TxtMontoPV", "1500", "TxtFechaPV", Dia(3, "ddMMyy"), "BtnGuardar", "Guardar")

        Assert.EndsWith("/MasterPage.aspx", N.Url)
        ' The partial payment is stored as one row with total_pagos 1. The comment starts with the
        ' ddMMyy date, and the visit row is filed as PROMESA DE PAGO.
        Assert.Equal("1500.00|" & Dia(3, "yyyy-MM-dd") & "|GT|PAGO PARCIAL ESPECIAL|PP|1|GT PP  1500|" & Dia(3, "ddMMyy") & " CLIENTE DEJA UN PAGO PARCIAL",
                     Bd.Valor("SELECT concat_ws('|', monto, fecha, grupo, resultado, subcodigo, total_pagos, comentario) FROM promesa_pagos WHERE credito = '4000000004'"))
        Assert.Equal("GT|PROMESA DE PAGO|CLIENTE DEJA UN PAGO PARCIAL", Bd.Valor("SELECT concat_ws('|', grupo, resultado, comentario) FROM gestiones WHERE credito = '4000000004'"))
    End Sub

    <Fact>
    Public Sub Contacto_entrante_sin_marcador_guarda_su_motivo()
        Dim N As Navegador = Abrir("4000000011")
        Cambiar(N, "DdlTiposNegociaciones", "PP")
        Cambiar(N, "RblHist_Ge_Inoutbound", "IN")
        Enviar(N, "GvCalTelefonos$ctl02$ImgValido.x", "1")
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "INDE"))
        Enviar(N, "DdlMotivo_Contacto", Opcion(N, "DdlMotivo_Contacto", "INAM"), "TxtHist_Ge_Comentario", "CLIENTE LLAMA SIN EMPLEO", "TxtMontoPV", "900", "TxtFechaPV", Dia(3, "ddMMyy"), "BtnGuardar", "Guardar")

        Assert.EndsWith("/MasterPage.aspx", N.Url)
        ' An inbound save writes two visit rows: the contact motive with tipo_registro 0, then the
        ' result with tipo_registro 1.
        Assert.Equal("0:BLASTER RECIBIDO:1,1:DESEMPLEO:1", Bd.Valor("SELECT string_agg(concat_ws(':', tipo_registro, resultado, tipo_llamada), ',' ORDER BY id) FROM gestiones WHERE credito = '4000000011'"))
    End Sub

    <Fact>
    Public Sub Validar_datos_de_contacto_obligatorio_pide_cada_telefono_y_el_domicilio()
        Dim N As Navegador = Abrir("4000000010")
        Cambiar(N, "DdlTiposNegociaciones", "PP")
        LlamarAlPrimerTelefono(N)
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "GTTE"))
        Dim Captura As String() = {"DdlEnviarDdv", "Si", "TxtHist_Ge_Comentario", "TELEFONO EQUIVOCADO DEL CLIENTE", "TxtMontoPV", "100", "TxtFechaPV", Dia(3, "ddMMyy"), "BtnGuardar", "Guardar"}
        ' Each phone row must carry a validation value. With only the first phone validated, the
        ' second is reported missing and the address is not yet checked.
        Enviar(N, {"GvCalTelefonos$ctl02$DdlTEL_VALIDO", "Valido"}.Concat(Captura).ToArray)
        Assert.Equal("Valide Todos Los Telefonos De Contacto", Texto(N, "LblMsj"))
        Enviar(N, {"GvCalTelefonos$ctl02$DdlTEL_VALIDO", "Valido", "GvCalTelefonos$ctl03$DdlTEL_VALIDO", "NoValido"}.Concat(Captura).ToArray)
        Assert.Equal("Valide Dirección De Contacto", Texto(N, "LblMsj"))
        ' Nothing is written while any check fails.
        Assert.Equal(0L, Cuenta("SELECT count(*) FROM validaciones WHERE credito = @p1", "4000000010"))
        ' With every phone and the address validated, the save goes through.
        Enviar(N, {"GvCalTelefonos$ctl02$DdlTEL_VALIDO", "Valido", "GvCalTelefonos$ctl03$DdlTEL_VALIDO", "NoValido", "DdlPR_CD_DOM_VALIDO", "Valido"}.Concat(Captura).ToArray)

        Assert.EndsWith("/MasterPage.aspx", N.Url)
        ' Phone validations are stored in mode 3 with their field, and the address in mode 4 with
        ' no field. A GO|IA visit row follows the GT|TE result.
        Assert.Equal("3:TEL_CASA=Valido,3:TEL_CELULAR=NoValido,4:=Valido",
                     Bd.Valor("SELECT string_agg(modo || ':' || coalesce(campo, '') || '=' || valor, ',' ORDER BY id) FROM validaciones WHERE credito = '4000000010'"))
        Assert.Equal("GT|TE,GO|IA", Bd.Valor("SELECT string_agg(grupo || '|' || subcodigo, ',' ORDER BY id) FROM gestiones WHERE credito = '4000000010'"))
    End Sub

    <Fact>
    Public Sub Dictamen_DI_se_guarda_solo_con_la_autorizacion_de_un_supervisor()
        Dim N As Navegador = Abrir("4000000007")
        Cambiar(N, "DdlTiposNegociaciones", "PP")
        Cambiar(N, "RblHist_Ge_Inoutbound", "DI")
        Enviar(N, "GvCalTelefonos$ctl02$ImgValido.x", "1")
        Cambiar(N, "DdlResultado_Gestion", Opcion(N, "DdlResultado_Gestion", "DIIL"))
        Cambiar(N, "DdlEscenario", "2")
        Dim Captura As String() = {"TxtHist_Ge_Comentario", "SE RECIBE DOCUMENTO OFICIAL", "TxtMontoPV", "800", "TxtFechaPV", Dia(3, "ddMMyy"), "BtnGuardar", "Guardar"}
        Enviar(N, Captura.ToArray)
        ' Scenario 2 under DIIL makes the reason required.
        Assert.Equal("Seleccione El Motivo", Texto(N, "LblMsj"))
        Enviar(N, {"DdlMotivoIl", "No Localizado"}.Concat(Captura).ToArray)
        ' With the capture complete, a DI ruling is not saved directly. It opens an authorisation
        ' popup, and cancelling closes it.
        Assert.Equal("Para Guardar O Modificar Un Dicamen Necesita Autorización.", Texto(N, "LblAceptarA"))
        Enviar(N, "BtnCancelarAceptar", "Cancelar")
        Assert.False(Hay(N, "LblAceptarA"))

        ' The capture is posted again to reopen the authorisation popup before its buttons are
        ' used.
        Enviar(N, Captura.ToArray)
        Enviar(N, "BtnAceptarAceptar", "Aceptar")
        ' The authorisation checks the password before the user, as the supervisor box on saving
        ' does.
        Assert.Equal("Capture Una Contraseña Valida", Texto(N, "LblErrorA"))
        Enviar(N, "TxtContrasenaA", "x", "BtnAceptarAceptar", "Aceptar")
        Assert.Equal("Capture Un Usuario Valido", Texto(N, "LblErrorA"))
        Enviar(N, "TxtUsuarioA", "agente1", "TxtContrasenaA", "agente1", "BtnAceptarAceptar", "Aceptar")
        Assert.Equal("Usuario O Contraseña Incorrectos O Usuario Sin Facultades", Texto(N, "LblErrorA"))
        ' A refused authorisation writes nothing.
        Assert.Equal(0L, Cuenta("SELECT count(*) FROM gestiones WHERE credito = @p1", "4000000007"))
        Enviar(N, "TxtUsuarioA", "supervisor1", "TxtContrasenaA", "supervisor1", "BtnAceptarAceptar", "Aceptar")

        Assert.EndsWith("/MasterPage.aspx", N.Url)
        ' The stored comment comes from the template for the chosen reason and names the
        ' authoriser as solicitante. A dictamen row and the payment are written alongside it.
        Assert.Equal("DI|IL|supervisor1|Se dictamina como Ilocalizable la cuenta al recibir documento oficial expedido por (Nombre de la dependencia) el estatus es No Localizado",
                     Bd.Valor("SELECT concat_ws('|', grupo, subcodigo, solicitante, comentario) FROM gestiones WHERE credito = '4000000007'"))
        Assert.Equal("DIIL|DICTAMEN ILOCALIZABLE", Bd.Valor("SELECT codigo || '|' || resultado FROM dictamenes_di WHERE credito = '4000000007'"))
        Assert.Equal("800.00|OUT", Bd.Valor("SELECT monto || '|' || grupo FROM promesa_pagos WHERE credito = '4000000007'"))
    End Sub

    <Fact>
    Public Sub Cancelar_la_promesa_vigente_pide_supervisor_y_motivo()
        Dim N As Navegador = Abrir("4000000006")
        ' A live promise is cancelled only with a supervisor, a password and a comment long enough
        ' to pass, and each is checked in this order.
        Enviar(N, "BtnAceptarPromesa", "Cancelar Negociación")
        Assert.Equal("Capture Un Usuario", Texto(N, "LblMsj"))
        Enviar(N, "TxtHist_Pr_Supervisor", "supervisor1", "BtnAceptarPromesa", "Cancelar Negociación")
        Assert.Equal("Capture Una Contraseña", Texto(N, "LblMsj"))
        Enviar(N, "TxtHist_Pr_Supervisor", "supervisor1", "TxtContrasena", "supervisor1", "TxtHist_Pr_Motivo", "CORTO", "BtnAceptarPromesa", "Cancelar Negociación")
        Assert.Equal("Capture Un Comentario Valido", Texto(N, "LblMsj"))
        Enviar(N, "TxtHist_Pr_Supervisor", "agente1", "TxtContrasena", "agente1", "TxtHist_Pr_Motivo", "EL CLIENTE YA NO PUEDE PAGAR", "BtnAceptarPromesa", "Cancelar Negociación")
        Assert.Equal("Usuario O Contraseña Incorrectos O Usuario Sin Facultades", Texto(N, "LblMsj"))
        ' A refused cancellation leaves the promise VIGENTE.
        Assert.Equal("VIGENTE", Bd.Valor("SELECT estatus FROM promesas WHERE credito = '4000000006'"))

        Enviar(N, "TxtHist_Pr_Supervisor", "supervisor1", "TxtContrasena", "supervisor1", "TxtHist_Pr_Motivo", "EL CLIENTE YA NO PUEDE PAGAR", "BtnAceptarPromesa", "Cancelar Negociación")
        Assert.EndsWith("/MasterPage.aspx", N.Url)
        ' LblMensaje belongs to the master page, so it is read by its plain id without the
        ' control's prefix. After cancelling, the type list is offered again.
        Assert.Equal("Negociacion Cancelada", N.Texto("LblMensaje"))
        Assert.Contains("Pago Unico", Opciones(N, "DdlTiposNegociaciones"))
        Assert.Equal("CANCELADA|EL CLIENTE YA NO PUEDE PAGAR|supervisor1", Bd.Valor("SELECT concat_ws('|', estatus, motivo_cancelacion, supervisor_cancela) FROM promesas WHERE credito = '4000000006'"))
    End Sub
End Class
