' Drives a negotiation screen for the account held in Session("Credito"). Choosing a negotiation
' type resets the form and copies the account's data into labels. It then shows the panels and
' buttons that type uses and works out a minimum negotiable balance from the type's value. The
' discount-or-balance radio list and the payment-count lists are reset through LimpiarPorTipo,
' whose numeric flag groups the types' input fields. A phone-rating grid is filled through
' Class_MasterPage.Telefonos, and its like and dislike icons follow the counts of valid and
' invalid ratings. Saving needs a phone number and, for any type other than "Pago Parcial", a
' supervisor user and password that Class_CapturaVisitas.VariosQ accepts.
Imports System.Data.OracleClient
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

#Region "Evento Menu de negociaciones"
    ''' <summary>
    ''' Runs on every type change. Clearing comes first so values captured for the previous type
    ''' never remain, and every visibility setting below depends on the selected item's text, not
    ''' its value.
    ''' </summary>
    Protected Sub DdlTiposNegociaciones_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DdlTiposNegociaciones.SelectedIndexChanged

        Limpiar()
        LimpiarEspecial()
        ' Re-enabled here because the "Sin Quita De Capital" types below lock RblTipo to "Saldo",
        ' and that lock must not carry over to the next type chosen.
        RblTipo.Enabled = True
        Dim objCredito As Credito
        objCredito = CType(Session("Credito"), Credito)
        ' "Seleccione" is the placeholder value. Choosing it hides the detail and configuration
        ' panels instead of filling them.
        If DdlTiposNegociaciones.SelectedValue <> "Seleccione" Then
            PR_CD_NOMBRE.Text = objCredito.PR_CD_NOMBRE
            PR_MC_EXPEDIENTE.Text = objCredito.PR_MC_EXPEDIENTE
            VI_FECHA.Text = objCredito.VI_FECHA
            PR_CD_CALLEYNUM.Text = objCredito.PR_CD_CALLEYNUM
            PR_CD_COLONIA.Text = objCredito.PR_CD_COLONIA
            PR_CD_CIUDAD.Text = objCredito.PR_CD_CIUDAD
            PR_CD_CP.Text = objCredito.PR_CD_CP
            PR_CA_TIPOTARJETA.Text = objCredito.PR_CA_TIPOTARJETA
            PR_CF_COMPRASDISP.Text = objCredito.PR_CF_COMPRASDISP
            PR_CF_SALDOACTUAL.Text = objCredito.PR_CF_SALDOACTUAL
            vi_intereses.Text = objCredito.vi_intereses
            vi_comisiones.Text = objCredito.vi_comisiones
            PR_CA_ONUSOFFUS_REAL.Text = objCredito.PR_CA_ONUSOFFUS_REAL
            CAT_BP_PORTAFOLIO.Text = objCredito.CAT_BP_PORTAFOLIO
            CAT_BP_PRODUCTO.Text = objCredito.CAT_BP_PRODUCTO

            PnlDetalle.Visible = True
            PnlConfiguracion.Visible = True
            ValidaDatos(1)
            ' "Pago Parcial" needs no parameters, dates or calendar. It is saved straight through
            ' BtnGuardar, so the Validar/Visualizar buttons are hidden for it.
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
                ' The remaining types go through BtnVisualizar first, and BtnGuardar is hidden for
                ' them here.
                PnlParametros.Visible = True
                PnlFechas.Visible = True
                PnlGEstion.Visible = True
                LblCalendario.Visible = True
                BtnGuardar.Visible = False
                BtnVisualizar.Visible = True

                LblDescuentoMaximo.Visible = True
                LblNumPagos.Visible = True
                LblSimboloDesc.Visible = True
                Dim DescuentoMaximo As Integer = 0

                PnlDetalle.Visible = True

                PnlConfiguracion.Visible = True

                ' For the 12-month type on accounts whose PR_CA_ONUSOFFUS_REAL is 8ZGY or 8ZGR,
                ' the drop-down value is shown unchanged as the maximum discount. Every other case
                ' subtracts two, so a value of "40" shows 38.
                If (objCredito.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or objCredito.PR_CA_ONUSOFFUS_REAL = "8ZGR") And DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                    LblDescuentoMaximo0.Text = DdlTiposNegociaciones.SelectedValue
                Else
                    LblDescuentoMaximo0.Text = Val(DdlTiposNegociaciones.SelectedValue) - 2
                End If




                ' Like with wildcards matches any type whose text contains "Quita", including the
                ' "Sin Quita De Capital" ones. Their discount is zero, so the minimum balance
                ' below equals the full available amount.
                If DdlTiposNegociaciones.SelectedItem.ToString Like "*Quita*" Then
                    DescuentoMaximo = 0
                Else
                    If (objCredito.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or objCredito.PR_CA_ONUSOFFUS_REAL = "8ZGR") And DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                        DescuentoMaximo = CInt(DdlTiposNegociaciones.SelectedValue)
                    Else
                        ' CDbl's result is stored in the Integer DescuentoMaximo, so VB rounds it
                        ' on assignment. A value of "40" gives 38.
                        DescuentoMaximo = CDbl(DdlTiposNegociaciones.SelectedValue) - 2
                    End If

                End If

                Dim saldo As Double
                ' The minimum balance is the available amount less DescuentoMaximo percent of it.
                ' For example, 10,000 with a discount of 38 gives 10000 − 3800 = 6200. Val only
                ' reads the leading numeric part of the text after No_money.
                saldo = Val(TxtPR_CF_COMPRASDISP.Text.No_money) - (Val(TxtPR_CF_COMPRASDISP.Text.No_money) * (Val(DescuentoMaximo) / 100))

                LblMinSaldoNego.Text = to_money(saldo)
                LblMinSaldoNego2.Text = to_money(saldo)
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
                    ' The single-payment limit is today plus 29 days. Substring(0, 10) takes the
                    ' first ten characters of the culture-formatted date and time, so it depends
                    ' on a date part exactly ten characters long, such as dd/MM/yyyy.
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & (DateAdd(DateInterval.Day, 29, Now())).ToString.Substring(0, 10)
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
                    LblNumPagos0.Text = "3 Pagos + Pago Inicial"
                    PnlPago90.Visible = True
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    LimpiarPorTipo(2)
                    ' The 90-day plans allow today plus 107 days.
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & (DateAdd(DateInterval.Day, 107, Now())).ToString.Substring(0, 10)
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
                    LblNumPagos0.Text = "3 Pagos + Pago Inicial"
                    PnlPago90.Visible = True
                    ' For this type the negotiated amount is fixed to the computed saldo, and
                    ' RblTipo is locked to "Saldo" so no discount mode can be chosen.
                    LblSaldoNegociado.Text = "Saldo"
                    LblSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Text = saldo
                    RblTipo.SelectedValue = "Saldo"
                    RblTipo.Enabled = False
                    LimpiarPorTipo(2)

                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & (DateAdd(DateInterval.Day, 107, Now())).ToString.Substring(0, 10)
                ElseIf (objCredito.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or objCredito.PR_CA_ONUSOFFUS_REAL = "8ZGR") And DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                    PnlParametros.Visible = False
                    TxtMontoPagos12.Visible = False
                    TxtMontoPagos12.Text = ""
                    TxtPagoInicial12.Visible = False
                    TxtPagoInicial12.Text = ""
                    LblMontoPagos12.Visible = False
                    LblPagoInicial12.Visible = False
                    ' Items.Add appends entries, leaving the list as "Seleccione" followed by 1 to
                    ' 12.
                    DdlCat_Ne_Num_Pagos0.Items.Add("Seleccione")
                    For i As Integer = 1 To 12 Step 1
                        DdlCat_Ne_Num_Pagos0.Items.Add(i)
                    Next
                    DdlCat_Ne_Num_Pagos0.DataBind()
                    LblNumPagos0.Text = "12 Pagos"
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Visualizar Calendario"
                    LimpiarPorTipo(4)
                    PnlCalendario.Visible = False
                    Pnl12Meses.Visible = True
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                    ' The count offered is one less than the number of months because the initial
                    ' payment fills the first month: 11 payments plus the initial one make 12.
                    ' LlenarPagos(11) offers 1 to 11.
                    LblNumPagos0.Text = "11 Pagos + Pago Inicial"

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

                    LblPagoInicialU.Visible = False
                    TxtPagoInicialU.Visible = False
                    LblFechaPagoInicialU.Visible = False
                    TxtFechaPagoInicialU.Visible = False
                    ImgFechaPagoInicialU.Visible = False
                    LblNumPagos0.Text = "1 Pago + Pago Inicial(No Obligatorio)"
                    LimpiarPorTipo(1)
                    LlenarPagos(1)
                    LblSaldoNegociado.Text = "Saldo"
                    LblSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Text = saldo
                    RblTipo.SelectedValue = "Saldo"
                    RblTipo.Enabled = False
                    PnlPagoUnico.Visible = True
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Validar"
                    LblFechaMax.Text = "Fecha Maxima De Negociación " & (DateAdd(DateInterval.Day, 29, Now())).ToString.Substring(0, 10)
                ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
                    ' LlenarPagos starts at 3 for this type, so with 23 the choices run from 3 to
                    ' 23.
                    LblNumPagos0.Text = "23 Pagos + Pago Inicial"
                    LblSaldoNegociado.Text = "Saldo"
                    LblSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Visible = True
                    TxtSaldoNegociado.Text = saldo
                    RblTipo.SelectedValue = "Saldo"
                    RblTipo.Enabled = False
                    LimpiarPorTipo(3)
                    LlenarPagos(23)
                    BtnVisualizar.Visible = True
                    BtnVisualizar.Text = "Visualizar Calendario"
                    PnlCalendario.Visible = True
                End If


            End If

            ' Runs for every real type, "Pago Parcial" included, but not for the placeholder.
            LlenarHist()
        Else
            PnlDetalle.Visible = False
            PnlConfiguracion.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Switching between discount and balance first hides and clears the negotiated amount and
    ''' LblSaldoReal. It then shows the amount again with a matching caption, so a figure entered
    ''' under one mode is never read under the other.
    ''' </summary>
    Protected Sub RblTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RblTipo.SelectedIndexChanged
        LblSaldoNegociado.Visible = False
        TxtSaldoNegociado.Visible = False
        TxtSaldoNegociado.Text = ""
        LblSaldoReal.Text = ""
        If RblTipo.SelectedValue <> "Seleccione" Then
            Dim objCredito As Credito
            objCredito = CType(Session("Credito"), Credito)
            LblSaldoNegociado.Visible = True
            TxtSaldoNegociado.Visible = True
            If RblTipo.SelectedValue = "Descuento" Then
                LblSaldoNegociado.Text = "Descuento"
            Else
                LblSaldoNegociado.Text = "Saldo"
            End If


            ' Uses the same type-to-flag grouping as the type change. The calendar-based types
            ' also put DdlCat_Ne_Num_Pagos back on "Seleccione", so the payment count has to be
            ' chosen again after changing mode.
            If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then
                LimpiarPorTipo(1)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
                LimpiarPorTipo(2)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
                LimpiarPorTipo(2)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
                LimpiarPorTipo(3)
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
    ''' Adds "Seleccione" and then a range of payment counts ending at V_Cuantos. The range starts
    ''' at 3 for "Plan De Pagos Sin Quita De Capital" and at 1 otherwise. For example, 35 gives 1 to
    ''' 35, and LlenarPagos(1) gives just "Seleccione" and 1. If V_Cuantos is below the start, only
    ''' the placeholder is added.
    ''' </summary>
    Sub LlenarPagos(ByVal V_Cuantos As Integer)
        If DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
            DdlCat_Ne_Num_Pagos.Items.Add("Seleccione")
            For i As Integer = 3 To V_Cuantos Step 1
                DdlCat_Ne_Num_Pagos.Items.Add(i)
            Next
            DdlCat_Ne_Num_Pagos.DataBind()
        Else

            DdlCat_Ne_Num_Pagos.Items.Add("Seleccione")
            For i As Integer = 1 To V_Cuantos Step 1
                DdlCat_Ne_Num_Pagos.Items.Add(i)
            Next
            DdlCat_Ne_Num_Pagos.DataBind()
        End If

    End Sub
    ''' <summary>
    ''' Clears the inputs of one group of types: 1 single payment, 2 the 90-day plans, 3 the
    ''' calendar plans, 4 the 12-month panel, and 6 the 12-month amounts and second labels.
    ''' LblMinSaldoNego0 is cleared for any flag, and a flag outside these values clears only that
    ''' label. LblEtiquetaNego is emptied by flags 1, 2, 3, 4 and 6, which BtnGuardar_Click then
    ''' rejects until it is filled again.
    ''' </summary>
    Sub LimpiarPorTipo(ByVal V_Bandera As Integer)
        LblMinSaldoNego0.Text = ""
        If V_Bandera = 1 Then
            'Pago unico
            LblEtiquetaNego.Text = ""
            TxtFechaPagoInicialU.Text = ""
            TxtPagoInicialU.Text = ""
            TxtPagoInicialU.Text = ""
            TxtMontoPagosU.Text = ""
            TxtFechaPagoU.Text = ""
        ElseIf V_Bandera = 2 Then
            'Pago 90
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
            ' Binding Nothing empties the grid, so a schedule built for an earlier type or payment
            ' count is not left on screen.
            GvCalendario.DataSource = Nothing
            GvCalendario.DataBind()
        ElseIf V_Bandera = 4 Then
            'Pago 12 meses
            LblEtiquetaNego.Text = ""
            TxtFechaPagoInicial12.Text = ""
            TxtFechaPago12.Text = ""
        ElseIf V_Bandera = 6 Then ' limpiar campos que no estan por esos tipos de negociaciones
            LblEtiquetaNego.Text = ""
            LblEtiquetaNego0.Text = ""
            TxtSaldoNegociado0.Text = ""
            TxtPagoInicial12.Text = ""
            TxtFechaPagoInicial12.Text = ""
            TxtMontoPagos12.Text = ""
            TxtFechaPago12.Text = ""
        End If

    End Sub

#End Region

#Region "SendMail"
    ''' <summary>
    ''' Passes "Negociaciones.aspx" as the page name so that EnviarCorreo's report identifies where
    ''' the event came from.
    ''' </summary>
    Private Sub SendMail(ByRef evento As String, ByVal ex As Exception, ByVal Cuenta As String, ByVal Captura As String, ByVal usr As String)
        EnviarCorreo("Negociaciones.aspx", evento, ex, Cuenta, Captura, usr)
    End Sub
#End Region

#Region "Telefonos"
    ''' <summary>
    ''' Mode 0 with empty filters asks for the account's phone list. ImgValido_Click calls the same
    ''' method with mode 1 to record a rating. The grid is rebound only when the "Telefonos" table
    ''' has rows; otherwise the earlier binding stays in place.
    ''' </summary>
    Public Sub LlenarTelefonos(ByVal V_Valor As String)
        Dim dstelefonos As DataSet = Class_MasterPage.Telefonos(V_Valor, "", "", "", "", 0, "", "")
        Dim dv As DataView
        dv = dstelefonos.Tables("Telefonos").DefaultView
        If dv.Count > 0 Then

            GvCalTelefonos.DataSource = dstelefonos
            GvCalTelefonos.DataBind()
            Liketelefonos()
        End If
    End Sub
    Sub Liketelefonos()
        ' Liketelefonos reads HeaderRow and fixed cell positions, so it runs only right after a
        ' bind with rows. Columns 1–6, 8 and 9 are hidden rather than removed because their text
        ' is still read for tooltips, counts and the rating call.
        GvCalTelefonos.HeaderRow.Cells(1).Visible = False
        GvCalTelefonos.HeaderRow.Cells(2).Visible = False
        GvCalTelefonos.HeaderRow.Cells(3).Visible = False
        GvCalTelefonos.HeaderRow.Cells(4).Visible = False
        GvCalTelefonos.HeaderRow.Cells(5).Visible = False
        GvCalTelefonos.HeaderRow.Cells(6).Visible = False
        GvCalTelefonos.HeaderRow.Cells(8).Visible = False
        GvCalTelefonos.HeaderRow.Cells(9).Visible = False
        GvCalTelefonos.HeaderRow.Cells(0).Text = "Calificacion Telefónica"
        Dim gvrow As GridViewRow
        For Each gvrow In GvCalTelefonos.Rows
            gvrow.Cells(1).Visible = False
            gvrow.Cells(2).Visible = False
            gvrow.Cells(3).Visible = False
            gvrow.Cells(4).Visible = False
            gvrow.Cells(5).Visible = False
            gvrow.Cells(6).Visible = False
            gvrow.Cells(8).Visible = False
            gvrow.Cells(9).Visible = False

            If gvrow.Cells(10).Text.Substring(0, 1) = "2" Then
            End If
            Dim ImgValido As ImageButton = gvrow.FindControl("ImgValido")
            Dim ImgNoValido As ImageButton = gvrow.FindControl("ImgNoValido")

            ' Rows whose column-10 text starts with "2" lose both rating buttons. The same text is
            ' read again in ImgValido_Click.
            If gvrow.Cells(10).Text.Substring(0, 1) = "2" Then
                ImgValido.Visible = False
                ImgNoValido.Visible = False
            End If

            Dim ImgLike As Image = gvrow.FindControl("ImgLike")
            Dim ImgNoLike As Image = gvrow.FindControl("ImgNoLike")
            ' Each tooltip holds a count, a comma and a date: the valid count in cell 2 with the
            ' date in cell 3, and the invalid count in cell 4 with the date in cell 5.
            ' ImgValido_Click splits on the comma to read the count back, so this format must be
            ' kept.
            ImgValido.ToolTip = gvrow.Cells(2).Text & ",Último Contacto " & gvrow.Cells(3).Text
            ImgNoValido.ToolTip = gvrow.Cells(4).Text & ",Último Calificación " & gvrow.Cells(5).Text

            ' The dislike icon replaces the like icon only when invalid ratings outnumber valid
            ' ones: 3 against 2 switches, and a tie keeps the markup's default.
            If Val(gvrow.Cells(4).Text) > Val(gvrow.Cells(2).Text) Then
                ImgLike.Visible = False
                ImgNoLike.Visible = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Both rating buttons share this handler, and the clicked button's ID decides the rating.
    ''' Nothing happens without a Session("Usuario").
    ''' </summary>
    Protected Sub ImgValido_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        If Session("Usuario") Is Nothing Then
        Else
            Dim gvrow As GridViewRow
            ' The button sits inside a template container, so the row is found through its
            ' parent's NamingContainer.
            gvrow = TryCast(CType(sender, Control).Parent.NamingContainer, GridViewRow)
            ' Skips the first character (the one tested against "2" when the grid is built) and
            ' parses the next ten as a date. A rating is refused when that date is today.
            If CDate(gvrow.Cells(10).Text.Substring(1, 10)) = Date.Today Then
                LblMsj.Text = "No Puede Trabajar Hoy Esta Cuenta Con Este Teléfono"
                MpuMensajes.Show()
            Else

                Dim ImgLike As Image
                Dim ImgNoLike As Image
                Dim img As ImageButton = CType(sender, ImageButton)
                Dim validez As String
                If img.ID = "ImgValido" Then
                    validez = "Valido"
                    ' Only a valid rating copies the row's phone from cell 1 into
                    ' TxtHist_Ge_Telefono, which saving requires.
                    TxtHist_Ge_Telefono.Text = gvrow.Cells(1).Text
                Else
                    validez = "NoValido"
                End If
                LblTipoCampo.Text = gvrow.Cells(7).Text
                ' Records the rating with mode 1, using the account in LblPR_MC_CREDITO, cells 8
                ' and 7 and the phone in cell 1. The same cells are then shown in LblCampo and
                ' LblTipoCampo.
                Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, gvrow.Cells(8).Text, gvrow.Cells(7).Text, validez, gvrow.Cells(1).Text, 1, "", "")

                Dim ImgValido As ImageButton = gvrow.FindControl("ImgValido")
                Dim ImgNoValido As ImageButton = gvrow.FindControl("ImgNoValido")
                ImgLike = gvrow.FindControl("ImgLike")
                ImgNoLike = gvrow.FindControl("ImgNoLike")

                If validez = "Valido" Then
                    ' Updates the counts in the tooltips instead of rebinding the grid. For
                    ' example, "4,Último Contacto …" becomes "5,Último Contacto" plus today's
                    ' short date.
                    ImgValido.ToolTip = (Val(ImgValido.ToolTip.ToString.Split(",")(0)) + 1) & ",Último Contacto " & Now.ToShortDateString
                    ' The tooltip already holds the raised count, so adding 1 again turns the test
                    ' into invalid ≤ valid. With 5 invalid and 5 valid, the like icon shows.
                    If Val(ImgNoValido.ToolTip.ToString.Split(",")(0)) < Val(ImgValido.ToolTip.ToString.Split(",")(0)) + 1 Then
                        ImgLike.Visible = True
                        ImgNoLike.Visible = False
                    End If

                Else
                    ImgNoValido.ToolTip = (Val(ImgNoValido.ToolTip.ToString.Split(",")(0)) + 1) & ",Último Calificación " & Now.ToShortDateString
                    ' Compares after raising the invalid count. With 3 invalid and 3 valid, the
                    ' count becomes 4 against 3 and the dislike icon shows.
                    If Val(ImgNoValido.ToolTip.ToString.Split(",")(0)) > Val(ImgValido.ToolTip.ToString.Split(",")(0)) Then
                        ImgLike.Visible = False
                        ImgNoLike.Visible = True
                    End If


                End If

                LblCampo.Text = gvrow.Cells(8).Text

            End If

        End If

    End Sub
    ''' <summary>
    ''' Falls back to Session("Setphone") only when no phone was chosen from the grid. A missing
    ''' session value is absorbed by the empty Catch and leaves "". The literals "null" and
    ''' "undefined" are stripped, and the result is used only if exactly ten characters remain, so
    ''' "5512345678" is accepted and "null" is dropped.
    ''' </summary>
    Sub obtenSetphone()
        If TxtHist_Ge_Telefono.Text = "" Then
            Dim Setphone As String = ""
            Try
                Setphone = (System.Web.HttpContext.Current.Session("Setphone").ToString())
            Catch
            End Try
            Setphone = Setphone.Replace("null", "").Replace("undefined", "")
            If Setphone.Length = 10 Then
                TxtHist_Ge_Telefono.Text = Setphone
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks run in this order: the phone, then for types other than "Pago Parcial" the password,
    ''' the user and the negotiation label, and finally VariosQ with mode 11. "INCORRECTO" means
    ''' wrong credentials, "1" allows saving, and any other result is reported as lacking
    ''' permission. Both accepted paths save through GuardarPagoParcial.
    ''' </summary>
    Protected Sub BtnGuardar_Click(sender As Object, e As EventArgs) Handles BtnGuardar.Click

        obtenSetphone()
        If TxtHist_Ge_Telefono.Text = "" Then
            LblMsj.Text = "El telefono es obligatorio"
            MpuMensajes.Show()
        Else
            If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then
                GuardarPagoParcial()
            Else
                If TxtContrasenaAuto.Text = "" Then
                    LblMsj.Text = "Capture Una Contraseña"
                    MpuMensajes.Show()
                ElseIf TxtHist_Pr_SupervisorAuto.Text = "" Then
                    LblMsj.Text = "Capture Un Usuario"
                    MpuMensajes.Show()
                ElseIf LblEtiquetaNego.Text.Trim = "" Or LblEtiquetaNego.Text = "No existe etiqueta" Then
                    LblMsj.Text = "Etiqueta De Negociacion No Valida"
                    MpuMensajes.Show()
                Else
                    Dim objUsuario As USUARIO
                    objUsuario = CType(Session("USUARIO"), USUARIO)

                    Dim resultado As String
                    resultado = Class_CapturaVisitas.VariosQ(TxtContrasenaAuto.Text, TxtHist_Pr_SupervisorAuto.Text, 11)
                    If resultado = "INCORRECTO" Then
                        LblMsj.Text = "Usuario O Contraseña Incorrectos"
                        MpuMensajes.Show()
                    ElseIf resultado = "1" Then
                        GuardarPagoParcial()
                    Else
                        LblMsj.Text = "El Usuario No Tiene Permiso Para Realizar Esta Acción"
                        MpuMensajes.Show()
                    End If
                End If

            End If
        End If

    End Sub
#End Region

End Class
