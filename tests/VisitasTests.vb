' Tests for the field-visit screen that drive the page with Navegador and then check both the
' returned HTML and the database rows through Bd. Every test opens a credit as agente1 through
' Visita and picks a negotiation type or visit result. It then posts field changes with Cambiar or
' Enviar, addressing each field by the prefixed name that C builds from the current HTML. T and
' Opcion read labels and list values back from the latest response, so each is only valid after
' the post that produced that page.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

' The field-visit control (NegociacionesVisitas) from MasterPage.aspx, driven over HTTP. Saves go
' to the copies of db/07_visitas_demo.sql (3000000001-3000000005), one per test; 1000000005 (a
' stored visit) is only read.
Public Class VisitasTests

    ' agente1 with the credit loaded and the visit control chosen.
    Private Shared Function Visita(ByVal Credito As String) As Navegador
        Dim N As Navegador = Navegador.ConCredito("agente1", Credito)
        N.Cambiar("DdlControl", "NegociacionesVisitas.ascx")
        Return N
    End Function

    ' The form name of a control of the visit screen (its prefix is given by the page).
    Private Shared Function C(ByVal N As Navegador, ByVal Id As String) As String
        ' Takes the name prefix from the BtnModalMsj control and appends Id, so a page naming it
        ' "a$b$BtnModalMsj" makes C(N, "LblMsj") give "a$b$LblMsj". If the current HTML has no
        ' BtnModalMsj, the match is empty and Id comes back with no prefix.
        Return Regex.Match(N.Html, "name=""([^""]*)BtnModalMsj""").Groups(1).Value & Id
    End Function

    ''' <summary>
    ''' Turns the form name into the element id by replacing each "$" with "_", then reads that
    ''' element's text through Navegador.Texto.
    ''' </summary>
    Private Shared Function T(ByVal N As Navegador, ByVal Id As String) As String
        Return N.Texto(C(N, Id).Replace("$", "_"))
    End Function

    ' The value of the option with that text in a list of the screen.
    Private Shared Function Opcion(ByVal N As Navegador, ByVal Lista As String, ByVal Texto As String) As String
        ' Singleline lets ".*?" cross line breaks, and the lazy match stops at the first
        ' "</select>" after the list's name, so options from later lists are not searched.
        Dim Sel As String = Regex.Match(N.Html, "name=""" & Regex.Escape(C(N, Lista)) & """.*?</select>", RegexOptions.Singleline).Value
        ' Matches only when the value attribute is written directly before the option text. If no
        ' option has that text, the result is an empty string.
        Return Regex.Match(Sel, "value=""([^""]*)"">" & Texto & "<").Groups(1).Value
    End Function

    Private Shared Function Dia(ByVal Dias As Integer, Optional ByVal Formato As String = "dd/MM/yyyy") As String
        ' InvariantCulture keeps "/" as a literal slash. Dia(0) gives today as dd/MM/yyyy, and
        ' Dia(3, "ddMMyy") gives the day three days ahead as six digits, which is how the
        ' TxtFechaPV promise dates are sent.
        Return Date.Today.AddDays(Dias).ToString(Formato, CultureInfo.InvariantCulture)
    End Function

    ' Pago Parcial with a visit result chosen.
    Private Shared Function PagoParcial(ByVal Credito As String, ByVal Resultado As String) As Navegador
        Dim N As Navegador = Visita(Credito)
        N.Cambiar(C(N, "DdlTiposNegociaciones"), "PP")
        N.Cambiar(C(N, "DdlResultado_Gestion"), Opcion(N, "DdlResultado_Gestion", Resultado))
        Return N
    End Function

    ' The visit fields and the comment of a save, then the other fields given.
    Private Shared Function Captura(ByVal N As Navegador, ByVal Comentario As String, ByVal ParamArray Otros() As String) As String()
        ' The array alternates field name and value: today as the visit date, 10:00 as the time,
        ' the comment, and folio F-77, which the Pago Parcial test reads back from visitas. Otros
        ' must also come in name, value pairs and is appended after these.
        Dim Campos As New List(Of String) From {C(N, "TxtHist_Vi_Dtevisita"), Dia(0), C(N, "TxtHist_Vi_Dtevisita2"), "10:00",
                                               C(N, "TxtHist_Ge_Comentario"), Comentario, C(N, "TxtHIST_VI_FOLIO"), "F-77"}
        Campos.AddRange(Otros)
        Return Campos.ToArray
    End Function

    Private Shared Function Cuenta(ByVal Sql As String, ByVal Credito As String) As Long
        ' CLng converts the single value Bd.Valor returns, so the query must yield exactly one
        ' number, such as a count(*).
        Return CLng(Bd.Valor(Sql, Credito))
    End Function

    <Fact>
    Public Sub Cargar_ofrece_los_tipos_y_la_visita_se_llena_con_la_anterior()
        ' Credit 1000000005 already has a stored visit. Once a type is chosen, its address,
        ' colour, dwelling and socioeconomic fields are expected pre-filled from that visit.
        Dim N As Navegador = Visita("1000000005")
        Assert.Equal("$8,000.00", T(N, "TxtPR_CF_COMPRASDISP"))
        Assert.Contains(">Pago A 12 Meses<", N.Html)
        N.Cambiar(C(N, "DdlTiposNegociaciones"), "PP")
        Assert.Equal("CALLE NORTE 12", T(N, "TxtHist_Vi_Entrecalle1"))
        Assert.Equal("8B4513", T(N, "TxtHist_Vi_Colorp"))
        Assert.Equal("Casa Sola", T(N, "DdlHist_Vi_Tipodomicilio"))
        Assert.Equal("C+", T(N, "DdlHist_Vi_Nivelsocio"))
        Assert.Contains(">JORGE VISITADOR<", N.Html)
        Assert.Contains(">Miércoles<", N.Html)
        Assert.Contains(">DESEMPLEO MAYOR<", N.Html)
        ' TxtFechaNS is absent until a result is chosen. Choosing DESEMPLEO MAYOR must add both
        ' TxtFechaNS and TxtMontoPV to the form.
        Assert.DoesNotContain(C(N, "TxtFechaNS"), N.Html)
        N.Cambiar(C(N, "DdlResultado_Gestion"), Opcion(N, "DdlResultado_Gestion", "DESEMPLEO MAYOR"))
        Assert.Contains(C(N, "TxtFechaNS"), N.Html)
        Assert.Contains(C(N, "TxtMontoPV"), N.Html)
    End Sub

    <Fact>
    Public Sub Cese_de_gestion_pide_el_nombre_solo_en_el_escenario_2()
        Dim N As Navegador = PagoParcial("1000000005", "CESE DE GESTION")
        N.Cambiar(C(N, "DdlEscenario"), "Escenario 2")
        Assert.Contains(C(N, "TxtNombreNS"), N.Html)
        N.Cambiar(C(N, "DdlEscenario"), "Escenario 1")
        Assert.DoesNotContain(C(N, "TxtNombreNS"), N.Html)
    End Sub

    ''' <summary>
    ''' Credit 3000000004 holds an active promise, so the screen shows LblPromesa instead of the
    ''' negotiation type list.
    ''' </summary>
    <Fact>
    Public Sub Cancelar_la_promesa_vigente_pide_supervisor()
        Dim N As Navegador = Visita("3000000004")
        Assert.StartsWith("Promesa Vigente Para ", T(N, "LblPromesa"))
        Assert.DoesNotContain(C(N, "DdlTiposNegociaciones"), N.Html)
        N.Enviar(C(N, "TxtHist_Pr_Supervisor"), "supervisor1", C(N, "TxtContrasena"), "otra", C(N, "TxtHist_Pr_Motivo"), "EL CLIENTE PERDIO SU EMPLEO", C(N, "BtnAceptarPromesa"), "Cancelar Promesa")
        Assert.Equal("Usuario O Contraseña Incorrectos O Usuario Sin Facultades", T(N, "LblMsj"))
        ' The second try resends only the password, motive and button. The supervisor1 stored in
        ' promesas therefore has to come from the name still in the form after the first post.
        N.Enviar(C(N, "TxtContrasena"), "supervisor1", C(N, "TxtHist_Pr_Motivo"), "EL CLIENTE PERDIO SU EMPLEO", C(N, "BtnAceptarPromesa"), "Cancelar Promesa")
        Assert.Equal("CANCELADA|EL CLIENTE PERDIO SU EMPLEO|supervisor1", Bd.Valor("SELECT estatus || '|' || motivo_cancelacion || '|' || supervisor_cancela FROM promesas WHERE credito = @p1", "3000000004"))
        ' Cancelling the promise makes the negotiation types available again.
        Assert.Contains(">Pago Parcial<", N.Html)
    End Sub

    <Fact>
    Public Sub Plan_a_12_meses_sugiere_montos_muestra_el_calendario_y_regresa()
        Dim N As Navegador = Visita("1000000005")
        N.Cambiar(C(N, "DdlTiposNegociaciones"), Opcion(N, "DdlTiposNegociaciones", "Pago A 12 Meses"))
        ' 5,760 is 8,000 less the 28% maximum discount (8000 × 0.72). The 8,000 matches
        ' TxtPR_CF_COMPRASDISP for this same credit.
        Assert.Equal("$5,760.00", T(N, "LblMinSaldoNego"))
        N.Cambiar(C(N, "RblTipo"), "Descuento")
        N.Cambiar(C(N, "TxtSaldoNegociado"), "30")
        Assert.Equal("El Descuento No Puede Ser Mayor A 28", T(N, "LblMsj"))
        N.Cambiar(C(N, "TxtSaldoNegociado"), "20")
        ' A 20% discount on 8,000 gives 6,400, and 25% gives 6,000 at the next step.
        Assert.Equal("6400", T(N, "LblMinSaldoNego0"))
        N.Cambiar(C(N, "TxtSaldoNegociado"), "25")
        Assert.Equal("6000", T(N, "LblMinSaldoNego0"))
        N.Cambiar(C(N, "DdlCat_Ne_Num_Pagos"), "6")
        ' With six payments the suggestion is 180 initial plus 970 monthly: 180 + 6 × 970 = 6,000,
        ' the negotiated balance.
        Assert.Equal("180", T(N, "TxtInicialPay"))
        Assert.Equal("970", T(N, "TxtMontoMenPay"))
        N.Enviar(C(N, "TxtInicialPay"), "1000", C(N, "TxtMontoMenPay"), "900", C(N, "TxtFechaInicialPay"), Dia(2), C(N, "TxtFechaMenPay"), Dia(20), C(N, "BtnVisualizar"), "Visualizar Calendario")
        ' LblSaldoReal stays at 6000 even though 1000 initial and 900 monthly were entered instead
        ' of the suggested amounts.
        Assert.Equal("6000", T(N, "LblSaldoReal"))
        Assert.Equal("PFS1230", T(N, "LblEtiquetaNego"))
        ' The calendar table has eight "<tr" tags, which fits a header row, the initial payment
        ' and the six monthly payments.
        Assert.Equal(8, Regex.Matches(Regex.Match(N.Html, "GvCalendario"".*?</table>", RegexOptions.Singleline).Value, "<tr").Count)
        Assert.Contains(C(N, "TxtContrasenaAuto"), N.Html)
        ' Cancelar must clear the balance, hide the supervisor password field and remove the
        ' calendar table.
        N.Enviar(C(N, "BtnCancelarVis"), "Cancelar")
        Assert.Equal("", T(N, "LblSaldoReal"))
        Assert.DoesNotContain(C(N, "TxtContrasenaAuto"), N.Html)
        Assert.DoesNotContain("GvCalendario""", N.Html)
    End Sub

    <Fact>
    Public Sub Guardar_revisa_resultado_comentario_fecha_y_fecha_de_visita()
        Dim N As Navegador = Visita("1000000005")
        N.Cambiar(C(N, "DdlTiposNegociaciones"), "PP")
        ' The checks are expected to fire in this order: result, comment, date, visit date. Each
        ' step supplies what the previous message asked for.
        N.Enviar(Captura(N, "CORTO", C(N, "BtnGuardar"), "Guardar"))
        Assert.Equal("Seleccione El Resultado De La Gestión", T(N, "LblMsj"))
        N.Cambiar(C(N, "DdlResultado_Gestion"), Opcion(N, "DdlResultado_Gestion", "DESEMPLEO MAYOR"))
        ' "CORTO" is rejected even though the promise amount and date are filled in.
        N.Enviar(Captura(N, "CORTO", C(N, "TxtMontoPV"), "1500", C(N, "TxtFechaPV"), Dia(3, "ddMMyy"), C(N, "BtnGuardar"), "Guardar"))
        Assert.Equal("Capture Un Comentario Valido", T(N, "LblMsj"))
        N.Enviar(Captura(N, "SIN EMPLEO DESDE AGOSTO", C(N, "BtnGuardar"), "Guardar"))
        Assert.Equal("Seleccione La Fecha", T(N, "LblMsj"))
        ' The visit date is sent a second time, as tomorrow, after the today value that Captura
        ' already put in the array.
        N.Enviar(Captura(N, "SIN EMPLEO DESDE AGOSTO", C(N, "TxtFechaNS"), Dia(0), C(N, "TxtHist_Vi_Dtevisita"), Dia(1), C(N, "BtnGuardar"), "Guardar"))
        Assert.Equal("La Fecha De Visita No Puede Ser Mayor A " & Dia(1), T(N, "LblMsj"))
        ' Still one row for this credit, which is the stored visit, so none of the rejected saves
        ' wrote a visit.
        Assert.Equal(1L, Cuenta("SELECT count(*) FROM visitas WHERE credito = @p1", "1000000005"))
    End Sub

    <Fact>
    Public Sub Guardar_pago_parcial_pide_validar_telefonos_y_domicilio()
        Dim N As Navegador = PagoParcial("3000000001", "DOMICILIO INCORRECTO")
        ' The three phone validation lists are collected by their full form names, so each one can
        ' be set individually below.
        Dim Telefonos As String() = Regex.Matches(N.Html, "name=""([^""]*DdlTEL_VALIDO)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray
        Assert.Equal(3, Telefonos.Length)
        N.Enviar(Captura(N, "NO VIVE EN EL DOMICILIO", C(N, "TxtMontoPV"), "1500", C(N, "TxtFechaPV"), Dia(3, "ddMMyy"), C(N, "BtnGuardar"), "Guardar"))
        Assert.Equal("Valide Todos Los Telefonos De Contacto", T(N, "LblMsj"))
        ' This post carries no Captura fields. The save goes on to the address check, so the
        ' earlier visit values must still be in the form.
        N.Enviar(Telefonos(0), "Valido", Telefonos(1), "NoValido", Telefonos(2), "Valido", C(N, "BtnGuardar"), "Guardar")
        Assert.Equal("Valide Dirección De Contacto", T(N, "LblMsj"))
        N.Enviar(C(N, "DdlPR_CD_DOM_VALIDO"), "NoValido", C(N, "BtnGuardar"), "Guardar")

        ' LblCredito is read by its bare id, not through C, because it lies outside the visit
        ' control's prefix.
        Assert.Equal("3000000001", N.Texto("LblCredito"))
        Assert.StartsWith("Promesa Vigente Para " & Dia(3), T(N, "LblPromesa"))
        Assert.Equal("visitador2|GDDI|F-77", Bd.Valor("SELECT visitador || '|' || left(resultado_valor, 4) || '|' || folio FROM visitas WHERE credito = @p1", "3000000001"))
        Assert.Contains("GD Domicilio Incorrecto", Bd.Valor("SELECT comentario FROM gestiones WHERE credito = @p1 AND grupo = 'GD'", "3000000001"))
        Assert.Equal("DDV", Bd.Valor("SELECT comentario FROM gestiones WHERE credito = @p1 AND grupo = 'GO' AND subcodigo = 'IA'", "3000000001"))
        Assert.Equal("1500.00|PP|GD", Bd.Valor("SELECT monto || '|' || subcodigo || '|' || grupo FROM promesa_pagos WHERE credito = @p1", "3000000001"))
        ' The validations are stored in posting order: three phones, then the address.
        Assert.Equal("Valido,NoValido,Valido,NoValido", Bd.Valor("SELECT string_agg(valor, ',' ORDER BY id) FROM validaciones WHERE credito = @p1", "3000000001"))
    End Sub

    <Fact>
    Public Sub Guardar_pago_unico_con_supervisor_guarda_visita_gestion_cuota_y_convenio()
        ' Starting one second back keeps a PDF written within the same second from failing the
        ' time comparison.
        Dim Inicio As Date = Date.Now.AddSeconds(-1)
        Dim N As Navegador = Visita("3000000002")
        N.Cambiar(C(N, "DdlTiposNegociaciones"), Opcion(N, "DdlTiposNegociaciones", "Pago Unico"))
        N.Cambiar(C(N, "RblTipo"), "Saldo")
        N.Cambiar(C(N, "TxtSaldoNegociado"), "4000")
        N.Enviar(C(N, "TxtMontoPagosU"), "4000", C(N, "TxtFechaPagoU"), Dia(5), C(N, "BtnVisualizar"), "Validar")
        Assert.Equal("PFU60", T(N, "LblEtiquetaNego"))
        N.Cambiar(C(N, "DdlResultado_Gestion"), Opcion(N, "DdlResultado_Gestion", "PROMESA DE PAGO"))
        N.Enviar(Captura(N, "ACEPTA PAGAR EN UNA EXHIBICION", C(N, "TxtHist_Pr_SupervisorAuto"), "supervisor1", C(N, "TxtContrasenaAuto"), "otra", C(N, "BtnGuardar"), "Guardar"))
        ' The authorisation message here has no "Sin Facultades" part, unlike the promise
        ' cancellation and dictamen prompts.
        Assert.Equal("Usuario O Contraseña Incorrectos", T(N, "LblMsj"))
        N.Enviar(Captura(N, "ACEPTA PAGAR EN UNA EXHIBICION", C(N, "TxtHist_Pr_SupervisorAuto"), "supervisor1", C(N, "TxtContrasenaAuto"), "supervisor1", C(N, "BtnGuardar"), "Guardar"))

        Assert.StartsWith("Promesa Vigente Para " & Dia(5) & " Por $4,000.00", T(N, "LblPromesa"))
        Assert.Equal(1L, Cuenta("SELECT count(*) FROM visitas WHERE credito = @p1", "3000000002"))
        Assert.Equal("PROMESA DE PAGO|supervisor1", Bd.Valor("SELECT resultado || '|' || supervisor FROM gestiones WHERE credito = @p1", "3000000002"))
        Assert.Equal("4000.00|PR|PFU60|1", Bd.Valor("SELECT monto || '|' || grupo || '|' || etiqueta || '|' || total_pagos FROM promesa_pagos WHERE credito = @p1", "3000000002"))
        ' The PDF path is built from the test output directory by climbing two levels and entering
        ' src/Salida, named after the credit.
        Dim Pdf As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "src", "Salida", "3000000002.pdf")
        Assert.True(File.GetLastWriteTime(Pdf) >= Inicio)
    End Sub

    <Fact>
    Public Sub Sin_etiqueta_para_el_producto_no_se_guarda()
        ' The product change is shared with every later read of 1000000005. The Finally block sets
        ' the product to 'Front End' whether or not the assertions pass.
        Bd.Valor("UPDATE creditos SET pr_mc_producto = 'Otro' WHERE pr_mc_credito = '1000000005'")
        Try
            Dim N As Navegador = Visita("1000000005")
            N.Cambiar(C(N, "DdlTiposNegociaciones"), Opcion(N, "DdlTiposNegociaciones", "Pago Unico"))
            N.Cambiar(C(N, "RblTipo"), "Saldo")
            N.Cambiar(C(N, "TxtSaldoNegociado"), "4000")
            N.Enviar(C(N, "TxtMontoPagosU"), "4000", C(N, "TxtFechaPagoU"), Dia(5), C(N, "BtnVisualizar"), "Validar")
            N.Enviar(C(N, "TxtHist_Pr_SupervisorAuto"), "supervisor1", C(N, "TxtContrasenaAuto"), "supervisor1", C(N, "BtnGuardar"), "Guardar")
            Assert.Equal("Etiqueta De Negociacion No Valida", T(N, "LblMsj"))
        Finally
            Bd.Valor("UPDATE creditos SET pr_mc_producto = 'Front End' WHERE pr_mc_credito = '1000000005'")
        End Try
    End Sub

    <Fact>
    Public Sub Guardar_con_telefono_y_correo_adicionales_y_un_telefono_restringido()
        Dim N As Navegador = PagoParcial("3000000005", "PROMESA DE PAGO")
        ' GOIA opens the additional information panel. Its extension box is disabled until a phone
        ' type is chosen.
        N.Cambiar(C(N, "DdlInformacion_Adicional"), "GOIA")
        Assert.Equal("Información Adicional", T(N, "LblTituloTelefonos"))
        Assert.Matches("<input[^>]*""" & Regex.Escape(C(N, "TxtHist_Te_Extension1")) & """[^>]*disabled", N.Html)
        N.Cambiar(C(N, "DdlHist_Te_Tipo1"), "Oficina")
        N.Enviar(C(N, "Telefono1"), "5511112222", C(N, "Correo1"), "nuevo@example.com", C(N, "BtnAceptarTelefonos"), "Aceptar")
        ' Choosing Oficina without an extension is rejected, which ties the extension requirement
        ' to that phone type.
        Assert.Equal("Capture La Extensión Para El Teléfono 1", T(N, "LblTelefonosError"))
        N.Enviar(C(N, "TxtHist_Te_Extension1"), "123", C(N, "BtnAceptarTelefonos"), "Aceptar")
        Assert.DoesNotContain(C(N, "BtnAceptarTelefonos"), N.Html)
        ' An image button posts its click as name.x, so sending ImgVerIA.x reopens the panel,
        ' which must still hold the phone that was accepted.
        N.Enviar(C(N, "ImgVerIA.x"), "1")
        Assert.Equal("5511112222", T(N, "Telefono1"))
        N.Enviar(C(N, "BtnAceptarTelefonos"), "Aceptar")

        N.Cambiar(C(N, "DdlRS"), "GDRS")
        Assert.Equal("Restricción De Telefonos", T(N, "LblTituloTelefonos"))
        ' ctl02 names the first data row of the GridView, because ctl01 is taken by its header
        ' row.
        Dim Fila As String = C(N, "GvRSTelefonos$ctl02$")
        N.Enviar(Fila & "CbxRS", "on", C(N, "BtnAceptarTelefonos"), "Aceptar")
        Assert.Equal("Debe De Seleccionar El Escenario Del Teléfono Seleccionado", T(N, "LblTelefonosError"))
        N.Enviar(Fila & "DdlEscenario", "Escenario 1", C(N, "BtnAceptarTelefonos"), "Aceptar")
        N.Enviar(C(N, "ImgVerRS.x"), "1")
        ' Reopening the restriction panel must show the checkbox still checked from the accepted
        ' row.
        Assert.Contains("checked=""checked""", N.Html)
        N.Enviar(C(N, "BtnAceptarTelefonos"), "Aceptar")
        N.Enviar(Captura(N, "PAGARA LA PROXIMA SEMANA", C(N, "TxtMontoPV"), "800", C(N, "TxtFechaPV"), Dia(2, "ddMMyy"), C(N, "BtnGuardar"), "Guardar"))

        Assert.Equal(1L, Cuenta("SELECT count(*) FROM visitas WHERE credito = @p1", "3000000005"))
        Assert.Equal("Oficina|123", Bd.Valor("SELECT tipo_campo || '|' || extension FROM telefonos WHERE credito = @p1 AND telefono = '5511112222'", "3000000005"))
        Assert.Equal(1L, Cuenta("SELECT count(*) FROM correos WHERE credito = @p1 AND correo = 'nuevo@example.com'", "3000000005"))
        ' The restricted number is stored on the RS gestión as registry type 3.
        Assert.Equal("5589012345|3", Bd.Valor("SELECT restringido || '|' || tipo_registro FROM gestiones WHERE credito = @p1 AND subcodigo = 'RS'", "3000000005"))
    End Sub

    <Fact>
    Public Sub Credito_DI_guarda_solo_con_autorizacion()
        Dim N As Navegador = PagoParcial("3000000003", "PROMESA DE PAGO")
        N.Enviar(Captura(N, "PAGO PARCIAL SOBRE DICTAMEN", C(N, "TxtMontoPV"), "1200", C(N, "TxtFechaPV"), Dia(0, "ddMMyy"), C(N, "BtnGuardar"), "Guardar"))
        ' Credit 3000000003 cannot be saved until an authorising user confirms. The prompt appears
        ' on the first Guardar.
        Assert.Equal("Para Guardar O Modificar Un Dicamen Necesita Autorización.", T(N, "LblAceptarA"))
        N.Enviar(C(N, "BtnCancelarAceptar"), "Cancelar")
        Assert.DoesNotContain(C(N, "BtnAceptarAceptar"), N.Html)
        ' Guardar alone, with no Captura fields, brings the prompt back after Cancelar.
        N.Enviar(C(N, "BtnGuardar"), "Guardar")
        N.Enviar(C(N, "TxtUsuarioA"), "agente1", C(N, "TxtContrasenaA"), "agente1", C(N, "BtnAceptarAceptar"), "Aceptar")
        Assert.Equal("Usuario O Contraseña Incorrectos O Usuario Sin Facultades", T(N, "LblErrorA"))
        ' A failed authorisation leaves no visit row.
        Assert.Equal(0L, Cuenta("SELECT count(*) FROM visitas WHERE credito = @p1", "3000000003"))
        N.Enviar(C(N, "TxtUsuarioA"), "supervisor1", C(N, "TxtContrasenaA"), "supervisor1", C(N, "BtnAceptarAceptar"), "Aceptar")

        Assert.Equal(1L, Cuenta("SELECT count(*) FROM visitas WHERE credito = @p1", "3000000003"))
        Assert.Equal(1L, Cuenta("SELECT count(*) FROM gestiones WHERE credito = @p1", "3000000003"))
        ' The promise stores the 1,200 entered in TxtMontoPV. monto::text makes the two-decimal
        ' form, 1200.00, comparable as a string.
        Assert.Equal("1200.00", Bd.Valor("SELECT monto::text FROM promesa_pagos WHERE credito = @p1", "3000000003"))
    End Sub

End Class
