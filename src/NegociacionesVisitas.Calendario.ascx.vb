Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail

Partial Public Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Withdrawing the current promise can be authorized in two ways, chosen by the fifth character
    ''' of the session user's CAT_LO_PGESTION. When that character is 1, only a supervisor name and
    ''' a comment are required. Otherwise the supervisor's name and password are first checked
    ''' against the database. Both paths end the same way: CancelarPP runs, the negotiation panel is
    ''' shown again and Llenar is called.
    ''' </summary>
    Protected Sub BtnAceptarPromesa_Click(sender As Object, e As EventArgs) Handles BtnAceptarPromesa.Click
        Dim Usuario As USUARIO = DirectCast(Session("USUARIO"), USUARIO)
        Dim CatDs As Object

        ' Substring(4, 1) takes the fifth character, so the value must be at least five characters
        ' long or this line throws. The character is compared with the number 1 through numeric
        ' conversion.
        If Usuario.CAT_LO_PGESTION.ToString.Substring(4, 1) = 1 Then
            ' A comment shorter than 10 characters is rejected. In this branch that check comes
            ' before the supervisor check, while the other branch checks supervisor, then
            ' password, then comment.
            If TxtHist_Pr_Motivo.Text.Length < 10 Then
                LblMsj.Text = "Capture Un Comentario Valido"
                MpuMensajes.Show()
            Else
                If TxtHist_Pr_Supervisor.Text = "" Then
                    LblMsj.Text = "Capture Un Usuario"
                    MpuMensajes.Show()
                    Exit Sub
                End If
                'BORRAR PROMESA
                Class_MasterPage.CancelarPP(TxtHist_Pr_Motivo.Text + "," + LblPR_MC_CREDITO.Text, TxtHist_Pr_Supervisor.Text, 9)
                ' Once the promise is gone, the current-negotiation panel is replaced by the panel
                ' where a new negotiation is captured.
                PnlNeGociacion.Visible = True
                PnlNegoVigente.Visible = False
                Llenar()
            End If
        Else
            If TxtHist_Pr_Supervisor.Text = "" Then
                LblMsj.Text = "Capture Un Usuario"
                MpuMensajes.Show()
                Exit Sub
            Else
                If TxtContrasena.Text = "" Then
                    LblMsj.Text = "Capture Una Contraseña"
                    MpuMensajes.Show()
                    Exit Sub
                Else
                    If TxtHist_Pr_Motivo.Text.Length < 10 Then
                        LblMsj.Text = "Capture Un Comentario Valido"
                        MpuMensajes.Show()
                        Exit Sub
                    End If
                    ' Mode 5 of LlenarElementosNego takes the supervisor name and password and
                    ' answers with a Permiso column in table ELEMENTOS. CatDs is declared As
                    ' Object, so these members are resolved at run time.
                    CatDs = Class_Negociaciones.LlenarElementosNego(TxtHist_Pr_Supervisor.Text, TxtContrasena.Text, "", 5)
                    ' Permiso 0 gets the wrong-credentials-or-no-rights message. The first row
                    ' must exist, or Rows(0) throws.
                    If CatDs.Tables("ELEMENTOS").Rows(0).Item("Permiso") = 0 Then
                        LblMsj.Text = "Usuario O Contraseña Incorrectos O Usuario Sin Facultades"
                        MpuMensajes.Show()
                        Exit Sub
                    Else
                        'BORRAR PROMESA
                        Class_MasterPage.CancelarPP(TxtHist_Pr_Motivo.Text + "," + LblPR_MC_CREDITO.Text, TxtHist_Pr_Supervisor.Text, 9)
                        PnlNeGociacion.Visible = True
                        PnlNegoVigente.Visible = False
                        Llenar()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refills the phone data for the credit shown in LblPR_MC_CREDITO.
    ''' </summary>
    Sub LlenarHist()
        LlenarTelefonos(LblPR_MC_CREDITO.Text)
    End Sub

    ''' <summary>
    ''' Previews a negotiation before it is saved. The branch is chosen by the visible text of the
    ''' selected type, so an item whose text matches none of these strings does nothing. Each branch
    ''' asks Calcular for a result and, on "OK", locks the parameters and sets the label from
    ''' EtiquetarNegociacion. It also shows save, cancel and the supervisor authorization fields,
    ''' which BtnCancelarVis_Click hides again.
    ''' </summary>
    Protected Sub BtnVisualizar_Click(sender As Object, e As EventArgs) Handles BtnVisualizar.Click
        Dim Saldo As Double = 0
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then
            Dim Mensaje As String
            ' Calcular returns "OK" or the message to show. The codes sent are 1 and 2 for the
            ' Pago Unico types, 3 and 5 for the 90-day types, and 4 for every installment plan.
            Mensaje = Calcular(1)
            If Mensaje = "OK" Then
                BtnGuardar.Visible = True
                BtnCancelarVis.Visible = True
                PnlParametros.Enabled = False
                LblEtiquetaNego.Text = EtiquetarNegociacion()
                LblHist_Pr_SupervisorAuto.Visible = True
                TxtHist_Pr_SupervisorAuto.Visible = True
                TxtContrasenaAuto.Visible = True
                LblContrasenaAuto.Visible = True
            Else
                LblMsj.Text = Mensaje
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico Sin Quita De Capital" Then
            Dim Mensaje As String
            Mensaje = Calcular(2)
            If Mensaje = "OK" Then
                BtnGuardar.Visible = True
                BtnCancelarVis.Visible = True
                PnlParametros.Enabled = False
                LblEtiquetaNego.Text = EtiquetarNegociacion()
                LblHist_Pr_SupervisorAuto.Visible = True
                TxtHist_Pr_SupervisorAuto.Visible = True
                TxtContrasenaAuto.Visible = True
                LblContrasenaAuto.Visible = True
            Else
                LblMsj.Text = Mensaje
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
            Dim Mensaje As String
            Mensaje = Calcular(3)
            If Mensaje = "OK" Then
                BtnGuardar.Visible = True
                BtnCancelarVis.Visible = True
                PnlParametros.Enabled = False
                LblEtiquetaNego.Text = EtiquetarNegociacion()
                LblHist_Pr_SupervisorAuto.Visible = True
                TxtHist_Pr_SupervisorAuto.Visible = True
                TxtContrasenaAuto.Visible = True
                LblContrasenaAuto.Visible = True
            Else
                LblMsj.Text = Mensaje
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
            Dim Mensaje As String
            Mensaje = Calcular(5)
            If Mensaje = "OK" Then
                BtnGuardar.Visible = True
                BtnCancelarVis.Visible = True
                PnlParametros.Enabled = False
                LblEtiquetaNego.Text = EtiquetarNegociacion()
                LblHist_Pr_SupervisorAuto.Visible = True
                TxtHist_Pr_SupervisorAuto.Visible = True
                TxtContrasenaAuto.Visible = True
                LblContrasenaAuto.Visible = True
            Else
                LblMsj.Text = Mensaje
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
            Dim Mensaje As String
            Mensaje = Calcular(4)
            If Mensaje = "OK" Then
                ' Installment plans also need the schedule. LlenarCalendario returns "0" when the
                ' final payment is under 500, and by then the grid is already bound, so the short
                ' payment is visible next to the message.
                If LlenarCalendario() = "OK" Then
                    BtnGuardar.Visible = True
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
                LblMsj.Text = Mensaje
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 36 Meses" Then
            Dim Mensaje As String
            Mensaje = Calcular(4)
            If Mensaje = "OK" Then
                If LlenarCalendario() = "OK" Then
                    BtnGuardar.Visible = True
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
                LblMsj.Text = Mensaje
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 60 Meses" Then
            Dim Mensaje As String
            Mensaje = Calcular(4)
            If Mensaje = "OK" Then
                If LlenarCalendario() = "OK" Then
                    BtnGuardar.Visible = True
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
                LblMsj.Text = Mensaje
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
            Dim Mensaje As String
            Mensaje = Calcular(4)
            If Mensaje = "OK" Then
                If LlenarCalendario() = "OK" Then
                    BtnGuardar.Visible = True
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
                LblMsj.Text = Mensaje
                MpuMensajes.Show()
                BtnCancelarVis.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the payment schedule, binds it to GvCalendario and returns "OK" or "0". With N
    ''' payments chosen it makes N + 1 rows: the down payment, N - 1 equal monthly payments and a
    ''' final payment that takes the remainder, so the rows add up to the balance.
    ''' </summary>
    Function LlenarCalendario() As String
        Dim Saldo As String = 0
        ' In discount mode the balance is LblMinSaldoNego0, the amount left after the percentage
        ' that TxtSaldoNegociado_TextChanged applies. Otherwise the typed negotiated balance is
        ' used.
        If RblTipo.SelectedValue = "Descuento" Then
            Saldo = LblMinSaldoNego0.Text
        Else
            Saldo = TxtSaldoNegociado.Text
        End If
        Dim Total As Double = 0
        Dim Tabla As New DataTable
        Dim Mensaje As String
        Tabla.Columns.Add("Fecha")
        Tabla.Columns.Add("Monto")

        'INICIAL
        Dim Renglon As DataRow
        ' The first row is the down payment on its own date, and the second row is the first
        ' monthly payment on TxtFechaMenPay.
        Renglon = Tabla.NewRow
        Renglon(0) = TxtFechaInicialPay.Text
        Renglon(1) = TxtInicialPay.Text
        Total = Total + CDbl(TxtInicialPay.Text)
        Tabla.Rows.Add(Renglon)
        'MENSUAL DEL 1 AL 2
        Renglon = Tabla.NewRow
        Renglon(0) = TxtFechaMenPay.Text
        Renglon(1) = TxtMontoMenPay.Text
        Total = Total + CDbl(TxtMontoMenPay.Text)
        Tabla.Rows.Add(Renglon)
        ' A DataRow can be added to a table only once, so a fresh row is prepared before the loop
        ' and after each Add.
        Renglon = Tabla.NewRow
        'FINAL
        Mensaje = "OK"
        Dim CatDs As DataSet
        For I As Integer = 2 To CInt(DdlCat_Ne_Num_Pagos.SelectedValue)
            If I <> DdlCat_Ne_Num_Pagos.SelectedValue Then
                ' Mode 1 of LlenarElementosNego takes both start dates and the payment number and
                ' returns that payment's date in column Fecha. It is called once per payment.
                CatDs = Class_Negociaciones.LlenarElementosNego(TxtFechaInicialPay.Text, TxtFechaMenPay.Text, I, 1)
                Renglon(0) = CatDs.Tables("ELEMENTOS").Rows(0).Item("Fecha")
                Renglon(1) = TxtMontoMenPay.Text
                Total = Total + CDbl(TxtMontoMenPay.Text)
                Tabla.Rows.Add(Renglon)
                Renglon = Tabla.NewRow
            Else
                CatDs = Class_Negociaciones.LlenarElementosNego(TxtFechaInicialPay.Text, TxtFechaMenPay.Text, I, 1)
                Renglon(0) = CatDs.Tables("ELEMENTOS").Rows(0).Item("Fecha")
                Dim FinalMonto As Decimal
                ' Final = balance - (monthly × (N - 1) + down payment). For 10000 over 12 payments
                ' with 300 down and 808 a month: 10000 - (8888 + 300) = 812.
                FinalMonto = CDbl(Funciones.No_money(Saldo)) - ((CDbl(TxtMontoMenPay.Text) * (Val(DdlCat_Ne_Num_Pagos.SelectedValue) - 1)) + CDbl(TxtInicialPay.Text))
                Renglon(1) = FinalMonto
                Total = Total + FinalMonto
                ' A final payment under 500 turns the result into "0", but the row is still added
                ' and the grid is still bound.
                If Val(FinalMonto) < 500 Then
                    Mensaje = "0"
                End If
                Tabla.Rows.Add(Renglon)
                Renglon = Tabla.NewRow
            End If
        Next
        ' LblSaldoReal shows the sum of all rows, which matches the balance; in the example, 300 +
        ' 11 × 808 + 812 = 10000.
        LblSaldoReal.Text = Math.Round(Total, 2)
        GvCalendario.DataSource = Tabla
        GvCalendario.DataBind()
        Return Mensaje
    End Function
    ''' <summary>
    ''' Builds the text for LblEtiquetaNego from the selected negotiation type and the product and
    ''' subproduct of the credit in Session("Credito"), which must hold a Credito.
    ''' </summary>
    Function EtiquetarNegociacion() As String
        Dim Resultado As String
        Dim Credito As Credito = DirectCast(Session("Credito"), Credito)
        Dim Tipo As Integer = 0
        Dim TipoTXT As String = ""
        TipoTXT = DdlTiposNegociaciones.SelectedItem.ToString
        ' The item value is converted to Integer, so each negotiation type item needs a numeric
        ' value.
        Tipo = DdlTiposNegociaciones.SelectedValue
        Resultado = Class_Negociaciones.Etiquetar(Tipo, TipoTXT, Credito.PR_MC_PRODUCTO, Credito.PR_MC_SUBPROD)
        Return Resultado
    End Function
End Class
