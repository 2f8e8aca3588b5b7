' Lets a user cancel a credit's current payment promise or preview a new special negotiation for
' the credit held in Session("Credito"). BtnVisualizar_Click maps the chosen negotiation type to a
' Calcular mode. For instalment plans it also requires LlenarCalendario to return "OK". On success
' it locks the parameters, shows the save button and supervisor authorisation fields, and labels
' the deal through EtiquetarNegociacion. BtnAceptarPromesa_Click validates the input, sometimes
' checks a supervisor password, and cancels through Class_MasterPage.CancelarPP. It then redirects
' to MasterPage.aspx with a message left in session.
Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Shown alongside the save button whenever a preview passes all checks.
    ''' </summary>
    Protected WithEvents LblEnviarTelnevel As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' Picks one of two validation paths by the fifth character of the user's CAT_LO_PGESTION. Only
    ''' the path where that character is not 1 verifies the supervisor's password before cancelling.
    ''' </summary>
    Protected Sub BtnAceptarPromesa_Click(sender As Object, e As System.EventArgs) Handles BtnAceptarPromesa.Click
        Dim Credito = CType(Session("Credito"), Credito)
        Dim UsuarioSesion = CType(Session("USUARIO"), USUARIO)

        ' Substring(4, 1) takes the fifth character, so "00001" yields "1" and takes this branch.
        ' VB converts the string for the comparison with 1. A code shorter than five characters
        ' throws ArgumentOutOfRangeException.
        If UsuarioSesion.CAT_LO_PGESTION.ToString.Substring(4, 1) = 1 Then
            ' The reason must be at least 10 characters. Here it is checked before the supervisor
            ' name, while the other branch checks name and password first, so the first message
            ' shown differs between paths.
            If TxtHist_Pr_Motivo.Text.Length < 10 Then
                LblMsj.Text = "Capture Un Comentario Valido"
                MpuMensajes.Show()
            ElseIf TxtHist_Pr_Supervisor.Text = "" Then
                LblMsj.Text = "Capture Un Usuario"
                MpuMensajes.Show()
            Else
                ' Reason and credit number are passed as one comma-joined string, followed by the
                ' supervisor name and the fixed value 9.
                Class_MasterPage.CancelarPP(TxtHist_Pr_Motivo.Text & "," & LblPR_MC_CREDITO.Text, TxtHist_Pr_Supervisor.Text, 9)

                PnlNeGociacion.Visible = True
                PnlNegoVigente.Visible = False

                ' The message is carried in session because Response.Redirect with one argument
                ' ends this request. MasterPage.aspx reads it on the next one.
                Session("Mensajes") = "Negociacion Cancelada"
                Response.Redirect("MasterPage.aspx")
            End If
        Else

            If TxtHist_Pr_Supervisor.Text = "" Then
                LblMsj.Text = "Capture Un Usuario"
                MpuMensajes.Show()
            ElseIf TxtContrasena.Text = "" Then
                LblMsj.Text = "Capture Una Contraseña"
                MpuMensajes.Show()
            ElseIf TxtHist_Pr_Motivo.Text.Length < 10 Then
                LblMsj.Text = "Capture Un Comentario Valido"
                MpuMensajes.Show()
            Else

                ' Mode 5 sends the supervisor name and password. The reply's ELEMENTOS table must
                ' have at least one row, or the Rows(0) read below throws.
                Dim Usuarios = Class_Negociaciones.LlenarElementosNego(TxtHist_Pr_Supervisor.Text, TxtContrasena.Text, "", 5)

                'Valida Que Exista El Usuario
                If Usuarios.Tables("ELEMENTOS").Rows(0).Item("Permiso") = 0 Then
                    ' A Permiso of 0 stops the cancellation, whether the name is unknown, the
                    ' password is wrong or the user lacks rights.
                    LblMsj.Text = "Usuario O Contraseña Incorrectos O Usuario Sin Facultades"
                    MpuMensajes.Show()
                Else

                    Class_MasterPage.CancelarPP(TxtHist_Pr_Motivo.Text & "," & LblPR_MC_CREDITO.Text, TxtHist_Pr_Supervisor.Text, 9)

                    PnlNeGociacion.Visible = True
                    PnlNegoVigente.Visible = False

                    Session("Mensajes") = "Negociacion Cancelada"
                    Response.Redirect("MasterPage.aspx")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the phone list for the credit number currently shown in LblPR_MC_CREDITO.
    ''' </summary>
    Public Sub LlenarHist()
        LlenarTelefonos(LblPR_MC_CREDITO.Text)
    End Sub

    ''' <summary>
    ''' Matches the dropdown's display text exactly. Pago Unico maps to mode 1, its
    ''' no-capital-discount variant to 2, Pago A 90 Dias to 3 and its variant to 5. The 12, 36 and
    ''' 60 month plans and the plan without capital discount all map to 4 and also build a calendar.
    ''' Text matching none of these leaves the page unchanged.
    ''' </summary>
    Protected Sub BtnVisualizar_Click(sender As Object, e As EventArgs) Handles BtnVisualizar.Click
        Dim Deuda As Double = 0
        Dim Msg As String

        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then

            Msg = Calcular(1)

            If Msg = "OK" Then
                BtnGuardar.Visible = True
                LblEnviarTelnevel.Visible = True
                BtnCancelarVis.Visible = True
                ' Disabling the parameter panel freezes the amounts that Calcular and the calendar
                ' just used, so the saved values match the preview.
                PnlParametros.Enabled = False
                ' Called only after Calcular succeeds, because the label reads TxtSaldoNegociado
                ' or LblDescuentoMaximo0.
                LblEtiquetaNego.Text = EtiquetarNegociacion()
                LblHist_Pr_SupervisorAuto.Visible = True
                TxtHist_Pr_SupervisorAuto.Visible = True
                TxtContrasenaAuto.Visible = True
                LblContrasenaAuto.Visible = True
            Else
                LblMsj.Text = Msg
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If

        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico Sin Quita De Capital" Then
            Msg = Calcular(2)

            If Msg = "OK" Then
                BtnGuardar.Visible = True
                LblEnviarTelnevel.Visible = True
                BtnCancelarVis.Visible = True
                PnlParametros.Enabled = False
                LblEtiquetaNego.Text = EtiquetarNegociacion()
                LblHist_Pr_SupervisorAuto.Visible = True
                TxtHist_Pr_SupervisorAuto.Visible = True
                TxtContrasenaAuto.Visible = True
                LblContrasenaAuto.Visible = True
            Else
                LblMsj.Text = Msg
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
            Msg = Calcular(3)

            If Msg = "OK" Then
                BtnGuardar.Visible = True
                LblEnviarTelnevel.Visible = True
                BtnCancelarVis.Visible = True
                PnlParametros.Enabled = False
                LblEtiquetaNego.Text = EtiquetarNegociacion()
                LblHist_Pr_SupervisorAuto.Visible = True
                TxtHist_Pr_SupervisorAuto.Visible = True
                TxtContrasenaAuto.Visible = True
                LblContrasenaAuto.Visible = True
            Else
                LblMsj.Text = Msg
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
            ' This variant uses mode 5, not 4, which is kept for the instalment plans below.
            Msg = Calcular(5)

            If Msg = "OK" Then
                BtnGuardar.Visible = True
                LblEnviarTelnevel.Visible = True
                BtnCancelarVis.Visible = True
                PnlParametros.Enabled = False
                LblEtiquetaNego.Text = EtiquetarNegociacion()
                LblHist_Pr_SupervisorAuto.Visible = True
                TxtHist_Pr_SupervisorAuto.Visible = True
                TxtContrasenaAuto.Visible = True
                LblContrasenaAuto.Visible = True
            Else
                LblMsj.Text = Msg
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
            ' All instalment plans share mode 4. The number of payments comes from
            ' DdlCat_Ne_Num_Pagos inside LlenarCalendario, not from the type's text.
            Msg = Calcular(4)

            If Msg = "OK" Then

                ' The calendar is built only after Calcular passes. Any result other than "OK"
                ' means the final instalment came out below 500.
                If LlenarCalendario() = "OK" Then
                    BtnGuardar.Visible = True
                    LblEnviarTelnevel.Visible = True
                    BtnCancelarVis.Visible = True
                    PnlParametros.Enabled = False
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
                LblMsj.Text = Msg
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If

        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 36 Meses" Then

            Msg = Calcular(4)

            If Msg = "OK" Then

                If LlenarCalendario() = "OK" Then
                    BtnGuardar.Visible = True
                    LblEnviarTelnevel.Visible = True
                    BtnCancelarVis.Visible = True
                    PnlParametros.Enabled = False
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
                LblMsj.Text = Msg
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If

        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 60 Meses" Then

            Msg = Calcular(4)

            If Msg = "OK" Then

                If LlenarCalendario() = "OK" Then
                    BtnGuardar.Visible = True
                    LblEnviarTelnevel.Visible = True
                    BtnCancelarVis.Visible = True
                    PnlParametros.Enabled = False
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
                LblMsj.Text = Msg
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If

        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then

            Msg = Calcular(4)

            If Msg = "OK" Then

                If LlenarCalendario() = "OK" Then
                    BtnGuardar.Visible = True
                    LblEnviarTelnevel.Visible = True
                    BtnCancelarVis.Visible = True
                    PnlParametros.Enabled = False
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
                LblMsj.Text = Msg
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds a Fecha/Monto table with the down payment, the first monthly payment, then payments 2
    ''' to N. The last row takes whatever balance remains. Returns "OK", or "0" when that last
    ''' amount is under 500.
    ''' </summary>
    Public Function LlenarCalendario() As String
        Dim Msg As String = "OK"
        Dim Dr As DataRow
        Dim Dt As DataTable
        Dim Lp As Integer
        Dim Dset As DataSet
        Dim Dset1 As DataSet
        Dim Restante As Decimal
        ' A String initialised from 0, so it holds "0" until one of the branches below replaces
        ' it.
        Dim SaldoPagar As String = 0

        ' In Descuento mode the balance to cover comes from LblMinSaldoNego0, otherwise from
        ' TxtSaldoNegociado.
        If RblTipo.SelectedValue = "Descuento" Then
            SaldoPagar = LblMinSaldoNego0.Text
        Else
            SaldoPagar = TxtSaldoNegociado.Text
        End If

        Dim SaldoCalendario As Double = 0

        Dt = New DataTable
        Dt.Columns.Add("Fecha")
        Dt.Columns.Add("Monto")

        Dr = Dt.NewRow
        Dr.Item(0) = TxtFechaInicialPay.Text
        Dr.Item(1) = TxtInicialPay.Text

        ' The text box value is converted implicitly to Double. Non-numeric text throws
        ' InvalidCastException here.
        SaldoCalendario = SaldoCalendario + TxtInicialPay.Text

        Dt.Rows.Add(Dr)

        Dr = Dt.NewRow
        Dr.Item(0) = TxtFechaMenPay.Text
        Dr.Item(1) = TxtMontoMenPay.Text

        SaldoCalendario = SaldoCalendario + TxtMontoMenPay.Text

        Dt.Rows.Add(Dr)

        ' A blank row is prepared ahead of the loop. Each pass fills it, adds it and creates the
        ' next one.
        Dr = Dt.NewRow

        'Calcula La Tabla
        For Lp = 2 To CInt(DdlCat_Ne_Num_Pagos.SelectedValue)
            ' Only the pass where Lp equals N computes the remainder. With N = 6, passes 2 to 5
            ' repeat the monthly amount and pass 6 closes the balance. With N = 1 the loop never
            ' runs, leaving two rows and Msg at "OK".
            If Lp <> CDbl(DdlCat_Ne_Num_Pagos.SelectedValue) Then
                'Llena Tabla Con Meses
                Dset = Class_Negociaciones.LlenarElementosNego(TxtFechaInicialPay.Text, TxtFechaMenPay.Text, Lp, 1)
                Dr.Item(0) = Dset.Tables("ELEMENTOS").Rows(0).Item("Fecha")
                Dr.Item(1) = TxtMontoMenPay.Text
                SaldoCalendario = SaldoCalendario + CDbl(TxtMontoMenPay.Text)
                Dt.Rows.Add(Dr)
                Dr = Dt.NewRow
            Else
                'Calcula Ultimo Monto Para El Calendario
                Dset1 = Class_Negociaciones.LlenarElementosNego(TxtFechaInicialPay.Text, TxtFechaMenPay.Text, Lp, 1)
                Dr.Item(0) = Dset1.Tables("ELEMENTOS").Rows(0).Item("Fecha")
                ' The last payment absorbs the rest. Example: balance 10000, down payment 2000,
                ' monthly 1000, N = 6 gives 10000 - (1000 * 5 + 2000) = 3000. The amounts are read
                ' in full, so "1,000" counts as 1000.
                Restante = No_money(SaldoPagar) - ((CDbl(TxtMontoMenPay.Text) * (Val(DdlCat_Ne_Num_Pagos.SelectedValue) - 1)) + CDbl(TxtInicialPay.Text))
                Dr.Item(1) = Restante
                SaldoCalendario = SaldoCalendario + Restante
                ' The bound is strict: 499.99 fails and 500 passes. A negative remainder, which
                ' happens when the monthly amounts already exceed the balance, also fails. The row
                ' is still added so the grid shows it.
                If Val(Restante) < 500 Then
                    Msg = "0"
                End If
                Dt.Rows.Add(Dr)
                Dr = Dt.NewRow
            End If
        Next

        ' When N is at least 2 this sum equals the balance, because the last row fills the gap.
        ' With the example above, 2000 + 1000 * 4 + 3000 = 10000.
        LblSaldoReal.Text = Math.Round(SaldoCalendario, 2)

        ' The grid is bound even when Msg is "0", so the user can see the short final payment.
        GvCalendario.DataSource = Dt
        GvCalendario.DataBind()

        LlenarCalendario = Msg

    End Function

    ''' <summary>
    ''' Picks an amount by discount mode and rounds it with CInt, which uses banker's rounding, so
    ''' "2500.5" becomes 2500. It sends that amount with the product and subproduct to
    ''' Class_Negociaciones.Etiquetar and returns the result without its last two characters.
    ''' </summary>
    Public Function EtiquetarNegociacion() As String
        Dim Etiqueta As String
        Dim Credito = CType(Session("Credito"), Credito)
        Dim Nego As Integer = 0
        Dim Producto As String = ""

        Producto = DdlTiposNegociaciones.SelectedItem.ToString

        If RblTipo.SelectedValue = "Descuento" Then
            Nego = CInt(TxtSaldoNegociado.Text)
        Else
            Nego = CInt(LblDescuentoMaximo0.Text)
        End If

        Dim Result As String = Class_Negociaciones.Etiquetar(CStr(Nego), Producto, Credito.PR_MC_PRODUCTO, Credito.PR_MC_SUBPROD)

        ' Drops the last two characters of the returned label. A result shorter than two
        ' characters makes Substring throw.
        Etiqueta = Result.Substring(0, Result.Length - 2)

        EtiquetarNegociacion = Etiqueta
        Exit Function

    End Function

End Class
