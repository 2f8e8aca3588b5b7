' Checks the payment plan typed into this negotiation control and returns "OK" or a single Spanish
' message naming the problem, often with the numbered field in parentheses. V_Bandera picks the
' rule set: 1 and 2 cover one payment with an optional initial payment, 3 and 5 cover an initial
' payment plus two or three dated payments, and 4 covers a monthly plan with a chosen number of
' payments. Every check reads the page's text boxes, labels and radio list directly, plus the
' Credito object stored in Session under "Credito". Each set first requires its fields, then
' checks amounts, then checks that dates fall in windows counted from today.
Imports System.Data.OracleClient
Imports System.math

Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

#Region "Calcular Fechas"



#End Region


#Region "Validaciones"


    ''' <summary>
    ''' Calcular runs the check set chosen by V_Bandera and returns the text left in Resp. In the
    ''' ElseIf chains, the first failing check sets the message. Checks written as separate If
    ''' blocks can overwrite an earlier message, so the last failure wins there. Changes the page as
    ''' it runs: two labels are cleared and, in one case, TxtMontoPagosU is rewritten.
    ''' </summary>
    Public Function Calcular(ByVal V_Bandera As Integer) As String
        'Valida Calculo
        LblSaldoReal.Text = ""
        ' Both labels are emptied on every call, even when validation fails, so any earlier
        ' calculation output is gone once this method runs.
        LblEtiquetaNego.Text = ""

        ' CType on a missing session entry gives Nothing. v_credito is only read where a zero
        ' payment amount is replaced in set 1, so that is the only place an empty session matters.
        Dim v_credito As Credito = CType(Session("Credito"), Credito)
        ' "OK" is the success value; any other text is a message for the user.
        Dim Resp As String = "OK" 'Valor Regresado de Calcular
        ' Sets 3, 4 and 5 use this amount. Sets 1 and 2 read the controls themselves. Val turns a
        ' blank text into 0 and stops at the first character it cannot read as part of a number.
        Dim saldo As Double
        'Tipo de Negociacion
        If RblTipo.SelectedValue = "Descuento" Then
            ' With "Descuento" the target amount is the label's value. Any other choice uses what
            ' the user typed in TxtSaldoNegociado.
            saldo = Val(LblMinSaldoNego0.Text) 'Calculo usando Saldo_minimo, si no usando Saldo Negociado del Cliente
        Else
            ' Any value other than "Descuento", including "Seleccione", lands here.
            saldo = Val(TxtSaldoNegociado.Text)
        End If


#Region "Validaciones Negociacion General"
        'V_Bandera= 1 (Negociacion General)
        If V_Bandera = 1 Then
            'Validar Negociar Por
            If RblTipo.SelectedValue = "Seleccione" Then
                ' Set 1: the ElseIf chain stops at the first missing field. The amount and date
                ' checks run only when every required field is filled.
                Resp = "Seleccione La Opción Negociar Por (1)"
            ElseIf TxtDescuentoCapturado.Text = "" Then
                ' The discount field only has to be non-blank. Its value is not read anywhere in
                ' this method.
                Resp = "Capture El Descuento Real"
            ElseIf TxtSaldoNegociado.Text = "" Then
                ' The message inserts the chosen option's text, such as "Descuento", into the
                ' prompt.
                Resp = "Capture " + RblTipo.SelectedValue + " A Negociar (2)"
            ElseIf TxtFechaPagoInicialU.Text = "" And TxtPagoInicialU.Text <> "" Then
                ' The initial payment is optional, but its date and amount must be both blank or
                ' both filled. These two ElseIf lines reject a field given without its partner.
                Resp = ("Seleccione La Fecha Del Pago Inicial")
            ElseIf TxtFechaPagoInicialU.Text <> "" And TxtPagoInicialU.Text = "" Then
                Resp = ("Seleccione El Monto Del Pago Inicial")
            ElseIf TxtMontoPagosU.Text = "" Then
                ' The main payment amount and date are always required, whether or not an initial
                ' payment exists.
                Resp = ("Capture El Monto Del Pago (3)")
            ElseIf TxtFechaPagoU.Text = "" Then
                Resp = ("Seleccione La Fecha Del Pago (4)")
            Else
                ' For "Descuento", the payments must add up to the minimum balance shown in the
                ' label. Any other option compares them with the typed negotiated amount.
                If RblTipo.SelectedValue = "Descuento" Then
                    ' Comparing a Double with label text makes VB convert the text to a number.
                    ' The sum is rounded to 2 decimals before it is compared with the label value.
                    If Math.Round(Val(TxtMontoPagosU.Text) + Val(TxtPagoInicialU.Text), 2) <> LblMinSaldoNego0.Text Then
                        ' The label text goes into the message as it stands, while the other
                        ' branch formats its amount through Funciones.to_money.
                        Resp = "La suma De Los Pagos No Coincide Con El Saldo Negociado " + LblMinSaldoNego0.Text + " (2)"
                    End If
                    ' This runs after the sum check, so it does not change Resp in this call. A
                    ' payment of "0" is replaced with PR_CF_COMPRASDISP minus TxtSaldoNegociado
                    ' percent of it. For example, 5000 and 20 give 5000 − 1000 = 4000. It runs
                    ' whether or not the sum check failed.
                    If TxtMontoPagosU.Text = "0" Then
                        TxtMontoPagosU.Text = Math.Round(Val(v_credito.PR_CF_COMPRASDISP) - (Val(v_credito.PR_CF_COMPRASDISP) * (Val(TxtSaldoNegociado.Text) / 100)), 2)
                    End If
                Else    'Cheque    'Capital
                    ' Example: payments of 1500.005 and 500 round to 2000.01, so a typed amount of
                    ' 2000 fails. A blank initial payment counts as 0 through Val.
                    If Math.Round(Val(TxtMontoPagosU.Text) + Val(TxtPagoInicialU.Text), 2) <> TxtSaldoNegociado.Text Then
                        Resp = "La suma De Los Pagos No Coincide Con El Saldo Negociado" + Funciones.to_money(TxtSaldoNegociado.Text) + " (2)"
                    End If
                End If
                'Validar Fechas
                If Resp = "OK" Then
                    If TxtFechaPagoInicialU.Text <> "" Then
                        ' Assigning text to a Date makes VB parse it with the current culture.
                        ' Text that is not a date throws instead of returning a message.
                        Dim fechaPI As Date = TxtFechaPagoInicialU.Text
                        Dim fechaP As Date = TxtFechaPagoU.Text
                        'Validar No retroactivo
                        If fechaPI < CDate(Now.ToShortDateString) Then
                            ' Keeps the first ten characters of the short date text for the
                            ' message.
                            Resp = "La Fecha De Pago Inicial No Puede Ser Menor A " + Now.ToShortDateString.ToString.Substring(0, 10)
                        ElseIf fechaPI > DateAdd(DateInterval.Day, 15, Now) Then
                            Resp = "La Fecha De Pago Inicial No Puede Ser Mayor A " + DateAdd(DateInterval.Day, 15, Now).ToString.Substring(0, 10)
                        ElseIf fechaP < fechaPI Then
                            Resp = "La Fecha De Pago No Puede Ser Menor A  Pago Inicial (4)"
                        ElseIf fechaP > DateAdd(DateInterval.Day, 29, Now) Then
                            Resp = "La Fecha De Pago No Puede Ser Mayor A " + DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10) + " (4)"
                        ElseIf fechaP = fechaPI Then
                            Resp = "La Fecha De Pago Inicial No Puede Ser Igual A La Fecha De Pago"
                        End If
                    Else    'Solo hay pago 1
                        ' With no initial payment, the single payment must fall between today and
                        ' 29 days from now. The upper bound is checked first.
                        Dim fechaP As Date = TxtFechaPagoU.Text
                        If fechaP > DateAdd(DateInterval.Day, 29, Now) Then
                            Resp = "La Fecha De Pago No Puede Ser Mayor A " + DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10) + " (4)"
                        ElseIf fechaP < CDate(Now.ToShortDateString) Then
                            Resp = "La Fecha De Pago No Puede Ser Menor A " + Now.ToShortDateString.ToString.Substring(0, 10)
                        End If
                    End If
                End If
            End If
        ElseIf V_Bandera = "2" Then
            ' Set 2 repeats set 1 but skips the "Negociar Por" and discount checks. It always
            ' compares the sum with TxtSaldoNegociado and never with the label, and it never
            ' rewrites a zero payment amount.
            If TxtSaldoNegociado.Text = "" Then
                Resp = "Capture " + RblTipo.SelectedValue + " A Negociar (2)"
            ElseIf TxtFechaPagoInicialU.Text = "" And TxtPagoInicialU.Text <> "" Then
                Resp = ("Seleccione La Fecha Del Pago Inicial")
            ElseIf TxtFechaPagoInicialU.Text <> "" And TxtPagoInicialU.Text = "" Then
                Resp = ("Seleccione El Monto Del Pago Inicial")
            ElseIf TxtMontoPagosU.Text = "" Then
                Resp = ("Capture El Monto Del Pago (3)")
            ElseIf TxtFechaPagoU.Text = "" Then
                Resp = ("Seleccione La Fecha Del Pago (4)")
            Else
                ' A blank or non-numeric TxtSaldoNegociado cannot be blank here, since the chain
                ' above already returned for blank. Any text VB cannot turn into a number makes
                ' this comparison throw.
                If Math.Round(Val(TxtMontoPagosU.Text) + Val(TxtPagoInicialU.Text), 2) <> TxtSaldoNegociado.Text Then
                    Resp = "La suma De Los Pagos No Coincide Con El Saldo Negociado" + Funciones.to_money(TxtSaldoNegociado.Text) + " (2)"
                End If
                'Validar Fechas
                If Resp = "OK" Then
                    If TxtFechaPagoInicialU.Text <> "" Then
                        ' Set 2 uses the same date windows as set 1: initial payment within today
                        ' to 15 days, main payment after it, not on the same day, and within 29
                        ' days.
                        Dim fechaPI As Date = TxtFechaPagoInicialU.Text
                        Dim fechaP As Date = TxtFechaPagoU.Text
                        'Validar No retroactivo
                        If fechaPI < CDate(Now.ToShortDateString) Then
                            Resp = "La Fecha De Pago Inicial No Puede Ser Menor A " + Now.ToShortDateString.ToString.Substring(0, 10)
                        ElseIf fechaPI > DateAdd(DateInterval.Day, 15, Now) Then
                            Resp = "La Fecha De Pago Inicial No Puede Ser Mayor A " + DateAdd(DateInterval.Day, 15, Now).ToString.Substring(0, 10)
                        ElseIf fechaP < fechaPI Then
                            Resp = "La Fecha De Pago No Puede Ser Menor A  Pago Inicial (4)"
                        ElseIf fechaP > DateAdd(DateInterval.Day, 29, Now) Then
                            Resp = "La Fecha De Pago No Puede Ser Mayor A " + DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10) + " (4)"
                        ElseIf fechaP = fechaPI Then
                            Resp = "La Fecha De Pago Inicial No Puede Ser Igual A La Fecha De Pago"
                        End If
                    Else    'Solo hay pago 1
                        ' Single payment only: the same today-to-29-days window as in set 1.
                        Dim fechaP As Date = TxtFechaPagoU.Text
                        If fechaP > DateAdd(DateInterval.Day, 29, Now) Then
                            Resp = "La Fecha De Pago No Puede Ser Mayor A " + DateAdd(DateInterval.Day, 29, Now).ToString.Substring(0, 10) + " (4)"
                        ElseIf fechaP < CDate(Now.ToShortDateString) Then
                            Resp = "La Fecha De Pago No Puede Ser Menor A " + Now.ToShortDateString.ToString.Substring(0, 10)
                        End If
                    End If
                End If
            End If
        ElseIf V_Bandera = 3 Then
            'Validar Negociar Por
            If RblTipo.SelectedValue = "Seleccione" Then
                ' Set 3 checks an initial payment, payments 1 and 2, and an optional payment 3.
                ' Dates are checked before amounts in the chain, so a missing date is reported
                ' even when amounts are also missing.
                Resp = "Seleccione Una Opción De Negociar Por (1)"
                'Validar Monto
            ElseIf TxtDescuentoCapturado.Text = "" Then
                Resp = "Capture El Descuento Real"
            ElseIf TxtSaldoNegociado.Text = "" Then
                Resp = "Capture " + RblTipo.SelectedValue + " A Negociar (2)"
            ElseIf TxtFechaInicial90.Text = "" Then
                ' The initial payment and payments 1 and 2 are required. Payment 3's date and
                ' amount must be both blank or both filled, as the two And tests show.
                Resp = "Seleccione Fecha De Pago (3)"
            ElseIf TxtFecha190.Text = "" Then
                Resp = "Seleccione Fecha De Pago (4)"
            ElseIf TxtFecha290.Text = "" Then
                Resp = "Seleccione Fecha De Pago (5)"
            ElseIf TxtFecha390.Text = "" And TxtPago390.Text <> "" Then
                Resp = "Seleccione Fecha De Pago (6)"
            ElseIf TxtInicial90.Text = "" Then
                Resp = "Capture El Monto De Pago (3)"
            ElseIf TxtPago190.Text = "" Then
                Resp = "Capture El Monto De Pago (4)"
            ElseIf TxtPago290.Text = "" Then
                Resp = "Capture El Monto De Pago (5)"
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text <> "" Then
                Resp = "Capture El Monto De Pago (6)"
            ElseIf Math.Round(Val(TxtInicial90.Text) + Val(TxtPago190.Text) + Val(TxtPago290.Text) + Val(TxtPago390.Text), 2) <> Val(saldo) Then
                'Validar Montos
                Resp = "La Suma De Los Pagos Es Distinto A " + Funciones.to_money(saldo)
            End If
            'Validaciones de Fechas
            If Resp = "OK" Then
                ' The date loop runs only when every field is present and the four amounts,
                ' rounded to 2 decimals, equal saldo. A blank third payment counts as 0. The dates
                ' are compared as text here, so the same day typed two ways passes this test and
                ' is then rejected by case 2's "not after" rule.
                If TxtFechaInicial90.Text = TxtFecha190.Text Then
                    Resp = "La Fecha Del Pago Inicial Igual A La Fecha De Primer Pago (3)=(4)"
                Else
                    ' The required-field checks already rejected payment 3 with only one of its
                    ' two fields, so reaching Else means both are blank and only three dates are
                    ' checked.
                    If TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                        ' The array has indexes 0 to 4. Index 0 is never set or read because case
                        ' 1 does not look back, and each later case compares with index i − 1, the
                        ' date before it.
                        Dim arr_fechas_n(4) As Date
                        For i As Integer = 1 To 4
                            Select Case i
                                Case 1
                                    ' CDate throws on text that is not a date instead of returning
                                    ' a message.
                                    arr_fechas_n(i) = CDate(TxtFechaInicial90.Text) 'Fecha 1
                                    ' The initial payment may be today, since the comparison is
                                    ' strict, and at most 14 days from now, counting the current
                                    ' time.
                                    If arr_fechas_n(i) < CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 14, Now) Then
                                        Resp = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                        Exit For
                                    End If
                                Case 2
                                    arr_fechas_n(i) = CDate(TxtFecha190.Text) 'Fecha 1
                                    ' Unlike the initial payment, payment 1 uses <=, so a payment
                                    ' 1 dated today is rejected. For example, with today the 10th,
                                    ' the earliest allowed date is the 11th.
                                    If arr_fechas_n(i) <= CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) <= arr_fechas_n(i - 1) Then
                                        Resp = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 31, arr_fechas_n(i - 1)) Then
                                        Resp = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                        Exit For
                                    End If
                                Case 3
                                    ' Payment 2 follows the same rules as payment 1, measured from
                                    ' payment 1.
                                    arr_fechas_n(i) = CDate(TxtFecha290.Text) 'Fecha 2
                                    If arr_fechas_n(i) <= CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) <= arr_fechas_n(i - 1) Then
                                        Resp = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 31, arr_fechas_n(i - 1)) Then
                                        Resp = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                        Exit For
                                    End If
                                Case 4
                                    ' Payment 3 has two upper bounds. The 107-days-from-now limit
                                    ' is checked before the 31-days-after-payment-2 limit, so that
                                    ' message is reported first when both fail.
                                    arr_fechas_n(i) = CDate(TxtFecha390.Text) 'Fecha 3
                                    If arr_fechas_n(i) <= CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha De Pago 3 No Puede Ser Menor Hoy (6)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) <= arr_fechas_n(i - 1) Then
                                        Resp = "La Fecha De Pago 3 No Puede Ser Menor A Fecha De Pago 2 (6)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 107, Now) Then
                                        Resp = "La Fecha De Pago 3 No Puede Ser Mayor A " + DateAdd(DateInterval.Day, 107, Now).ToString.Substring(0, 10) + " (6)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 31, arr_fechas_n(i - 1)) Then
                                        Resp = "La Fecha De Pago 3 No Puede Ser Mayor A 31 Dias De La Fecha 2 (6)"
                                        Exit For
                                    End If
                            End Select
                        Next
                    Else 'Solo 2 pagos
                        ' Three slots at indexes 1 to 3 for the initial payment and payments 1 and
                        ' 2. The rules match the four-date loop without payment 3's checks.
                        Dim arr_fechas_n(3) As Date
                        For i As Integer = 1 To 3
                            Select Case i
                                Case 1
                                    arr_fechas_n(i) = CDate(TxtFechaInicial90.Text) 'Fecha 1
                                    If arr_fechas_n(i) < CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 14, Now) Then
                                        Resp = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                        Exit For
                                    End If
                                Case 2
                                    arr_fechas_n(i) = CDate(TxtFecha190.Text) 'Fecha 1
                                    If arr_fechas_n(i) <= CDate(Now.ToShortDateString) Then
                                        Resp = "LA Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) <= arr_fechas_n(i - 1) Then
                                        Resp = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 31, arr_fechas_n(i - 1)) Then
                                        Resp = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                        Exit For
                                    End If
                                Case 3
                                    arr_fechas_n(i) = CDate(TxtFecha290.Text) 'Fecha 2
                                    If arr_fechas_n(i) <= CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) <= arr_fechas_n(i - 1) Then
                                        Resp = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 31, arr_fechas_n(i - 1)) Then
                                        Resp = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                        Exit For
                                    End If
                            End Select
                        Next
                    End If
                End If
            End If

        ElseIf V_Bandera = 4 Then
            'Validar Negociar Por
            If RblTipo.SelectedValue = "Seleccione" Then
                ' Set 4 checks a monthly plan: an initial payment and date, a monthly amount and
                ' pay date, and a number of payments from the dropdown. Unlike sets 1 to 3, it
                ' does not require the discount field or test that the payments add up to the
                ' amount.
                Resp = "Seleccione Una Opción De Negociar Por (1)"
                'Validar Monto
            ElseIf TxtSaldoNegociado.Text = "" Then
                Resp = "Capture " + RblTipo.SelectedValue + " A Negociar (2)"
            ElseIf DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione" Then
                ' "Seleccione" in the dropdown means no count was chosen. Any other value is read
                ' with Val below.
                Resp = "Seleccione El Número De Pagos (3)"
            ElseIf TxtInicialPay.Text = "" Then
                Resp = "Capture El Monto Del Pago Inicial (4)"
            ElseIf TxtFechaInicialPay.Text = "" Then
                Resp = "Capture La Fecha Del Pago Inicial (5)"
            ElseIf TxtMontoMenPay.Text = "" Then
                Resp = "Capture El Monto De Las Mensualidades (6)"
            ElseIf TxtFechaMenPay.Text = "" Then
                Resp = "Capture El Dia De Pago (7)"
            Else
                ' Both texts are converted with CDate, so text that is not a date throws here.
                Dim fechaPI As Date = CDate(TxtFechaInicialPay.Text)
                Dim fechaP As Date = CDate(TxtFechaMenPay.Text)
                ' The initial date may be today through 14 days from now, counting the current
                ' time.
                If fechaPI < CDate(Now.ToShortDateString) Then
                    Resp = "La Fecha De Pago Inicial No Puede Ser Menor A Hoy (5)"
                ElseIf fechaPI > DateAdd(DateInterval.Day, 14, Now) Then
                    Resp = "La Fecha De Pago Inicial No Puede Ser Mayor A " + DateAdd(DateInterval.Day, 14, Now).ToString.Substring(0, 10) + "(5)"
                ElseIf TxtFechaInicialPay.Text = TxtFechaMenPay.Text Then 'Fecha 1
                    Resp = "La Fecha De Pago Inicial No Puede Ser Igual A Los Dias De Pago (5)=(7)"
                ElseIf fechaPI > fechaP Then
                    Resp = ("La Fecha De Pago Inicial No Puede Ser Mayor A La Fecha De Pago (5)")
                ElseIf fechaP > DateAdd(DateInterval.Day, 29, fechaPI) Then
                    Resp = ("Los Dias De Pago No Pueden Ser Mayor A " + DateAdd(DateInterval.Day, 29, fechaPI).ToString.Substring(0, 10))
                End If
                'Calcular  Saldo Final y ultimo pago
                Dim saldo_final As Double, ultimo_pago As Decimal

                ' Total of the initial payment plus the monthly amount times the number of
                ' payments. CDbl, unlike Val, throws on a monthly amount that is not numeric.
                saldo_final = Val((CDbl(TxtMontoMenPay.Text) * Val(DdlCat_Ne_Num_Pagos.SelectedValue))) + Val(TxtInicialPay.Text)
                saldo = Funciones.No_money(saldo)
                ' The last payment takes whatever is left after the initial payment and all
                ' monthly payments but one. With saldo 10000, initial 1000, monthly 1500 and 6
                ' payments: 10000 − (1500 × 5 + 1000) = 1500.
                ultimo_pago = (saldo) - ((Val(TxtMontoMenPay.Text) * (Val(DdlCat_Ne_Num_Pagos.SelectedValue) - 1)) + Val(TxtInicialPay.Text))
                ' This test runs even when a date check above already set a message. A negative or
                ' zero last payment then replaces that message. With a monthly amount of 2000 in
                ' the example above, 10000 − 11000 = −1000, which fails.
                If ultimo_pago <= 0 Then
                    Resp = "Error Al Generar Calendario Ultimo Pago Negativo, Valide El Monto De Sus Pagos"
                End If
            End If
        ElseIf V_Bandera = 5 Then
            'Validar Negociar Por
            If RblTipo.SelectedValue = "Seleccione" Then
                ' Set 5 runs the same checks as set 3, message for message: required fields, the
                ' four amounts adding up to saldo, then the ordered date windows.
                Resp = "Seleccione Una Opción De Negociar Por (1)"
                'Validar Monto
            ElseIf TxtDescuentoCapturado.Text = "" Then
                Resp = "Capture El Descuento Real"
            ElseIf TxtSaldoNegociado.Text = "" Then
                Resp = "Capture " + RblTipo.SelectedValue + " A Negociar (2)"
            ElseIf TxtFechaInicial90.Text = "" Then
                Resp = "Seleccione Fecha De Pago (3)"
            ElseIf TxtFecha190.Text = "" Then
                Resp = "Seleccione Fecha De Pago (4)"
            ElseIf TxtFecha290.Text = "" Then
                Resp = "Seleccione Fecha De Pago (5)"
            ElseIf TxtFecha390.Text = "" And TxtPago390.Text <> "" Then
                Resp = "Seleccione Fecha De Pago (6)"
            ElseIf TxtInicial90.Text = "" Then
                Resp = "Capture El Monto De Pago (3)"
            ElseIf TxtPago190.Text = "" Then
                Resp = "Capture El Monto De Pago (4)"
            ElseIf TxtPago290.Text = "" Then
                Resp = "Capture El Monto De Pago (5)"
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text <> "" Then
                Resp = "Capture El Monto De Pago (6)"
            ElseIf Math.Round(Val(TxtInicial90.Text) + Val(TxtPago190.Text) + Val(TxtPago290.Text) + Val(TxtPago390.Text), 2) <> Val(saldo) Then
                'Validar Montos
                Resp = "La Suma De Los Pagos Es Distinto A " + Funciones.to_money(saldo)
            End If
            'Validaciones de Fechas
            If Resp = "OK" Then
                ' Text comparison as in set 3: only dates typed identically are caught here. Other
                ' equal dates fail in case 2.
                If TxtFechaInicial90.Text = TxtFecha190.Text Then
                    Resp = "La Fecha Del Pago Inicial Igual A La Fecha De Primer Pago (3)=(4)"
                Else
                    If TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                        ' Four-date path, taken only when payment 3 has both its amount and its
                        ' date.
                        Dim arr_fechas_n(4) As Date
                        For i As Integer = 1 To 4
                            Select Case i
                                Case 1
                                    arr_fechas_n(i) = CDate(TxtFechaInicial90.Text) 'Fecha 1
                                    ' The initial payment must be today or later and within 14
                                    ' days of now.
                                    If arr_fechas_n(i) < CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 14, Now) Then
                                        Resp = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                        Exit For
                                    End If
                                Case 2
                                    arr_fechas_n(i) = CDate(TxtFecha190.Text) 'Fecha 1
                                    ' Later payments must be strictly after today and after the
                                    ' previous date, and at most 31 days after it.
                                    If arr_fechas_n(i) <= CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) <= arr_fechas_n(i - 1) Then
                                        Resp = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 31, arr_fechas_n(i - 1)) Then
                                        Resp = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                        Exit For
                                    End If
                                Case 3
                                    arr_fechas_n(i) = CDate(TxtFecha290.Text) 'Fecha 2
                                    If arr_fechas_n(i) <= CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) <= arr_fechas_n(i - 1) Then
                                        Resp = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 31, arr_fechas_n(i - 1)) Then
                                        Resp = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                        Exit For
                                    End If
                                Case 4
                                    arr_fechas_n(i) = CDate(TxtFecha390.Text) 'Fecha 3
                                    If arr_fechas_n(i) <= CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha De Pago 3 No Puede Ser Menor Hoy (6)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) <= arr_fechas_n(i - 1) Then
                                        Resp = "La Fecha De Pago 3 No Puede Ser Menor A Fecha De Pago 2 (6)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 107, Now) Then
                                        Resp = "La Fecha De Pago 3 No Puede Ser Mayor A " + DateAdd(DateInterval.Day, 107, Now).ToString.Substring(0, 10) + " (6)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 31, arr_fechas_n(i - 1)) Then
                                        Resp = "La Fecha De Pago 3 No Puede Ser Mayor A 31 Dias De La Fecha 2 (6)"
                                        Exit For
                                    End If
                            End Select
                        Next
                    Else 'Solo 2 pagos
                        ' Three-date path when payment 3 is blank in both its fields.
                        Dim arr_fechas_n(3) As Date
                        For i As Integer = 1 To 3
                            Select Case i
                                Case 1
                                    ' The initial payment may fall on today, as in set 3.
                                    arr_fechas_n(i) = CDate(TxtFechaInicial90.Text) 'Fecha 1
                                    If arr_fechas_n(i) < CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha Del Pago Inicial No Puede Ser Menor A Hoy (3)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 14, Now) Then
                                        Resp = "La Fecha Del Pago Inicial No Puede Ser Mayor A 15 Dias (3)"
                                        Exit For
                                    End If
                                Case 2
                                    arr_fechas_n(i) = CDate(TxtFecha190.Text) 'Fecha 1
                                    ' Payment 1 must be after today and after the initial date.
                                    If arr_fechas_n(i) <= CDate(Now.ToShortDateString) Then
                                        Resp = "LA Fecha De Pago 1 No Puede Ser Menor A Hoy (4)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) <= arr_fechas_n(i - 1) Then
                                        Resp = "La Fecha De Pago 1 No Puede Ser Menor A Fecha De Pago Inicial (4)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 31, arr_fechas_n(i - 1)) Then
                                        Resp = "La Fecha De Pago 1 No Puede Exceder 31 Dias De La Fecha De Pago Inicial (4)"
                                        Exit For
                                    End If
                                Case 3
                                    arr_fechas_n(i) = CDate(TxtFecha290.Text) 'Fecha 2
                                    ' Payment 2 must be after today and at most 31 days after
                                    ' payment 1.
                                    If arr_fechas_n(i) <= CDate(Now.ToShortDateString) Then
                                        Resp = "La Fecha De Pago 2 No Puede Ser Menor Hoy (5)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) <= arr_fechas_n(i - 1) Then
                                        Resp = "La Fecha De Pago 2 No Puede Ser Menor A Fecha De Pago 1 (5)"
                                        Exit For
                                    ElseIf arr_fechas_n(i) > DateAdd(DateInterval.Day, 31, arr_fechas_n(i - 1)) Then
                                        Resp = "La Fecha De Pago 2 No Puede Exceder 31 Dias De La Fecha De Pago 1 (5)"
                                        Exit For
                                    End If
                            End Select
                        Next
                    End If
                End If
            End If
        End If
#End Region

        ' A V_Bandera outside 1 to 5 matches no branch, so the method returns "OK" without
        ' checking anything.
        Calcular = Resp
    End Function
#End Region
End Class
