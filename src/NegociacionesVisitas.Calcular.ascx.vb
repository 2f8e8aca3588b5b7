' Validates the payment plan typed into this control against a negotiated balance, and returns
' "OK" or the message to show the user. Calcular takes a mode flag. Modes 1 and 2 check one
' payment with an optional initial payment. Modes 3 and 5 check a plan of three or four dated
' payments, and mode 4 checks an initial payment plus a chosen number of equal monthly payments;
' any other flag value returns "OK" unchecked. Most checks set the message and jump to the Salir
' label, so the first failure in code order is the one returned. The method reads the Credito
' object kept in Session, and in mode 1 it can write a computed amount back into the payment box.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Web.UI.WebControls
Imports System.Data.OracleClient
Imports System.Web.HttpUtility
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls


Partial Public Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Funcion para realizar calculos 
    ''' </summary>
    Public Function Calcular(ByVal V_Bandera As Integer) As String
        ' W_Resultado carries the outcome through the checks and starts as "OK"; W_Res only
        ' receives it at Salir and is what the caller gets back.
        Dim W_Res, W_Resultado As String
        ' W_SaldoNeg is the base for the 3% minimum initial payment in every mode, the target that
        ' the payments must add up to in modes 3 and 5, and the starting balance for the
        ' last-payment calculation in mode 4.
        Dim W_SaldoNeg As Double
        ' Both labels are emptied on every call, whatever the mode or outcome; nothing later in
        ' this function fills them again.
        LblSaldoReal.Text = ""
        LblEtiquetaNego.Text = ""
        ' The credit comes from the session key "Credito". Its PR_CF_COMPRASDISP is the upper
        ' limit in modes 1 and 3 and the base of the computed payment in mode 1, so those modes
        ' need a Credito in the session before they run.
        Dim DatCre As Credito = Session.Item("Credito")
        W_Resultado = "OK"
        ' With "Descuento" the text box holds a discount rather than an amount, so the target
        ' balance comes from LblMinSaldoNego0 instead. Val returns 0 for "" and stops at the first
        ' character it can't read, so "12,500" yields 12.
        If RblTipo.SelectedValue = "Descuento" Then
            W_SaldoNeg = Val(LblMinSaldoNego0.Text)
        Else
            W_SaldoNeg = Val(TxtSaldoNegociado.Text)
        End If

        ' Mode 1 handles a single payment with an optional initial payment, and the checks depend
        ' on whether the user negotiates by discount or by amount.
        If V_Bandera = 1 Then
            If RblTipo.SelectedValue = "Seleccione" Then
                W_Resultado = "Seleccione La Opción Negociar Por (1)"
                GoTo Salir
            End If
            ' Presence checks come before any value checks, so a blank field is reported as
            ' missing rather than as a wrong amount.
            If TxtSaldoNegociado.Text = "" Then
                W_Resultado = "Capture " & RblTipo.SelectedValue & " A Negociar (2)"
                GoTo Salir
            End If
            ' The initial payment date and amount go together: these two checks accept both filled
            ' or both blank and reject one without the other.
            If TxtFechaPagoInicialU.Text = "" And TxtPagoInicialU.Text <> "" Then
                W_Resultado = "Seleccione La Fecha Del Pago Inicial"
                GoTo Salir
            End If
            If TxtFechaPagoInicialU.Text <> "" And TxtPagoInicialU.Text = "" Then
                W_Resultado = "Seleccione El Monto Del Pago Inicial"
                GoTo Salir
            End If

            If TxtMontoPagosU.Text = "" Then
                W_Resultado = "Capture El Monto Del Pago (3)"
                GoTo Salir
            End If
            If TxtFechaPagoU.Text = "" Then
                W_Resultado = "Seleccione La Fecha Del Pago (4)"
                GoTo Salir
            End If
            ' In discount mode the typed value must be above zero and no greater than
            ' LblDescuentoMaximo0; a zero or negative discount steers the user to the option
            ' without a capital reduction.
            If RblTipo.SelectedValue = "Descuento" Then
                If Val(TxtSaldoNegociado.Text) > Val(LblDescuentoMaximo0.Text) Then
                    W_Resultado = "El Descuento No Puede Ser Mayor A " & LblDescuentoMaximo0.Text & "2"
                    GoTo Salir
                End If
                If Val(TxtSaldoNegociado.Text) <= 0 Then
                    W_Resultado = "Etiqueta De Negociación Incorrecta Seleccione Pago Unico Sin Quita De capital"
                    GoTo Salir
                End If

                ' The label text is converted to Double for this comparison, so it must hold a
                ' plain number. This check sets its message without jumping, so the zero-amount
                ' replacement below still runs and the date checks are skipped because W_Resultado
                ' is no longer "OK".
                If Math.Round(Val(TxtMontoPagosU.Text) + Val(TxtPagoInicialU.Text), 2) <> LblMinSaldoNego0.Text Then
                    W_Resultado = "La suma De Los Pagos No Coincide Con El Saldo Negociado " & LblMinSaldoNego0.Text & " (2)"
                End If
                ' A payment typed as exactly "0" is replaced by the balance left after the
                ' discount. For example, PR_CF_COMPRASDISP 10000 with a discount of 20 gives 10000
                ' - 10000 * 0.20 = 8000.
                If TxtMontoPagosU.Text = "0" Then
                    TxtMontoPagosU.Text = Math.Round(Val(DatCre.PR_CF_COMPRASDISP) - Val(DatCre.PR_CF_COMPRASDISP) * (Val(TxtSaldoNegociado.Text) / 100), 2)
                End If
            Else
                ' Outside discount mode the negotiated amount must lie between the minimum in
                ' LblMinSaldoNego, read through Funciones.No_money, and PR_CF_COMPRASDISP. An
                ' amount above PR_CF_COMPRASDISP points the user to the option without a capital
                ' reduction.
                If Val(TxtSaldoNegociado.Text) < Val(Funciones.No_money(LblMinSaldoNego.Text)) Then
                    W_Resultado = "El Saldo Negociado No Puede Ser Menor A " & LblMinSaldoNego.Text
                    GoTo Salir
                End If
                If Val(TxtSaldoNegociado.Text) > Val(DatCre.PR_CF_COMPRASDISP) Then
                    W_Resultado = "Etiqueta De Negociación Incorrecta Seleccione Pago Unico Sin Quita De capital"
                    GoTo Salir
                End If
                ' Val of a blank initial payment is 0, so the payment alone must then equal the
                ' balance. For example, a balance of 15000 passes with 3000 initial plus 12000, or
                ' with 15000 and no initial payment.
                If Math.Round(Val(TxtMontoPagosU.Text) + Val(TxtPagoInicialU.Text), 2) <> TxtSaldoNegociado.Text Then
                    W_Resultado = "La suma De Los Pagos No Coincide Con El Saldo Negociado" & to_money(TxtSaldoNegociado.Text) & " (2)"
                    GoTo Salir
                End If
                ' The initial-payment minimums apply only outside discount mode, and only when an
                ' initial amount was typed.
                If TxtPagoInicialU.Text <> "" Then
                    ' Both sides are rounded to whole units, with round-half-to-even. With
                    ' W_SaldoNeg 20000 the minimum is 600: an initial payment of 599.6 rounds to
                    ' 600 and passes, while 599.4 rounds to 599 and fails.
                    If Math.Round(Val(TxtPagoInicialU.Text), 0) < Math.Round((W_SaldoNeg * 0.03)) Then
                        W_Resultado = "El Pago Inicial No Puede Ser Menor A " & to_money(Math.Round((W_SaldoNeg * 0.03)))
                        GoTo Salir
                    End If
                    ' The $500 floor is the stricter rule for balances up to about 16,667, because
                    ' 16667 * 0.03 = 500.01.
                    If Val(TxtPagoInicialU.Text) < 500 Then
                        W_Resultado = "El Pago Inicial No Puede Ser Menor A $500"
                        GoTo Salir
                    End If
                End If
            End If
            ' The date checks run only if every amount check passed. This matters after the
            ' sum-mismatch check in discount mode, which leaves its message in place without
            ' jumping.
            If W_Resultado = "OK" Then

                Dim Var_Fecha_Pago, Var_Fecha_Pago_Inicial As Date
                ' CDate parses the dates with the current culture. When an initial payment exists,
                ' both dates are parsed and compared with each other and with today.
                If TxtFechaPagoInicialU.Text <> "" Then
                    Var_Fecha_Pago_Inicial = CDate(TxtFechaPagoInicialU.Text)
                    Var_Fecha_Pago = CDate(TxtFechaPagoU.Text)

                    ' CDate(Now.ToShortDateString) is today at midnight, so an initial payment
                    ' dated today passes and only past dates fail.
                    If Var_Fecha_Pago_Inicial < CDate(Now.ToShortDateString) Then
                        W_Resultado = "La Fecha De Pago Inicial No Puede Ser Menor A " & Now.ToShortDateString.ToString.Substring(0, 10)
                        GoTo Salir
                    End If
                    ' The limit includes the current time of day. At 09:00 the limit is fifteen
                    ' days later at 09:00, so a date exactly fifteen days ahead, parsed as
                    ' midnight, still passes.
                    If Var_Fecha_Pago_Inicial > DateAdd(DateInterval.Day, 15, Now) Then
                        W_Resultado = "La Fecha De Pago Inicial No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 15, Now).ToString.Substring(0, 10)
                        GoTo Salir
                    End If
                    ' Together with the equality check below, this makes the payment date strictly
                    ' later than the initial payment date.
                    If Var_Fecha_Pago < Var_Fecha_Pago_Inicial Then
                        W_Resultado = "La Fecha De Pago No Puede Ser Menor A  Pago Inicial (4)"
                        GoTo Salir
                    End If
                    ' The payment must fall within 29 days of now. The Substring(0, 10) in the
                    ' message keeps the first ten characters of the formatted date, which drops
                    ' the time with a dd/MM/yyyy style format.
                    If Var_Fecha_Pago > DateAdd(DateInterval.Day, 29, Now) Then
                        W_Resultado = "La Fecha De Pago No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10) & " (4)"
                        GoTo Salir
                    End If
                    If Var_Fecha_Pago = Var_Fecha_Pago_Inicial Then
                        W_Resultado = "La Fecha De Pago Inicial No Puede Ser Igual A La Fecha De Pago"
                        GoTo Salir
                    End If
                Else
                    ' With no initial payment, the single payment date must lie between today and
                    ' 29 days from now.
                    Var_Fecha_Pago = CDate(TxtFechaPagoU.Text)
                    If Var_Fecha_Pago > DateAdd(DateInterval.Day, 29, Now) Then
                        W_Resultado = "La Fecha De Pago No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10) & " (4)"
                        GoTo Salir
                    End If
                    If Var_Fecha_Pago < CDate(Now.ToShortDateString) Then
                        W_Resultado = "La Fecha De Pago No Puede Ser Menor A " & Now.ToShortDateString.ToString.Substring(0, 10)
                        GoTo Salir
                    End If
                End If

            End If

        ElseIf V_Bandera = "2" Then
            ' Mode 2 runs the same single-payment checks as mode 1, but it skips the "Negociar
            ' Por" selection and the discount rules. The typed amount is always held to the
            ' minimum balance.
            If TxtSaldoNegociado.Text = "" Then
                W_Resultado = "Capture " & RblTipo.SelectedValue & " A Negociar (2)"
                GoTo Salir
            End If

            If TxtFechaPagoInicialU.Text = "" And TxtPagoInicialU.Text <> "" Then
                W_Resultado = "Seleccione La Fecha Del Pago Inicial"
                GoTo Salir
            End If
            If TxtFechaPagoInicialU.Text <> "" And TxtPagoInicialU.Text = "" Then
                W_Resultado = "Seleccione El Monto Del Pago Inicial"
                GoTo Salir
            End If

            If TxtMontoPagosU.Text = "" Then
                W_Resultado = "Capture El Monto Del Pago (3)"
                GoTo Salir
            End If
            If TxtFechaPagoU.Text = "" Then
                W_Resultado = "Seleccione La Fecha Del Pago (4)"
                GoTo Salir
            End If
            ' The minimum in LblMinSaldoNego is read through Funciones.No_money before Val. There
            ' is no upper limit against the credit in this mode.
            If Val(TxtSaldoNegociado.Text) < Val(Funciones.No_money(LblMinSaldoNego.Text)) Then
                W_Resultado = "El Saldo Negociado No Puede Ser Menor A " & LblMinSaldoNego.Text
                GoTo Salir
            End If

            ' The typed balance is converted to Double for the comparison. The rounded sum of
            ' payment and initial payment must match it exactly, e.g. 5000 + 10000 against 15000.
            If Math.Round(Val(TxtMontoPagosU.Text) + Val(TxtPagoInicialU.Text), 2) <> TxtSaldoNegociado.Text Then
                W_Resultado = "La suma De Los Pagos No Coincide Con El Saldo Negociado" & to_money(TxtSaldoNegociado.Text) & " (2)"
                GoTo Salir
            End If
            ' The 3% rule is skipped when the initial payment rounds to zero. An initial payment
            ' typed as "0" still reaches the $500 check below and fails there, because 0 < 500.
            If Math.Round(Val(TxtPagoInicialU.Text), 0) <> 0 Then
                If Math.Round(Val(TxtPagoInicialU.Text), 0) < Math.Round((W_SaldoNeg * 0.03)) Then
                    W_Resultado = "El Pago Inicial No Puede Ser Menos A " & to_money(Math.Round((W_SaldoNeg * 0.03)))
                    GoTo Salir
                End If
            End If
            ' The $500 floor applies to any non-blank initial payment, whatever its rounding.
            If TxtPagoInicialU.Text <> "" Then
                If Val(TxtPagoInicialU.Text) < 500 Then
                    W_Resultado = "El Pago Inicial No Puede Ser Menor A $500"
                    GoTo Salir
                End If
            End If

            ' The date rules here match those in mode 1: the initial payment falls between today
            ' and fifteen days ahead, and the payment falls strictly after it and within 29 days
            ' of now.
            If W_Resultado = "OK" Then
                Dim Var_Fecha_Pago, Var_Fecha_Pago_Inicial As Date
                If TxtFechaPagoInicialU.Text <> "" Then
                    Var_Fecha_Pago_Inicial = CDate(TxtFechaPagoInicialU.Text)
                    Var_Fecha_Pago = CDate(TxtFechaPagoU.Text)

                    If Var_Fecha_Pago_Inicial < CDate(Now.ToShortDateString) Then
                        W_Resultado = "La Fecha De Pago Inicial No Puede Ser Menor A " & Now.ToShortDateString.ToString.Substring(0, 10)
                        GoTo Salir
                    End If
                    If Var_Fecha_Pago_Inicial > DateAdd(DateInterval.Day, 15, Now) Then
                        W_Resultado = "La Fecha De Pago Inicial No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 15, Now).ToString.Substring(0, 10)
                        GoTo Salir
                    End If
                    If Var_Fecha_Pago < Var_Fecha_Pago_Inicial Then
                        W_Resultado = "La Fecha De Pago No Puede Ser Menor A  Pago Inicial (4)"
                        GoTo Salir
                    End If
                    If Var_Fecha_Pago > DateAdd(DateInterval.Day, 29, Now) Then
                        W_Resultado = "La Fecha De Pago No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10) & " (4)"
                        GoTo Salir
                    End If
                    If Var_Fecha_Pago = Var_Fecha_Pago_Inicial Then
                        W_Resultado = "La Fecha De Pago Inicial No Puede Ser Igual A La Fecha De Pago"
                        GoTo Salir
                    End If
                Else
                    Var_Fecha_Pago = CDate(TxtFechaPagoU.Text)
                    If Var_Fecha_Pago > DateAdd(DateInterval.Day, 29, Now) Then
                        W_Resultado = "La Fecha De Pago No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10) & " (4)"
                        GoTo Salir
                    End If
                    If Var_Fecha_Pago < CDate(Now.ToShortDateString) Then
                        W_Resultado = "La Fecha De Pago No Puede Ser Menor A " & Now.ToShortDateString.ToString.Substring(0, 10)
                        GoTo Salir
                    End If
                End If
            End If

        ElseIf V_Bandera = 3 Then
            ' Mode 3 checks a plan of an initial payment plus two or three more payments, each
            ' with its own date box and amount box.
            If RblTipo.SelectedValue = "Seleccione" Then
                W_Resultado = "Seleccione Una Opción De Negociar Por (1)"
                GoTo Salir
            End If
            If TxtSaldoNegociado.Text = "" Then
                W_Resultado = "Capture " & RblTipo.SelectedValue & " A Negociar (2)"
                GoTo Salir
            End If
            ' The first three dates are required. The fourth date and amount are optional, but
            ' these checks require both or neither.
            If TxtFechaInicial90.Text = "" Then
                W_Resultado = "Seleccione Fecha De Pago (3)"
                GoTo Salir
            End If
            If TxtFecha190.Text = "" Then
                W_Resultado = "Seleccione Fecha De Pago (4)"
                GoTo Salir
            End If
            If TxtFecha290.Text = "" Then
                W_Resultado = "Seleccione Fecha De Pago (5)"
                GoTo Salir
            End If
            If TxtFecha390.Text = "" And TxtPago390.Text <> "" Then
                W_Resultado = "Seleccione Fecha De Pago (6)"
                GoTo Salir
            End If

            ' Amounts mirror the date rules: the initial payment and the first two payments are
            ' required, and the third must be paired with its date.
            If TxtInicial90.Text = "" Then
                W_Resultado = "Capture El Monto De Pago (3)"
                GoTo Salir
            End If
            If TxtPago190.Text = "" Then
                W_Resultado = "Capture El Monto De Pago (4)"
                GoTo Salir
            End If
            If TxtPago290.Text = "" Then
                W_Resultado = "Capture El Monto De Pago (5)"
                GoTo Salir
            End If
            If TxtPago390.Text = "" And TxtFecha390.Text <> "" Then
                W_Resultado = "Capture El Monto De Pago (6)"
                GoTo Salir
            End If

            ' Val of a blank fourth amount is 0, so three-payment plans sum correctly. For
            ' example, W_SaldoNeg 10000 passes with 1000 + 3000 + 3000 + 3000, and in discount
            ' mode the target is the label balance chosen at the top.
            If Math.Round(Val(TxtInicial90.Text) + Val(TxtPago190.Text) + Val(TxtPago290.Text) + Val(TxtPago390.Text), 2) <> Val(W_SaldoNeg) Then
                W_Resultado = "La Suma De Los Pagos Es Distinto A " & to_money(W_SaldoNeg)
                GoTo Salir
            End If
            ' The ceiling PR_CF_COMPRASDISP applies only when negotiating by amount; a larger
            ' amount sends the user to the 90-day option without a capital reduction.
            If Val(TxtSaldoNegociado.Text) > Val(DatCre.PR_CF_COMPRASDISP) And RblTipo.SelectedValue <> "Descuento" Then
                W_Resultado = "Etiqueta De Negociación Incorrecta Seleccione Pago A 90 Dias Sin Quita De Capital"
                GoTo Salir
            End If
            ' In discount mode the discount must be positive, for the same reason as in mode 1.
            If Val(TxtSaldoNegociado.Text) <= 0 And RblTipo.SelectedValue = "Descuento" Then
                W_Resultado = "Etiqueta De Negociación Incorrecta Seleccione Pago A 90 Dias Sin Quita De Capital"
                GoTo Salir
            End If
            ' TxtInicial90 is already required above, so the 3% and $500 minimums are always
            ' checked here. With W_SaldoNeg 10000, the 3% minimum is 300 and the $500 floor is the
            ' rule that binds.
            If TxtInicial90.Text <> "" Then
                If Math.Round(Val(TxtInicial90.Text), 0) < Math.Round((W_SaldoNeg * 0.03)) Then
                    W_Resultado = "El Pago Inicial No Puede Ser Menor A " & to_money(Math.Round((W_SaldoNeg * 0.03)))
                    GoTo Salir
                End If
                If Val(TxtInicial90.Text) < 500 Then
                    W_Resultado = "El Pago Inicial No Puede Ser Menor A $500"
                    GoTo Salir
                End If
            End If
            ' Each later payment must be at least $500; the optional third one is checked only
            ' when it was typed.
            If Val(TxtPago190.Text) < 500 Then
                W_Resultado = "El Pago No Puede Ser Menor A $500 (4)"
                GoTo Salir
            End If
            If Val(TxtPago290.Text) < 500 Then
                W_Resultado = "El Pago  No Puede Ser Menor A $500 (5)"
                GoTo Salir
            End If
            If Val(TxtPago390.Text) < 500 And TxtPago390.Text <> "" Then
                W_Resultado = "El Pago  No Puede Ser Menor A $500 (6)"
                GoTo Salir
            End If
            If W_Resultado = "OK" Then
                ' This compares the raw text. The same date written differently is still caught by
                ' the "not after the previous date" check in the loop.
                If TxtFechaInicial90.Text = TxtFecha190.Text Then
                    W_Resultado = "La Fecha Del Pago Inicial Igual A La Fecha De Primer Pago (3)=(4)"
                    GoTo Salir
                End If
                ' The earlier pairing checks guarantee that the fourth date and amount are both
                ' filled or both blank, so this test picks the four-date path or the three-date
                ' path.
                If TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                    ' Var_Fecha_Pago(4) has slots 0 to 4. Slots 1 to 4 hold the dates in order,
                    ' and slot 0 is never read, because case 1 makes no comparison with a previous
                    ' date.
                    Dim Var_Fecha_Pago(4) As Date
                    ' The cases must run in ascending order: each case compares its date with the
                    ' slot filled in the previous pass.
                    For V_i = 1 To 4 Step 1
                        Select Case V_i
                            Case 1
                                Var_Fecha_Pago(V_i) = TxtFechaInicial90.Text
                                If Var_Fecha_Pago(V_i) < CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                    GoTo Salir
                                End If
                                ' The limit is fourteen days from now, including the time of day.
                                ' At 09:00 on day 0, a date of day 14 (midnight) passes and day 15
                                ' fails.
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 14, Now) Then
                                    W_Resultado = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                    GoTo Salir
                                End If
                            Case 2
                                Var_Fecha_Pago(V_i) = TxtFecha190.Text
                                ' Unlike the initial payment, later payments must be strictly
                                ' after today; a date equal to today fails.
                                If Var_Fecha_Pago(V_i) <= CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                    GoTo Salir
                                End If
                                ' Each date must be strictly after the one before, which also
                                ' rejects equal dates given in different text forms.
                                If Var_Fecha_Pago(V_i) <= Var_Fecha_Pago(V_i - 1) Then
                                    W_Resultado = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                    GoTo Salir
                                End If
                                ' The gap to the previous date is at most 31 days. An initial
                                ' payment on day 3 allows payment 1 up to day 34.
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 31, Var_Fecha_Pago(V_i - 1)) Then
                                    W_Resultado = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                    GoTo Salir
                                End If
                            Case 3
                                Var_Fecha_Pago(V_i) = TxtFecha290.Text
                                If Var_Fecha_Pago(V_i) <= CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) <= Var_Fecha_Pago(V_i - 1) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 31, Var_Fecha_Pago(V_i - 1)) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                    GoTo Salir
                                End If
                            Case 4
                                Var_Fecha_Pago(V_i) = TxtFecha390.Text
                                If Var_Fecha_Pago(V_i) <= CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha De Pago 3 No Puede Ser Menor Hoy (6)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) <= Var_Fecha_Pago(V_i - 1) Then
                                    W_Resultado = "La Fecha De Pago 3 No Puede Ser Menor A Fecha De Pago 2 (6)"
                                    GoTo Salir
                                End If
                                ' The fourth date is also capped at 107 days from now. The chained
                                ' limits give 14 + 31 + 31 + 31 = 107 days, the same span.
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, CInt(107), Now) Then
                                    W_Resultado = "La Fecha De Pago 3 No Puede Ser Mayor A " & DateAdd(DateInterval.Day, CInt(107), Now).ToString.Substring(0, 10) & " (6)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 31, Var_Fecha_Pago(V_i - 1)) Then
                                    W_Resultado = "La Fecha De Pago 3 No Puede Ser Mayor A 31 Dias De La Fecha 2 (6)"
                                    GoTo Salir
                                End If
                        End Select

                    Next
                Else
                    ' The three-date path uses the same rules without a fourth slot. The chained
                    ' limits keep the last date within 14 + 31 + 31 = 76 days of today.
                    Dim Var_Fecha_Pago(3) As Date
                    For V_i = 1 To 3 Step 1
                        Select Case V_i
                            Case 1
                                Var_Fecha_Pago(V_i) = TxtFechaInicial90.Text
                                If Var_Fecha_Pago(V_i) < CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 14, Now) Then
                                    W_Resultado = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                    GoTo Salir
                                End If
                            Case 2
                                Var_Fecha_Pago(V_i) = TxtFecha190.Text
                                If Var_Fecha_Pago(V_i) <= CDate(Now.ToShortDateString) Then
                                    W_Resultado = "LA Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) <= Var_Fecha_Pago(V_i - 1) Then
                                    W_Resultado = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 31, Var_Fecha_Pago(V_i - 1)) Then
                                    W_Resultado = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                    GoTo Salir
                                End If
                            Case 3
                                Var_Fecha_Pago(V_i) = TxtFecha290.Text
                                If Var_Fecha_Pago(V_i) <= CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) <= Var_Fecha_Pago(V_i - 1) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 31, Var_Fecha_Pago(V_i - 1)) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                    GoTo Salir
                                End If
                        End Select
                    Next
                End If
            End If

        ElseIf V_Bandera = 4 Then
            ' Mode 4 checks an initial payment plus a number of equal monthly payments, with the
            ' count taken from DdlCat_Ne_Num_Pagos.
            If RblTipo.SelectedValue = "Seleccione" Then
                W_Resultado = "Seleccione Una Opción De Negociar Por (1)"
                GoTo Salir
            End If
            If TxtSaldoNegociado.Text = "" Then
                W_Resultado = "Capture " & RblTipo.SelectedValue & " A Negociar (2)"
                GoTo Salir
            End If
            ' Every field is required here. The count must be a real selection, because its Val is
            ' used in the amount calculations below.
            If DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione" Then
                W_Resultado = "Seleccione El Número De Pagos (3)"
                GoTo Salir
            End If
            If TxtInicialPay.Text = "" Then
                W_Resultado = "Capture El Monto Del Pago Inicial (4)"
                GoTo Salir
            End If
            If TxtFechaInicialPay.Text = "" Then
                W_Resultado = "Capture La Fecha Del Pago Inicial (5)"
                GoTo Salir
            End If
            If TxtMontoMenPay.Text = "" Then
                W_Resultado = "Capture El Monto De Las Mensualidades (6)"
                GoTo Salir
            End If
            If TxtFechaMenPay.Text = "" Then
                W_Resultado = "Capture El Dia De Pago (7)"
                GoTo Salir
            End If
            ' Both dates are parsed with CDate once every field is known to be filled, so blank
            ' text never reaches the parse.
            Dim Var_Fecha_Pago, Var_Fecha_Pago_Inicial As Date
            Var_Fecha_Pago_Inicial = CDate(TxtFechaInicialPay.Text)
            Var_Fecha_Pago = CDate(TxtFechaMenPay.Text)

            ' The initial payment date must fall between today and fourteen days ahead and must
            ' not be after the first monthly date, which may be at most 29 days after it. These
            ' branches set a message without jumping: a later failing amount check replaces it,
            ' and otherwise it is returned.
            If Var_Fecha_Pago_Inicial < CDate(Now.ToShortDateString) Then
                W_Resultado = "La Fecha De Pago Inicial No Puede Ser Menor A Hoy (5)"
            ElseIf Var_Fecha_Pago_Inicial > DateAdd(DateInterval.Day, 14, Now) Then
                W_Resultado = "La Fecha De Pago Inicial No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 14, Now).ToString.Substring(0, 10) & "(5)"
            ElseIf Var_Fecha_Pago_Inicial > Var_Fecha_Pago Then
                W_Resultado = "La Fecha De Pago Inicial No Puede Ser Mayor A La Fecha De Pago (5)"
            ElseIf Var_Fecha_Pago > DateAdd(DateInterval.Day, 29, Var_Fecha_Pago_Inicial) Then
                W_Resultado = "Los Dias De Pago No Pueden Ser Mayor A " & DateAdd(DateInterval.Day, 29, Var_Fecha_Pago_Inicial).ToString.Substring(0, 10)
            End If
            Dim W_Monto_Pagos As Double
            ' The total is the monthly amount times the count, plus the initial payment. For
            ' example, 3000 * 4 + 1000 = 13000.
            W_Monto_Pagos = Val(TxtMontoMenPay.Text * Val(DdlCat_Ne_Num_Pagos.SelectedValue)) + Val(TxtInicialPay.Text)
            Dim W_Ult_Pago As Decimal
            ' The last payment takes whatever balance the other payments leave. With a balance of
            ' 12000, four payments of 3000 and 1000 initial: 12000 - (3000 * 3 + 1000) = 2000.
            ' With monthly payments of 4000 the result is -1000, which is rejected.
            W_Ult_Pago = Funciones.No_money(W_SaldoNeg) - ((Val(TxtMontoMenPay.Text) * (Val(DdlCat_Ne_Num_Pagos.SelectedValue) - 1)) + Val(TxtInicialPay.Text))
            If W_Ult_Pago <= 0 Then
                W_Resultado = "Error Al Generar Calendario Ultimo Pago Negativo, Valide El Monto De Sus Pagos"
                GoTo Salir
            End If
            ' TxtInicialPay is already required at the top of this mode, so both initial-payment
            ' minimums apply to every plan that reaches this point.
            If TxtInicialPay.Text <> "" Then
                If Math.Round(Val(TxtInicialPay.Text), 0) < Math.Round((W_SaldoNeg * 0.03)) Then
                    W_Resultado = "El Pago Inicial No Pueden Ser Menor A " & to_money(Math.Round((W_SaldoNeg * 0.03)))
                    GoTo Salir
                End If
                If Val(TxtInicialPay.Text) < 500 Then
                    W_Resultado = "El Pago Inicial No Pueden Ser Menor A $500"
                    GoTo Salir
                End If
            End If
            ' The monthly amount is held to the same $500 floor as the initial payment.
            If Val(TxtMontoMenPay.Text) < 500 Then
                W_Resultado = "Los Montos De Pago No Pueden Ser Menor A $500"
                GoTo Salir
            End If
        ElseIf V_Bandera = 5 Then
            ' Mode 5 runs the mode 3 checks, but without the PR_CF_COMPRASDISP ceiling and without
            ' the positive-discount rule, so it does not read the session credit.
            If RblTipo.SelectedValue = "Seleccione" Then
                W_Resultado = "Seleccione Una Opción De Negociar Por (1)"
                GoTo Salir
            End If
            If TxtSaldoNegociado.Text = "" Then
                W_Resultado = "Capture " & RblTipo.SelectedValue & " A Negociar (2)"
                GoTo Salir
            End If
            If TxtFechaInicial90.Text = "" Then
                W_Resultado = "Seleccione Fecha De Pago (3)"
                GoTo Salir
            End If
            If TxtFecha190.Text = "" Then
                W_Resultado = "Seleccione Fecha De Pago (4)"
                GoTo Salir
            End If
            If TxtFecha290.Text = "" Then
                W_Resultado = "Seleccione Fecha De Pago (5)"
                GoTo Salir
            End If
            If TxtFecha390.Text = "" And TxtPago390.Text <> "" Then
                W_Resultado = "Seleccione Fecha De Pago (6)"
                GoTo Salir
            End If

            If TxtInicial90.Text = "" Then
                W_Resultado = "Capture El Monto De Pago (3)"
                GoTo Salir
            End If
            If TxtPago190.Text = "" Then
                W_Resultado = "Capture El Monto De Pago (4)"
                GoTo Salir
            End If
            If TxtPago290.Text = "" Then
                W_Resultado = "Capture El Monto De Pago (5)"
                GoTo Salir
            End If
            If TxtPago390.Text = "" And TxtFecha390.Text <> "" Then
                W_Resultado = "Capture El Monto De Pago (6)"
                GoTo Salir
            End If

            ' Blank optional amounts count as 0, and the rounded sum must equal W_SaldoNeg
            ' exactly, as in mode 3.
            If Math.Round(Val(TxtInicial90.Text) + Val(TxtPago190.Text) + Val(TxtPago290.Text) + Val(TxtPago390.Text), 2) <> Val(W_SaldoNeg) Then
                W_Resultado = "La Suma De Los Pagos Es Distinto A " & to_money(W_SaldoNeg)
                GoTo Salir
            End If

            ' The initial payment is required above, so the 3% and $500 minimums always apply in
            ' this mode.
            If TxtInicial90.Text <> "" Then
                If Math.Round(Val(TxtInicial90.Text), 0) < Math.Round((W_SaldoNeg * 0.03)) Then
                    W_Resultado = "El Pago Inicial No Puede Ser Menor A " & to_money(Math.Round((W_SaldoNeg * 0.03)))
                    GoTo Salir
                End If
                If Val(TxtInicial90.Text) < 500 Then
                    W_Resultado = "El Pago Inicial No Puede Ser Menor A $500"
                    GoTo Salir
                End If
            End If

            ' The second and third payments must be at least $500; the fourth is checked only when
            ' present.
            If Val(TxtPago190.Text) < 500 Then
                W_Resultado = "El Pago No Puede Ser Menor A $500 (4)"
                GoTo Salir
            End If
            If Val(TxtPago290.Text) < 500 Then
                W_Resultado = "El Pago  No Puede Ser Menor A $500 (5)"
                GoTo Salir
            End If
            If Val(TxtPago390.Text) < 500 And TxtPago390.Text <> "" Then
                W_Resultado = "El Pago  No Puede Ser Menor A $500 (6)"
                GoTo Salir
            End If
            ' The date rules run only after all amount rules have passed.
            If W_Resultado = "OK" Then
                If TxtFechaInicial90.Text = TxtFecha190.Text Then
                    W_Resultado = "La Fecha Del Pago Inicial Igual A La Fecha De Primer Pago (3)=(4)"
                    GoTo Salir
                End If
                ' The fourth date is used only when both its date and its amount are filled, which
                ' the pairing checks above guarantee.
                If TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                    Dim Var_Fecha_Pago(4) As Date
                    For V_i = 1 To 4 Step 1
                        Select Case V_i
                            Case 1
                                Var_Fecha_Pago(V_i) = TxtFechaInicial90.Text
                                If Var_Fecha_Pago(V_i) < CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 14, Now) Then
                                    W_Resultado = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                    GoTo Salir
                                End If
                            Case 2
                                Var_Fecha_Pago(V_i) = TxtFecha190.Text
                                If Var_Fecha_Pago(V_i) <= CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) <= Var_Fecha_Pago(V_i - 1) Then
                                    W_Resultado = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 31, Var_Fecha_Pago(V_i - 1)) Then
                                    W_Resultado = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                    GoTo Salir
                                End If
                            Case 3
                                Var_Fecha_Pago(V_i) = TxtFecha290.Text
                                If Var_Fecha_Pago(V_i) <= CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) <= Var_Fecha_Pago(V_i - 1) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 31, Var_Fecha_Pago(V_i - 1)) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                    GoTo Salir
                                End If
                            Case 4
                                Var_Fecha_Pago(V_i) = TxtFecha390.Text
                                If Var_Fecha_Pago(V_i) <= CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha De Pago 3 No Puede Ser Menor Hoy (6)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) <= Var_Fecha_Pago(V_i - 1) Then
                                    W_Resultado = "La Fecha De Pago 3 No Puede Ser Menor A Fecha De Pago 2 (6)"
                                    GoTo Salir
                                End If
                                ' The 107-day cap here is the same as in mode 3 and matches the
                                ' chained 14 + 31 + 31 + 31 day limits.
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, CInt(107), Now) Then
                                    W_Resultado = "La Fecha De Pago 3 No Puede Ser Mayor A " & DateAdd(DateInterval.Day, CInt(107), Now).ToString.Substring(0, 10) & " (6)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 31, Var_Fecha_Pago(V_i - 1)) Then
                                    W_Resultado = "La Fecha De Pago 3 No Puede Ser Mayor A 31 Dias De La Fecha 2 (6)"
                                    GoTo Salir
                                End If
                        End Select

                    Next
                Else
                    ' The three-date path repeats the mode 3 rules: the initial payment within
                    ' fourteen days, each later date strictly after the previous one, and gaps of
                    ' at most 31 days.
                    Dim Var_Fecha_Pago(3) As Date
                    For V_i = 1 To 3 Step 1
                        Select Case V_i
                            Case 1
                                Var_Fecha_Pago(V_i) = TxtFechaInicial90.Text
                                If Var_Fecha_Pago(V_i) < CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 14, Now) Then
                                    W_Resultado = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                    GoTo Salir
                                End If
                            Case 2
                                Var_Fecha_Pago(V_i) = TxtFecha190.Text
                                If Var_Fecha_Pago(V_i) <= CDate(Now.ToShortDateString) Then
                                    W_Resultado = "LA Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) <= Var_Fecha_Pago(V_i - 1) Then
                                    W_Resultado = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 31, Var_Fecha_Pago(V_i - 1)) Then
                                    W_Resultado = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                    GoTo Salir
                                End If
                            Case 3
                                Var_Fecha_Pago(V_i) = TxtFecha290.Text
                                If Var_Fecha_Pago(V_i) <= CDate(Now.ToShortDateString) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) <= Var_Fecha_Pago(V_i - 1) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                    GoTo Salir
                                End If
                                If Var_Fecha_Pago(V_i) > DateAdd(DateInterval.Day, 31, Var_Fecha_Pago(V_i - 1)) Then
                                    W_Resultado = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                    GoTo Salir
                                End If
                        End Select
                    Next
                End If
            End If

        End If
' Every jump lands here, as does normal completion. The caller receives "OK" or the single message
' that was set.
Salir:
        W_Res = W_Resultado
        Return W_Res


    End Function

End Class
