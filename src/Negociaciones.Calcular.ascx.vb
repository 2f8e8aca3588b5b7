Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class Negociaciones
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Validates the settlement form selected by V_Bandera and returns "OK" or the message of the
    ''' check that decided the result. Modes 1 and 2 read the "U" controls, 3 and 5 the "90"
    ''' controls, 4 the "Pay" controls and 6 the "12" controls. Any other value runs no checks and
    ''' returns "OK". Callers compare against the exact text "OK".
    ''' </summary>
    Public Function Calcular(ByVal V_Bandera As Integer) As String
        ' Both labels are cleared on every call, so text left from an earlier validation never
        ' shows beside the new result.
        LblSaldoReal.Text = ""
        LblEtiquetaNego.Text = ""
        ' V_Mensaje starts as "OK", and each If chain below overwrites it with the message of its
        ' first failing check, so the agent sees one problem per call.
        Dim V_Mensaje As String
        ' Modes 1 and 3 read PR_CF_COMPRASDISP from this object, so "Credito" must already be in
        ' Session before those modes are validated.
        Dim V_Credito As Credito = DirectCast(Session("Credito"), Credito)

        'VALIDA SALDOS
        Dim V_SaldoNegociado As Double
        V_Mensaje = "OK"
        ' The negotiated balance is resolved before the mode branch because every 3% minimum below
        ' is taken from it. When "Descuento" is chosen, the typed value is a percentage, so the
        ' balance comes from the discounted-balance label and not from the text box.
        If V_Bandera = 6 Then
            If RblTipo0.SelectedValue = "Descuento" Then
                ' Unlike the branch for the other modes, this result is not passed through Val and
                ' is converted to Double directly when assigned.
                V_SaldoNegociado = No_Money(LblMinSaldoNego1.Text)
            Else
                V_SaldoNegociado = No_Money(TxtSaldoNegociado0.Text)
            End If
        Else
            If RblTipo.SelectedValue = "Descuento" Then
                ' Val reads the leading number of a string and gives 0 when it finds none. An
                ' empty label therefore makes V_SaldoNegociado 0, and every 3% minimum built from
                ' it 0 as well.
                V_SaldoNegociado = Val(No_Money(LblMinSaldoNego0.Text))
            Else
                V_SaldoNegociado = Val(No_Money(TxtSaldoNegociado.Text))
            End If
        End If

        ' Mode 1 runs three stages in order: required fields, then amounts, then dates. Each stage
        ' is one If chain, and a later stage runs only when the earlier one left "OK".
        If V_Bandera = 1 Then 'Validacion para Negociar 3 Pagos
            ' "Seleccione" is the placeholder item of the radio list, meaning no way of
            ' negotiating has been picked yet.
            If RblTipo.SelectedValue = "Seleccione" Then
                V_Mensaje = "Seleccione La Opción Negociar Por (1)"
            ElseIf TxtSaldoNegociado.Text = "" Then
                ' An empty amount box is reported with the chosen option's own value in the
                ' message, so the wording follows the radio list.
                V_Mensaje = "Capture " & RblTipo.SelectedValue & " A Negociar (2)"
            ElseIf TxtFechaPagoInicialU.Text = "" And TxtPagoInicialU.Text <> "" Then
                ' The initial payment is optional, but its amount and date must be both filled or
                ' both empty. This message and the one after it report either half given alone.
                V_Mensaje = "Seleccione La Fecha Del Pago Inicial"
            ElseIf TxtFechaPagoInicialU.Text <> "" And TxtPagoInicialU.Text = "" Then
                V_Mensaje = "Seleccione El Monto Del Pago Inicial"
            ElseIf TxtMontoPagosU.Text = "" Then 'Pago único
                ' The single payment's amount and date are required whether or not an initial
                ' payment is given.
                V_Mensaje = "Capture El Monto Del Pago (3)"
            ElseIf TxtFechaPagoU.Text = "" Then
                V_Mensaje = "Seleccione La Fecha Del Pago (4)"
            Else
                If RblTipo.SelectedValue = "Descuento" Then
                    ' Discounts are compared as numbers. For example, a typed 35 against a maximum
                    ' label of 30 fails, while 30 itself passes.
                    If Val(TxtSaldoNegociado.Text) > Val(LblDescuentoMaximo0.Text) Then
                        V_Mensaje = "El Descuento No Puede Ser Mayor A " & LblDescuentoMaximo0.Text & "2"
                    ElseIf Val(TxtSaldoNegociado.Text) <= 0 Then
                        ' Reached for a discount of zero or less, so the discount path always
                        ' reduces the balance by some percentage.
                        V_Mensaje = "Etiqueta De Negociación Incorrecta Seleccione Pago Unico Sin Quita De capital"
                    Else
                        ' The two amounts must add up to the discounted balance shown in
                        ' LblMinSaldoNego0. The label text is converted to a number for the
                        ' comparison, and the sum is rounded to 2 decimals first.
                        If Math.Round(Val(TxtMontoPagosU.Text) + Val(TxtPagoInicialU.Text), 2) <> LblMinSaldoNego0.Text Then
                            V_Mensaje = "La suma De Los Pagos No Coincide Con El Saldo Negociado " & LblMinSaldoNego0.Text & " (2)"
                        End If
                        ' This runs whether or not the sum check above failed. It rewrites the
                        ' payment box, and the value it writes is not validated in this call.
                        If TxtMontoPagosU.Text = "0" Then
                            ' Payment = available balance less the discount percent. For example,
                            ' 10,000 with a 30 discount gives 10,000 - 3,000 = 7,000.00.
                            TxtMontoPagosU.Text = Math.Round(Val(V_Credito.PR_CF_COMPRASDISP) - Val(V_Credito.PR_CF_COMPRASDISP) * (Val(TxtSaldoNegociado.Text) / 100), 2)
                        End If
                    End If
                Else
                    ' When negotiating by balance, the typed amount must lie between the minimum
                    ' in LblMinSaldoNego and the credit's PR_CF_COMPRASDISP, both ends included.
                    If Val(TxtSaldoNegociado.Text) < Val(No_Money(LblMinSaldoNego.Text)) Then
                        V_Mensaje = "El Saldo Negociado No Puede Ser Menor A " & LblMinSaldoNego.Text
                    ElseIf Val(TxtSaldoNegociado.Text) > Val(V_Credito.PR_CF_COMPRASDISP) Then
                        ' A balance above the available amount is refused with the same message
                        ' used for a non-positive discount.
                        V_Mensaje = "Etiqueta De Negociación Incorrecta Seleccione Pago Unico Sin Quita De capital"
                    ElseIf Math.Round(Val(TxtMontoPagosU.Text) + Val(TxtPagoInicialU.Text), 2) <> TxtSaldoNegociado.Text Then 'Validar Las sumas
                        ' The typed text is converted to a number for the comparison. For example,
                        ' payments of 3,000 and 7,000 match a typed 10000, and an empty initial
                        ' payment adds 0.
                        V_Mensaje = "La suma De Los Pagos No Coincide Con El Saldo Negociado" & to_money(TxtSaldoNegociado.Text) & " (2)"
                    ElseIf TxtPagoInicialU.Text <> "" And Math.Round(Val(TxtPagoInicialU.Text), 0) < Math.Round(V_SaldoNegociado * 0.03) Then
                        ' The initial payment, rounded to a whole number, must reach 3% of the
                        ' negotiated balance. For example, 20,000 needs 600, so 599.6 rounds to
                        ' 600 and passes, while 599.4 rounds to 599 and fails.
                        V_Mensaje = "El Pago Inicial No Puede Ser Menor A " & to_money(Math.Round(V_SaldoNegociado * 0.03))
                    ElseIf TxtPagoInicialU.Text <> "" And Val(TxtPagoInicialU.Text) < 500 Then
                        ' This floor is checked after the 3% rule, so it decides for balances
                        ' below about 16,667, where 3% is under 500.
                        V_Mensaje = "El Pago Inicial No Puede Ser Menor A $500"
                    End If
                End If

                Dim V_FechaInicial As Date
                Dim V_Fecha1 As Date
                ' Dates are checked only after every amount check has passed, so the user sees one
                ' error at a time.
                If V_Mensaje = "OK" Then
                    ' With an initial payment, both dates are read and checked against each other.
                    ' Without one, only the single payment date is checked.
                    If TxtFechaPagoInicialU.Text <> "" Then
                        ' The texts are converted to Date by the current culture's rules. A text
                        ' that cannot be read as a date raises an exception instead of returning a
                        ' message.
                        V_FechaInicial = TxtFechaPagoInicialU.Text 'Pago Inicial
                        V_Fecha1 = TxtFechaPagoU.Text 'Pago 1
                        ' The short date string converts to today at midnight, so a payment dated
                        ' today is accepted. DateAdd on Now keeps the current time of day, so a
                        ' date exactly 15 days ahead, taken as midnight, still passes.
                        If V_FechaInicial < Now.ToShortDateString Then
                            V_Mensaje = "La Fecha De Pago Inicial No Puede Ser Menor A " & Now.ToShortDateString.ToString().Substring(0, 10)
                        ElseIf V_FechaInicial > DateAdd(DateInterval.Day, 15, Now) Then
                            ' The 15-day limit is counted from now, not from any other payment.
                            V_Mensaje = "La Fecha De Pago Inicial No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 15, Now).ToString().Substring(0, 10)
                        ElseIf V_Fecha1 < V_FechaInicial Then
                            ' Together with the equality check last in this chain, payment 1 must
                            ' fall strictly after the initial payment.
                            V_Mensaje = "La Fecha De Pago No Puede Ser Menor A  Pago Inicial (4)"
                        ElseIf V_Fecha1 > DateAdd(DateInterval.Day, 29, Now) Then
                            ' This limit is also counted from now, so a late initial payment
                            ' leaves less room. An initial payment 15 days out leaves payment 1 at
                            ' most 14 days after it.
                            V_Mensaje = "La Fecha De Pago No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 29, Now).ToString().Substring(0, 10) & " (4)"
                        ElseIf V_Fecha1 = V_FechaInicial Then
                            ' Equal dates are reported last, so a same-day pair that also breaks a
                            ' range limit shows the range message instead.
                            V_Mensaje = "La Fecha De Pago Inicial No Puede Ser Igual A La Fecha De Pago"
                        End If
                    Else
                        ' Without an initial payment the single payment must fall between today
                        ' and 29 days from now.
                        V_Fecha1 = TxtFechaPagoU.Text 'Pago 1
                        If V_Fecha1 > DateAdd(DateInterval.Day, 29, Now) Then
                            V_Mensaje = "La Fecha De Pago No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 29, Now).ToString().Substring(0, 10) & " (4)"
                        ElseIf V_Fecha1 < Now.ToShortDateString Then
                            ' Comparing with today's short date string lets a payment dated today
                            ' pass, as in the initial-payment check.
                            V_Mensaje = "La Fecha De Pago No Puede Ser Menor A " & Now.ToShortDateString.ToString().Substring(0, 10)
                        End If
                    End If
                End If
            End If
        ElseIf V_Bandera = "2" Then '2 Pagos
            ' Mode 2 has no "Seleccione" check and no discount branch. The typed amount is always
            ' treated as a balance.
            If TxtSaldoNegociado.Text = "" Then
                V_Mensaje = "Capture " & RblTipo.SelectedValue & " A Negociar (2)"
            ElseIf TxtFechaPagoInicialU.Text = "" And TxtPagoInicialU.Text <> "" Then
                ' From here on, mode 2 uses the same required fields as mode 1, including the rule
                ' that the initial amount and date go together.
                V_Mensaje = "Seleccione La Fecha Del Pago Inicial"
            ElseIf TxtFechaPagoInicialU.Text <> "" And TxtPagoInicialU.Text = "" Then
                V_Mensaje = "Seleccione El Monto Del Pago Inicial"
            ElseIf TxtMontoPagosU.Text = "" Then
                V_Mensaje = "Capture El Monto Del Pago (3)"
            ElseIf TxtFechaPagoU.Text = "" Then
                V_Mensaje = "Seleccione La Fecha Del Pago (4)"
            Else
                ' Mode 2 checks only the lower bound on the balance. There is no comparison with
                ' the available amount.
                If Val(TxtSaldoNegociado.Text) < Val(No_Money(LblMinSaldoNego.Text)) Then
                    V_Mensaje = "El Saldo Negociado No Puede Ser Menor A " & LblMinSaldoNego.Text
                ElseIf Math.Round(Val(TxtMontoPagosU.Text) + Val(TxtPagoInicialU.Text), 2) <> TxtSaldoNegociado.Text Then 'Validar Las sumas
                    ' The sum rule is the same as in mode 1: the rounded total of both payments
                    ' must equal the typed balance, with an empty initial payment adding 0.
                    V_Mensaje = "La suma De Los Pagos No Coincide Con El Saldo Negociado" & to_money(TxtSaldoNegociado.Text) & " (2)"
                ElseIf Math.Round(Val(TxtPagoInicialU.Text), 0) <> 0 And Math.Round(Val(TxtPagoInicialU.Text), 0) < Math.Round(V_SaldoNegociado * 0.03) Then
                    ' The 3% rule is skipped when the initial amount rounds to 0, not when the box
                    ' is empty. A typed 0.4 skips it but still fails the 500 floor below.
                    V_Mensaje = "El Pago Inicial No Puede Ser Menos A " & to_money(Math.Round(V_SaldoNegociado * 0.03))
                ElseIf TxtPagoInicialU.Text <> "" And Val(TxtPagoInicialU.Text) < 500 Then
                    ' The floor applies whenever the initial box has any text, even when the 3%
                    ' check was skipped.
                    V_Mensaje = "El Pago Inicial No Puede Ser Menor A $500"
                End If
                Dim V_FechaInicial As Date
                Dim V_Fecha1 As Date
                ' Dates follow the same rules and messages as mode 1 and are checked only when
                ' every amount passed.
                If V_Mensaje = "OK" Then
                    If TxtFechaPagoInicialU.Text <> "" Then
                        V_FechaInicial = TxtFechaPagoInicialU.Text 'Pago Inicial
                        V_Fecha1 = TxtFechaPagoU.Text 'Pago 1
                        If V_FechaInicial < Now.ToShortDateString Then
                            V_Mensaje = "La Fecha De Pago Inicial No Puede Ser Menor A " & Now.ToShortDateString.ToString().Substring(0, 10)
                        ElseIf V_FechaInicial > DateAdd(DateInterval.Day, 15, Now) Then
                            V_Mensaje = "La Fecha De Pago Inicial No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 15, Now).ToString().Substring(0, 10)
                        ElseIf V_Fecha1 < V_FechaInicial Then
                            V_Mensaje = "La Fecha De Pago No Puede Ser Menor A  Pago Inicial (4)"
                        ElseIf V_Fecha1 > DateAdd(DateInterval.Day, 29, Now) Then
                            V_Mensaje = "La Fecha De Pago No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 29, Now).ToString().Substring(0, 10) & " (4)"
                        ElseIf V_Fecha1 = V_FechaInicial Then
                            V_Mensaje = "La Fecha De Pago Inicial No Puede Ser Igual A La Fecha De Pago"
                        End If
                    Else
                        V_Fecha1 = TxtFechaPagoU.Text 'Pago 1
                        If V_Fecha1 > DateAdd(DateInterval.Day, 29, Now) Then
                            V_Mensaje = "La Fecha De Pago No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 29, Now).ToString().Substring(0, 10) & " (4)"
                        ElseIf V_Fecha1 < Now.ToShortDateString Then
                            V_Mensaje = "La Fecha De Pago No Puede Ser Menor A " & Now.ToShortDateString.ToString().Substring(0, 10)
                        End If
                    End If
                End If
            End If
        ElseIf V_Bandera = 3 Then 'Validación Negociando 4 Pagos
            ' Mode 3 checks required fields and amounts in one If chain, so the sum, the
            ' available-balance cap and the minimums are reached only once every required box is
            ' filled.
            If RblTipo.SelectedValue = "Seleccione" Then
                V_Mensaje = "Seleccione Una Opción De Negociar Por (1)"
            ElseIf TxtSaldoNegociado.Text = "" Then
                V_Mensaje = "Capture " & RblTipo.SelectedValue & " A Negociar (2)"
            ElseIf TxtFechaInicial90.Text = "" Then
                ' Only the initial payment and payment 1 are required. Payments 2 and 3 may stay
                ' empty and then add 0 to the sum.
                V_Mensaje = "Seleccione Fecha De Pago (3)"
            ElseIf TxtFecha190.Text = "" Then
                V_Mensaje = "Seleccione Fecha De Pago (4)"
            ElseIf TxtInicial90.Text = "" Then
                V_Mensaje = "Capture El Monto De Pago (3)"
            ElseIf TxtPago190.Text = "" Then
                V_Mensaje = "Capture El Monto De Pago (4)"
            ElseIf Math.Round(Val(TxtInicial90.Text) + Val(TxtPago190.Text) + Val(TxtPago290.Text) + Val(TxtPago390.Text), 2) <> Val(V_SaldoNegociado) Then
                ' For example, 1,000 + 3,000 + 3,000 + 3,000 matches a balance of 10,000. In
                ' discount mode the target is the discounted balance from LblMinSaldoNego0, not
                ' the typed percentage.
                V_Mensaje = "La Suma De Los Pagos Es Distinto A " & to_money(V_SaldoNegociado)
            ElseIf Val(TxtSaldoNegociado.Text) > Val(V_Credito.PR_CF_COMPRASDISP) And RblTipo.SelectedValue <> "Descuento" Then
                ' The available-balance cap applies only when negotiating by balance, because in
                ' discount mode the typed value is a percentage.
                V_Mensaje = "Etiqueta De Negociación Incorrecta Seleccione Pago A 90 Dias Sin Quita De Capital"
            ElseIf Val(TxtSaldoNegociado.Text) <= 0 And RblTipo.SelectedValue = "Descuento" Then
                V_Mensaje = "Etiqueta De Negociación Incorrecta Seleccione Pago A 90 Dias Sin Quita De Capital"
            ElseIf TxtInicial90.Text <> "" And Math.Round(Val(TxtInicial90.Text), 0) < Math.Round(V_SaldoNegociado * 0.03) Then
                ' In discount mode the 3% is taken from the discounted balance. For example, 8,000
                ' gives 240, and the 500 floor below is then the limit that decides.
                V_Mensaje = "El Pago Inicial No Puede Ser Menor A " & to_money(Math.Round(V_SaldoNegociado * 0.03))
            ElseIf TxtInicial90.Text <> "" And Val(TxtInicial90.Text) < 500 Then
                V_Mensaje = "El Pago Inicial No Puede Ser Menor A $500"
            ElseIf Val(TxtPago190.Text) < 500 Then
                ' Payment 1 must be at least 500. Payments 2 and 3 have no minimum in this mode.
                V_Mensaje = "El Pago No Puede Ser Menor A $500 (4)"
            End If

            If V_Mensaje = "OK" Then 'Validacion de fechas
                ' The raw texts are compared, so two spellings of the same date pass here and are
                ' caught instead by the strictly-after check on payment 1.
                If TxtFechaInicial90.Text = TxtFecha190.Text Then
                    V_Mensaje = "La Fecha Del Pago Inicial Igual A La Fecha De Primer Pago (3)=(4)"
                ElseIf TxtPago390.Text <> "" And TxtFecha390.Text <> "" And TxtPago290.Text <> "" And TxtFecha290.Text <> "" Then ' si hay 4 pagos
                    ' The array is used from index 1, so V_Fecha(i - 1) always holds the previous
                    ' payment's date. Index 0 stays unused.
                    Dim V_Fecha(4) As Date
                    ' This path needs amount and date for both payments 2 and 3. If only payment 2
                    ' is complete, the three-payment path runs; otherwise just two dates are
                    ' checked.
                    For i As Integer = 1 To 4 '4 Pagos
                        Select Case i
                            Case 1
                                V_Fecha(i) = TxtFechaInicial90.Text
                                ' The cases run in index order, and Exit For stops at the first
                                ' bad date, so the later dates are not looked at once one fails.
                                If V_Fecha(i) < Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 14, Now) Then
                                    ' DateAdd on Now keeps the time of day. At 10:00, a date 14
                                    ' days ahead, read as midnight, passes, while one 15 days
                                    ' ahead fails.
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                    Exit For
                                End If
                            Case 2
                                V_Fecha(i) = TxtFecha190.Text
                                ' Later payments use <=, so each one must be strictly after today,
                                ' unlike the initial payment.
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    ' An equal date also fails here, so each payment must fall on
                                    ' a later day than the one before.
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    ' Consecutive payments may be at most 31 days apart. For
                                    ' example, an initial payment on 1 March allows payment 1 up
                                    ' to 1 April.
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                    Exit For
                                End If
                            Case 3
                                V_Fecha(i) = TxtFecha290.Text
                                ' Payment 2 follows the same rules as payment 1, measured against
                                ' payment 1's date.
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                    Exit For
                                End If
                            Case 4
                                V_Fecha(i) = TxtFecha390.Text
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha De Pago 3 No Puede Ser Menor Hoy (6)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 3 No Puede Ser Menor A Fecha De Pago 2 (6)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 107, Now) Then
                                    ' The 107-day cap is checked before the 31-day gap. Since 14 +
                                    ' 31 + 31 + 31 = 107, a chain where every step uses its full
                                    ' allowance ends exactly at the cap.
                                    V_Mensaje = "La Fecha De Pago 3 No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 107, Now).ToString().Substring(0, 10) & " (6)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 3 No Puede Ser Mayor A 31 Dias De La Fecha 2 (6)"
                                    Exit For
                                End If
                        End Select
                    Next
                ElseIf TxtPago290.Text <> "" And TxtFecha290.Text <> "" Then ' si hay 3 pagos
                    ' Three payments use the same rules as four, without the 107-day cap.
                    Dim V_Fecha(3) As Date
                    ' The three-payment path repeats the first three steps of the four-payment
                    ' checks, with the same limits and messages.
                    For i As Integer = 1 To 3
                        Select Case i
                            Case 1
                                V_Fecha(i) = TxtFechaInicial90.Text
                                If V_Fecha(i) < Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 14, Now) Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                    Exit For
                                End If
                            Case 2
                                V_Fecha(i) = TxtFecha190.Text
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "LA Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                    Exit For
                                End If
                            Case 3
                                V_Fecha(i) = TxtFecha290.Text
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                    Exit For
                                End If
                        End Select
                    Next
                Else ' si hay 2 pagos
                    ' Two payments: only the initial date and payment 1 are checked. Payments 2
                    ' and 3 are ignored here even if partly filled.
                    Dim V_Fecha(2) As Date
                    For i As Integer = 1 To 2
                        Select Case i
                            Case 1
                                V_Fecha(i) = TxtFechaInicial90.Text
                                If V_Fecha(i) < Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 14, Now) Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                    Exit For
                                End If
                            Case 2
                                V_Fecha(i) = TxtFecha190.Text
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "LA Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                    Exit For
                                End If
                        End Select
                    Next
                End If
            End If
        ElseIf V_Bandera = 4 Then 'Negociar Por Numero De Pagos
            ' Mode 4 takes the number of payments from the dropdown. One monthly amount repeats,
            ' and the balance left over becomes the last payment.
            If RblTipo.SelectedValue = "Seleccione" Then
                ' Mode 4 first requires every field in order. Only when all are filled does the
                ' Else run the date and amount checks.
                V_Mensaje = "Seleccione Una Opción De Negociar Por (1)"
            ElseIf TxtSaldoNegociado.Text = "" Then
                V_Mensaje = "Capture " & RblTipo.SelectedValue & " A Negociar (2)"
            ElseIf DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione" Then
                ' "Seleccione" is the placeholder of the payment-count list, so past this check
                ' its value is a number that Val can read.
                V_Mensaje = "Seleccione El Número De Pagos (3)"
            ElseIf TxtInicialPay.Text = "" Then
                V_Mensaje = "Capture El Monto Del Pago Inicial (4)"
            ElseIf TxtFechaInicialPay.Text = "" Then
                V_Mensaje = "Capture La Fecha Del Pago Inicial (5)"
            ElseIf TxtMontoMenPay.Text = "" Then
                V_Mensaje = "Capture El Monto De Las Mensualidades (6)"
            ElseIf TxtFechaMenPay.Text = "" Then
                V_Mensaje = "Capture El Dia De Pago (7)"
            Else
                Dim V_Fecha1 As Date
                Dim V_Fecha2 As Date

                ' Both dates are converted by the current culture's rules. An unreadable date
                ' raises an exception rather than returning a message.
                V_Fecha1 = TxtFechaInicialPay.Text
                V_Fecha2 = TxtFechaMenPay.Text

                ' The initial payment must fall between today and 14 days from now.
                If V_Fecha1 < Now.ToShortDateString Then
                    V_Mensaje = "La Fecha De Pago Inicial No Puede Ser Menor A Hoy (5)"
                ElseIf V_Fecha1 > DateAdd(DateInterval.Day, 14, Now) Then
                    V_Mensaje = "La Fecha De Pago Inicial No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 14, Now).ToString().Substring(0, 10) & "(5)"
                ElseIf TxtFechaInicialPay.Text = TxtFechaMenPay.Text Then
                    ' Equal date texts are refused here, and a later initial date is refused next,
                    ' so the monthly payment day must come after the initial payment.
                    V_Mensaje = "La Fecha De Pago Inicial No Puede Ser Igual A Los Dias De Pago (5)=(7)"
                ElseIf V_Fecha1 > V_Fecha2 Then
                    V_Mensaje = "La Fecha De Pago Inicial No Puede Ser Mayor A La Fecha De Pago (5)"
                ElseIf V_Fecha2 > DateAdd(DateInterval.Day, 29, V_Fecha1) Then
                    ' This limit is counted from the initial date, not from now. For example, an
                    ' initial payment on 5 May allows a payment day up to 3 June.
                    V_Mensaje = "Los Dias De Pago No Pueden Ser Mayor A " & DateAdd(DateInterval.Day, 29, V_Fecha1).ToString().Substring(0, 10)
                End If

                Dim V_SumaPagos As Double
                V_SumaPagos = Val(TxtMontoMenPay.Text * Val(DdlCat_Ne_Num_Pagos.SelectedValue)) + Val(TxtInicialPay.Text)

                Dim V_UltimoPago As Decimal
                ' Last payment = balance - (monthly x (n - 1) + initial). For example, 12,000 with
                ' n = 6, monthly 1,800 and initial 1,000 gives 12,000 - 10,000 = 2,000.
                V_UltimoPago = No_Money(V_SaldoNegociado) - (Val(TxtMontoMenPay.Text) * (Val(DdlCat_Ne_Num_Pagos.SelectedValue) - 1) + Val(TxtInicialPay.Text))
                ' These amount checks run even when a date check above already failed. Any amount
                ' error replaces the date message, so the date error is returned only when every
                ' amount check passes.
                If V_UltimoPago <= 0 Then ' Si el ultimo pago sale negativo es por que los pagos no son correctos
                    V_Mensaje = "Error Al Generar Calendario Ultimo Pago Negativo, Valide El Monto De Sus Pagos"
                ElseIf TxtInicialPay.Text <> "" And Math.Round(Val(TxtInicialPay.Text), 0) < Math.Round((V_SaldoNegociado * 0.03)) Then
                    ' For example, a balance of 12,000 needs an initial payment of at least 360 by
                    ' this rule, and then at least 500 by the floor below.
                    V_Mensaje = "El Pago Inicial No Puede Ser Menor A " & to_money(Math.Round(V_SaldoNegociado * 0.03))
                ElseIf Val(TxtInicialPay.Text) < 500 Then
                    ' No empty check is needed because the initial amount was required above.
                    V_Mensaje = "El Pago Inicial No Puede Ser Menor A $500"
                ElseIf Val(TxtMontoMenPay.Text) < 500 Then
                    ' The monthly amount has its own 500 floor, while the computed last payment
                    ' only has to be above zero.
                    V_Mensaje = "Los Montos De Pago No Puede Ser Menor A $500"
                End If
            End If
        ElseIf V_Bandera = 5 Then 'Validación Negociando 4 Pagos
            ' Mode 5 repeats mode 3 but does not compare the balance with the available amount and
            ' has no discount rules. Only the sum, the minimums and the dates are enforced.
            If RblTipo.SelectedValue = "Seleccione" Then
                V_Mensaje = "Seleccione Una Opción De Negociar Por (1)"
            ElseIf TxtSaldoNegociado.Text = "" Then
                V_Mensaje = "Capture " & RblTipo.SelectedValue & " A Negociar (2)"
            ElseIf TxtFechaInicial90.Text = "" Then
                V_Mensaje = "Seleccione Fecha De Pago (3)"
            ElseIf TxtFecha190.Text = "" Then
                V_Mensaje = "Seleccione Fecha De Pago (4)"
            ElseIf TxtInicial90.Text = "" Then
                V_Mensaje = "Capture El Monto De Pago (3)"
            ElseIf TxtPago190.Text = "" Then
                V_Mensaje = "Capture El Monto De Pago (4)"
            ElseIf Math.Round(Val(TxtInicial90.Text) + Val(TxtPago190.Text) + Val(TxtPago290.Text) + Val(TxtPago390.Text), 2) <> Val(V_SaldoNegociado) Then
                ' The sum rule matches mode 3. With payments 2 and 3 empty, the initial payment
                ' and payment 1 alone must equal the balance.
                V_Mensaje = "La Suma De Los Pagos Es Distinto A " & to_money(V_SaldoNegociado)
            ElseIf TxtInicial90.Text <> "" And Math.Round(Val(TxtInicial90.Text), 0) < Math.Round((V_SaldoNegociado * 0.03)) Then
                ' The same 3% and 500 minimums as in mode 3 apply to the initial payment.
                V_Mensaje = "El Pago Inicial No Puede Ser Menor A " & to_money(Math.Round(V_SaldoNegociado * 0.03))
            ElseIf TxtInicial90.Text <> "" And Val(TxtInicial90.Text) < 500 Then
                V_Mensaje = "El Pago Inicial No Puede Ser Menor A $500"
            ElseIf Val(TxtPago190.Text) < 500 Then
                V_Mensaje = "El Pago No Puede Ser Menor A $500 (4)"
            End If

            ' Mode 5 dates follow the mode 3 rules exactly: the same three paths, the 14-day
            ' start, the 31-day gaps and the 107-day cap on payment 3.
            If V_Mensaje = "OK" Then 'Validacion de fechas
                If TxtFechaInicial90.Text = TxtFecha190.Text Then
                    V_Mensaje = "La Fecha Del Pago Inicial Igual A La Fecha De Primer Pago (3)=(4)"
                ElseIf TxtPago390.Text <> "" And TxtFecha390.Text <> "" And TxtPago290.Text <> "" And TxtFecha290.Text <> "" Then ' si hay 4 pagos
                    Dim V_Fecha(4) As Date
                    For i As Integer = 1 To 4 '4 Pagos
                        Select Case i
                            Case 1
                                V_Fecha(i) = TxtFechaInicial90.Text
                                If V_Fecha(i) < Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 14, Now) Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                    Exit For
                                End If
                            Case 2
                                V_Fecha(i) = TxtFecha190.Text
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                    Exit For
                                End If
                            Case 3
                                V_Fecha(i) = TxtFecha290.Text
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                    Exit For
                                End If
                            Case 4
                                V_Fecha(i) = TxtFecha390.Text
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha De Pago 3 No Puede Ser Menor Hoy (6)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 3 No Puede Ser Menor A Fecha De Pago 2 (6)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 107, Now) Then
                                    ' The cap is counted from now, while the gap below is counted
                                    ' from payment 2, so either limit can be the one that fails.
                                    V_Mensaje = "La Fecha De Pago 3 No Puede Ser Mayor A " & DateAdd(DateInterval.Day, 107, Now).ToString().Substring(0, 10) & " (6)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 3 No Puede Ser Mayor A 31 Dias De La Fecha 2 (6)"
                                    Exit For
                                End If
                        End Select
                    Next
                ElseIf TxtPago290.Text <> "" And TxtFecha290.Text <> "" Then ' si hay 3 pagos
                    ' As in mode 3, this path runs when payment 2 has both amount and date but
                    ' payment 3 does not.
                    Dim V_Fecha(3) As Date
                    For i As Integer = 1 To 3
                        Select Case i
                            Case 1
                                V_Fecha(i) = TxtFechaInicial90.Text
                                If V_Fecha(i) < Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 14, Now) Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                    Exit For
                                End If
                            Case 2
                                V_Fecha(i) = TxtFecha190.Text
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "LA Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                    Exit For
                                End If
                            Case 3
                                V_Fecha(i) = TxtFecha290.Text
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                    Exit For
                                End If
                        End Select
                    Next
                Else ' si hay 2 pagos
                    ' As in mode 3, only the initial date and payment 1 are checked here.
                    Dim V_Fecha(2) As Date
                    For i As Integer = 1 To 2
                        Select Case i
                            Case 1
                                V_Fecha(i) = TxtFechaInicial90.Text
                                If V_Fecha(i) < Now.ToShortDateString Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 14, Now) Then
                                    V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                    Exit For
                                End If
                            Case 2
                                V_Fecha(i) = TxtFecha190.Text
                                If V_Fecha(i) <= Now.ToShortDateString Then
                                    V_Mensaje = "LA Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                    Exit For
                                ElseIf V_Fecha(i) <= V_Fecha(i - 1) Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                    Exit For
                                ElseIf V_Fecha(i) > DateAdd(DateInterval.Day, 31, V_Fecha(i - 1)) Then
                                    V_Mensaje = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                    Exit For
                                End If
                        End Select
                    Next
                End If
            End If
        ElseIf V_Bandera = 6 Then 'Validación Negociando 12 Pagos
            ' Mode 6 uses its own controls, RblTipo0 and TxtSaldoNegociado0, and its balance was
            ' taken from LblMinSaldoNego1 or TxtSaldoNegociado0 at the start.
            If RblTipo0.SelectedValue = "Seleccione" Then
                V_Mensaje = "Seleccione Una Opción De Negociar Por (1)"
            ElseIf TxtSaldoNegociado0.Text = "" Then
                ' Mode 6 messages use the value chosen in RblTipo0, not RblTipo.
                V_Mensaje = "Capture " & RblTipo0.SelectedValue & " A Negociar (2)"
            ElseIf TxtFechaPagoInicial12.Text = "" Then
                ' Both dates are required even when 12 payments are chosen.
                V_Mensaje = "Seleccione Fecha De Pago (4)"
            ElseIf TxtFechaPago12.Text = "" Then
                V_Mensaje = "Seleccione Fecha De Pago (5)"
            ElseIf TxtPagoInicial12.Text = "" And DdlCat_Ne_Num_Pagos0.SelectedValue <> 12 Then
                ' With 12 payments chosen, both amount boxes may stay empty and the amount checks
                ' at the end are skipped too, so only the dates are validated.
                V_Mensaje = "Capture Monto De Pago Inicial"
            ElseIf TxtMontoPagos12.Text = "" And DdlCat_Ne_Num_Pagos0.SelectedValue <> 12 Then
                V_Mensaje = "Capture Monto De Mensualidades"
            Else
                ' This test is always true here, since reaching this Else means every required
                ' check passed and V_Mensaje is still "OK".
                If V_Mensaje = "OK" Then
                    ' V_Fecha(1) has two elements: 0 for the initial payment and 1 for the first
                    ' monthly payment.
                    Dim V_Fecha(1) As Date
                    V_Fecha(0) = TxtFechaPagoInicial12.Text
                    V_Fecha(1) = TxtFechaPago12.Text
                    ' The initial date must fall between today and 14 days from now. The first
                    ' monthly payment must come after it, by no more than 29 days.
                    If V_Fecha(0) < Now.ToShortDateString Then
                        V_Mensaje = "La Fecha De Pago 1 No Puede Ser Menor Hoy (4)"
                    ElseIf V_Fecha(0) > DateAdd(DateInterval.Day, 14, Now) Then
                        ' The limit is counted from now and keeps the time of day, as in the other
                        ' modes.
                        V_Mensaje = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (4)"
                    ElseIf V_Fecha(1) <= V_Fecha(0) Then
                        ' Equal dates fail here, so the first monthly payment must come on a later
                        ' day than the initial payment.
                        V_Mensaje = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                    ElseIf V_Fecha(1) > DateAdd(DateInterval.Day, 29, V_Fecha(0)) Then
                        ' The gap is counted from the initial date. For example, an initial
                        ' payment on 5 May allows the first monthly payment up to 3 June.
                        V_Mensaje = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (4)"
                    End If
                End If

                ' The amount checks run after the date checks and replace any date message, so a
                ' date error is returned only when all amounts pass.
                If DdlCat_Ne_Num_Pagos0.SelectedValue <> 12 Then 'Si selecciono un pago minimo
                    Dim V_SumaPagos As Double
                    V_SumaPagos = (Val(TxtMontoPagos12.Text) * Val(DdlCat_Ne_Num_Pagos0.SelectedValue - 1)) + Val(TxtPagoInicial12.Text)

                    Dim V_UltimoPago As Decimal
                    ' Last payment = balance - (monthly x (n - 1) + initial). For example, 6,000
                    ' with n = 4, monthly 1,500 and initial 1,000 gives 6,000 - 5,500 = 500.
                    V_UltimoPago = No_Money(V_SaldoNegociado) - (Val(TxtMontoPagos12.Text) * Val(DdlCat_Ne_Num_Pagos0.SelectedValue - 1) + Val(TxtPagoInicial12.Text))
                    ' Here a last payment of exactly zero is accepted. Mode 4 rejects zero.
                    If V_UltimoPago < 0 Then ' Si el ultimo pago sale negativo es por que los pagos no son correctos
                        V_Mensaje = "Error Al Generar Calendario Ultimo Pago Negativo, Valide El Monto De Sus Pagos"
                    ElseIf TxtPagoInicial12.Text <> "" And Math.Round(Val(TxtPagoInicial12.Text), 0) < Math.Round(V_SaldoNegociado * 0.03) Then
                        ' For example, a balance of 6,000 needs an initial payment of at least 180
                        ' by this rule and at least 500 by the floor below.
                        V_Mensaje = "El Pago Inicial No Puede Ser Menor A " & to_money(Math.Round(V_SaldoNegociado * 0.03))
                    ElseIf Val(TxtPagoInicial12.Text) < 500 Then
                        ' No empty check is needed because the initial amount is required whenever
                        ' this block runs.
                        V_Mensaje = "El Pago Inicial No Puede Ser Menor A $500"
                    ElseIf Val(TxtMontoPagos12.Text) < 500 Then
                        ' The monthly amount must also reach 500, while the last payment may be
                        ' anything from 0 up.
                        V_Mensaje = "Los Montos De Pago No Puede Ser Menor A $500"
                    End If
                End If
            End If
        End If
        ' V_Mensaje stays "OK" unless a check replaced it, and mode 4 and mode 6 may replace it
        ' twice.
        Calcular = V_Mensaje
    End Function
End Class
