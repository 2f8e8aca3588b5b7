' Manages the negotiation screen for the credit held in session. It cancels an active negotiation
' after checking a supervisor's credentials, previews a new negotiation of the type chosen in a
' dropdown, and builds that negotiation's payment calendar. BtnVisualizar_Click maps the chosen
' type to a Calcular code. For plan types it also calls LlenarCalendario, which fills GvCalendario
' and returns "OK" or "0". On success the preview shows the save controls, locks the parameter
' inputs and shows a label from EtiquetarNegociacion or from fixed codes. Session "Credito" and
' "USUARIO" must hold objects before these handlers run, and errors reach the user through LblMsj
' and the MpuMensajes popup.
Imports System.Data
Imports System.Data.OracleClient

Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Net.Mail
Imports System

Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Cancels the current negotiation. When the fifth character of CAT_LO_PGESTION equals 1, the
    ''' handler needs only a user name and a comment of at least 10 characters. Otherwise it also
    ''' needs a password, and LlenarElementosNego mode 5 must report a Permiso other than 0. Both
    ''' paths then call CancelarPP and reset the screen through limpiarAlCancelarNego.
    ''' </summary>
    Protected Sub BtnAceptarPromesa_Click(sender As Object, e As EventArgs) Handles BtnAceptarPromesa.Click
        Dim Credito As Credito = CType(Session("Credito"), Credito)
        Dim USUARIO As USUARIO = CType(Session("USUARIO"), USUARIO)


        ' Substring(4, 1) takes the fifth character, and it throws when CAT_LO_PGESTION has fewer
        ' than five characters; VB converts the one-character string for the comparison with 1.
        If USUARIO.CAT_LO_PGESTION.ToString.Substring(4, 1) = 1 Then
            ' The length check counts every character, spaces included, so ten blanks pass.
            If TxtHist_Pr_Motivo.Text.Length < 10 Then
                LblMsj.Text = "Capture Un Comentario Valido"
                MpuMensajes.Show()
                Exit Sub
            End If

            If TxtHist_Pr_Supervisor.Text = "" Then
                LblMsj.Text = "Capture Un Usuario"
                MpuMensajes.Show()
                Exit Sub
            End If
            ' The first argument joins the comment and the credit number from LblPR_MC_CREDITO
            ' with a comma. The supervisor text goes second and the literal 9 third.
            Class_MasterPage.CancelarPP(TxtHist_Pr_Motivo.Text & "," & LblPR_MC_CREDITO.Text, TxtHist_Pr_Supervisor.Text, 9)
            ' The screen resets only after CancelarPP returns, so an exception there leaves the
            ' typed fields in place.
            limpiarAlCancelarNego()
            LblMsj.Text = "Negociacion Cancelada"
            MpuMensajes.Show()
        Else
            ' In this branch the checks run in this order: user, then password, then comment. Only
            ' the first failing one is reported.
            If TxtHist_Pr_Supervisor.Text = "" Then
                LblMsj.Text = "Capture Un Usuario"
                MpuMensajes.Show()
                Exit Sub
            End If
            If TxtContrasena.Text = "" Then
                LblMsj.Text = "Capture Una Contraseña"
                MpuMensajes.Show()
                Exit Sub
            End If

            If TxtHist_Pr_Motivo.Text.Length < 10 Then
                LblMsj.Text = "Capture Un Comentario Valido"
                MpuMensajes.Show()
                Exit Sub
            End If

            ' Mode 5 receives the typed user and password, and the code reads row 0 of table
            ' ELEMENTOS. An empty result therefore raises an error rather than showing the refusal
            ' message.
            Dim ds As DataSet = Class_Negociaciones.LlenarElementosNego(TxtHist_Pr_Supervisor.Text, TxtContrasena.Text, "", 5)
            ' Permiso 0 means refusal; any other value lets the cancellation go ahead.
            If ds.Tables("ELEMENTOS").Rows(0).Item("Permiso") = 0 Then
                LblMsj.Text = "Usuario O Contraseña Incorrectos O Usuario Sin Facultades"
                MpuMensajes.Show()
                Exit Sub
            End If
            Class_MasterPage.CancelarPP(TxtHist_Pr_Motivo.Text & "," & LblPR_MC_CREDITO.Text, TxtHist_Pr_Supervisor.Text, 9)
            limpiarAlCancelarNego()
            LblMsj.Text = "Negociacion Cancelada"
            MpuMensajes.Show()
        End If

    End Sub
    ''' <summary>
    ''' Returns the control to the state for starting a new negotiation. It shows the negotiation
    ''' panel, hides the active one, and runs Llenar, celarVis, Limpiar and LimpiarEspecial in that
    ''' order. It then resets the selectors and clears the comment, supervisor and password fields.
    ''' </summary>
    Sub limpiarAlCancelarNego()
        PnlNeGociacion.Visible = True
        PnlNegoVigente.Visible = False
        Llenar()
        celarVis()
        Limpiar()
        LimpiarEspecial()
        RblTipo.Enabled = True
        PnlDetalle.Visible = False
        PnlConfiguracion.Visible = False
        ' Assigning SelectedValue needs an item with value "Seleccione" in each list, otherwise
        ' ASP.NET throws.
        DdlEnviarDdv.SelectedValue = "Seleccione"
        RblHist_Ge_Inoutbound.SelectedValue = "Seleccione"
        TxtHist_Ge_Comentario.Text = ""
        TxtHist_Pr_Motivo.Text = ""
        TxtHist_Pr_Supervisor.Text = ""
        TxtContrasena.Text = ""
    End Sub

    ''' <summary>
    ''' Reloads phones for whichever credit number LblPR_MC_CREDITO currently shows.
    ''' </summary>
    Sub LlenarHist()

        LlenarTelefonos(LblPR_MC_CREDITO.Text)

    End Sub

    ''' <summary>
    ''' Every branch follows one pattern: Calcular with a type code must return exactly "OK", and
    ''' any other string is shown to the user. The codes are 1 for "Pago Unico", 2 without quita, 3
    ''' for 90 days, 5 for 90 days without quita, 6 for 12 months on 8ZGY/8ZGR, and 4 for the other
    ''' plan types. Plan types also need LlenarCalendario to return "OK". An unmatched type does
    ''' nothing, and any exception is caught and its message shown.
    ''' </summary>
    Protected Sub BtnVisualizar_Click(sender As Object, e As EventArgs) Handles BtnVisualizar.Click

        Try
            Dim credito As Credito = CType(Session("Credito"), Credito)
            Dim mensaje As String
            Dim Resultado As String
            ' Branches match the item's display text, not its value, so renaming a dropdown item
            ' makes its branch unreachable.
            If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then

                mensaje = Calcular(1)
                If mensaje = "OK" Then
                    '----------------CAMPOS PARAMETROS------------------'

                    BtnGuardar.Visible = True
                    LblEnviarDdv.Visible = True
                    BtnCancelarVis.Visible = True
                    ' Disabling PnlParametros locks the inputs the preview was computed from;
                    ' BtnCancelarVis is the visible way back.
                    PnlParametros.Enabled = False

                    '-----------------ETIQUETAR NEGO-----------------'
                    Resultado = EtiquetarNegociacion()

                    ' Only the "Pago Unico" branch tests for "No existe etiqueta". It then reports
                    ' product and subproduct and hides BtnCancelarVis, while BtnGuardar and
                    ' LblEnviarDdv stay visible from the lines above.
                    If Resultado = "No existe etiqueta" Then

                        LblMsj.Text = Resultado &
                            " (Prod: " & credito.PR_MC_PRODUCTO & " subProd: " & credito.PR_MC_SUBPROD & ")"
                        MpuMensajes.Show()
                        BtnCancelarVis.Visible = False
                    Else
                        LblEtiquetaNego.Text = Resultado
                        ' The authorizing supervisor's user and password fields appear only after
                        ' a label is set.
                        LblHist_Pr_SupervisorAuto.Visible = True
                        TxtHist_Pr_SupervisorAuto.Visible = True
                        TxtContrasenaAuto.Visible = True
                        LblContrasenaAuto.Visible = True
                    End If


                Else
                    LblMsj.Text = mensaje
                    MpuMensajes.Show()
                    BtnCancelarVis.Visible = False

                End If

            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico Sin Quita De Capital" Then
                ' Same sequence as "Pago Unico" but with code 2, and whatever EtiquetarNegociacion
                ' returns goes straight to the label, including "No existe etiqueta".
                mensaje = Calcular(2)
                If mensaje = "OK" Then
                    '----------------CAMPOS PARAMETROS------------------'

                    BtnGuardar.Visible = True
                    LblEnviarDdv.Visible = True
                    BtnCancelarVis.Visible = True
                    PnlParametros.Enabled = False

                    '-----------------ETIQUETAR NEGO-----------------'
                    LblEtiquetaNego.Text = EtiquetarNegociacion()
                    LblHist_Pr_SupervisorAuto.Visible = True
                    TxtHist_Pr_SupervisorAuto.Visible = True
                    TxtContrasenaAuto.Visible = True
                    LblContrasenaAuto.Visible = True
                Else
                    LblMsj.Text = mensaje
                    MpuMensajes.Show()
                    BtnCancelarVis.Visible = False

                End If
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
                ' Code 3, with the same visibility changes as the branches above.
                mensaje = Calcular(3)
                If mensaje = "OK" Then
                    '----------------CAMPOS PARAMETROS------------------'

                    BtnGuardar.Visible = True
                    LblEnviarDdv.Visible = True
                    BtnCancelarVis.Visible = True
                    PnlParametros.Enabled = False

                    '-----------------ETIQUETAR NEGO-----------------'
                    LblEtiquetaNego.Text = EtiquetarNegociacion()
                    LblHist_Pr_SupervisorAuto.Visible = True
                    TxtHist_Pr_SupervisorAuto.Visible = True
                    TxtContrasenaAuto.Visible = True
                    LblContrasenaAuto.Visible = True
                Else
                    LblMsj.Text = mensaje
                    MpuMensajes.Show()
                    BtnCancelarVis.Visible = False

                End If
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
                ' Code 5, not 4; code 4 is shared by the plan types further down.
                mensaje = Calcular(5)
                If mensaje = "OK" Then
                    '----------------CAMPOS PARAMETROS------------------'

                    BtnGuardar.Visible = True
                    LblEnviarDdv.Visible = True
                    BtnCancelarVis.Visible = True
                    PnlParametros.Enabled = False

                    '-----------------ETIQUETAR NEGO-----------------'
                    LblEtiquetaNego.Text = EtiquetarNegociacion()
                    LblHist_Pr_SupervisorAuto.Visible = True
                    TxtHist_Pr_SupervisorAuto.Visible = True
                    TxtContrasenaAuto.Visible = True
                    LblContrasenaAuto.Visible = True
                Else
                    LblMsj.Text = mensaje
                    MpuMensajes.Show()
                    BtnCancelarVis.Visible = False

                End If

            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" And (credito.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or credito.PR_CA_ONUSOFFUS_REAL = "8ZGR") Then

                ' This branch must stay ahead of the generic "Pago A 12 Meses" branch. ElseIf
                ' order sends only PR_CA_ONUSOFFUS_REAL 8ZGY or 8ZGR here with code 6 and the 0-
                ' and 12-suffixed controls, and every other account falls through to code 4.
                mensaje = Calcular(6)
                If mensaje = "OK" Then
                    ' The calendar is built only after Calcular succeeds, and its "OK" is needed
                    ' before anything becomes savable.
                    If LlenarCalendario() = "OK" Then
                        '----------------CAMPOS PARAMETROS------------------'

                        BtnGuardar.Visible = True
                        LblEnviarDdv.Visible = True
                        BtnCancelarVis.Visible = True
                        PnlParametros.Enabled = False

                        '-----------------ETIQUETAR NEGO-----------------'
                        If credito.PR_CA_ONUSOFFUS_REAL = "8ZGR" Then
                            If credito.PR_MC_SUBPROD = "ADELA" Then
                                LblEtiquetaNego0.Text = "PAS1260"
                                LblEtiquetaNego.Text = "PAS1260"
                            Else
                                LblEtiquetaNego0.Text = "PPS1260"
                                LblEtiquetaNego.Text = "PPS1260"
                            End If

                        Else

                            If credito.PR_MC_SUBPROD = "ADELA" Then
                                LblEtiquetaNego0.Text = "PAS1270"
                                LblEtiquetaNego.Text = "PAS1270"
                            Else
                                LblEtiquetaNego0.Text = "PPS1270"
                                LblEtiquetaNego.Text = "PPS1270"
                            End If

                        End If

                        LblHist_Pr_SupervisorAuto.Visible = True
                        TxtHist_Pr_SupervisorAuto.Visible = True
                        TxtContrasenaAuto.Visible = True
                        LblContrasenaAuto.Visible = True
                        ' Pnl12Meses is locked too because it holds the date and amount inputs
                        ' LlenarCalendario reads for these accounts.
                        Pnl12Meses.Enabled = False

                    Else
                        LblMsj.Text = mensaje
                        MpuMensajes.Show()
                        BtnCancelarVis.Visible = False
                    End If

                Else
                    LblMsj.Text = mensaje
                    MpuMensajes.Show()
                    BtnCancelarVis.Visible = False

                End If

            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then

                ' 12, 36 and 60 months all use code 4, so the number of payments comes from
                ' DdlCat_Ne_Num_Pagos rather than from the type.
                mensaje = Calcular(4)
                If mensaje = "OK" Then
                    If LlenarCalendario() = "OK" Then
                        '----------------CAMPOS PARAMETROS------------------'

                        BtnGuardar.Visible = True
                        LblEnviarDdv.Visible = True
                        BtnCancelarVis.Visible = True
                        PnlParametros.Enabled = False

                        '-----------------ETIQUETAR NEGO-----------------'
                        LblEtiquetaNego.Text = EtiquetarNegociacion()
                        LblHist_Pr_SupervisorAuto.Visible = True
                        TxtHist_Pr_SupervisorAuto.Visible = True
                        TxtContrasenaAuto.Visible = True
                        LblContrasenaAuto.Visible = True

                    Else
                        ' LlenarCalendario sets "0" only when its general path computes a final
                        ' payment under 500, which this fixed message reports.
                        LblMsj.Text = "Ningun Monto De Pago Puede Ser Menor A $500"
                        MpuMensajes.Show()
                        BtnCancelarVis.Visible = False
                    End If

                Else
                    LblMsj.Text = mensaje
                    MpuMensajes.Show()
                    BtnCancelarVis.Visible = False

                End If

            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 36 Meses" Then

                ' Same code and steps as the 12-month branch; only the dropdown text differs.
                mensaje = Calcular(4)
                If mensaje = "OK" Then
                    If LlenarCalendario() = "OK" Then
                        '----------------CAMPOS PARAMETROS------------------'

                        BtnGuardar.Visible = True
                        LblEnviarDdv.Visible = True
                        BtnCancelarVis.Visible = True
                        PnlParametros.Enabled = False

                        '-----------------ETIQUETAR NEGO-----------------'
                        LblEtiquetaNego.Text = EtiquetarNegociacion()
                        LblHist_Pr_SupervisorAuto.Visible = True
                        TxtHist_Pr_SupervisorAuto.Visible = True
                        TxtContrasenaAuto.Visible = True
                        LblContrasenaAuto.Visible = True
                    Else
                        LblMsj.Text = "Ningun Monto De Pago Puede Ser Menor A $500"
                        MpuMensajes.Show()
                        BtnCancelarVis.Visible = False
                    End If

                Else
                    LblMsj.Text = mensaje
                    MpuMensajes.Show()
                    BtnCancelarVis.Visible = False

                End If

            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 60 Meses" Then

                ' Same code and steps again, for the 60-month text.
                mensaje = Calcular(4)
                If mensaje = "OK" Then
                    If LlenarCalendario() = "OK" Then
                        '----------------CAMPOS PARAMETROS------------------'

                        BtnGuardar.Visible = True
                        LblEnviarDdv.Visible = True
                        BtnCancelarVis.Visible = True
                        PnlParametros.Enabled = False

                        '-----------------ETIQUETAR NEGO-----------------'
                        LblEtiquetaNego.Text = EtiquetarNegociacion()
                        LblHist_Pr_SupervisorAuto.Visible = True
                        TxtHist_Pr_SupervisorAuto.Visible = True
                        TxtContrasenaAuto.Visible = True
                        LblContrasenaAuto.Visible = True
                    Else
                        LblMsj.Text = "Ningun Monto De Pago Puede Ser Menor A $500"
                        MpuMensajes.Show()
                        BtnCancelarVis.Visible = False
                    End If

                Else
                    LblMsj.Text = mensaje
                    MpuMensajes.Show()
                    BtnCancelarVis.Visible = False

                End If

            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then

                ' Same code-4 sequence, reached by the "Plan De Pagos Sin Quita De Capital" text.
                mensaje = Calcular(4)
                If mensaje = "OK" Then
                    If LlenarCalendario() = "OK" Then
                        '----------------CAMPOS PARAMETROS------------------'

                        BtnGuardar.Visible = True
                        LblEnviarDdv.Visible = True
                        BtnCancelarVis.Visible = True
                        PnlParametros.Enabled = False

                        '-----------------ETIQUETAR NEGO-----------------'
                        LblEtiquetaNego.Text = EtiquetarNegociacion()
                        LblHist_Pr_SupervisorAuto.Visible = True
                        TxtHist_Pr_SupervisorAuto.Visible = True
                        TxtContrasenaAuto.Visible = True
                        LblContrasenaAuto.Visible = True
                    Else
                        LblMsj.Text = "Ningun Monto De Pago Puede Ser Menor A $500"
                        MpuMensajes.Show()
                        BtnCancelarVis.Visible = False
                    End If

                Else
                    LblMsj.Text = mensaje
                    MpuMensajes.Show()
                    BtnCancelarVis.Visible = False

                End If
            End If

        Catch ex As Exception

            ' Covers conversion failures from empty or non-numeric amounts and dates, as well as
            ' errors raised in Calcular or the data calls.
            LblMsj.Text = ex.Message.ToString()
            MpuMensajes.Show()
        End Try

    End Sub
    ''' <summary>
    ''' Builds a Fecha/Monto table of payments, binds it to GvCalendario and writes the scheduled
    ''' total to LblSaldoReal. It returns "OK" unless the balancing last payment of the general path
    ''' is under 500, which makes it return "0". Dates after the first two come from
    ''' LlenarElementosNego mode 1, given the first date, the second date and a payment index.
    ''' </summary>
    Function LlenarCalendario() As String
        Dim credito As Credito = CType(Session("Credito"), Credito)
        Dim dr As DataRow
        Dim dt As DataTable
        Dim saldo As Decimal
        Dim mensual As Decimal
        Dim ultimo As Decimal
        Dim ds As DataSet
        ' SaldoNS is a String, so the 0 is stored as "0", and later arithmetic converts it back
        ' using the current culture.
        Dim SaldoNS As String = 0
        ' Same condition as in BtnVisualizar_Click, so the suffixed controls are read for the same
        ' accounts. With "Descuento" the discounted balance label is used; otherwise the
        ' amount the agent typed is used.
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" And (credito.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or credito.PR_CA_ONUSOFFUS_REAL = "8ZGR") Then
            If RblTipo0.SelectedValue = "Descuento" Then
                SaldoNS = LblMinSaldoNego1.Text
            Else
                SaldoNS = TxtSaldoNegociado0.Text
            End If
        Else
            If RblTipo.SelectedValue = "Descuento" Then
                SaldoNS = LblMinSaldoNego0.Text
            Else
                SaldoNS = TxtSaldoNegociado.Text
            End If
        End If
        ' ultimonp accumulates every amount added, so LblSaldoReal shows the total actually
        ' scheduled, which can differ from the balance by rounding.
        Dim ultimonp As Double = 0

        dt = New DataTable
        dt.Columns.Add("Fecha")
        dt.Columns.Add("Monto")
        Dim mismo As Decimal
        Dim MaxPago As String = "OK"
        ' All three amounts start at the whole balance and are replaced only in the 12-payment
        ' split below.
        saldo = CDec(SaldoNS)
        mensual = CDec(SaldoNS)
        ultimo = CDec(SaldoNS)

        If credito.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or credito.PR_CA_ONUSOFFUS_REAL = "8ZGR" Then

            ' With 12 payments these accounts split the balance into three tiers by fixed
            ' fractions, chosen by whether PR_CF_COMPRASDISP exceeds 50000. Each tier is rounded
            ' to cents, divided by its count of 3, 5 or 4, and rounded to whole units. For
            ' example, 10000 above 50000 gives 2793.30/3=931, 4189.94/5=838 and 3016.76/4=754,
            ' which add up to 9999.
            If DdlCat_Ne_Num_Pagos0.SelectedValue = 12 Then
                If credito.PR_CF_COMPRASDISP > 50000 Then
                    saldo = Math.Round(Math.Round(SaldoNS * 0.27932960893854697, 2) / 3, 0)
                    mensual = Math.Round(Math.Round(SaldoNS * 0.41899441340782095, 2) / 5, 0)
                    ultimo = Math.Round(Math.Round(SaldoNS * 0.301675977653631, 2) / 4, 0)
                Else
                    saldo = Math.Round(Math.Round(SaldoNS * 0.273084765511215, 2) / 3, 0)
                    mensual = Math.Round(Math.Round(SaldoNS * 0.418729973783863, 2) / 5, 0)
                    ultimo = Math.Round(Math.Round(SaldoNS * 0.308185260704923, 2) / 4, 0)
                End If
                'PRIMER PAGO (
                dr = dt.NewRow
                dr.Item(0) = TxtFechaPagoInicial12.Text
                dr.Item(1) = saldo
                ultimonp = ultimonp + saldo
                dt.Rows.Add(dr)

                'SEGUNDO PAGO (
                dr = dt.NewRow
                dr.Item(0) = TxtFechaPago12.Text
                dr.Item(1) = saldo
                ultimonp = ultimonp + saldo
                dt.Rows.Add(dr)

                dr = dt.NewRow
                ' The first two rows already hold the first tier. Here i=3 adds its third payment,
                ' i=4..8 add the five middle ones and i=9..12 the last four. The index passed is i
                ' - 1, so the third row requests index 2, the same index the other paths use for
                ' their third row.
                For i As Integer = 3 To DdlCat_Ne_Num_Pagos0.SelectedValue
                    ds = Class_Negociaciones.LlenarElementosNego(TxtFechaPagoInicial12.Text, TxtFechaPago12.Text, i - 1, 1)
                    dr.Item(0) = ds.Tables("ELEMENTOS").Rows(0).Item("Fecha")
                    If i = 3 Then
                        dr.Item(1) = saldo
                        ultimonp = ultimonp + saldo
                    ElseIf i = 4 Or i = 5 Or i = 6 Or i = 7 Or i = 8 Then
                        dr.Item(1) = mensual
                        ultimonp = ultimonp + mensual
                    Else
                        dr.Item(1) = ultimo
                        ultimonp = ultimonp + ultimo
                    End If

                    dt.Rows.Add(dr)
                    ' A new row is made after each Add because a DataRow can belong to a table
                    ' only once.
                    dr = dt.NewRow
                Next
            Else

                'PRIMER PAGO (
                dr = dt.NewRow
                dr.Item(0) = TxtFechaPagoInicial12.Text
                dr.Item(1) = TxtPagoInicial12.Text
                ultimonp = ultimonp + CType(TxtPagoInicial12.Text, Double)
                dt.Rows.Add(dr)

                'SEGUNDO PAGO (
                dr = dt.NewRow
                dr.Item(0) = TxtFechaPago12.Text
                dr.Item(1) = TxtMontoPagos12.Text
                ultimonp = ultimonp + CType(TxtMontoPagos12.Text, Double)
                dt.Rows.Add(dr)

                dr = dt.NewRow
                ' For other payment counts N, rows come from TxtPagoInicial12 and then
                ' TxtMontoPagos12. The loop i=2..N-1 adds N-2 rows, for N in all, and its last row
                ' takes the balance minus the running sum. For example, 10000 with 2000 initial,
                ' 1500 monthly and N=6 gives 2000, four payments of 1500, then 2000. This path
                ' never sets MaxPago to "0".
                For i As Integer = 2 To DdlCat_Ne_Num_Pagos0.SelectedValue - 1
                    If i <> DdlCat_Ne_Num_Pagos0.SelectedValue - 1 Then
                        ds = Class_Negociaciones.LlenarElementosNego(TxtFechaPagoInicial12.Text, TxtFechaPago12.Text, i, 1)
                        dr.Item(0) = ds.Tables("ELEMENTOS").Rows(0).Item("Fecha")
                        dr.Item(1) = TxtMontoPagos12.Text
                        ultimonp = ultimonp + CType(TxtMontoPagos12.Text, Double)
                        dt.Rows.Add(dr)
                        dr = dt.NewRow
                    Else
                        ds = Class_Negociaciones.LlenarElementosNego(TxtFechaPagoInicial12.Text, TxtFechaPago12.Text, i, 1)
                        dr.Item(0) = ds.Tables("ELEMENTOS").Rows(0).Item("Fecha")
                        ' SaldoNS minus the running Double total converts the String implicitly;
                        ' the result is stored as a Decimal.
                        mismo = SaldoNS - ultimonp
                        dr.Item(1) = mismo
                        ultimonp = ultimonp + mismo
                        dt.Rows.Add(dr)
                        dr = dt.NewRow

                    End If

                Next
            End If

        Else

            'PRIMER PAGO (
            dr = dt.NewRow
            dr.Item(0) = TxtFechaInicialPay.Text
            dr.Item(1) = TxtInicialPay.Text
            ultimonp = ultimonp + CType(TxtInicialPay.Text, Double)
            dt.Rows.Add(dr)

            'SEGUNDO PAGO (
            dr = dt.NewRow
            dr.Item(0) = TxtFechaMenPay.Text
            dr.Item(1) = TxtMontoMenPay.Text
            ultimonp = ultimonp + CType(TxtMontoMenPay.Text, Double)
            dt.Rows.Add(dr)

            dr = dt.NewRow
            ' The general path uses the unsuffixed controls. Rows 1 and 2 plus i=2..N make N+1
            ' rows, and index i is passed for each date.
            For i As Integer = 2 To DdlCat_Ne_Num_Pagos.SelectedValue
                If i <> DdlCat_Ne_Num_Pagos.SelectedValue Then
                    ds = Class_Negociaciones.LlenarElementosNego(TxtFechaInicialPay.Text, TxtFechaMenPay.Text, i, 1)
                    dr.Item(0) = ds.Tables("ELEMENTOS").Rows(0).Item("Fecha")
                    dr.Item(1) = TxtMontoMenPay.Text
                    ultimonp = ultimonp + CType(TxtMontoMenPay.Text, Double)
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                Else
                    ds = Class_Negociaciones.LlenarElementosNego(TxtFechaInicialPay.Text, TxtFechaMenPay.Text, i, 1)
                    dr.Item(0) = ds.Tables("ELEMENTOS").Rows(0).Item("Fecha")
                    ' The last payment absorbs whatever is left so the rows add up to the balance.
                    ' For example, a balance of 10000 with an initial 2000, a monthly 1500 and N =
                    ' 6 gives 2000, then five payments of 1500, then 500. The amounts are read in
                    ' full, as in the rows above, so "1,500" counts as 1500.
                    mismo = CDbl(Funciones.No_money(SaldoNS)) - ((CDbl(TxtMontoMenPay.Text) * (Val(DdlCat_Ne_Num_Pagos.SelectedValue) - 1)) + CDbl(TxtInicialPay.Text))
                    dr.Item(1) = mismo
                    ultimonp = ultimonp + mismo
                    ' Any final payment below 500, including a negative one when earlier payments
                    ' exceed the balance, makes the function return "0".
                    If Val(mismo) < 500 Then
                        MaxPago = "0"
                    End If
                    dt.Rows.Add(dr)
                    dr = dt.NewRow

                End If

            Next

        End If

        ' The total is rounded to two decimals for display. The table is bound whether the result
        ' is "OK" or "0", so the grid shows the rejected plan too.
        LblSaldoReal.Text = Math.Round(ultimonp, 2)
        GvCalendario.DataSource = dt
        GvCalendario.DataBind()
        Return MaxPago
    End Function
    ''' <summary>
    ''' Asks Class_Negociaciones.Etiquetar for a label from the selected type's value and text plus
    ''' the credit's product and subproduct, and returns it unchanged. Callers compare the result
    ''' with "No existe etiqueta" to detect a missing label.
    ''' </summary>
    Function EtiquetarNegociacion() As String
        Dim credito As Credito = CType(Session("Credito"), Credito)
        Dim Resultado As String

        Dim IdTipoNegociacion As Integer = 0
        Dim TipoNegociacion As String = ""

        'Obtengo Tipo Y Valor De La Negociacion Seleccionada
        TipoNegociacion = DdlTiposNegociaciones.SelectedItem.ToString
        ' SelectedValue is a String assigned to an Integer, so a non-numeric value throws.
        IdTipoNegociacion = DdlTiposNegociaciones.SelectedValue

        Resultado = Class_Negociaciones.Etiquetar(IdTipoNegociacion, TipoNegociacion, credito.PR_MC_PRODUCTO, credito.PR_MC_SUBPROD)


        Return Resultado
    End Function
End Class
