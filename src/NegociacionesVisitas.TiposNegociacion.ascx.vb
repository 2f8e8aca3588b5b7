' Drives the negotiation part of a visit capture control, from choosing a negotiation type to
' saving it. When the type dropdown changes, the handler copies fields from the session Credito
' into display controls and sets which panels and buttons show for that type. It also derives the
' minimum negotiated balance and fills the payment-count list. RblTipo and LimpiarPorTipo reset
' the entry fields of the current type. BtnGuardar sends Pago Parcial straight to
' GuardarPagoParcial, while other types first need a supervisor user and password.
' GuardarPagoParcial runs its checks in a fixed order, then calls Guardar_VIsita and
' Guardar_Gestion and generates a PDF, using the Credito, USUARIO and Aplicacion objects held in
' Session.
Imports System.Data.OracleClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web

Partial Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl

    'Contol De Controles De Captura De La Visita
    Protected Sub DdlTiposNegociaciones_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DdlTiposNegociaciones.SelectedIndexChanged
        ' Limpiar runs before the branch, so it applies both when a type is picked and when the
        ' list returns to "Seleccione".
        Limpiar()
        ' Session("Credito") must be set before a type is chosen, because every branch below reads
        ' from it.
        Dim Credito As Credito = Session("Credito")
        ' "Seleccione" is the placeholder item, and choosing it hides both panels.
        If DdlTiposNegociaciones.SelectedValue <> "Seleccione" Then
            PR_CD_NOMBRE.Text = Credito.PR_CD_NOMBRE
            PR_MC_EXPEDIENTE.Text = Credito.PR_MC_EXPEDIENTE
            VI_FECHA.Text = Credito.VI_FECHA
            PR_CD_CALLEYNUM.Text = Credito.PR_CD_CALLEYNUM
            PR_CD_COLONIA.Text = Credito.PR_CD_COLONIA
            PR_CD_CIUDAD.Text = Credito.PR_CD_CIUDAD
            PR_CD_CP.Text = Credito.PR_CD_CP
            PR_CA_TIPOTARJETA.Text = Credito.PR_CA_TIPOTARJETA
            PR_CF_COMPRASDISP.Text = Credito.PR_CF_COMPRASDISP
            PR_CF_SALDOACTUAL.Text = Credito.PR_CF_SALDOACTUAL
            vi_intereses.Text = Credito.vi_intereses
            vi_comisiones.Text = Credito.vi_comisiones
            PR_CA_ONUSOFFUS_REAL.Text = Credito.PR_CA_ONUSOFFUS_REAL
            CAT_BP_PORTAFOLIO.Text = Credito.CAT_BP_PORTAFOLIO
            CAT_BP_PRODUCTO.Text = Credito.CAT_BP_PRODUCTO
            LlenarVisita()
            PnlDetalle.Visible = True
            PnlConfiguracion.Visible = True
            ' Pago Parcial is the only type that keeps BtnGuardar visible and shows no parameter
            ' or date panels. Every other type hides BtnGuardar and shows BtnVisualizar instead.
            If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then
                BtnVisualizar.Visible = False
                BtnCancelarVis.Visible = False
                PnlParametros.Visible = False
                BtnGuardar.Visible = True
                LblCalendario.Visible = False
                PnlGEstion.Visible = True
                PnlFechas.Visible = False
            Else
                PnlParametros.Visible = True
                PnlFechas.Visible = True
                PnlGEstion.Visible = True
                LblCalendario.Visible = True
                BtnGuardar.Visible = False
                BtnVisualizar.Visible = True

                LblDescuentoMaximo.Visible = True
                LblNumPagos.Visible = True
                LblSimboloDesc.Visible = True
                Dim Descuento As Integer = 0
                PnlDetalle.Visible = True
                PnlConfiguracion.Visible = True
                ' The selected value is a percentage. The maximum discount shown is that value
                ' minus 2, except for these two PR_CA_ONUSOFFUS_REAL codes on "Pago A 12 Meses",
                ' where the full value is shown. For example, a value of 40 shows 38. Val turns a
                ' non-numeric value into 0.
                If (Credito.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or Credito.PR_CA_ONUSOFFUS_REAL = "8ZGR") And DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                    LblDescuentoMaximo0.Text = DdlTiposNegociaciones.SelectedValue
                Else
                    LblDescuentoMaximo0.Text = Val(DdlTiposNegociaciones.SelectedValue) - 2
                End If
                ' Like "*Quita*" matches any item text that contains "Quita". So every "Sin Quita
                ' De Capital" type gets Descuento 0, and its minimum balance equals the full
                ' amount.
                If DdlTiposNegociaciones.SelectedItem.ToString Like "*Quita*" Then
                    Descuento = 0
                Else
                    ' Applies the same rule as LblDescuentoMaximo0, so the displayed maximum and
                    ' the discount used for the balance agree on all types except the Quita types.
                    If (Credito.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or Credito.PR_CA_ONUSOFFUS_REAL = "8ZGR") And DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                        Descuento = DdlTiposNegociaciones.SelectedValue
                    Else
                        Descuento = DdlTiposNegociaciones.SelectedValue - 2
                    End If
                End If
                ' MinimoSaldo is the amount less Descuento percent of it, read from the
                ' TxtPR_CF_COMPRASDISP text box. For example, 10000 with Descuento 38 gives 10000
                ' - 3800 = 6200. Val makes empty or non-numeric text count as 0.
                Dim MinimoSaldo As Double = Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) - (Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) * (Val(Descuento) / 100))
                LblMinSaldoNego.Text = Funciones.to_money(MinimoSaldo)
                ' Each branch sets the payment-count text and the button caption. It calls
                ' LimpiarPorTipo with the field group the type uses: 1 for single payment, 2 for
                ' the ninety-day schedule, 3 for the monthly calendar.
                If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then
                    LblNumPagos0.Text = "1 Pago + Pago Inicial(No Obligatorio)"
                    PnlPagoUnico.Visible = True
                    LblPagoInicialU.Visible = True
                    TxtPagoInicialU.Visible = True
                    LblFechaPagoInicialU.Visible = True
                    TxtFechaPagoInicialU.Visible = True
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    LimpiarPorTipo(1)
                    ' The deadline is today plus 29 days. Substring(0, 10) keeps the first ten
                    ' characters of the culture-formatted date and time, which is the date alone
                    ' when the format is 10 characters long.
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10)
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
                    LblNumPagos0.Text = "3 Pagos + Pago Inicial"
                    PnlPago90.Visible = True
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    LimpiarPorTipo(2)
                    ' The ninety-day types allow 107 days to the deadline.
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & DateAdd(DateInterval.Day, 107, Now).ToString.Substring(0, 10)
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
                    LblNumPagos0.Text = "3 Pagos + Pago Inicial"
                    PnlPago90.Visible = True
                    LblSaldoNegociado.Text = "Saldo"
                    LblSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Visible = True
                    ' MinimoSaldo here is the full amount, because Descuento is 0 for Quita types.
                    ' RblTipo is locked on "Saldo", so a discount cannot be chosen.
                    TxtSaldoNegociado.Text = MinimoSaldo
                    RblTipo.SelectedValue = "Saldo"
                    RblTipo.Enabled = False
                    LimpiarPorTipo(2)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & DateAdd(DateInterval.Day, 107, Now).ToString.Substring(0, 10)
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                    LblNumPagos0.Text = "11 Pagos + Pago Inicial"
                    ' The count passed leaves out the initial payment, matching the "11 Pagos +
                    ' Pago Inicial" text.
                    LlenarPagos(11)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Visualizar Calendario"
                    LimpiarPorTipo(3)
                    PnlCalendario.Visible = True
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 36 Meses" Then
                    LblNumPagos0.Text = "35 Pagos + Pago Inicial"
                    LlenarPagos(35)
                    LimpiarPorTipo(3)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Visualizar Calendario"
                    PnlCalendario.Visible = True
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 60 Meses" Then
                    LblNumPagos0.Text = "59 Pagos + Pago Inicial"
                    LimpiarPorTipo(3)
                    LlenarPagos(59)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Visualizar Calendario"
                    PnlCalendario.Visible = True
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico Sin Quita De Capital" Then
                    LblNumPagos0.Text = "1 Pago + Pago Inicial(No Obligatorio)"
                    LimpiarPorTipo(1)
                    ' Adds "Seleccione" and a single option, 1.
                    LlenarPagos(1)

                    LblSaldoNegociado.Text = "Saldo"
                    LblSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Text = MinimoSaldo
                    RblTipo.SelectedValue = "Saldo"
                    RblTipo.Enabled = False

                    PnlPagoUnico.Visible = True
                    ' Unlike "Pago Unico", this type hides the initial payment amount and date
                    ' fields.
                    LblPagoInicialU.Visible = False
                    TxtPagoInicialU.Visible = False
                    LblFechaPagoInicialU.Visible = False
                    TxtFechaPagoInicialU.Visible = False
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10)
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
                    LblNumPagos0.Text = "23 Pagos + Pago Inicial"
                    LblSaldoNegociado.Text = "Saldo"
                    LblSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Text = MinimoSaldo
                    RblTipo.SelectedValue = "Saldo"
                    RblTipo.Enabled = False
                    LimpiarPorTipo(3)
                    ' For this type LlenarPagos starts at 3, so the options run from 3 to 23.
                    LlenarPagos(23)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Visualizar Calendario"
                    PnlCalendario.Visible = True
                End If
            End If
            ' Runs for every type other than the placeholder, including Pago Parcial.
            LlenarHist()
        Else
            PnlDetalle.Visible = False
            PnlConfiguracion.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Hides and empties the balance field and LblSaldoReal. If a real option is chosen, it shows
    ''' the field again with a "Descuento" or "Saldo" label and clears the current type's entered
    ''' values, so amounts typed under the old choice are not kept.
    ''' </summary>
    Protected Sub RblTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RblTipo.SelectedIndexChanged
        LblSaldoNegociado.Visible = False
        TxtSaldoNegociado.Visible = False
        TxtSaldoNegociado.Text = ""
        LblSaldoReal.Text = ""
        If RblTipo.SelectedValue <> "Seleccione" Then
            Dim Credito As Credito = Session("Credito")
            LblSaldoNegociado.Visible = True
            TxtSaldoNegociado.Visible = True
            If RblTipo.SelectedValue = "Descuento" Then
                LblSaldoNegociado.Text = "Descuento"
            Else
                LblSaldoNegociado.Text = "Saldo"
            End If
            If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then
                LimpiarPorTipo(1)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
                LimpiarPorTipo(2)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
                LimpiarPorTipo(2)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                LimpiarPorTipo(3)
                ' "Seleccione" is the first item LlenarPagos always adds, so setting it resets the
                ' payment count without failing.
                DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 36 Meses" Then
                LimpiarPorTipo(3)
                DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 60 Meses" Then
                LimpiarPorTipo(3)
                DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico Sin Quita De Capital" Then
                LimpiarPorTipo(1)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
                LimpiarPorTipo(3)
                DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            End If


        End If
    End Sub
    ''' <summary>
    ''' Appends "Seleccione" and then the numbers to the existing items; it does not replace them.
    ''' "Plan De Pagos Sin Quita De Capital" starts at 3, and every other type starts at 1. For
    ''' example, V_Cuantos 23 on that plan adds 21 numbers, 3 through 23.
    ''' </summary>
    Sub LlenarPagos(ByVal V_Cuantos As Integer)
        If DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
            DdlCat_Ne_Num_Pagos.Items.Add("Seleccione")
            For X As Integer = 3 To V_Cuantos
                DdlCat_Ne_Num_Pagos.Items.Add(X)
            Next
            DdlCat_Ne_Num_Pagos.DataBind()
        Else
            DdlCat_Ne_Num_Pagos.Items.Add("Seleccione")
            For X As Integer = 1 To V_Cuantos
                DdlCat_Ne_Num_Pagos.Items.Add(X)
            Next
            DdlCat_Ne_Num_Pagos.DataBind()
        End If
    End Sub
    ''' <summary>
    ''' LblMinSaldoNego0 is cleared for any V_Bandera. Value 1 clears the single-payment fields, 2
    ''' clears the four amount and date pairs of the ninety-day plan, and 3 clears the calendar
    ''' fields and empties GvCalendario by binding Nothing. Any other value clears only that label.
    ''' </summary>
    Sub LimpiarPorTipo(ByVal V_Bandera As Integer)
        LblMinSaldoNego0.Text = ""
        If V_Bandera = 1 Then
            LblEtiquetaNego.Text = ""
            TxtFechaPagoInicialU.Text = ""
            TxtPagoInicialU.Text = ""
            TxtPagoInicialU.Text = ""
            TxtMontoPagosU.Text = ""
            TxtFechaPagoU.Text = ""
        ElseIf V_Bandera = 2 Then
            LblEtiquetaNego.Text = ""
            TxtInicial90.Text = ""
            TxtFechaInicial90.Text = ""
            TxtPago190.Text = ""
            TxtFecha190.Text = ""
            TxtPago290.Text = ""
            TxtFecha290.Text = ""
            TxtPago390.Text = ""
            TxtFecha390.Text = ""
        ElseIf V_Bandera = 3 Then
            LblEtiquetaNego.Text = ""
            TxtInicialPay.Text = ""
            TxtFechaInicialPay.Text = ""
            TxtMontoMenPay.Text = ""
            TxtFechaMenPay.Text = ""
            GvCalendario.DataSource = Nothing
            GvCalendario.DataBind()
        End If
    End Sub
    Private Sub SendMail(ByRef evento As String, ByVal ex As Exception, ByVal Cuenta As String, ByVal Captura As String, ByVal usr As String)
        ' Every error report from this control is tagged with the page name "Negociaciones.aspx".
        Funciones.EnviarCorreo("Negociaciones.aspx", evento, ex, Cuenta, Captura, usr)
    End Sub
    'Tabla De Telefonos
    Sub LlenarTelefonos(ByVal V_Valor As String)
        ' Looks up phones by V_Valor alone, passing blanks and zero for the other filters, and
        ' reads the table named "Telefonos".
        Dim ds As DataSet = Class_MasterPage.Telefonos(V_Valor, "", "", "", "", 0, "", "")
        Dim dv As DataView = ds.Tables("Telefonos").DefaultView
        ' Binds only when rows exist, so Liketelefonos never runs on an empty grid, whose
        ' HeaderRow would be Nothing.
        If dv.Count > 0 Then
            GvCalTelefonos.DataSource = ds
            GvCalTelefonos.DataBind()
            Liketelefonos()
        End If
    End Sub
    ''' <summary>
    ''' Hides columns 1 to 6, 8 and 9 in the header and in each row, and leaves columns 0, 7 and 10
    ''' visible. Hidden cells keep their Text, which the tooltips and the column 10 check below
    ''' still read.
    ''' </summary>
    Sub Liketelefonos()
        GvCalTelefonos.HeaderRow.Cells(1).Visible = False
        GvCalTelefonos.HeaderRow.Cells(2).Visible = False
        GvCalTelefonos.HeaderRow.Cells(3).Visible = False
        GvCalTelefonos.HeaderRow.Cells(4).Visible = False
        GvCalTelefonos.HeaderRow.Cells(5).Visible = False
        GvCalTelefonos.HeaderRow.Cells(6).Visible = False
        GvCalTelefonos.HeaderRow.Cells(8).Visible = False
        GvCalTelefonos.HeaderRow.Cells(9).Visible = False
        GvCalTelefonos.HeaderRow.Cells(0).Text = "Calificacion Telefónica"
        For Each Tel As GridViewRow In GvCalTelefonos.Rows
            Tel.Cells(1).Visible = False
            Tel.Cells(2).Visible = False
            Tel.Cells(3).Visible = False
            Tel.Cells(4).Visible = False
            Tel.Cells(5).Visible = False
            Tel.Cells(6).Visible = False
            Tel.Cells(8).Visible = False
            Tel.Cells(9).Visible = False
            If Tel.Cells(10).Text.Substring(0, 1) = "2" Then
            End If
            ' The images come from template fields by ID. If a template lacks one, CType returns
            ' Nothing.
            Dim ImgValido As ImageButton = CType(Tel.FindControl("ImgValido"), ImageButton)
            Dim ImgNoValido As ImageButton = CType(Tel.FindControl("ImgNoValido"), ImageButton)
            ' Phones whose column 10 starts with "2" cannot be rated, so both rating buttons are
            ' hidden. An empty cell renders as "&nbsp;", and an empty string would throw on
            ' Substring.
            If Tel.Cells(10).Text.Substring(0, 1) = "2" Then
                ImgValido.Visible = False
                ImgNoValido.Visible = False
            End If
            Dim ImgLike As Image = CType(Tel.FindControl("ImgLike"), Image)
            Dim ImgNoLike As Image = CType(Tel.FindControl("ImgNoLike"), Image)

            ' Tooltips pair the value in column 2 with the last contact date from column 3, and
            ' the value in column 4 with the last rating date from column 5.
            ImgValido.ToolTip = Tel.Cells(2).Text & ",Último Contacto " & Tel.Cells(3).Text
            ImgNoValido.ToolTip = Tel.Cells(4).Text & ",Último Calificación " & Tel.Cells(5).Text

            ' When the column 4 value is larger than the column 2 value, the no-like image
            ' replaces the like image. For example, 5 against 3 shows ImgNoLike. Otherwise the
            ' images keep their markup visibility.
            If Val(Tel.Cells(4).Text) > Val(Tel.Cells(2).Text) Then
                ImgLike.Visible = False
                ImgNoLike.Visible = True
            End If
        Next
    End Sub

    'Guardar Pagos
    Protected Sub BtnGuardar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click
        ' Only Pago Parcial saves without authorization. For other types the checks run in order:
        ' password, user, then LblEtiquetaNego. Only after all three pass are the credentials
        ' checked.
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then
            GuardarPagoParcial()
        Else
            If TxtContrasenaAuto.Text = "" Then
                LblMsj.Text = "Capture Una Contraseña"
                MpuMensajes.Show()
            ElseIf TxtHist_Pr_SupervisorAuto.Text = "" Then
                LblMsj.Text = "Capture Un Usuario"
                MpuMensajes.Show()
            ElseIf LblEtiquetaNego.Text = "No existe etiqueta" Then
                LblMsj.Text = "Etiqueta De Negociacion No Valida"
                MpuMensajes.Show()
            Else
                Dim Usuario As USUARIO = Session("USUARIO")
                ' VariosQ with mode 11 checks the password and user. "INCORRECTO" rejects the
                ' credentials, "1" allows the save, and any other result is treated as no
                ' permission.
                Dim Rs As String = Class_CapturaVisitas.VariosQ(TxtContrasenaAuto.Text, TxtHist_Pr_SupervisorAuto.Text, 11)
                If Rs = "INCORRECTO" Then
                    LblMsj.Text = "Usuario O Contraseña Incorrectos"
                    MpuMensajes.Show()
                Else
                    If Rs = "1" Then
                        GuardarPagoParcial()
                    Else
                        LblMsj.Text = "El Usuario No Tiene Permiso Para Realizar Esta Acción"
                        MpuMensajes.Show()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns "1" when the visit date is acceptable, or otherwise the message to show. A length
    ''' under 10 catches an empty or partial date. Only the text before the first space goes to
    ''' VariosQ mode 6, and "NO VALIDA" rejects it.
    ''' </summary>
    Function F_ValidaVisita() As String
        If TxtHist_Vi_Dtevisita.Text.Length < 10 Then
            Return "Capture La Fecha De La Visita"
        Else
            If Class_CapturaVisitas.VariosQ(TxtHist_Vi_Dtevisita.Text.Split(" ")(0), "", 6) = "NO VALIDA" Then
                Return "La Fecha De Visita No Puede Ser Mayor A " & TxtHist_Vi_Dtevisita.Text
            Else
                Return "1"
            End If
        End If
    End Function

    Sub GuardarPagoParcial()
        Try
            Dim Usuario As USUARIO = Session("USUARIO")
            Dim Credito As Credito = Session("Credito")
            Dim APP As Aplicacion = Session("Aplicacion")
            Dim V_ValidaDatos As String = "0"
            Dim evento As String = ""
            LblAceptarA0.Text = ""
            ' All checks are computed first, then reported one at a time in this order: result
            ' selected, comment, structure, phones and address, visit date.
            Dim Rs As String = ValidaEstructura(" ")
            Dim ValidaVisita As String = F_ValidaVisita()
            ' Contact data is checked only when PR_CD_VALIDACION is "Hoy"; otherwise V_ValidaDatos
            ' stays "0". The first four characters of the result decide whether DDVObligatorio's
            ' "Cuantos" count is zero, which selects ValidarDatos("0") or ValidarDatos("1").
            If Credito.PR_CD_VALIDACION = "Hoy" Then
                Dim Dt As DataSet = Class_MasterPage.DDVObligatorio(DdlResultado_Gestion.SelectedValue.Substring(0, 4), "", 12)
                If Dt.Tables(0).Rows(0)("Cuantos") = 0 Then
                    V_ValidaDatos = ValidarDatos("0")
                Else
                    V_ValidaDatos = ValidarDatos("1")
                End If
            End If
            If DdlResultado_Gestion.SelectedValue = "Seleccione" Then
                LblMsj.Text = "Seleccione El Resultado De La Gestión"
                MpuMensajes.Show()
            Else
                ' The comment must have at least 10 characters after trimming, unless the third
                ' comma-separated part of the result value is "2". The "Seleccione" check above
                ' must come first, because that value has no third part.
                If TxtHist_Ge_Comentario.Text.Trim().Length < 10 And Not DdlResultado_Gestion.SelectedValue.Split(",")(2) = "2" Then
                    LblMsj.Text = "Capture Un Comentario Valido"
                    MpuMensajes.Show()
                Else
                    ' ValidaEstructura returns "0" when the structure passes, and otherwise the
                    ' message to show.
                    If Rs <> "0" Then
                        LblMsj.Text = Rs
                        MpuMensajes.Show()
                    Else
                        ' ValidarDatos returns "1" for unvalidated phones and "2" for an
                        ' unvalidated address. A result of 8 triggers GuardarDatosValidados before
                        ' the save.
                        If V_ValidaDatos = "1" Then
                            LblMsj.Text = "Valide Todos Los Telefonos De Contacto"
                            MpuMensajes.Show()
                        ElseIf V_ValidaDatos = "2" Then
                            LblMsj.Text = "Valide Dirección De Contacto"
                            MpuMensajes.Show()
                        Else
                            If ValidaVisita <> "1" Then
                                LblMsj.Text = ValidaVisita
                                MpuMensajes.Show()
                            Else
                                ' Credits whose PR_MC_CODIGO starts with "DI" need the character
                                ' at index 6 of the user's CAT_LO_PGESTION to be "1". For example,
                                ' "0000001" passes. Without it, the MpuAceptar authorization popup
                                ' opens instead of saving.
                                If Credito.PR_MC_CODIGO Like "DI*" Then
                                    If CType(Session("USUARIO"), USUARIO).CAT_LO_PGESTION.ToString().Substring(6, 1) = "1" Then
                                        If V_ValidaDatos = 8 Then
                                            GuardarDatosValidados()
                                        End If
                                        ' Saves validated data, then the visit, then the gestion,
                                        ' then generates the PDF for the credit, the user, the
                                        ' subproduct and the selected type name.
                                        Guardar_VIsita()
                                        Guardar_Gestion(TxtHist_Ge_Comentario.Text, V_ValidaDatos)
                                        Class_GenPDF.GenerarPDFTC(0, Session("Credito").PR_MC_CREDITO, CType(Session("Usuario"), USUARIO).CAT_LO_USUARIO, Session("Credito").PR_MC_SUBPROD, DdlTiposNegociaciones.SelectedItem.ToString(), "")
                                    Else
                                        TxtUsuarioA.Text = ""
                                        TxtContrasenaA.Text = ""
                                        ' BtnAceptarAceptar saves with this validation code.
                                        Session("ValidarDatos") = V_ValidaDatos
                                        MpuAceptar.Show()
                                        LblAceptarA.Text = "Para Guardar O Modificar Un Dicamen Necesita Autorización."
                                    End If
                                Else
                                    If V_ValidaDatos = 8 Then
                                        GuardarDatosValidados()
                                    End If
                                    Guardar_VIsita()
                                    Guardar_Gestion(TxtHist_Ge_Comentario.Text, V_ValidaDatos)
                                    Class_GenPDF.GenerarPDFTC(0, Session("Credito").PR_MC_CREDITO, CType(Session("Usuario"), USUARIO).CAT_LO_USUARIO, Session("Credito").PR_MC_SUBPROD, DdlTiposNegociaciones.SelectedItem.ToString(), "")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The user is told the save failed. The exception is mailed with the credit and
            ' user.
            LblMsj.Text = "Ocurrió Un Error Al Guardar, Verifique La Información Guardada"
            MpuMensajes.Show()
            ' The report reads the credit and user from Session again, so the save error is mailed
            ' with both.
            SendMail("BtnGuardar", ex, DirectCast(Session("Credito"), Credito).PR_MC_CREDITO, "", DirectCast(Session("Usuario"), USUARIO).CAT_LO_USUARIO)
        End Try
    End Sub


    ''' <summary>
    ''' Sends the visit date and time joined by a space, the result's value and text, and the
    ''' comment after GenerarComentarioMotivo. The contact hours are joined with no separator, and
    ''' the GvDiasVisita grid is passed itself. The returned string is not inspected here, so
    ''' exceptions reach the Catch in GuardarPagoParcial.
    ''' </summary>
    Sub Guardar_VIsita()
        Dim Usuario As USUARIO = Session("USUARIO")
        Dim Credito As Credito = Session("Credito")
        Dim APP As Aplicacion = Session("Aplicacion")
        Dim Rs As String = Class_CapturaVisitas.GuardarVisita(Credito.PR_MC_CREDITO, Credito.PR_MC_PRODUCTO, DdlHist_Vi_Visitador.SelectedValue, Usuario.CAT_LO_USUARIO, TxtHist_Vi_Dtevisita.Text & " " & TxtHist_Vi_Dtevisita2.Text, "GD", DdlResultado_Gestion.SelectedValue, DdlResultado_Gestion.SelectedItem.ToString, "", GenerarComentarioMotivo(TxtHist_Ge_Comentario.Text), TxtNombre.Text, DdlParentesco.SelectedValue, DdlHist_Vi_Tipodomicilio.SelectedValue, DdlHist_Vi_Nivelsocio.SelectedValue, TxtHist_Vi_Niveles.Text, DdlHist_Vi_Caracteristicas.SelectedValue, TxtHist_Vi_Colorf.Text, TxtHist_Vi_Colorp.Text, TxtHist_Vi_Hcontacto.Text & TxtHist_Vi_Hcontacto0.Text, GvDiasVisita, TxtHist_Vi_Referencia.Text, "Cliente", Credito.PR_CA_AGENCIA, TxtHist_Vi_Entrecalle1.Text, TxtHist_Vi_Entrecalle2.Text, Credito.PR_MC_CODIGOVISITA, APP.ACCION, APP.NOPAGO, 2, "", "", "", "", TxtHIST_VI_FOLIO.Text, Credito.PR_CA_SEGMENTO)
    End Sub
End Class
