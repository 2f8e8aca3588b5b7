' Drives the phone negotiation screen of the running site through Navegador, then checks both the
' rendered page and the demo database rows through Bd. Pantalla wraps one logged-in browser that
' is already switched to the negotiation control. It adds the control's name prefix to every field
' it posts and every id it reads, and it offers readers for lists, grids and texts. A test builds
' a Pantalla, fires AutoPostBack changes with Cambiar and button clicks with Enviar, and asserts
' on what comes back. Each post resends every field of the current page, so a value typed earlier
' travels along until a later post replaces it. Tests that write first call Preparar on a credit
' of their own, and tests that alter shared rows put them back in a Finally block.
Imports System.Globalization
Imports System.Text.RegularExpressions

' The phone negotiation (Negociaciones, "Telefónica" on the main screen), driven over HTTP.
' Reads only: 1000000001, 1000000004, 1000000006 (promise in force). Each job that saves or rates
' a phone has a credit of its own from db/06_negociaciones_demo.sql (2000000001-2000000012), whose
' rows Preparar clears first, so every test also runs again on the same database.
Public Class NegociacionesTests

    ' The main screen with the negotiation control for a credit; names and ids of its controls
    ' are given without the control's prefix.
    Private Class Pantalla
        ''' <summary>
        ''' The browser behind this screen. Its cookie container keeps the login session, and its
        ''' Html holds the page returned by the last request; every reader below parses that page.
        ''' </summary>
        Public ReadOnly N As Navegador
        ''' <summary>
        ''' Prefix of the control's field names, read once from the rendered page. Names join it
        ''' with "$" and ids join it with "_".
        ''' </summary>
        Public ReadOnly Pre As String

        ''' <summary>
        ''' The steps must run in this order: Entrar logs in, ConCredito searches the credit on the
        ''' main screen, and only then is DdlControl there to change. Without a user, agente1 is
        ''' used.
        ''' </summary>
        Public Sub New(ByVal Credito As String, Optional ByVal Usuario As String = "agente1")
            N = Navegador.ConCredito(Usuario, Credito)
            ' DdlControl lives on the main page, outside the control, so it is posted through N
            ' with no prefix. Its change loads the negotiation control into the page.
            N.Cambiar("DdlControl", "Negociaciones.ascx")
            ' The prefix is whatever precedes "$BtnModalMsj" in that button's name. The captured
            ' part cannot hold a dollar sign or a quote. When the button is not rendered, the
            ' match fails, Pre stays empty and later names start with a bare "$".
            Pre = Regex.Match(N.Html, "name=""([^""$]+)\$BtnModalMsj""").Groups(1).Value
        End Sub

        ''' <summary>
        ''' Only even positions (names) get the prefix, and odd positions (values) are left as they
        ''' are. For example, {"TxtSaldoNegociado", "9000"} becomes {Pre &amp; "$TxtSaldoNegociado",
        ''' "9000"}.
        ''' </summary>
        Private Function Nombres(ByVal Campos() As String) As String()
            Dim R(Campos.Length - 1) As String
            For i As Integer = 0 To Campos.Length - 1
                R(i) = If(i Mod 2 = 0, Pre & "$" & Campos(i), Campos(i))
            Next
            Return R
        End Function

        ''' <summary>
        ''' Fields posted here replace or join what the current form already holds. The new page
        ''' lands in N.Html rather than being returned, so the readers are called afterwards.
        ''' </summary>
        Public Sub Enviar(ByVal ParamArray Campos() As String)
            N.Enviar(Nombres(Campos))
        End Sub

        ''' <summary>
        ''' The changed control gets the prefix here, and Navegador.Cambiar also names it as
        ''' __EVENTTARGET, so the server sees a change of that control. The pairs in Otros are
        ''' prefixed too and travel in the same request, so the fields the change depends on arrive
        ''' with it.
        ''' </summary>
        Public Sub Cambiar(ByVal Control As String, ByVal Valor As String, ByVal ParamArray Otros() As String)
            N.Cambiar(Pre & "$" & Control, Valor, Nombres(Otros))
        End Sub

        ''' <summary>
        ''' Rendered ids join prefix and id with an underscore. Texto returns an input's value, a
        ''' select's selected option text or an element's tag-free inner text, and returns Nothing
        ''' when no element has that id.
        ''' </summary>
        Public Function T(ByVal Id As String) As String
            Return N.Texto(Pre & "_" & Id)
        End Function

        ' The control is on the page (rendered).
        Public Function Hay(ByVal Id As String) As Boolean
            ' Matches the exact id attribute with its closing quote, so a longer id that merely
            ' starts the same way does not count. A control the server left unrendered, such as a
            ' hidden panel, reads as absent.
            Return N.Html.Contains("id=""" & Pre & "_" & Id & """")
        End Function

        ''' <summary>
        ''' True only for an input or select carrying disabled="disabled". A radio list item such as
        ''' RblTipo_2 renders as an input, so it can be checked here; a span or table always gives
        ''' False.
        ''' </summary>
        Public Function Deshabilitado(ByVal Id As String) As Boolean
            Return N.Deshabilitado(Pre & "_" & Id)
        End Function

        ' The values of a list's options.
        Public Function Opciones(ByVal Lista As String) As List(Of String)
            ' Finds the list by its posted name (with "$"), not by its id. The search is
            ' case-sensitive, spans lines and stops at the first closing select tag.
            Dim M As Match = Regex.Match(N.Html, "<select\b[^>]*name=""" & Regex.Escape(Pre & "$" & Lista) & """[^>]*>(.*?)</select>", RegexOptions.Singleline)
            ' Values come back HTML-decoded, in page order and including the leading "Seleccione".
            ' An option without a value attribute is skipped, and a list missing from the page
            ' yields an empty list.
            Return Regex.Matches(M.Groups(1).Value, "<option\b[^>]*value=""([^""]*)""").Cast(Of Match).Select(Function(o) Net.WebUtility.HtmlDecode(o.Groups(1).Value)).ToList
        End Function

        ' The first option of a list whose value starts with that code.
        Public Function Opcion(ByVal Lista As String, ByVal Codigo As String) As String
            ' Result lists hold comma-separated values that start with a code, such as "INAM," or
            ' "GTPV,", so the full value to post is found from its code. A shorter code picks the
            ' first option it begins. First throws when nothing matches, which fails the test at
            ' that step.
            Return Opciones(Lista).First(Function(v) v.StartsWith(Codigo))
        End Function

        ' The cells (date, amount) of a grid's data rows.
        Public Function Filas(ByVal Grid As String) As List(Of String())
            ' The table is found by its rendered id. When it is absent the captured group is empty
            ' and no rows come back, which the emptied calendar in Cancelar_la_vista relies on.
            Dim M As Match = Regex.Match(N.Html, "<table\b[^>]*id=""" & Pre & "_" & Grid & """[^>]*>(.*?)</table>", RegexOptions.Singleline)
            Dim R As New List(Of String())
            For Each Fila As Match In Regex.Matches(M.Groups(1).Value, "<tr\b[^>]*>(.*?)</tr>", RegexOptions.Singleline)
                ' Header rows hold th cells, so any row containing "<th" is dropped and index 0 is
                ' the first data row.
                If Fila.Value.Contains("<th") Then Continue For
                ' Each cell loses its inner tags, then is decoded and trimmed, so a calendar row
                ' reads as {date, amount}, for example {Dia(3), "1000"}.
                R.Add(Regex.Matches(Fila.Groups(1).Value, "<td\b[^>]*>(.*?)</td>", RegexOptions.Singleline).Cast(Of Match).Select(Function(c) Net.WebUtility.HtmlDecode(Regex.Replace(c.Groups(1).Value, "<[^>]+>", "")).Trim).ToArray)
            Next
            Return R
        End Function

        ' Rates a phone of the grid (row 0 = first phone).
        Public Sub Calificar(ByVal Fila As Integer, Optional ByVal Boton As String = "ImgValido")
            ' GridView numbers its first data row ctl02, so Fila 0 posts
            ' "GvCalTelefonos$ctl02$ImgValido.x". The name is "ctl0" plus one digit, which covers
            ' rows 0 to 7. Navegador adds the ".y", making the post a click on that row's image
            ' button, and "ImgNoValido" rates the phone the other way.
            Enviar("GvCalTelefonos$ctl0" & (Fila + 2) & "$" & Boton & ".x", "1")
        End Sub

        ' DDV answered No and the contact direction chosen: the capture lists fill.
        Public Sub Direccion(ByVal Valor As String)
            ' Without DdlEnviarDdv in the same post, a direction is refused with "Seleccione Una
            ' Opcion Para Envio De DDV" (see Tipo_de_gestion_llena_las_listas_de_captura). That is
            ' why "No" always goes along here, while the DDV test posts "Si" itself.
            Cambiar("RblHist_Ge_Inoutbound", Valor, "DdlEnviarDdv", "No")
        End Sub
    End Class

    ''' <summary>
    ''' Dates in the form the screen shows and expects, dd/MM/yyyy. The invariant culture keeps "/"
    ''' as the separator. Dia(0) is today.
    ''' </summary>
    Private Shared Function Dia(ByVal Dias As Integer) As String
        Return Date.Today.AddDays(Dias).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    ' The 6-digit date (ddMMyy) of a payment.
    Private Shared Function Dia6(ByVal Dias As Integer) As String
        ' TxtFechaPV takes this compact form. Dia6(4) and Dia(4) name the same day, which is how a
        ' typed payment date is compared with the date the saved promise shows.
        Return Date.Today.AddDays(Dias).ToString("ddMMyy", CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Cuenta(ByVal Sql As String, ByVal ParamArray Valores() As Object) As Long
        ' When no row matches, ExecuteScalar gives Nothing and CLng turns it into 0. A database
        ' NULL would instead fail the conversion.
        Return CLng(Bd.Valor(Sql, Valores))
    End Function

    ' Clears what earlier runs stored for a credit and makes its phones ratable today.
    Private Shared Sub Preparar(ByVal Credito As String)
        ' Rows that earlier runs stored are removed, so counts and sums asserted later start from
        ' nothing. Payment rows are deleted before the promises of the same credit.
        Bd.Valor("DELETE FROM promesa_pagos WHERE credito = @p1", Credito)
        Bd.Valor("DELETE FROM promesas WHERE credito = @p1", Credito)
        ' Table names cannot be parameters, so they are joined into the SQL from this fixed list,
        ' while the credit still goes in as @p1.
        For Each Tabla As String In {"gestiones", "pagos", "validaciones", "dictamenes_di"}
            Bd.Valor("DELETE FROM " & Tabla & " WHERE credito = @p1", Credito)
        Next
        ' Only phones and e-mails with a modo are deleted; rows with a null modo stay on the
        ' credit.
        Bd.Valor("DELETE FROM telefonos WHERE credito = @p1 AND modo IS NOT NULL", Credito)
        Bd.Valor("DELETE FROM correos WHERE credito = @p1 AND modo IS NOT NULL", Credito)
        ' Putting every phone's fecha_estatus back to yesterday lets it be rated again.
        ' Calificar_telefono shows that a phone rated today is refused.
        Bd.Valor("UPDATE telefonos SET fecha_estatus = current_date - 1 WHERE credito = @p1", Credito)
    End Sub

    ' Pago A 12 Meses (value 30) for 9000: initial 1000 in 3 days, then 6 monthly payments of 1500
    ' from day 20 (the last one takes the remaining 500), previewed.
    Private Shared Function PlanA12Meses(ByVal Credito As String) As Pantalla
        ' The steps run in the order the screen needs, each one a separate postback: type, then
        ' Saldo mode, then the amount, then the number of payments. The last step fills the
        ' suggested initial and monthly amounts.
        Dim P As New Pantalla(Credito)
        P.Cambiar("DdlTiposNegociaciones", "30")
        P.Cambiar("RblTipo", "Saldo")
        P.Cambiar("TxtSaldoNegociado", "9000")
        P.Cambiar("DdlCat_Ne_Num_Pagos", "6")
        ' The suggested initial of 270 is under the $500 floor, so both amounts are typed over.
        ' The calendar is 1000 on day 3, then 1500 from day 20 monthly. Since 1000 + 5×1500 =
        ' 8500, the sixth monthly row takes the remaining 500, giving 7 rows that total 9000.
        P.Enviar("TxtInicialPay", "1000", "TxtMontoMenPay", "1500", "TxtFechaInicialPay", Dia(3), "TxtFechaMenPay", Dia(20), "BtnVisualizar", "Visualizar Calendario")
        Return P
    End Function

    ' Phone rated, result chosen, comment and supervisor typed, then Guardar.
    Private Shared Sub Guardar(ByVal P As Pantalla, ByVal Resultado As String, ByVal ParamArray Otros() As String)
        ' The steps follow the order in which the save checks them (see Guardar_sin_telefono).
        ' First come direction and DDV, then rating the first phone, which fills
        ' TxtHist_Ge_Telefono, then the result.
        P.Direccion("GT")
        P.Calificar(0)
        ' Posting the result as a change renders the fields that result asks for before the save.
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", Resultado))
        ' The comment is long enough to pass ("corto" is refused). The supervisor login and
        ' password are equal, as for every demo user.
        Dim Campos As New List(Of String) From {"TxtHist_Ge_Comentario", "Cliente acepta la negociacion", "TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "supervisor1"}
        ' Navegador.Enviar removes a name before adding it, so a pair in Otros with a name already
        ' listed here replaces the default value.
        Campos.AddRange(Otros)
        ' Posting BtnGuardar with its caption is what makes the request count as a click on
        ' Guardar.
        Campos.AddRange({"BtnGuardar", "Guardar"})
        P.Enviar(Campos.ToArray)
    End Sub

    '------------------------------------------------------------------ Part 1: load, types, amounts, preview

    <Fact>
    Public Sub Cargar_muestra_los_tipos_de_negociacion_de_las_tarifas_del_credito()
        ' 1000000001 has no promise, so the negotiation panel shows and the panel for a promise in
        ' force does not.
        Dim P As New Pantalla("1000000001")
        Assert.True(P.Hay("PnlNeGociacion"))
        Assert.False(P.Hay("PnlNegoVigente"))
        Assert.Equal("1000000001", P.T("LblPR_MC_CREDITO"))
        ' The plan codes offered come from the credit's rates; the assertion fixes both the set
        ' and the order after "Seleccione".
        Assert.Equal({"Seleccione", "60", "0", "20", "000", "30", "40", "50", "00", "PP"}, P.Opciones("DdlTiposNegociaciones"))
        Assert.Equal("$12,000.00", P.T("TxtPR_CF_SALDOACTUAL"))
        Assert.Equal("$10,000.00", P.T("TxtPR_CF_COMPRASDISP"))
        ' An 8ZGY account gets only its 12-month plan.
        Dim Q As New Pantalla("1000000004")
        ' 1000000004 offers the coded 12-month plan 70 and nothing else; later tests use it for
        ' that plan.
        Assert.Equal({"Seleccione", "70"}, Q.Opciones("DdlTiposNegociaciones"))
    End Sub

    <Fact>
    Public Sub Planes_con_la_misma_tarifa_se_eligen_cada_uno()
        ' Writes another rate string so that one plan code repeats. The Finally block restores the
        ' usual value, which other tests on this credit rely on.
        Bd.Valor("UPDATE creditos SET pr_ca_tasaououpaypla = '20303030' WHERE pr_mc_credito = '1000000001'")
        Try
            Dim P As New Pantalla("1000000001")
            ' Repeated codes are expected as distinct values "30", "030" and "0030", so each plan
            ' can be chosen on its own.
            Assert.Equal({"Seleccione", "60", "0", "20", "000", "30", "030", "0030", "00", "PP"}, P.Opciones("DdlTiposNegociaciones"))
            P.Cambiar("DdlTiposNegociaciones", "0030")
            ' Choosing 0030 must show its own plan details, the same ones code 30 shows in
            ' Elegir_tipo_muestra_detalle.
            Assert.Equal("59 Pagos + Pago Inicial", P.T("LblNumPagos0"))
            Assert.Equal("28", P.T("LblDescuentoMaximo0"))
        Finally
            Bd.Valor("UPDATE creditos SET pr_ca_tasaououpaypla = '20304050' WHERE pr_mc_credito = '1000000001'")
        End Try
    End Sub

    <Fact>
    Public Sub Cargar_un_credito_retirado_o_fuera_de_turno_no_muestra_paneles()
        ' Neither panel may render for 2000000010 or for a user whose login row is changed below.
        Dim P As New Pantalla("2000000010")
        Assert.False(P.Hay("PnlNeGociacion"))
        Assert.False(P.Hay("PnlNegoVigente"))
        ' supervisor1's cat_lo_entrada is changed for this check. The Finally block sets it back
        ' to '0' whatever the assertions do.
        Bd.Valor("UPDATE cat_login SET cat_lo_entrada = '24' WHERE cat_lo_usuario = 'supervisor1'")
        Try
            Dim Q As New Pantalla("1000000001", "supervisor1")
            ' LblCredito sits on the main page, outside the control, so it is read through N
            ' without the prefix. The credit is still loaded even though no panel appears.
            Assert.Equal("1000000001", Q.N.Texto("LblCredito"))
            Assert.False(Q.Hay("PnlNeGociacion"))
            Assert.False(Q.Hay("PnlNegoVigente"))
        Finally
            Bd.Valor("UPDATE cat_login SET cat_lo_entrada = '0' WHERE cat_lo_usuario = 'supervisor1'")
        End Try
    End Sub

    <Fact>
    Public Sub Promesa_vigente_muestra_su_calendario_y_oculta_la_negociacion()
        Dim P As New Pantalla("1000000006")
        ' 1000000006 holds a promise in force dated five days ahead for 4,000. Its two calendar
        ' rows replace the negotiation panel.
        Assert.Equal("Promesa Vigente Para " & Dia(5) & " Por $4,000.00", P.T("LblPromesa"))
        Assert.Equal(2, P.Filas("GvCalendarioVig").Count)
        Assert.False(P.Hay("PnlNeGociacion"))
    End Sub

    <Fact>
    Public Sub Elegir_tipo_muestra_detalle_saldo_minimo_pagos_y_telefonos()
        Dim P As New Pantalla("1000000001")
        P.Cambiar("DdlTiposNegociaciones", "30")
        Assert.Equal("JUAN PEREZ GARCIA", P.T("PR_CD_NOMBRE"))
        ' With 28 as the maximum discount, the minimum balance is 10,000 available less 28%, that
        ' is 7,200, and 11 payments plus the initial one are offered.
        Assert.Equal("28", P.T("LblDescuentoMaximo0"))
        Assert.Equal("$7,200.00", P.T("LblMinSaldoNego"))
        Assert.Equal("11 Pagos + Pago Inicial", P.T("LblNumPagos0"))
        Assert.Equal({"Seleccione", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11"}, P.Opciones("DdlCat_Ne_Num_Pagos"))
        ' Counts the phone grid's ImgValido buttons by name (ctl0 plus one digit), expecting one
        ' per phone of the credit, two here.
        Assert.Equal(2, Regex.Matches(P.N.Html, Regex.Escape(P.Pre & "$GvCalTelefonos$") & "ctl0\d\$ImgValido""").Count)
        ' Pago Unico has a 29-day limit and its own panel.
        P.Cambiar("DdlTiposNegociaciones", "60")
        ' Pago Unico (60) swaps the monthly fields for single-payment ones and limits the date to
        ' today plus 29 days.
        Assert.Equal("Fecha Maxima De Negociación " & Dia(29), P.T("LblFechaMax"))
        Assert.True(P.Hay("TxtPagoInicialU"))
        Assert.False(P.Hay("DdlCat_Ne_Num_Pagos"))
        P.Cambiar("DdlTiposNegociaciones", "Seleccione")
        ' Going back to "Seleccione" drops the whole detail panel.
        Assert.False(P.Hay("PnlDetalle"))
    End Sub

    <Fact>
    Public Sub Saldo_o_descuento_reparten_pago_inicial_y_mensualidades()
        Dim P As New Pantalla("1000000001")
        P.Cambiar("DdlTiposNegociaciones", "30")
        P.Cambiar("RblTipo", "Saldo")
        Assert.Equal("Saldo", P.T("LblSaldoNegociado"))
        P.Cambiar("TxtSaldoNegociado", "9000")
        P.Cambiar("DdlCat_Ne_Num_Pagos", "6")
        ' Worked split: the initial is 3% of 9000, that is 270, and the monthly is (9000 - 270) /
        ' 6 = 1455.
        Assert.Equal("270", P.T("TxtInicialPay"))
        Assert.Equal("1455", P.T("TxtMontoMenPay"))
        P.Cambiar("RblTipo", "Descuento")
        Assert.Equal("Descuento", P.T("LblSaldoNegociado"))
        P.Cambiar("TxtSaldoNegociado", "20")
        ' A 20% discount on the 10,000 available leaves 8,000 to negotiate.
        Assert.Equal("8000", P.T("LblMinSaldoNego0"))
        P.Cambiar("DdlCat_Ne_Num_Pagos", "4")
        ' The same split on 8,000: the initial is 3%, that is 240, and the monthly is (8000 - 240)
        ' / 4 = 1940.
        Assert.Equal("240", P.T("TxtInicialPay"))
        Assert.Equal("1940", P.T("TxtMontoMenPay"))
    End Sub

    <Fact>
    Public Sub Un_descuento_mayor_al_maximo_se_rechaza()
        Dim P As New Pantalla("1000000001")
        P.Cambiar("DdlTiposNegociaciones", "30")
        P.Cambiar("RblTipo", "Descuento")
        P.Cambiar("TxtSaldoNegociado", "30")
        Assert.Equal("El Descuento No Puede Ser Mayor A 28", P.T("LblMsj"))
        ' A rejected value is also cleared from the box, so the next post does not carry it.
        Assert.Equal("", P.T("TxtSaldoNegociado"))
    End Sub

    <Fact>
    Public Sub Un_saldo_fuera_de_minimo_y_saldo_actual_se_rechaza()
        Dim P As New Pantalla("1000000001")
        P.Cambiar("DdlTiposNegociaciones", "30")
        P.Cambiar("RblTipo", "Saldo")
        P.Cambiar("TxtSaldoNegociado", "7000")
        ' The balance must lie between the 7,200 minimum and the 12,000 current balance. 7,000 and
        ' 12,500 are refused, while exactly 7,200 passes without the message modal.
        Assert.Equal("El Saldo No Puede Ser Menor A $7,200.00", P.T("LblMsj"))
        Assert.Equal("", P.T("TxtSaldoNegociado"))
        P.Cambiar("TxtSaldoNegociado", "12500")
        Assert.Equal("El Saldo No Puede Ser Mayor A $12,000.00", P.T("LblMsj"))
        Assert.Equal("", P.T("TxtSaldoNegociado"))
        P.Cambiar("TxtSaldoNegociado", "7200")
        Assert.False(P.Hay("PnlModalMsj"))
    End Sub

    <Fact>
    Public Sub Plan_codificado_a_12_meses_fija_o_reparte_el_saldo()
        Dim P As New Pantalla("1000000004")
        P.Cambiar("DdlTiposNegociaciones", "70")
        ' 5,400 is the balance the 12-payment choice fixes at the end, 30% of the available
        ' purchases, which puts those purchases at 18,000.
        Assert.Equal("$5,400.00", P.T("LblMinSaldoNego2"))
        ' A balance typed before the number of payments is kept, with nothing to split yet.
        P.Cambiar("RblTipo0", "Saldo")
        P.Cambiar("TxtSaldoNegociado0", "12000")
        Assert.Equal("12000", P.T("TxtSaldoNegociado0"))
        P.Cambiar("DdlCat_Ne_Num_Pagos0", "6")
        ' The mode is posted again after the number of payments, before the amount that is to be
        ' split.
        P.Cambiar("RblTipo0", "Saldo")
        P.Cambiar("TxtSaldoNegociado0", "25000")
        Assert.Equal("El Saldo No Puede Ser Mayor A $20,000.00", P.T("LblMsj"))
        P.Cambiar("TxtSaldoNegociado0", "12000")
        ' For this plan the payment count includes the initial: 360 is 3% of 12,000, and (12,000 -
        ' 360) / 5 = 2328 for the five remaining payments.
        Assert.Equal("360", P.T("TxtPagoInicial12"))
        Assert.Equal("2328", P.T("TxtMontoPagos12"))
        P.Cambiar("RblTipo0", "Descuento")
        P.Cambiar("TxtSaldoNegociado0", "80")
        Assert.Equal("El Descuento No Puede Ser Mayor A 70", P.T("LblMsj"))
        P.Cambiar("TxtSaldoNegociado0", "40")
        ' A 40% discount on 18,000 leaves 10,800. The initial is 3% of that, 324, and (10,800 -
        ' 324) / 5 = 2095.2, shown as 2095.
        Assert.Equal("10800", P.T("LblMinSaldoNego1"))
        Assert.Equal("324", P.T("TxtPagoInicial12"))
        Assert.Equal("2095", P.T("TxtMontoPagos12"))
        ' Twelve payments: the balance is fixed at 30% of the available purchases.
        P.Cambiar("DdlCat_Ne_Num_Pagos0", "12")
        Assert.Equal("5400", P.T("TxtSaldoNegociado0"))
        ' At twelve payments the balance is fixed and its box is locked.
        Assert.True(P.Deshabilitado("TxtSaldoNegociado0"))
    End Sub

    <Fact>
    Public Sub Visualizar_arma_calendario_etiqueta_y_autorizacion()
        Dim P As New Pantalla("1000000001")
        P.Cambiar("DdlTiposNegociaciones", "30")
        P.Cambiar("RblTipo", "Saldo")
        P.Cambiar("TxtSaldoNegociado", "9000")
        P.Cambiar("DdlCat_Ne_Num_Pagos", "6")
        ' The suggested initial payment (3% = 270) is under the $500 floor.
        P.Enviar("TxtFechaInicialPay", Dia(3), "TxtFechaMenPay", Dia(20), "BtnVisualizar", "Visualizar Calendario")
        Assert.Equal("El Pago Inicial No Puede Ser Menor A $500", P.T("LblMsj"))
        Assert.False(P.Hay("BtnGuardar"))
        ' The dates posted before are still in the returned form, so only the amounts need
        ' sending.
        P.Enviar("TxtInicialPay", "1000", "TxtMontoMenPay", "1500", "BtnVisualizar", "Visualizar Calendario")
        Assert.Equal("PFS1230", P.T("LblEtiquetaNego"))
        Dim Filas As List(Of String()) = P.Filas("GvCalendario")
        Assert.Equal(7, Filas.Count)
        Assert.Equal({Dia(3), "1000"}, Filas(0))
        ' The seventh row is day 20 plus five months and takes the remaining 500 after 1000 +
        ' 5×1500.
        Assert.Equal({Date.Today.AddDays(20).AddMonths(5).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), "500"}, Filas(6))
        Assert.True(P.Hay("TxtHist_Pr_SupervisorAuto"))
        Assert.True(P.Hay("TxtContrasenaAuto"))
        Assert.True(P.Hay("BtnGuardar"))
        ' After the preview the balance box is locked; Cancelar_la_vista shows that cancelling
        ' unlocks it.
        Assert.True(P.Deshabilitado("TxtSaldoNegociado"))
    End Sub

    <Fact>
    Public Sub El_calendario_suma_el_saldo_negociado()
        Dim P As Pantalla = PlanA12Meses("1000000001")
        ' The amount column parsed as Decimal must add up to the negotiated 9000.
        Assert.Equal(9000D, P.Filas("GvCalendario").Sum(Function(f) CDec(f(1))))
        Assert.Equal("9000", P.T("LblSaldoReal"))
        ' The coded plan: the last row takes what the monthly payments leave.
        Dim Q As New Pantalla("1000000004")
        Q.Cambiar("DdlTiposNegociaciones", "70")
        Q.Cambiar("DdlCat_Ne_Num_Pagos0", "6")
        Q.Cambiar("RblTipo0", "Saldo")
        Q.Cambiar("TxtSaldoNegociado0", "12000")
        Q.Enviar("TxtPagoInicial12", "1000", "TxtMontoPagos12", "2000", "TxtFechaPagoInicial12", Dia(3), "TxtFechaPago12", Dia(25), "BtnVisualizar", "Visualizar Calendario")
        Dim Filas As List(Of String()) = Q.Filas("GvCalendario")
        ' Six payments include the initial: 1000, then 2000 four times, and the last takes 12,000
        ' - 1,000 - 8,000 = 3,000.
        Assert.Equal({"1000", "2000", "2000", "2000", "2000", "3000"}, Filas.Select(Function(f) f(1)).ToArray)
        Assert.Equal("12000", Q.T("LblSaldoReal"))
        Assert.Equal("PAS1270", Q.T("LblEtiquetaNego0"))
    End Sub

    <Fact>
    Public Sub Cancelar_la_vista_vuelve_a_la_captura()
        Dim P As Pantalla = PlanA12Meses("1000000001")
        Assert.True(P.Hay("BtnCancelarVis"))
        P.Enviar("BtnCancelarVis", "Cancelar")
        ' Cancelling the preview empties the calendar and drops the supervisor fields and the save
        ' button.
        Assert.Empty(P.Filas("GvCalendario"))
        Assert.Equal("", P.T("LblSaldoReal"))
        Assert.False(P.Hay("BtnGuardar"))
        Assert.False(P.Hay("TxtHist_Pr_SupervisorAuto"))
        Assert.False(P.Deshabilitado("TxtSaldoNegociado"))
    End Sub

    <Fact>
    Public Sub Tipo_de_gestion_llena_las_listas_de_captura()
        Dim P As New Pantalla("1000000001")
        P.Cambiar("DdlTiposNegociaciones", "PP")
        P.Cambiar("RblHist_Ge_Inoutbound", "IN")
        Assert.Equal("Seleccione Una Opcion Para Envio De DDV", P.T("LblMsj"))
        ' The refused direction is reset to "Seleccione" on the returned page.
        Assert.Equal("Seleccione", P.T("RblHist_Ge_Inoutbound"))
        P.Direccion("IN")
        Assert.Contains("INAM,", P.Opcion("DdlMotivo_Contacto", "INAM"))
        Dim Resultados As List(Of String) = P.Opciones("DdlResultado_Gestion")
        Assert.Equal("Seleccione", Resultados(0))
        ' An inbound result of this kind is expected with a value ending in ",1", and no GT
        ' results are offered for IN.
        Assert.Contains(Resultados, Function(v) v.StartsWith("INPE,") And v.EndsWith(",1"))
        Assert.DoesNotContain(Resultados, Function(v) v.StartsWith("GT"))
        Assert.Contains("background-color:red", P.N.Html)
        Assert.Contains("GOIA,", P.Opcion("DdlInformacion_Adicional", "GOIA"))
        Assert.Contains("INRS,", P.Opcion("DdlRS", "INRS"))
        P.Direccion("GT")
        ' Switching to GT refills the lists and hides the contact reason, which only the inbound
        ' direction asks for.
        Assert.False(P.Hay("DdlMotivo_Contacto"))
        Assert.Contains(P.Opciones("DdlResultado_Gestion"), Function(v) v.StartsWith("GTPV,"))
        Assert.Contains("GTRS,", P.Opcion("DdlRS", "GTRS"))
    End Sub

    '------------------------------------------------------------------ Part 2: capture and save

    <Fact>
    Public Sub Resultado_muestra_los_campos_que_pide()
        Dim P As New Pantalla("1000000001")
        P.Cambiar("DdlTiposNegociaciones", "PP")
        P.Direccion("GT")
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "GTPE"))
        ' Each result renders its own fields; GTPE asks for a medium and an authorization number.
        Assert.True(P.Hay("TxtMedioPV"))
        Assert.Equal("Número De Autorización", P.T("LblSecPV"))
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "GTRD"))
        Assert.Equal(9, P.Opciones("DdlParentesco").Count)
        Assert.True(P.Hay("TxtNombre"))
        Assert.False(P.Hay("TxtMedioPV"))
        ' Pago Parcial keeps asking for the payment's amount and date.
        Assert.True(P.Hay("TxtMontoPV"))
        Assert.True(P.Hay("TxtFechaPV"))
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "GOSA"))
        ' GOSA brings a scenario list, and only Escenario 2 asks for the extra name.
        Assert.Equal({"Seleccione", "Escenario 1", "Escenario 2"}, P.Opciones("DdlEscenario"))
        P.Cambiar("DdlEscenario", "Escenario 2")
        Assert.True(P.Hay("TxtNombreNS"))
        P.Cambiar("DdlEscenario", "Escenario 1")
        Assert.False(P.Hay("TxtNombreNS"))
        ' A restriction result opens the phones and e-mails to restrict.
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "GTRS"))
        Assert.Equal("Restricción De Telefonos", P.T("LblTituloTelefonos"))
        Assert.True(P.Hay("GvRSTelefonos"))
        P.Direccion("DI")
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "DIIL"))
        ' DI results use numeric scenarios; only scenario 2 of DIIL asks for a reason.
        Assert.Equal({"Seleccione", "1", "2"}, P.Opciones("DdlEscenario"))
        Assert.False(P.Hay("DdlMotivoIl"))
        P.Cambiar("DdlEscenario", "2")
        Assert.True(P.Hay("DdlMotivoIl"))
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "DIFA"))
        Assert.False(P.Hay("DdlMotivoIl"))
        Assert.True(P.Hay("TxtFechaD"))
        Assert.True(P.Hay("TxtActaD"))
    End Sub

    <Fact>
    Public Sub Calificar_telefono_lo_registra_y_lo_toma_para_la_gestion()
        Preparar("2000000008")
        ' Counters are read first and compared by increment, because Preparar leaves likes and
        ' dislikes as earlier runs left them.
        Dim Likes As Long = Cuenta("SELECT likes FROM telefonos WHERE credito = '2000000008' AND telefono = '5512345678'")
        Dim Dislikes As Long = Cuenta("SELECT dislikes FROM telefonos WHERE credito = '2000000008' AND telefono = '5587654321'")
        Dim P As New Pantalla("2000000008")
        P.Cambiar("DdlTiposNegociaciones", "PP")
        P.Direccion("GT")
        P.Calificar(0)
        ' Rating the first phone copies it into the capture, together with its field and type.
        Assert.Equal("5512345678", P.T("TxtHist_Ge_Telefono"))
        Assert.Equal("TEL_CASA", P.T("LblCampo"))
        Assert.Equal("Casa", P.T("LblTipoCampo"))
        ' The like counts only with today's fecha_like, which Preparar had moved to yesterday.
        Assert.Equal(Likes + 1, Cuenta("SELECT likes FROM telefonos WHERE credito = '2000000008' AND telefono = '5512345678' AND fecha_like = current_date"))
        P.Calificar(1, "ImgNoValido")
        Assert.Equal(Dislikes + 1, Cuenta("SELECT dislikes FROM telefonos WHERE credito = '2000000008' AND telefono = '5587654321' AND imagen = 'NoValido'"))
        ' Shown again, a phone rated today cannot be rated again.
        P.Cambiar("DdlTiposNegociaciones", "60")
        P.Calificar(0)
        Assert.Equal("No Puede Trabajar Hoy Esta Cuenta Con Este Teléfono", P.T("LblMsj"))
        Assert.Equal(Likes + 1, Cuenta("SELECT likes FROM telefonos WHERE credito = '2000000008' AND telefono = '5512345678'"))
    End Sub

    <Fact>
    Public Sub Guardar_sin_telefono_resultado_comentario_o_datos_del_resultado_se_rechaza()
        Preparar("2000000008")
        Dim P As New Pantalla("2000000008")
        P.Cambiar("DdlTiposNegociaciones", "PP")
        P.Direccion("GT")
        ' Each save below fails on the next missing item, in the order the screen checks them:
        ' phone, result, scenario, comment, amount, date.
        P.Enviar("BtnGuardar", "Guardar")
        Assert.Equal("El telefono es obligatorio", P.T("LblMsj"))
        P.Calificar(0)
        P.Enviar("BtnGuardar", "Guardar")
        Assert.Equal("Seleccione El Resultado De La Gestión", P.T("LblMsj"))
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "GTHU"))
        P.Enviar("BtnGuardar", "Guardar")
        Assert.Equal("Seleccione El Escenario", P.T("LblMsj"))
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "GTPV"))
        P.Enviar("TxtHist_Ge_Comentario", "corto", "BtnGuardar", "Guardar")
        Assert.Equal("Capture Un Comentario Valido", P.T("LblMsj"))
        P.Enviar("TxtHist_Ge_Comentario", "Cliente reporta un pago", "BtnGuardar", "Guardar")
        Assert.Equal("Capture El Monto", P.T("LblMsj"))
        P.Enviar("TxtMontoPV", "500", "TxtFechaPV", Dia6(20), "TxtSecPV", "1", "BtnGuardar", "Guardar")
        ' A payment date 20 days ahead exceeds the 10-day limit stated in the message.
        Assert.Equal("La Fecha De Pago No Puede Ser Mayor A " & Dia(10), P.T("LblMsj"))
        ' None of the refused saves may leave a row behind.
        Assert.Equal(0L, Cuenta("SELECT count(*) FROM gestiones WHERE credito = '2000000008'"))
        Assert.Equal(0L, Cuenta("SELECT count(*) FROM promesas WHERE credito = '2000000008'"))
    End Sub

    <Fact>
    Public Sub Guardar_pide_supervisor_con_contrasena_y_permiso()
        Preparar("2000000011")
        ' Pago Unico Sin Quita De Capital: the whole available balance, fixed as "Saldo".
        Dim P As New Pantalla("2000000011")
        ' Type 0 fixes the balance at the 10,000 available and locks RblTipo_2, the list's third
        ' item.
        P.Cambiar("DdlTiposNegociaciones", "0")
        Assert.Equal("10000", P.T("TxtSaldoNegociado"))
        Assert.True(P.Deshabilitado("RblTipo_2"))
        ' The single-payment preview is posted through the button captioned "Validar".
        P.Enviar("TxtMontoPagosU", "10000", "TxtFechaPagoU", Dia(10), "BtnVisualizar", "Validar")
        Assert.Equal("PFUS00", P.T("LblEtiquetaNego"))
        P.Direccion("GT")
        P.Calificar(0)
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "PRN1"))
        P.Enviar("TxtHist_Ge_Comentario", "Cliente liquida en una exhibicion", "BtnGuardar", "Guardar")
        ' Supervisor checks run in order: password, then user, then a correct pair, then
        ' permission; agente1 logs in but lacks permission.
        Assert.Equal("Capture Una Contraseña", P.T("LblMsj"))
        P.Enviar("TxtContrasenaAuto", "supervisor1", "BtnGuardar", "Guardar")
        Assert.Equal("Capture Un Usuario", P.T("LblMsj"))
        P.Enviar("TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "otra", "BtnGuardar", "Guardar")
        Assert.Equal("Usuario O Contraseña Incorrectos", P.T("LblMsj"))
        P.Enviar("TxtHist_Pr_SupervisorAuto", "agente1", "TxtContrasenaAuto", "agente1", "BtnGuardar", "Guardar")
        Assert.Equal("El Usuario No Tiene Permiso Para Realizar Esta Acción", P.T("LblMsj"))
        Assert.Equal(0L, Cuenta("SELECT count(*) FROM promesas WHERE credito = '2000000011'"))
        P.Enviar("TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "supervisor1", "BtnGuardar", "Guardar")
        Assert.Equal("Promesa Vigente Para " & Dia(10) & " Por $10,000.00", P.T("LblPromesa"))
        ' One payment row holding the whole amount, marked as the last of one.
        Assert.Equal("10000.00|PFUS00|DAILY|1|1", Bd.Valor("SELECT monto || '|' || etiqueta || '|' || frecuencia || '|' || ultimo_pago || '|' || total_pagos FROM promesa_pagos WHERE credito = '2000000011'"))
        Assert.Equal("supervisor1", Bd.Valor("SELECT supervisor FROM gestiones WHERE credito = '2000000011' AND tipo_registro = '1'"))
        ' The comment came back through four refused posts and is saved as it was typed.
        Assert.Equal("Cliente liquida en una exhibicion", Bd.Valor("SELECT comentario FROM gestiones WHERE credito = '2000000011' AND tipo_registro = '1'"))
    End Sub

    <Fact>
    Public Sub Sin_etiqueta_para_el_producto_no_se_guarda()
        Preparar("2000000011")
        ' With the product changed, no tag is found and the save stops. The Finally block puts
        ' back the product value.
        Bd.Valor("UPDATE creditos SET pr_mc_producto = 'Otro' WHERE pr_mc_credito = '2000000011'")
        Try
            Dim P As New Pantalla("2000000011")
            P.Cambiar("DdlTiposNegociaciones", "0")
            P.Enviar("TxtMontoPagosU", "10000", "TxtFechaPagoU", Dia(10), "BtnVisualizar", "Validar")
            Guardar(P, "PRN1")
            Assert.Equal("Etiqueta De Negociacion No Valida", P.T("LblMsj"))
            Assert.Equal(0L, Cuenta("SELECT count(*) FROM promesas WHERE credito = '2000000011'"))
        Finally
            Bd.Valor("UPDATE creditos SET pr_mc_producto = 'Front End' WHERE pr_mc_credito = '2000000011'")
        End Try
    End Sub

    <Fact>
    Public Sub Guardar_plan_de_pagos_guarda_gestion_cuotas_y_da_el_convenio_pdf()
        Preparar("2000000001")
        Dim P As Pantalla = PlanA12Meses("2000000001")
        Guardar(P, "PRN1")
        Assert.Equal("Promesa Vigente Para " & Dia(3) & " Por $1,000.00", P.T("LblPromesa"))
        Assert.Equal(7, P.Filas("GvCalendarioVig").Count)
        Assert.False(P.Hay("PnlNeGociacion"))
        ' The stored management row joins the chosen result with the rated phone, the supervisor
        ' and the default comment from Guardar.
        Assert.Equal("PR|NEGOCIACION|N1|5512345678|0|supervisor1|Cliente acepta la negociacion",
                     Bd.Valor("SELECT grupo || '|' || resultado || '|' || subcodigo || '|' || telefono || '|' || tipo_llamada || '|' || supervisor || '|' || comentario FROM gestiones WHERE credito = '2000000001'"))
        ' Seven rows summing 9000 with exactly one marked as the last payment, all tagged PFS1230
        ' and monthly.
        Assert.Equal("7|9000.00|1|PFS1230|9000|MONTHLY", Bd.Valor("SELECT count(*) || '|' || sum(monto) || '|' || sum(ultimo_pago::int) || '|' || min(etiqueta) || '|' || min(monto_negociado) || '|' || min(frecuencia) FROM promesa_pagos WHERE credito = '2000000001'"))
        ' The page then asks for the agreement, written on save.
        Assert.Contains("window.location='MasterPage.aspx?PDF=1';", P.N.Html)
        ' The same browser and cookies fetch the agreement, whose body must start with the PDF
        ' signature "%PDF".
        P.N.Abrir("MasterPage.aspx?PDF=1")
        Assert.StartsWith("%PDF", P.N.Html)
    End Sub

    <Fact>
    Public Sub Pago_unico_con_descuento_y_telefonos_y_correos_adicionales_se_guarda()
        Preparar("2000000002")
        Dim P As New Pantalla("2000000002")
        P.Cambiar("DdlTiposNegociaciones", "60")
        P.Cambiar("RblTipo", "Descuento")
        P.Cambiar("TxtSaldoNegociado", "50")
        ' A 50% discount on 10,000 leaves 5,000, split below as 1,000 plus 4,000.
        Assert.Equal("5000", P.T("LblMinSaldoNego0"))
        P.Enviar("TxtPagoInicialU", "1000", "TxtFechaPagoInicialU", Dia(2), "TxtMontoPagosU", "4000", "TxtFechaPagoU", Dia(20), "BtnVisualizar", "Validar")
        Assert.Equal("PFU60", P.T("LblEtiquetaNego"))
        P.Direccion("GT")
        P.Cambiar("DdlInformacion_Adicional", P.Opcion("DdlInformacion_Adicional", "GOIA"))
        Assert.Equal("Información Adicional", P.T("LblTituloTelefonos"))
        ' The extension box stays locked until a type that needs it, Oficina, is chosen.
        Assert.True(P.Deshabilitado("TxtHist_Te_Extension1"))
        ' The phone number travels with the type change, so it is not lost on that postback.
        P.Cambiar("DdlHist_Te_Tipo1", "Oficina", "Telefono1", "5544332211")
        Assert.False(P.Deshabilitado("TxtHist_Te_Extension1"))
        Assert.True(P.Hay("PnlModalTelefonos"))
        P.Enviar("TxtHist_Te_Extension1", "123", "Correo1", "nuevo@example.com", "BtnAceptarTelefonos", "Aceptar")
        Assert.False(P.Hay("PnlModalTelefonos"))
        Guardar(P, "PRN1")
        Assert.Equal("Promesa Vigente Para " & Dia(2) & " Por $1,000.00", P.T("LblPromesa"))
        Assert.Equal("2|5000.00|PFU60|5000", Bd.Valor("SELECT count(*) || '|' || sum(monto) || '|' || min(etiqueta) || '|' || min(monto_negociado) FROM promesa_pagos WHERE credito = '2000000002'"))
        ' The added phone stores the phone that was called and a comment of "IA " plus the number.
        Assert.Equal("Oficina|123|5512345678|IA 5544332211", Bd.Valor("SELECT tipo_campo || '|' || extension || '|' || telefono_llamada || '|' || comentario FROM telefonos WHERE credito = '2000000002' AND telefono = '5544332211'"))
        Assert.Equal("IA nuevo@example.com", Bd.Valor("SELECT comentario FROM correos WHERE credito = '2000000002' AND correo = 'nuevo@example.com'"))
    End Sub

    <Fact>
    Public Sub Telefonos_y_correos_adicionales_rechazan_datos_malos()
        ' Read-only: every attempt is refused or cancelled, so nothing is written.
        Dim P As New Pantalla("1000000001")
        P.Cambiar("DdlTiposNegociaciones", "PP")
        P.Direccion("GT")
        P.Cambiar("DdlInformacion_Adicional", P.Opcion("DdlInformacion_Adicional", "GOIA"))
        Assert.Contains("Oficina", P.Opciones("DdlHist_Te_Tipo1"))
        P.Enviar("BtnAceptarTelefonos", "Aceptar")
        Assert.Equal("Debe De Capturar Por Lo Menos Un Teléfono O Correo Nuevo", P.T("LblTelefonosError"))
        P.Enviar("Telefono1", "55443322", "BtnAceptarTelefonos", "Aceptar")
        Assert.Equal("Teléfono 1 Incorrecto, Valide", P.T("LblTelefonosError"))
        P.Enviar("Telefono1", "5544332211", "BtnAceptarTelefonos", "Aceptar")
        Assert.Equal("Seleccione El Tipo De Teléfono 1", P.T("LblTelefonosError"))
        P.Cambiar("DdlHist_Te_Tipo1", "Oficina")
        P.Enviar("BtnAceptarTelefonos", "Aceptar")
        Assert.Equal("Capture La Extensión Para El Teléfono 1", P.T("LblTelefonosError"))
        P.Enviar("TxtHist_Te_Extension1", "12", "Correo1", "nuevo@", "BtnAceptarTelefonos", "Aceptar")
        Assert.Equal("Correo 1 Incorrecto, Valide", P.T("LblTelefonosError"))
        P.Enviar("Correo1", "nuevo@example.com", "Telefono2", "5599999999", "DdlHist_Te_Tipo2", "Casa", "BtnAceptarTelefonos", "Aceptar")
        ' Each check names the numbered slot it failed on, here a blocked number in the second
        ' slot.
        Assert.Equal("El Teléfono 2 Se Encuentra En Lista Negra,Valide La Información Capturada", P.T("LblTelefonosError"))
        P.Enviar("Telefono2", "5587654321", "BtnAceptarTelefonos", "Aceptar")
        Assert.Equal("El Teléfono 2 Ya Existe,Valide La Información Capturada", P.T("LblTelefonosError"))
        P.Enviar("Telefono2", "5544332211", "BtnAceptarTelefonos", "Aceptar")
        ' The second phone repeating the first is refused as a repeated number.
        Assert.Equal("La Informació Proporcionada Es Incorrecta, Números Repetidos", P.T("LblTelefonosError"))
        P.Enviar("BtnCancelarTelefonos", "Cancelar")
        Assert.False(P.Hay("PnlModalTelefonos"))
        ' Cancelling closes the modal and resets the additional-information list.
        Assert.Equal("Seleccione", P.T("DdlInformacion_Adicional"))
    End Sub

    <Fact>
    Public Sub Restringir_sin_telefonos_ofrece_los_correos()
        ' Every phone of 1000000001 is moved off the credit by prefixing "X"; the Finally block
        ' strips it again.
        Bd.Valor("UPDATE telefonos SET credito = 'X' || credito WHERE credito = '1000000001'")
        Try
            Dim P As New Pantalla("1000000001")
            P.Cambiar("DdlTiposNegociaciones", "PP")
            P.Direccion("GT")
            P.Cambiar("DdlRS", P.Opcion("DdlRS", "GTRS"))
            Assert.Equal("Restricción De Telefonos", P.T("LblTituloTelefonos"))
            ' With no phones listed, the e-mail grid's first row checkbox is offered.
            Assert.True(P.Hay("GvRSCoreos_ctl02_CbxRS"))
        Finally
            Bd.Valor("UPDATE telefonos SET credito = substr(credito, 2) WHERE credito = 'X1000000001'")
        End Try
    End Sub

    <Fact>
    Public Sub Restringir_telefonos_y_correos_marcados_con_escenario_se_guarda()
        Preparar("2000000007")
        Dim P As New Pantalla("2000000007")
        P.Cambiar("DdlTiposNegociaciones", "PP")
        P.Direccion("GT")
        P.Cambiar("DdlRS", P.Opcion("DdlRS", "GTRS"))
        Assert.Equal("Restricción De Telefonos", P.T("LblTituloTelefonos"))
        P.Enviar("BtnAceptarTelefonos", "Aceptar")
        Assert.Equal("Debe De Seleccionar Por Lo Menos Un Teléfono o Correo De Lo Contrario De Clic En Cancelar", P.T("LblTelefonosError"))
        ' CbxRS is a checkbox, so "on" ticks it; the scenario is then required for each ticked
        ' row.
        P.Enviar("GvRSTelefonos$ctl02$CbxRS", "on", "BtnAceptarTelefonos", "Aceptar")
        Assert.Equal("Debe De Seleccionar El Escenario Del Teléfono Seleccionado", P.T("LblTelefonosError"))
        P.Enviar("GvRSTelefonos$ctl02$DdlEscenario", "Escenario 1", "GvRSCoreos$ctl02$CbxRS", "on", "BtnAceptarTelefonos", "Aceptar")
        Assert.Equal("Debe De Seleccionar El Escenario Del Correo Seleccionado", P.T("LblTelefonosError"))
        P.Enviar("GvRSCoreos$ctl02$DdlEscenario", "Escenario 2", "BtnAceptarTelefonos", "Aceptar")
        Assert.False(P.Hay("PnlModalTelefonos"))
        ' Reopening the restriction list must still show both boxes ticked from the accepted
        ' modal.
        P.Enviar("ImgVerRS.x", "1")
        Assert.Equal(2, Regex.Matches(P.N.Html, "CbxRS""[^>]*checked=""checked""").Count)
        P.Enviar("BtnAceptarTelefonos", "Aceptar")
        P.Calificar(0)
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "GTPV"))
        P.Enviar("TxtMontoPV", "800", "TxtFechaPV", Dia6(4), "TxtSecPV", "77", "TxtHist_Ge_Comentario", "Cliente pide no llamar a ese numero", "BtnGuardar", "Guardar")
        Assert.Equal("Promesa Vigente Para " & Dia(4) & " Por $800.00", P.T("LblPromesa"))
        ' The restricted phone is saved as its own record of type 3 in group GT.
        Assert.Equal("GT|RESTRINGIR TELEFONO O CORREO|RS|5512345678", Bd.Valor("SELECT grupo || '|' || resultado || '|' || subcodigo || '|' || restringido FROM gestiones WHERE credito = '2000000007' AND tipo_registro = '3' AND grupo = 'GT'"))
        Assert.Contains("Telefono Restringido Escenario 1", CStr(Bd.Valor("SELECT comentario FROM gestiones WHERE credito = '2000000007' AND tipo_registro = '3' AND grupo = 'GT'")))
        ' The restricted e-mail goes to group IN, separate from the phone.
        Assert.Equal("RESTRINGIR EMAIL|cliente@example.com", Bd.Valor("SELECT resultado || '|' || restringido FROM gestiones WHERE credito = '2000000007' AND tipo_registro = '3' AND grupo = 'IN'"))
        ' The payment result is saved once, apart from the restriction rows.
        Assert.Equal(1L, Cuenta("SELECT count(*) FROM gestiones WHERE credito = '2000000007' AND tipo_registro = '1' AND subcodigo = 'PV'"))
    End Sub

    <Fact>
    Public Sub Restringir_con_un_resultado_de_restriccion_guarda_cada_marcado_una_vez()
        Preparar("2000000007")
        Dim P As New Pantalla("2000000007")
        P.Cambiar("DdlTiposNegociaciones", "PP")
        P.Direccion("GT")
        P.Cambiar("DdlRS", P.Opcion("DdlRS", "GTRS"))
        P.Calificar(0)
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "GTRS"))
        P.Enviar("GvRSTelefonos$ctl02$CbxRS", "on", "GvRSTelefonos$ctl02$DdlEscenario", "Escenario 1", "GvRSCoreos$ctl02$CbxRS", "on", "GvRSCoreos$ctl02$DdlEscenario", "Escenario 2", "BtnAceptarTelefonos", "Aceptar")
        ' Here the result itself is GTRS, so its scenario is posted with the save.
        P.Enviar("DdlEscenario", "Escenario 1", "TxtMontoPV", "800", "TxtFechaPV", Dia6(4), "TxtHist_Ge_Comentario", "Cliente pide no llamar a ese numero", "BtnGuardar", "Guardar")
        Assert.Equal("Promesa Vigente Para " & Dia(4) & " Por $800.00", P.T("LblPromesa"))
        ' Exactly two restriction rows in id order: the phone under GT and the e-mail under IN,
        ' each saved once.
        Assert.Equal("GT|TELEFONO RESTRINGIDO|5512345678,IN|RESTRINGIR EMAIL|cliente@example.com", Bd.Valor("SELECT string_agg(grupo || '|' || resultado || '|' || restringido, ',' ORDER BY id) FROM gestiones WHERE credito = '2000000007' AND tipo_registro = '3'"))
    End Sub

    <Fact>
    Public Sub Pago_a_90_dias_con_datos_validados_se_guarda()
        Preparar("2000000003")
        Dim P As New Pantalla("2000000003")
        P.Cambiar("DdlTiposNegociaciones", "20")
        P.Cambiar("RblTipo", "Saldo")
        P.Cambiar("TxtSaldoNegociado", "9000")
        ' Three payments of 3,000 make up the 9,000 balance.
        P.Enviar("TxtInicial90", "3000", "TxtFechaInicial90", Dia(2), "TxtPago190", "3000", "TxtFecha190", Dia(20), "TxtPago290", "3000", "TxtFecha290", Dia(45), "BtnVisualizar", "Validar")
        Assert.Equal("PFN20", P.T("LblEtiquetaNego"))
        ' DDV: every phone and the address must be rated before saving.
        P.Cambiar("RblHist_Ge_Inoutbound", "GT", "DdlEnviarDdv", "Si")
        P.Calificar(0)
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "PRN1"))
        Dim Datos As String() = {"TxtHist_Ge_Comentario", "Cliente acepta tres pagos", "TxtHist_Pr_SupervisorAuto", "supervisor1", "TxtContrasenaAuto", "supervisor1", "GvCalTelefonos$ctl02$DdlTEL_VALIDO", "Valido"}
        P.Enviar(Datos.Concat({"BtnGuardar", "Guardar"}).ToArray)
        Assert.Equal("Valide Todos Los Telefonos De Contacto", P.T("LblMsj"))
        ' Datos is re-sent each time because the refused post keeps only what the returned form
        ' holds.
        P.Enviar(Datos.Concat({"GvCalTelefonos$ctl03$DdlTEL_VALIDO", "NoValido", "BtnGuardar", "Guardar"}).ToArray)
        Assert.Equal("Valide Dirección De Contacto", P.T("LblMsj"))
        Assert.Equal(0L, Cuenta("SELECT count(*) FROM promesas WHERE credito = '2000000003'"))
        P.Enviar(Datos.Concat({"GvCalTelefonos$ctl03$DdlTEL_VALIDO", "NoValido", "DdlPR_CD_DOM_VALIDO", "Valido", "BtnGuardar", "Guardar"}).ToArray)
        Assert.Equal("Promesa Vigente Para " & Dia(2) & " Por $3,000.00", P.T("LblPromesa"))
        Assert.Equal("3|9000.00|PFN20", Bd.Valor("SELECT count(*) || '|' || sum(monto) || '|' || min(etiqueta) FROM promesa_pagos WHERE credito = '2000000003'"))
        ' One validation per phone (modo 3) and one for the address (modo 4), in id order.
        Assert.Equal("3:5512345678=Valido|3:5587654321=NoValido|4:AV REFORMA 100|CIUDAD DE MEXICO|JUAREZ=Valido",
                     Bd.Valor("SELECT string_agg(modo || ':' || dato || '=' || valor, '|' ORDER BY id) FROM validaciones WHERE credito = '2000000003'"))
        Assert.Equal("GO|IA|DDV", Bd.Valor("SELECT grupo || '|' || subcodigo || '|' || comentario FROM gestiones WHERE credito = '2000000003' AND tipo_registro = '2'"))
    End Sub

    <Fact>
    Public Sub Plan_codificado_a_12_meses_se_guarda()
        Preparar("2000000004")
        Dim P As New Pantalla("2000000004")
        P.Cambiar("DdlTiposNegociaciones", "70")
        P.Cambiar("DdlCat_Ne_Num_Pagos0", "12")
        ' Only the dates are posted; the fixed 12-payment plan supplies the amounts.
        P.Enviar("TxtFechaPagoInicial12", Dia(3), "TxtFechaPago12", Dia(25), "BtnVisualizar", "Visualizar Calendario")
        Assert.Equal("5400", P.T("LblSaldoReal"))
        Guardar(P, "PRN1")
        ' Twelve rows add up to the fixed 5,400, and the first payment is expected at 492.
        Assert.Equal("Promesa Vigente Para " & Dia(3) & " Por $492.00", P.T("LblPromesa"))
        Assert.Equal("12|5400.00|PAS1270|5400", Bd.Valor("SELECT count(*) || '|' || sum(monto) || '|' || min(etiqueta) || '|' || min(monto_negociado) FROM promesa_pagos WHERE credito = '2000000004'"))
    End Sub

    <Fact>
    Public Sub Plan_sin_quita_de_capital_fija_el_saldo_y_se_guarda()
        Preparar("2000000012")
        Dim P As New Pantalla("2000000012")
        P.Cambiar("DdlTiposNegociaciones", "00")
        Assert.Equal("10000", P.T("TxtSaldoNegociado"))
        Assert.True(P.Deshabilitado("RblTipo_1"))
        ' The payment list offers 3 to 23 after "Seleccione", that is 21 values starting at 3.
        Assert.Equal(Enumerable.Range(3, 21).Select(Function(i) i.ToString).Prepend("Seleccione").ToArray, P.Opciones("DdlCat_Ne_Num_Pagos").ToArray)
        P.Cambiar("DdlCat_Ne_Num_Pagos", "5")
        Assert.Equal("300", P.T("TxtInicialPay"))
        ' 300 is 3% of 10,000, and (10,000 - 300) / 5 = 1940.
        Assert.Equal("1940", P.T("TxtMontoMenPay"))
        P.Enviar("TxtInicialPay", "1000", "TxtMontoMenPay", "2000", "TxtFechaInicialPay", Dia(3), "TxtFechaMenPay", Dia(20), "BtnVisualizar", "Visualizar Calendario")
        Assert.Equal("PFPS00", P.T("LblEtiquetaNego"))
        Assert.Equal("10000", P.T("LblSaldoReal"))
        Guardar(P, "PRN1")
        Assert.Equal("Promesa Vigente Para " & Dia(3) & " Por $1,000.00", P.T("LblPromesa"))
        ' The rows are 1,000 initial, 2,000 four times and a last 1,000, six rows totalling
        ' 10,000.
        Assert.Equal("6|10000.00|PFPS00|10000", Bd.Valor("SELECT count(*) || '|' || sum(monto) || '|' || min(etiqueta) || '|' || min(monto_negociado) FROM promesa_pagos WHERE credito = '2000000012'"))
    End Sub

    <Fact>
    Public Sub Pago_parcial_entrante_guarda_motivo_resultado_pago_y_promesa()
        Preparar("2000000005")
        Dim P As New Pantalla("2000000005")
        P.Cambiar("DdlTiposNegociaciones", "PP")
        P.Direccion("IN")
        ' Row 1 is the second phone, 5587654321, which the stored comments start with.
        P.Calificar(1)
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "INPE"))
        ' A payment dated today is accepted.
        Dim Datos As String() = {"TxtFechaPV", Dia6(0), "TxtMontoPV", "1500", "TxtMedioPV", "OXXO", "TxtSecPV", "123456", "TxtHist_Ge_Comentario", "Cliente reporta pago parcial"}
        P.Enviar(Datos.Concat({"BtnGuardar", "Guardar"}).ToArray)
        Assert.Equal("Seleccione El Motivo De Contacto", P.T("LblMsj"))
        ' The inbound direction also needs a contact reason before it will save.
        P.Enviar(Datos.Concat({"DdlMotivo_Contacto", P.Opcion("DdlMotivo_Contacto", "INAM"), "BtnGuardar", "Guardar"}).ToArray)
        Assert.Equal("Promesa Vigente Para " & Dia(0) & " Por $1,500.00", P.T("LblPromesa"))
        Assert.Equal("IN|BLASTER RECIBIDO|AM|1|5587654321 IN Cliente se comunica por blaster recibido",
                     Bd.Valor("SELECT grupo || '|' || resultado || '|' || subcodigo || '|' || tipo_llamada || '|' || comentario FROM gestiones WHERE credito = '2000000005' AND tipo_registro = '0'"))
        Assert.StartsWith("5587654321 IN PE 1500 " & Dia6(0) & " OXXO 123456 ", CStr(Bd.Valor("SELECT comentario FROM gestiones WHERE credito = '2000000005' AND tipo_registro = '1' AND subcodigo = 'PE'")))
        Assert.Equal("123456|1500|" & Dia(0) & "|OXXO", Bd.Valor("SELECT numero || '|' || monto || '|' || fecha_pago || '|' || medio FROM pagos WHERE credito = '2000000005'"))
        ' to_char gives the date in the same dd/MM/yyyy form as Dia, so the two compare as text.
        Assert.Equal("PP|PAGO PARCIAL|IN|1500.00|" & Dia(0), Bd.Valor("SELECT subcodigo || '|' || resultado || '|' || grupo || '|' || monto || '|' || to_char(fecha, 'DD/MM/YYYY') FROM promesa_pagos WHERE credito = '2000000005'"))
    End Sub

    <Fact>
    Public Sub Dictamen_DI_se_guarda_con_la_autorizacion_de_un_supervisor()
        Preparar("2000000006")
        Dim P As New Pantalla("2000000006")
        P.Cambiar("DdlTiposNegociaciones", "PP")
        P.Direccion("DI")
        P.Calificar(0)
        P.Cambiar("DdlResultado_Gestion", P.Opcion("DdlResultado_Gestion", "DIIL"))
        P.Cambiar("DdlEscenario", "2")
        Dim Datos As String() = {"TxtMontoPV", "800", "TxtFechaPV", Dia6(4), "TxtHist_Ge_Comentario", "Dictamen por documento oficial"}
        P.Enviar(Datos.Concat({"BtnGuardar", "Guardar"}).ToArray)
        Assert.Equal("Seleccione El Motivo", P.T("LblMsj"))
        P.Enviar(Datos.Concat({"DdlMotivoIl", "Desaparecido", "BtnGuardar", "Guardar"}).ToArray)
        ' Valid data opens an authorization modal instead of saving.
        Assert.Equal("Para Guardar O Modificar Un Dicamen Necesita Autorización.", P.T("LblAceptarA"))
        P.Enviar("TxtUsuarioA", "supervisor1", "BtnAceptarAceptar", "Aceptar")
        Assert.Equal("Capture Una Contraseña Valida", P.T("LblErrorA"))
        P.Enviar("TxtUsuarioA", "agente1", "TxtContrasenaA", "agente1", "BtnAceptarAceptar", "Aceptar")
        Assert.Equal("Usuario O Contraseña Incorrectos O Usuario Sin Facultades", P.T("LblErrorA"))
        ' Cancelling the modal writes nothing, and a new Guardar reopens it for valid credentials.
        P.Enviar("BtnCancelarAceptar", "Cancelar")
        Assert.False(P.Hay("PnlModalAceptar"))
        Assert.Equal(0L, Cuenta("SELECT count(*) FROM gestiones WHERE credito = '2000000006'"))
        P.Enviar("BtnGuardar", "Guardar")
        P.Enviar("TxtUsuarioA", "supervisor1", "TxtContrasenaA", "supervisor1", "BtnAceptarAceptar", "Aceptar")
        Assert.False(P.Hay("PnlModalAceptar"))
        Assert.Equal("Promesa Vigente Para " & Dia(4) & " Por $800.00", P.T("LblPromesa"))
        Assert.Equal("DI|IL|supervisor1|Se dictamina como Ilocalizable la cuenta al recibir documento oficial expedido por (Nombre de la dependencia) el estatus es Desaparecido",
                     Bd.Valor("SELECT grupo || '|' || subcodigo || '|' || solicitante || '|' || comentario FROM gestiones WHERE credito = '2000000006'"))
        Assert.Equal("DIIL|DICTAMEN ILOCALIZABLE", Bd.Valor("SELECT codigo || '|' || resultado FROM dictamenes_di WHERE credito = '2000000006'"))
    End Sub

    <Fact>
    Public Sub Cancelar_promesa_pide_motivo_y_supervisor_y_vuelve_a_negociar()
        ' Puts 2000000009's promise back in force so that cancelling it can run again on the same
        ' database.
        Bd.Valor("UPDATE promesas SET estatus = 'VIGENTE', motivo_cancelacion = NULL, supervisor_cancela = NULL, fecha_cancelacion = NULL WHERE credito = '2000000009'")
        Dim P As New Pantalla("2000000009")
        Assert.True(P.Hay("PnlNegoVigente"))
        P.Enviar("TxtHist_Pr_Motivo", "Cliente pide cambiar el plan", "BtnAceptarPromesa", "Cancelar Promesa")
        Assert.Equal("Capture Un Usuario", P.T("LblMsj"))
        P.Enviar("TxtHist_Pr_Supervisor", "supervisor1", "TxtHist_Pr_Motivo", "Cliente pide cambiar el plan", "BtnAceptarPromesa", "Cancelar Promesa")
        Assert.Equal("Capture Una Contraseña", P.T("LblMsj"))
        P.Enviar("TxtHist_Pr_Supervisor", "supervisor1", "TxtContrasena", "supervisor1", "TxtHist_Pr_Motivo", "corto", "BtnAceptarPromesa", "Cancelar Promesa")
        Assert.Equal("Capture Un Comentario Valido", P.T("LblMsj"))
        P.Enviar("TxtHist_Pr_Supervisor", "supervisor1", "TxtContrasena", "otra", "TxtHist_Pr_Motivo", "Cliente pide cambiar el plan", "BtnAceptarPromesa", "Cancelar Promesa")
        Assert.Equal("Usuario O Contraseña Incorrectos O Usuario Sin Facultades", P.T("LblMsj"))
        Assert.Equal("VIGENTE", Bd.Valor("SELECT estatus FROM promesas WHERE credito = '2000000009'"))
        P.Enviar("TxtHist_Pr_Supervisor", "supervisor1", "TxtContrasena", "supervisor1", "TxtHist_Pr_Motivo", "Cliente pide cambiar el plan", "BtnAceptarPromesa", "Cancelar Promesa")
        ' Once cancelled, the screen returns to negotiating, with the plan types offered again.
        Assert.Equal("Negociacion Cancelada", P.T("LblMsj"))
        Assert.True(P.Hay("PnlNeGociacion"))
        Assert.False(P.Hay("PnlNegoVigente"))
        Assert.Contains("PP", P.Opciones("DdlTiposNegociaciones"))
        Assert.Equal("CANCELADA|Cliente pide cambiar el plan|supervisor1", Bd.Valor("SELECT estatus || '|' || motivo_cancelacion || '|' || supervisor_cancela FROM promesas WHERE credito = '2000000009'"))
    End Sub

End Class
