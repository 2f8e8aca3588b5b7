' Saves a special negotiation agreed with a customer as one record per installment, through
' Class_Negociaciones.GuardarNego. GuardarNegociacion first decides whether the contact counts as
' inbound or outbound, using the session typeCall value or the RblHist_Ge_Inoutbound selection. It
' then branches on the display text of the chosen negotiation type to pick which page fields hold
' the amounts and dates. Single-payment types read the TxtPagoInicialU/TxtMontoPagosU pair, the
' 90-day types read an initial payment plus up to three monthly fields, and the monthly plans read
' every row of the GvCalendario grid. Every save call shares the credit, product, agency, user,
' call data and a summary comment, and differs only in amount, date, sequence number, closing flag
' and installment count.
Imports System
Imports System.Data
Imports System.Data.OracleClient
Imports System.Math
Imports Funciones
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Drawing.Imaging
Imports iTextSharp.text.html
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports Telerik.Web.UI

Imports System.Web.HttpContext
Imports System.Web.Mail
Partial Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl


    ''' <summary>
    ''' Writes the installments of the negotiation currently filled in on the control, and Telefono,
    ''' Correo and V_orden are passed unchanged to every save call. Nothing is returned, because the
    ''' records are written as a side effect, one GuardarNego call per installment in ascending
    ''' sequence order. An exception from any call ends the method before the later calls run.
    ''' </summary>
    Public Sub GuardarNegociacion(ByVal Telefono As String, ByVal Correo As String, ByVal V_orden As Integer)
        Dim V_Comentario As String
        Dim V_Secuencia As String
        Dim V_Negociacion As String
        Dim V_NumDeNegociaciones As Integer
        Dim Rs As DataTable

        ' The session objects are cast with CType, so a missing entry yields Nothing.
        ' usuario.CAT_LO_USUARIO is read in every save call, so the USUARIO entry must be present
        ' for any branch that saves.
        Dim Credito As Credito = CType(Me.Session("Credito"), Credito)
        Dim usuario As USUARIO = CType(Me.Session("USUARIO"), USUARIO)
        Dim App As Aplicacion = CType(Me.Session("Aplicacion"), Aplicacion)

        V_Comentario = ""

        '01072013 Se Agregan Variables----------------------------------------
        Dim _V_in_out As String = ""
        ' These values travel with every installment. _V_in_out is IN or OUT and is also written
        ' into the summary comment, _V_proceso is N2 for inbound and N1 otherwise, and the call id
        ' and phone number come from the session.
        Dim _v_call_id As String = ""
        Dim _vphone As String = ""
        Dim _V_proceso As String = ""
        '---------------------------------------------------------------------

        Try
            ' A typeCall of 1 marks an inbound call and 2 an outbound one. Any other value falls
            ' back to the agent's choice in RblHist_Ge_Inoutbound.
            If Me.Session("typeCall") = 1 Then
                V_NumDeNegociaciones = 1
                _V_proceso = "N2"
                _V_in_out = "IN"
            ElseIf Me.Session("typeCall") = 2 Then
                V_NumDeNegociaciones = 0
                _V_proceso = "N1"
                _V_in_out = "OUT"
            Else
                ' IN gives inbound, while GT and every other selection, including no selection,
                ' give outbound.
                If RblHist_Ge_Inoutbound.SelectedValue = "IN" Then
                    V_NumDeNegociaciones = 1
                    _V_proceso = "N2"
                    _V_in_out = "IN"
                ElseIf RblHist_Ge_Inoutbound.SelectedValue = "GT" Then
                    V_NumDeNegociaciones = 0
                    _V_proceso = "N1"
                    _V_in_out = "OUT"
                Else
                    V_NumDeNegociaciones = 0
                    _V_proceso = "N1"
                    _V_in_out = "OUT"
                End If
            End If

            _v_call_id = CStr(Me.Session("call_id"))
            _vphone = CStr(Me.Session("phoneNumber"))

        Catch ex As Exception
            ' This is reached when reading or comparing the session typeCall value throws, for
            ' example when it holds text that cannot be compared with a number. The same
            ' radio-button rule as the inner Else then decides the direction, and the call values
            ' are read again.
            If RblHist_Ge_Inoutbound.SelectedValue = "IN" Then
                V_NumDeNegociaciones = 1
                _V_proceso = "N2"
                _V_in_out = "IN"
            ElseIf RblHist_Ge_Inoutbound.SelectedValue = "GT" Then
                V_NumDeNegociaciones = 0
                _V_proceso = "N1"
                _V_in_out = "OUT"
            Else
                V_NumDeNegociaciones = 0
                _V_proceso = "N1"
                _V_in_out = "OUT"
            End If
            _v_call_id = CStr(Me.Session("call_id"))
            _vphone = CStr(Me.Session("phoneNumber"))
        End Try

        Dim V_MontoNego As Double
        ' The Descuento type takes the negotiated amount from the minimum-balance label, and any
        ' other type takes the typed balance. Val reads only the leading number in the text, so
        ' 1500.75 gives 1500.75, while a leading currency sign gives 0 and a thousands comma ends
        ' the number early (1,500 gives 1).
        If RblTipo.SelectedValue = "Descuento" Then
            V_MontoNego = Val(LblMinSaldoNego0.Text)
        Else
            V_MontoNego = Val(TxtSaldoNegociado.Text)
        End If


        Dim V_caja1, V_aux1, V_caja2, V_aux2 As String
        V_caja1 = 0
        V_aux1 = 0
        V_caja2 = 0
        V_aux2 = 0

        V_Negociacion = ""
        V_Secuencia = ""

        'Calculo de Quita y Descuento
        If Val(V_MontoNego) < Val(Credito.PR_CF_COMPRASDISP) Then
            V_caja2 = " una quita "
            V_aux2 = Val(Credito.PR_CF_COMPRASDISP) - Val(V_MontoNego)
        ElseIf Val(V_MontoNego) >= Val(Credito.PR_CF_COMPRASDISP) Then
            V_caja2 = " un descuento "
            V_aux2 = Val(Credito.PR_CF_SALDOACTUAL) - Val(V_MontoNego)
        End If

        If Val(V_MontoNego) >= TxtPR_CF_SALDOACTUAL.Text Then
            '0 0
            V_caja1 = "0"
            V_aux1 = "0"
        ElseIf Val(V_MontoNego) >= Val(Credito.PR_CF_COMPRASDISP) And Val(V_MontoNego) < Val(Credito.PR_CF_SALDOACTUAL) Then

            If Val(V_MontoNego) = CDbl(Credito.PR_CF_COMPRASDISP) Then
                '0 descuento
                V_caja1 = Val(Credito.vi_comisiones) + Val(Credito.vi_intereses)
                V_aux1 = "0"
            Else
                'Descuento 0
                V_caja1 = Val(Credito.PR_CF_SALDOACTUAL) - Val(V_MontoNego)
                V_aux1 = "0"
            End If
        ElseIf Val(V_MontoNego) < Val(Credito.PR_CF_COMPRASDISP) Then
            V_aux1 = CDbl(Credito.PR_CF_COMPRASDISP) - Val(V_MontoNego)
            V_caja1 = Val(Credito.vi_comisiones) + Val(Credito.vi_intereses)

        End If


        'PR_CF_COMPRASDISP
        'vi_comisiones
        'vi_intereses
        'PR_CF_SALDOACTUAL
        'Monto Aceptado por el cliente


        Rs = New DataTable
        ' Rs collects one Fecha/Pago row per installment, in the same order as the save calls.
        Rs.Columns.Add("Fecha", GetType(String))
        Rs.Columns.Add("Pago", GetType(String))
        'Guardar Negociaciones

        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then
            V_Negociacion = "SETTLEMENT"
            'guardar negociaciones
            If TxtPagoInicialU.Text = "" Then
                ' The summary reads: repaired phone, IN/OUT, S for a single payment, negotiated
                ' amount, PI, then amount and compact date twice. With no initial payment, the
                ' same payment fills both slots. Each date has its slashes removed and keeps
                ' characters 0-3 and 6-7, so a dd/mm/yyyy text becomes ddmmyy. A date text shorter
                ' than eight characters after removing the slashes throws
                ' ArgumentOutOfRangeException.
                V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " S" & " " & V_MontoNego & " PI " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)


                ' This is a single record: sequence 1, closing flag 1 (the argument after
                ' LblPR_MC_CODIGO) and installment count 1 (the last argument), with DAILY
                ' frequency. The available-purchases text is stripped of $ and commas, and
                ' LblEtiquetaNego is joined with TxtDescuentoCapturado.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, usuario.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN ESPECIAL", _V_proceso, "", V_Comentario, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, "1")

                ' V_Secuencia holds, as text, the number of installments written in this branch.
                V_Secuencia = "1"

                Rs.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)
            Else
                ' With an initial payment, the summary lists that payment and its date first and
                ' the remaining payment second.
                V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " S" & " " & V_MontoNego & " PI " & TxtPagoInicialU.Text & " " & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)
                ' The initial payment is saved as sequence 1 with closing flag 0 and count 2. Its
                ' comment is built differently from the summary, from the type name, the amount
                ' formatted by to_money and the agent's free comment.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPagoInicialU.Text, TxtFechaPagoInicialU.Text, usuario.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN ESPECIAL", _V_proceso, "", "Negociacion " & DdlTiposNegociaciones.SelectedItem.ToString & " Por " & to_money(V_MontoNego) & " " & TxtHist_Ge_Comentario.Text, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, "2")

                ' The remaining payment closes the plan: sequence 2, flag 1 and count 2, with the
                ' shared summary comment.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, usuario.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN ESPECIAL", _V_proceso, "", V_Comentario, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, "2")

                V_Secuencia = "2"

                Rs.Rows.Add(TxtFechaPagoInicialU.Text, TxtPagoInicialU.Text)
                Rs.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)
            End If

        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
            ' The 90-day plan has an initial payment and one to three monthly payments. How many
            ' depends on which of the second- and third-month fields are empty, and the same test
            ' is repeated for the summary, the count and the save calls.
            V_Negociacion = "MULTIPAYMENT"


            ' When only the first month is filled, the summary says 1 meses and the plan has two
            ' installments. The day of month in the summary is the first two characters of the
            ' first-month date, so that text must be at least two characters long.
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                V_Secuencia = "2"
                V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " M" & " " & V_MontoNego & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 1 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"


                Rs.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                Rs.Rows.Add(TxtFecha190.Text, TxtPago190.Text)

            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " M" & " " & V_MontoNego & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 2 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"

                V_Secuencia = "3"


                Rs.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                Rs.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                Rs.Rows.Add(TxtFecha290.Text, TxtPago290.Text)

            Else
                V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " M" & " " & V_MontoNego & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 3 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"

                V_Secuencia = "4"

                Rs.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                Rs.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                Rs.Rows.Add(TxtFecha290.Text, TxtPago290.Text)
                Rs.Rows.Add(TxtFecha390.Text, TxtPago390.Text)

            End If

            ' segundaNegociacion holds the total installment count (2, 3 or 4) and is passed as
            ' the last argument of every save call in this plan. For example, an initial payment
            ' plus two months gives 3 on all three records.
            Dim segundaNegociacion As String = ""
            'guardar negociaciones
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                segundaNegociacion = "2"
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                segundaNegociacion = "3"
            Else
                segundaNegociacion = "4"
            End If
            ' The initial payment is sequence 1 with flag 0. This plan uses the NEGOCIACIÓN
            ' category, MONTHLY frequency and LblEtiquetaNego alone, without the captured
            ' discount.
            Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtInicial90.Text, TxtFechaInicial90.Text, usuario.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica",
                        LblPR_CA_AGENCIA.Text, "PR",
                        "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
                        LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)

            ' The first monthly payment is sequence 2. It carries closing flag 1 only when it is
            ' the last installment, that is, when all second- and third-month fields are empty.
            If TxtPago290.Text = "" And TxtFecha290.Text = "" And TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, usuario.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica",
                                                    LblPR_CA_AGENCIA.Text, "PR",
                                                    "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
                                                    LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)


            Else
                ' A later month follows, so this record is not marked as closing.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, usuario.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica",
                                   LblPR_CA_AGENCIA.Text, "PR",
                                   "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
                                   LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)
            End If


            ' Sequence 3 is written with flag 1 when both third-month fields are empty, and with
            ' flag 0 when all second- and third-month fields are filled. Any other partial fill
            ' writes no sequence 3 record.
            If TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, usuario.CAT_LO_USUARIO, "Negociacion", "3", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)
            ElseIf TxtPago290.Text <> "" And TxtFecha290.Text <> "" And TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, usuario.CAT_LO_USUARIO, "Negociacion", "3", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)
            End If

            ' Sequence 4 is written, always as the closing installment, only when both third-month
            ' fields are filled.
            If TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then

                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago390.Text, TxtFecha390.Text, usuario.CAT_LO_USUARIO, "Negociacion", "4", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)
            End If

        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
            ' This type follows the same three-way test and writes records with the same arguments
            ' as the preceding 90-day type.
            V_Negociacion = "MULTIPAYMENT"

            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " M" & " " & V_MontoNego & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 1 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"

                V_Secuencia = "2"

                Rs.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                Rs.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " M" & " " & V_MontoNego & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 2 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"

                V_Secuencia = "3"

                Rs.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                Rs.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                Rs.Rows.Add(TxtFecha290.Text, TxtPago290.Text)

            Else
                V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " M" & " " & V_MontoNego & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 3 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"

                V_Secuencia = "4"

                Rs.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                Rs.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                Rs.Rows.Add(TxtFecha290.Text, TxtPago290.Text)
                Rs.Rows.Add(TxtFecha390.Text, TxtPago390.Text)
            End If


            Dim segundaNegociacion As String = ""
            'guardar negociaciones
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                segundaNegociacion = "2"
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                segundaNegociacion = "3"
            Else
                segundaNegociacion = "4"
            End If

            ' The initial payment is sequence 1 with flag 0 and is followed by the monthly
            ' installments below, in ascending order.
            Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtInicial90.Text, TxtFechaInicial90.Text, usuario.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica",
            LblPR_CA_AGENCIA.Text, "PR",
            "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
            LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)

            If TxtPago290.Text = "" And TxtFecha290.Text = "" And TxtPago390.Text = "" And TxtFecha390.Text = "" Then

                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, usuario.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica",
                                                       LblPR_CA_AGENCIA.Text, "PR",
                                                       "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
                                                       LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)
            Else
                ' Flag 0 here because at least one later month follows.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, usuario.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica",
                         LblPR_CA_AGENCIA.Text, "PR",
                         "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
                         LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)
            End If



            If TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, usuario.CAT_LO_USUARIO, "Negociacion", "3", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)
            ElseIf TxtPago290.Text <> "" And TxtFecha290.Text <> "" And TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                ' All second- and third-month fields are filled, so the third month follows and
                ' this record is not the last.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, usuario.CAT_LO_USUARIO, "Negociacion", "3", "Telefonica",
               LblPR_CA_AGENCIA.Text, "PR",
               "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
               LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)
            End If

            If TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago390.Text, TxtFecha390.Text, usuario.CAT_LO_USUARIO, "Negociacion", "4", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN", _V_proceso, "", V_Comentario, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, segundaNegociacion)
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
            ' In the calendar plans, each GvCalendario row is one installment, with the date in
            ' cell 0 and the amount in cell 1.
            V_Negociacion = "PAYMENT PLAN"

            ' V_Secuencia takes the grid row count, converted implicitly to text.
            V_Secuencia = GvCalendario.Rows.Count


            Dim V_LimiteInicial, V_Contador As Integer
            V_Contador = 1


            V_LimiteInicial = 0
            ' V_Limite is the index of the last grid row. With an empty grid it is -1, no row
            ' matches and the loop writes nothing.
            Dim V_Limite As Integer = GvCalendario.Rows.Count - 1
            ' The negotiated amount is replaced here by LblSaldoReal, converted implicitly from
            ' text, so non-numeric label text throws before anything is saved.
            V_MontoNego = LblSaldoReal.Text


            ' P marks a payment plan. The summary gives the initial payment, its compact date, the
            ' number of payments chosen in DdlCat_Ne_Num_Pagos, the monthly amount and the day of
            ' month taken from TxtFechaMenPay. Among the calendar plans, only this one appends the
            ' agent's free comment.
            V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " P" & " " & V_MontoNego & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes" & " " & TxtHist_Ge_Comentario.Text

            For Each fila As GridViewRow In GvCalendario.Rows

                ' The flag switches to 1 on the last row, and since that row ends the loop, only
                ' the last record is marked as closing. For three rows, the records get sequences
                ' 1, 2 and 3, flags 0, 0 and 1, and count 3 on each.
                If fila.RowIndex = V_Limite Then
                    V_LimiteInicial = 1
                End If

                ' Amount and date come from the cell text with $ and commas removed. The sequence
                ' number is V_Contador, which starts at 1 and rises by one per row.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, fila.Cells(1).Text.Replace("$", "").Replace(",", ""), fila.Cells(0).Text.Replace("$", "").Replace(",", ""), usuario.CAT_LO_USUARIO, "Negociacion", V_Contador, "Telefonica",
                        LblPR_CA_AGENCIA.Text, "PR",
                        "NEGOCIACIÓN ESPECIAL", _V_proceso, "", V_Comentario, "", Telefono, 0,
                        LblPR_MC_CODIGO.Text, V_LimiteInicial, "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, GvCalendario.Rows.Count)

                V_Contador = V_Contador + 1
                ' Rs rows store date then amount, matching the Fecha/Pago column order.
                Rs.Rows.Add(fila.Cells(0).Text.Replace("$", "").Replace(",", ""), fila.Cells(1).Text.Replace("$", "").Replace(",", ""))

            Next

        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 36 Meses" Then
            Dim V_Contador, V_LimiteInicial As Integer
            V_Contador = 1

            V_LimiteInicial = 0


            ' Here the summary is built before V_MontoNego is replaced by LblSaldoReal. It
            ' therefore shows the amount read at the start of the method, while the save calls
            ' receive LblSaldoReal.
            V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " P" & " " & V_MontoNego & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes" & " "

            Dim V_Limite As Integer = GvCalendario.Rows.Count - 1

            V_MontoNego = LblSaldoReal.Text

            ' The per-row rule is the same as in the 12-month plan: sequences from 1, the closing
            ' flag on the last row, and the row count as the last argument.
            For Each fila As GridViewRow In GvCalendario.Rows

                If fila.RowIndex = V_Limite Then
                    V_LimiteInicial = 1
                End If

                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, fila.Cells(1).Text.Replace("$", "").Replace(",", ""), fila.Cells(0).Text.Replace("$", "").Replace(",", ""), usuario.CAT_LO_USUARIO, "Negociacion", V_Contador, "Telefonica",
                       LblPR_CA_AGENCIA.Text, "PR",
                       "NEGOCIACIÓN ESPECIAL", _V_proceso, "", V_Comentario, "", Telefono, 0,
                       LblPR_MC_CODIGO.Text, V_LimiteInicial, "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, GvCalendario.Rows.Count)

                V_Contador = V_Contador + 1
                Rs.Rows.Add(fila.Cells(0).Text.Replace("$", "").Replace(",", ""), fila.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next

        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 60 Meses" Then
            ' This uses the same save pattern as the 12-month plan, with the summary ending
            ' without the agent's comment.
            V_Negociacion = "PAYMENT PLAN"

            V_Secuencia = GvCalendario.Rows.Count


            Dim V_LimiteInicial, V_Contador As Integer
            V_Contador = 1


            V_LimiteInicial = 0


            Dim V_Limite As Integer = GvCalendario.Rows.Count - 1
            V_MontoNego = LblSaldoReal.Text


            V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " P" & " " & V_MontoNego & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes" & " "

            For Each fila As GridViewRow In GvCalendario.Rows

                If fila.RowIndex = V_Limite Then
                    V_LimiteInicial = 1
                End If

                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, fila.Cells(1).Text.Replace("$", "").Replace(",", ""), fila.Cells(0).Text.Replace("$", "").Replace(",", ""), usuario.CAT_LO_USUARIO, "Negociacion", V_Contador, "Telefonica",
                        LblPR_CA_AGENCIA.Text, "PR",
                        "NEGOCIACIÓN ESPECIAL", _V_proceso, "", V_Comentario, "", Telefono, 0,
                        LblPR_MC_CODIGO.Text, V_LimiteInicial, "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, GvCalendario.Rows.Count)

                V_Contador = V_Contador + 1

                Rs.Rows.Add(fila.Cells(0).Text.Replace("$", "").Replace(",", ""), fila.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next


        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico Sin Quita De Capital" Then
            ' This writes the same records as Pago Unico, except that when an initial payment
            ' exists, its record uses the shared summary comment instead of the to_money text.
            V_Negociacion = "SETTLEMENT"

            'guardar negociaciones
            If TxtPagoInicialU.Text = "" Then
                V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " S" & " " & V_MontoNego & " PI " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)

                V_Secuencia = "1"

                Rs.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)

                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, usuario.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN ESPECIAL", _V_proceso, "", V_Comentario, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, "1")

            Else
                V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " S" & " " & V_MontoNego & " PI " & TxtPagoInicialU.Text & " " & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)

                V_Secuencia = "2"

                Rs.Rows.Add(TxtFechaPagoInicialU.Text, TxtPagoInicialU.Text)
                Rs.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)

                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPagoInicialU.Text, TxtFechaPagoInicialU.Text, usuario.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN ESPECIAL", _V_proceso, "", V_Comentario, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, "2")

                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, usuario.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica",
                LblPR_CA_AGENCIA.Text, "PR",
                "NEGOCIACIÓN ESPECIAL", _V_proceso, "", V_Comentario, "", Telefono, 0,
                LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, "2")

            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
            ' This calendar plan follows the same per-row rules as the monthly plans above, and
            ' the nq-suffixed variables are this branch's own counters.
            V_Negociacion = "PAYMENT PLAN"
            V_Secuencia = GvCalendario.Rows.Count

            Dim V_LimiteInicialnq, V_Contadornq As Integer
            V_Contadornq = 1

            V_LimiteInicialnq = 0

            Dim V_Limitenq As Integer = GvCalendario.Rows.Count - 1
            V_MontoNego = LblSaldoReal.Text


            V_Comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & _V_in_out & " P" & " " & V_MontoNego & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes" & " "


            For Each fila As GridViewRow In GvCalendario.Rows
                If fila.RowIndex = V_Limitenq Then
                    V_LimiteInicialnq = 1
                End If

                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, fila.Cells(1).Text.Replace("$", "").Replace(",", ""), fila.Cells(0).Text.Replace("$", "").Replace(",", ""), usuario.CAT_LO_USUARIO, "Negociacion", V_Contadornq, "Telefonica",
                        LblPR_CA_AGENCIA.Text, "PR",
                        "NEGOCIACIÓN ESPECIAL", _V_proceso, "", V_Comentario, "", Telefono, 0,
                        LblPR_MC_CODIGO.Text, V_LimiteInicialnq, "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), V_MontoNego, "", Correo, V_orden, _v_call_id, _vphone, GvCalendario.Rows.Count)

                V_Contadornq = V_Contadornq + 1
                Rs.Rows.Add(fila.Cells(0).Text.Replace("$", "").Replace(",", ""), fila.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next

        End If

        Try

        Catch ex As Exception

        End Try

        ' This is reached only if none of the save calls threw, and it sets the session Buscar
        ' value to 1 once every installment of the chosen type has been submitted.
        Session("Buscar") = 1
    End Sub


End Class
