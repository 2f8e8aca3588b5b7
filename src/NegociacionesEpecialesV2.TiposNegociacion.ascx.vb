' Builds a special-negotiation form for the credit held in session. Llenar either lists the
' negotiation types the credit's rate fields allow or, when a promise already exists, shows that
' promise and its calendar, and it does so only within the user's allowed hours. Choosing a type
' resets the form through Limpiar, copies the credit's details into labels and opens the inputs
' for that type, with a minimum negotiated balance computed from the percentage stored as the
' item's value. RblTipo switches the amount input between a discount and a balance, and
' LimpiarPorTipo clears the field group of the current type. Session items "Credito" and "USUARIO"
' must be set, and Llenar must have filled the type list, before a selection can be handled.
Imports System.Web.UI.WebControls
Imports CategoriasTableAdapters
Partial Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

#Region "Principles"


    ''' <summary>
    ''' Fills the control from the session "Credito" and "USUARIO" objects. Outside the user's
    ''' hours, or for a withdrawn credit, both negotiation panels are hidden. Otherwise, if VariosQ
    ''' returns "0,0", the type list is built, and any other result shows the current promise
    ''' instead. Items are appended to DdlTiposNegociaciones without clearing it first.
    ''' </summary>
    Public Sub Llenar()
        Dim VL_Credito As Credito
        VL_Credito = Session.Item("Credito")
        Dim VL_Usuario As USUARIO
        VL_Usuario = Session.Item("USUARIO")

        Dim VL_Hr As String
        ' The hour is kept as a string and compared through Val against the user's entry and exit
        ' hours, with both ends inclusive. With entry 8 and exit 20, hours 8 through 20 pass and
        ' hour 21 hides the panels.
        VL_Hr = Now.Hour
        If Val(VL_Hr) < Val(VL_Usuario.CAT_LO_ENTRADA) Or Val(VL_Hr) > Val(VL_Usuario.CAT_LO_SALIDA) Then
            PnlNeGociacion.Visible = False
            PnlNegoVigente.Visible = False
        Else
            ' A missing credit leaves the control untouched, because nothing below runs.
            If VL_Credito Is Nothing Then Exit Sub
            If VL_Credito.PR_MC_ESTATUS = "Retirada" Then
                PnlNeGociacion.Visible = False
                PnlNegoVigente.Visible = False
            Else


                Me.LblPR_MC_CREDITO.Text = VL_Credito.PR_MC_CREDITO
                Me.LblPR_MC_PRODUCTO.Text = VL_Credito.PR_MC_PRODUCTO
                Me.LblPR_CA_AGENCIA.Text = VL_Credito.PR_CA_AGENCIA
                Me.LblPR_MC_CODIGO.Text = VL_Credito.PR_MC_CODIGO
                Me.PnlEstatus.Visible = True


                Dim VL_Existe_promesa As String
                ' The result is treated as a comma-separated pair. "0,0" leads to building a new
                ' negotiation; any other value is split in the promise branch below.
                VL_Existe_promesa = Class_CapturaVisitas.VariosQ(Me.LblPR_MC_CREDITO.Text, VL_Usuario.CAT_LO_USUARIO, 7)
                If VL_Existe_promesa = "0,0" Then
                    ' An empty credit number in session leaves the type list unfilled.
                    If CType(Session.Item("Credito"), Credito).PR_MC_CREDITO = "" Then
                    Else
                        Dim VL_Cuantos As Integer

                        VL_Cuantos = 0
                        Dim VL_Tam_cadena As Integer
                        ' PR_CA_TASAOUOUPAYPLA is read as consecutive two-character values, one
                        ' per payment-plan term, so its length decides how many terms are offered.
                        VL_Tam_cadena = VL_Credito.PR_CA_TASAOUOUPAYPLA.Length


                        ' The single-payment option appears only when the settle field is not a
                        ' single space. Its value, the field's first two characters, is later used
                        ' as a percentage, while its no-reduction twin carries "0".
                        If VL_Credito.PR_CA_TASAOUOUSETTLE <> " " Then
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago Unico", VL_Credito.PR_CA_TASAOUOUSETTLE.ToString.Substring(0, 2)))
                            VL_Cuantos = VL_Cuantos + 1
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago Unico Sin Quita De Capital", "0"))
                        End If
                        ' Length 8 gives four terms. For "10203040" the 90-day item gets "10", 12
                        ' months "20", 36 months "30" and 60 months "40". Lengths 6, 4 and 2 drop
                        ' terms from the end, and any other length adds no plan items.
                        If VL_Tam_cadena = 8 Then
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", VL_Credito.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", VL_Credito.PR_CA_TASAOUOUPAYPLA.Substring(2, 2)))
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 36 Meses", VL_Credito.PR_CA_TASAOUOUPAYPLA.Substring(4, 2)))
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 60 Meses", VL_Credito.PR_CA_TASAOUOUPAYPLA.Substring(6, 2)))
                            VL_Cuantos = VL_Cuantos + 1
                        ElseIf VL_Tam_cadena = 6 Then
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", VL_Credito.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", VL_Credito.PR_CA_TASAOUOUPAYPLA.Substring(2, 2)))
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 36 Meses", VL_Credito.PR_CA_TASAOUOUPAYPLA.Substring(4, 2)))
                            VL_Cuantos = VL_Cuantos + 1

                        ElseIf VL_Tam_cadena = 4 Then
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", VL_Credito.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", VL_Credito.PR_CA_TASAOUOUPAYPLA.Substring(2, 2)))
                            VL_Cuantos = VL_Cuantos + 1
                        ElseIf VL_Tam_cadena = 2 Then
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", VL_Credito.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                            VL_Cuantos = VL_Cuantos + 1
                        End If

                        ' VL_Cuantos grows by at most one for the settle option and one for any
                        ' plan. Zero therefore means no rate-based option exists, and only the
                        ' partial-payment and prompt items are added.
                        If VL_Cuantos <> 0 Then
                            If VL_Credito.PR_MC_SUBPROD <> "SORIANA" Then
                                Me.DdlTiposNegociaciones.Items.Add(New ListItem("Plan De Pagos Sin Quita De Capital", "00"))
                            End If

                            Me.DdlTiposNegociaciones.DataBind()
                            ' "Pago Parcial" is appended after the rate items. The "Seleccione"
                            ' prompt is then inserted at index 0 so it is the initial selection,
                            ' which the selection handler treats as no choice.
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago Parcial", "PP"))

                            Me.DdlTiposNegociaciones.Items.Insert(0, New ListItem("Seleccione", "Seleccione"))
                            Class_MasterPage.ValoresUnicos(DdlTiposNegociaciones)
                            Me.TxtPr_Mc_SubProd.Text = VL_Credito.PR_MC_SUBPROD
                            Me.TxtPR_CA_DIASWO.Text = VL_Credito.PR_CA_DIASWO
                            Me.TxtPR_CA_ONUSOFFUS.Text = VL_Credito.PR_CA_ONUSOFFUS
                            Me.TxtPR_CA_SEGMENTO.Text = VL_Credito.PR_CA_SEGMENTO
                            Me.TxtPR_CF_COMPRASDISP.Text = to_money(VL_Credito.PR_CF_COMPRASDISP)
                            Me.TxtPR_CF_MESVENCIDO.Text = VL_Credito.PR_CF_MESVENCIDO
                            Me.TxtPR_CF_SALDOACTUAL.Text = to_money(VL_Credito.PR_CF_SALDOACTUAL)
                            Me.TxtPR_CF_SALDOVENCIDO.Text = to_money(VL_Credito.PR_CF_SALDOVENCIDO)
                            ' Only "Back End" products show the rollback amount; for any other
                            ' product those controls are not touched here.
                            If VL_Credito.PR_MC_PRODUCTO = "Back End" Then
                                Me.TxtRollBack.Visible = True
                                Me.LblRollBack.Visible = True
                                Me.TxtRollBack.Text = to_money(VL_Credito.ROLLBACK)
                            End If


                            Me.PnlNeGociacion.Visible = True
                            PnlNegoVigente.Visible = False

                        Else
                            ' In this branch the negotiation panels' visibility is not changed.
                            Me.DdlTiposNegociaciones.DataBind()
                            Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago Parcial", "PP"))
                            Me.DdlTiposNegociaciones.Items.Insert(0, New ListItem("Seleccione", "Seleccione"))
                        End If
                    End If
                Else
                    ' The second part of the pair is shown as the promise's target and the first
                    ' as its amount. The new-negotiation panel is then swapped for the
                    ' current-promise panel and calendar.
                    Me.LblPromesa.Text = "Promesa Vigente Para " & VL_Existe_promesa.Split(",")(1) & " Por " & to_money(VL_Existe_promesa.Split(",")(0))
                    Me.GvCalendarioVig.DataSource = Class_Negociaciones.LlenarElementosNego(Me.LblPR_MC_CREDITO.Text, "", "", 6)
                    Me.GvCalendarioVig.DataBind()
                    Me.PnlNeGociacion.Visible = False
                    Me.PnlNegoVigente.Visible = True


                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets the configuration area before a new type is shown. Clearing DdlCat_Ne_Num_Pagos
    ''' matters because LlenarPagos appends; without it each selection would stack another list of
    ''' payment counts. RblTipo is set to "Seleccione", which must be one of its items.
    ''' </summary>
    Public Sub Limpiar()
        LblSaldoReal.Text = ""
        Me.LblHist_Pr_SupervisorAuto.Visible = False
        Me.TxtHist_Pr_SupervisorAuto.Visible = False
        Me.TxtContrasenaAuto.Visible = False
        Me.LblContrasenaAuto.Visible = False
        LblFechaMax.Text = ""
        LblDescuentoMaximo.Visible = False
        LblDescuentoMaximo0.Text = ""
        LblNumPagos.Visible = False
        LblNumPagos0.Text = ""
        LblSimboloDesc.Visible = False
        Me.DdlCat_Ne_Num_Pagos.Items.Clear()
        Me.DdlCat_Ne_Num_Pagos.DataBind()
        LblSaldoNegociado.Visible = False
        TxtSaldoNegociado.Visible = False
        TxtSaldoNegociado.Text = ""
        RblTipo.SelectedValue = "Seleccione"
        RblTipo.Enabled = True
        BtnGuardar.Visible = False
        LblEnviarDdv.Visible = False
        BtnVisualizar.Visible = False
        BtnCancelarVis.Visible = False
        PnlPagoUnico.Visible = False
        PnlPago90.Visible = False
        PnlCalendario.Visible = False
        PnlParametros.Enabled = True
        LblEtiquetaNego.Text = ""
    End Sub
    ''' <summary>
    ''' Runs on every type change and starts from a cleared form, so values from the previous type
    ''' never carry over. It copies the session credit's details into the detail labels, then lays
    ''' out panels, buttons and payment counts for the chosen type.
    ''' </summary>
    Protected Sub DdlTiposNegociaciones_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlTiposNegociaciones.SelectedIndexChanged
        Limpiar()
        LimpiarEspecial()
        Dim Creditoa As Credito
        Creditoa = Session("Credito")
        If Me.DdlTiposNegociaciones.SelectedValue = "Seleccione" Then
            PnlDetalle.Visible = False
            PnlConfiguracion.Visible = False
        Else
            PR_CD_NOMBRE.Text = Creditoa.PR_CD_NOMBRE
            PR_MC_EXPEDIENTE.Text = Creditoa.PR_MC_EXPEDIENTE
            VI_FECHA.Text = Creditoa.VI_FECHA
            PR_CD_CALLEYNUM.Text = Creditoa.PR_CD_CALLEYNUM
            PR_CD_COLONIA.Text = Creditoa.PR_CD_COLONIA
            PR_CD_CIUDAD.Text = Creditoa.PR_CD_CIUDAD
            PR_CD_CP.Text = Creditoa.PR_CD_CP
            PR_CA_TIPOTARJETA.Text = Creditoa.PR_CA_TIPOTARJETA
            PR_CF_COMPRASDISP.Text = Creditoa.PR_CF_COMPRASDISP
            PR_CF_SALDOACTUAL.Text = Creditoa.PR_CF_SALDOACTUAL
            vi_intereses.Text = Creditoa.vi_intereses
            vi_comisiones.Text = Creditoa.vi_comisiones
            PR_CA_ONUSOFFUS_REAL.Text = Creditoa.PR_CA_ONUSOFFUS_REAL
            CAT_BP_PORTAFOLIO.Text = Creditoa.CAT_BP_PORTAFOLIO
            CAT_BP_PRODUCTO.Text = Creditoa.CAT_BP_PRODUCTO
            PnlDetalle.Visible = True
            PnlConfiguracion.Visible = True

            ' ValidaDatos(1) runs for every real selection, partial payment included, before the
            ' type-specific layout.
            ValidaDatos(1)
            ' Partial payment needs no parameters, dates or calendar, so it goes straight to
            ' saving.
            If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then

                BtnVisualizar.Visible = False
                BtnCancelarVis.Visible = False
                PnlParametros.Visible = False
                BtnGuardar.Visible = True
                LblEnviarDdv.Visible = True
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
                Dim VL_Descuento As Double
                VL_Descuento = 0
                PnlDetalle.Visible = True
                PnlConfiguracion.Visible = True
                ' The selected value is the maximum discount percentage: two characters from the
                ' rate fields, or "0", "000" or "00" for the no-reduction items.
                LblDescuentoMaximo0.Text = DdlTiposNegociaciones.SelectedValue
                Dim VL_Tipo As Integer
                Dim VL_Saldo_con_descuento As Double

                ' Items containing "Quita" are the no-capital-reduction ones. Forcing VL_Tipo to 0
                ' keeps their discount at zero whatever their value holds.
                If DdlTiposNegociaciones.SelectedItem.ToString Like "*Quita*" Then
                    VL_Tipo = 0
                Else
                    VL_Tipo = Me.DdlTiposNegociaciones.SelectedValue
                End If


                ' The minimum balance is the available amount minus the percentage. With 10,000.00
                ' and a value of "25": 10000 - 10000*25/100 = 7,500.00. For "Quita" items the
                ' result is the full amount. No_money strips the money format that Llenar applied
                ' before Val reads the number.
                VL_Saldo_con_descuento = Val(No_money(Me.TxtPR_CF_COMPRASDISP.Text)) - (Val(No_money(Me.TxtPR_CF_COMPRASDISP.Text)) * (Val(VL_Tipo) / 100))
                Me.LblMinSaldoNego.Text = to_money(VL_Saldo_con_descuento)

                If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then
                    Me.LblNumPagos0.Text = "1 Pago + Pago Inicial(No Obligatorio)"
                    PnlPagoUnico.Visible = True
                    LblPagoInicialU.Visible = True
                    TxtPagoInicialU.Visible = True
                    LblFechaPagoInicialU.Visible = True
                    TxtFechaPagoInicialU.Visible = True
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    LimpiarPorTipo(1)
                    ' The deadline is today plus 29 days. Substring(0, 10) keeps the first ten
                    ' characters of the current culture's date string, which assumes a date part
                    ' of that length, such as "dd/MM/yyyy".
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10)

                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
                    Me.LblNumPagos0.Text = "3 Pagos + Pago Inicial"


                    PnlPago90.Visible = True
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    LimpiarPorTipo(2)
                    ' The 90-day types allow 107 days instead of 29.
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & DateAdd(DateInterval.Day, 107, Now).ToString.Substring(0, 10)
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
                    Me.LblNumPagos0.Text = "3 Pagos + Pago Inicial"
                    PnlPago90.Visible = True
                    Me.LblSaldoNegociado.Text = "Saldo"
                    LblSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Visible = True
                    ' Without reduction, the balance is prefilled with the full amount as a plain
                    ' Double string, not in money format. RblTipo is locked to "Saldo" so the user
                    ' cannot switch to a discount.
                    TxtSaldoNegociado.Text = VL_Saldo_con_descuento
                    RblTipo.SelectedValue = "Saldo"
                    RblTipo.Enabled = False
                    LimpiarPorTipo(2)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & DateAdd(DateInterval.Day, 107, Now).ToString.Substring(0, 10)
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                    Me.LblNumPagos0.Text = "11 Pagos + Pago Inicial"
                    ' The 12-month plan offers 1 to 11 payments; the 36- and 60-month plans below
                    ' likewise pass the term minus one.
                    LlenarPagos(11)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Visualizar Calendario"
                    LimpiarPorTipo(3)
                    PnlCalendario.Visible = True
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 36 Meses" Then
                    Me.LblNumPagos0.Text = "35 Pagos + Pago Inicial"
                    LlenarPagos(35)
                    LimpiarPorTipo(3)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Visualizar Calendario"
                    PnlCalendario.Visible = True
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 60 Meses" Then
                    Me.LblNumPagos0.Text = "59 Pagos + Pago Inicial"
                    LimpiarPorTipo(3)
                    LlenarPagos(59)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Visualizar Calendario"
                    PnlCalendario.Visible = True
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico Sin Quita De Capital" Then
                    Me.LblPagoInicialU.Visible = False
                    Me.TxtPagoInicialU.Visible = False
                    Me.LblFechaPagoInicialU.Visible = False
                    Me.TxtFechaPagoInicialU.Visible = False
                    Me.LblNumPagos0.Text = "1 Pago + Pago Inicial(No Obligatorio)"
                    Me.LimpiarPorTipo(1) ''Ya que de este apartado no hay campos de Interes
                    ' The count list holds only "Seleccione" and 1.
                    Me.LlenarPagos(1)
                    Me.LblSaldoNegociado.Text = "Saldo"
                    LblSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Visible = True
                    Me.TxtSaldoNegociado.Text = VL_Saldo_con_descuento
                    RblTipo.SelectedValue = "Saldo"
                    RblTipo.Enabled = False
                    Me.PnlPagoUnico.Visible = True
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    Me.LblFechaMax.Text = "Fecha Maxima De Negociación " & DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10)
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
                    Me.LblNumPagos0.Text = "23 Pagos + Pago Inicial"
                    Me.LblSaldoNegociado.Text = "Saldo"
                    LblSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Text = VL_Saldo_con_descuento
                    RblTipo.SelectedValue = "Saldo"
                    RblTipo.Enabled = False
                    LimpiarPorTipo(3)
                    ' For this plan LlenarPagos starts at 3, so the list offers 3 to 23.
                    LlenarPagos(23)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Visualizar Calendario"
                    PnlCalendario.Visible = True

                End If

            End If
            ' LlenarHist runs for every choice except "Seleccione", partial payment included.
            LlenarHist()

        End If
    End Sub
    ''' <summary>
    ''' Switching between discount and balance empties the amount input and the current type's
    ''' fields, so figures typed under the other mode are not kept. Choosing "Seleccione" leaves the
    ''' input hidden.
    ''' </summary>
    Protected Sub RblTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RblTipo.SelectedIndexChanged
        LblSaldoNegociado.Visible = False
        TxtSaldoNegociado.Visible = False
        TxtSaldoNegociado.Text = ""
        LblSaldoReal.Text = ""
        If RblTipo.SelectedValue = "Seleccione" Then
        Else
            Dim Creditoa As Credito
            Creditoa = Session("Credito")
            Me.LblSaldoNegociado.Visible = True
            TxtSaldoNegociado.Visible = True

            If RblTipo.SelectedValue = "Descuento" Then
                Me.LblSaldoNegociado.Text = "Descuento"
            Else
                Me.LblSaldoNegociado.Text = "Saldo"
            End If
            If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then
                Me.LimpiarPorTipo(1)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then

                Me.LimpiarPorTipo(2)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
                Me.LimpiarPorTipo(2)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                Me.LimpiarPorTipo(3)
                ' This needs "Seleccione" in DdlCat_Ne_Num_Pagos, which LlenarPagos always adds
                ' first. Setting a SelectedValue that is not in the list throws
                ' ArgumentOutOfRangeException.
                Me.DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 36 Meses" Then
                Me.LimpiarPorTipo(3)
                Me.DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 60 Meses" Then
                Me.LimpiarPorTipo(3)
                Me.DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico Sin Quita De Capital" Then
                Me.LimpiarPorTipo(1) ''Ya que de este apartado no hay campos de Interes
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
                Me.LimpiarPorTipo(3)
                Me.DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            End If

        End If
    End Sub
    ''' <summary>
    ''' Appends to whatever list already exists, so callers clear it first, as Limpiar does.
    ''' "Seleccione" goes first, then counts from 1 (or from 3 for the no-reduction plan) up to
    ''' V_Cuantos. A V_Cuantos below the start yields only the prompt.
    ''' </summary>
    Sub LlenarPagos(ByVal V_Cuantos As Integer)
        If DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
            Me.DdlCat_Ne_Num_Pagos.Items.Add("Seleccione")
            For i As Integer = 3 To V_Cuantos
                Me.DdlCat_Ne_Num_Pagos.Items.Add(i)
            Next
            Me.DdlCat_Ne_Num_Pagos.DataBind()
        Else
            Me.DdlCat_Ne_Num_Pagos.Items.Add("Seleccione")
            For i As Integer = 1 To V_Cuantos
                Me.DdlCat_Ne_Num_Pagos.Items.Add(i)
            Next
            Me.DdlCat_Ne_Num_Pagos.DataBind()
        End If

    End Sub
    ''' <summary>
    ''' Flag 1 clears the single-payment fields, 2 the initial and three 90-day payments, and 3 the
    ''' monthly-plan fields and calendar grid. The minimum label is cleared for any value; other
    ''' values clear nothing else.
    ''' </summary>
    Public Sub LimpiarPorTipo(ByVal V_Bandera As Integer)

        Me.LblMinSaldoNego0.Text = ""
        If V_Bandera = 1 Then
            Me.LblEtiquetaNego.Text = ""
            Me.TxtFechaPagoInicialU.Text = ""
            Me.TxtPagoInicialU.Text = ""
            Me.TxtPagoInicialU.Text = ""
            Me.TxtMontoPagosU.Text = ""
            Me.TxtFechaPagoU.Text = ""

        ElseIf V_Bandera = 2 Then
            Me.LblEtiquetaNego.Text = ""
            Me.TxtInicial90.Text = ""
            Me.TxtFechaInicial90.Text = ""
            Me.TxtPago190.Text = ""
            Me.TxtFecha190.Text = ""
            Me.TxtPago290.Text = ""
            Me.TxtFecha290.Text = ""
            Me.TxtPago390.Text = ""
            Me.TxtFecha390.Text = ""

        ElseIf V_Bandera = 3 Then
            Me.LblEtiquetaNego.Text = ""
            Me.TxtInicialPay.Text = ""
            Me.TxtFechaInicialPay.Text = ""
            Me.TxtMontoMenPay.Text = ""
            Me.TxtFechaMenPay.Text = ""
            ' Binding Nothing empties the calendar grid, so a calendar built for earlier inputs is
            ' not left on screen.
            Me.GvCalendario.DataSource = Nothing
            Me.GvCalendario.DataBind()

        End If
    End Sub
#End Region
    ''' <summary>
    ''' Forwards to EnviarCorreo with the page name fixed as "Negociaciones.aspx".
    ''' </summary>
    Private Sub SendMail(ByRef evento As String, ByVal ex As Exception, ByVal Cuenta As String, ByVal Captura As String, ByVal usr As String)
        EnviarCorreo("Negociaciones.aspx", evento, ex, Cuenta, Captura, usr)
    End Sub
    Public Sub LlenarTelefonos(ByVal V_Valor As String)
        Dim VL_Dts_Telefones As DataSet
        ' Only V_Valor is passed; the other filters are empty strings or zero.
        VL_Dts_Telefones = Class_MasterPage.Telefonos(V_Valor, "", "", "", "", 0, "", "")
        Dim VL_Dv_Telefonos As DataView

        VL_Dv_Telefonos = VL_Dts_Telefones.Tables("Telefonos").DefaultView
        ' The grid is bound only when the "Telefonos" table has rows, so Liketelefonos always
        ' works on a grid with a header and data rows. An empty result leaves the grid's previous
        ' contents.
        If VL_Dv_Telefonos.Count > 0 Then
            GvCalTelefonos.DataSource = VL_Dts_Telefones
            GvCalTelefonos.DataBind()
            Liketelefonos()
        End If
    End Sub

    ''' <summary>
    ''' Hides columns 1 to 6, 8 and 9, leaving 0, 7 and 10 onward, and retitles the first header. It
    ''' then sets each row's icons and tooltips from the hidden cells, whose text is still readable
    ''' on the server.
    ''' </summary>
    Sub Liketelefonos()
        GvCalTelefonos.HeaderRow.Cells(1).Visible = False 'TELEFONO
        GvCalTelefonos.HeaderRow.Cells(2).Visible = False 'LIKES
        GvCalTelefonos.HeaderRow.Cells(3).Visible = False 'FECHALIKES
        GvCalTelefonos.HeaderRow.Cells(4).Visible = False 'DISLIKES
        GvCalTelefonos.HeaderRow.Cells(5).Visible = False 'FECHADISLIKES
        GvCalTelefonos.HeaderRow.Cells(6).Visible = False 'TAG
        GvCalTelefonos.HeaderRow.Cells(8).Visible = False 'CUALLAMADA
        GvCalTelefonos.HeaderRow.Cells(9).Visible = False 'IMAGEN SELECIONADA
        GvCalTelefonos.HeaderRow.Cells(0).Text = "Calificacion Telefónica"
        For Each row As GridViewRow In GvCalTelefonos.Rows
            row.Cells(1).Visible = False
            row.Cells(2).Visible = False
            row.Cells(3).Visible = False
            row.Cells(4).Visible = False
            row.Cells(5).Visible = False
            row.Cells(6).Visible = False
            row.Cells(8).Visible = False
            row.Cells(9).Visible = False
            If row.Cells(10).Text.Substring(0, 1) = "2" Then
            End If
            Dim ImgValido As ImageButton
            ImgValido = row.FindControl("ImgValido")

            Dim ImgNoValido As ImageButton
            ImgNoValido = row.FindControl("ImgNoValido")

            ' Rows whose cell 10 starts with "2" lose both validation buttons. Cell 10 must not be
            ' empty, or Substring throws.
            If row.Cells(10).Text.Substring(0, 1) = "2" Then
                ImgValido.Visible = False
                ImgNoValido.Visible = False
            End If

            Dim ImgLike As Image
            ImgLike = row.FindControl("ImgLike")

            Dim ImgNoLike As Image
            ImgNoLike = row.FindControl("ImgNoLike")
            ' Each tooltip pairs a count with its date, both taken from the hidden cells.
            ImgValido.ToolTip = row.Cells(2).Text & ",Último Contacto " & row.Cells(3).Text
            ImgNoValido.ToolTip = row.Cells(4).Text & ",Último Calificación " & row.Cells(5).Text
            ' When cell 4 is numerically greater than cell 2, the dislike image replaces the like
            ' image: 5 against 3 shows dislike. Equal values leave both images unchanged.
            If Val(row.Cells(4).Text) > Val(row.Cells(2).Text) Then
                ImgLike.Visible = False
                ImgNoLike.Visible = True
            End If
        Next
    End Sub

End Class
