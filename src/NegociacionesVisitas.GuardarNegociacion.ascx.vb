' Saves a negotiated payment agreement for the credit held in session, reading amounts and dates
' from the control's fields. GuardarNegociacion first works out the negotiated amount and a set of
' discount and balance figures. It then branches on the negotiation type chosen in
' DdlTiposNegociaciones. Each branch writes one record per payment through
' Class_Negociaciones.GuardarNego, builds a compact text note that goes with every record, and
' copies the schedule into a local two-column table. Session must hold Credito and USUARIO before
' the call; when it finishes, the method sets Session("Buscar") and redirects to MasterPage.aspx.
Imports System.Data
Imports System.Data.OracleClient
Imports System.Web.UI.WebControls

Partial Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Telefono, Correo and V_orden are passed unchanged to every GuardarNego call. Across all
    ''' branches, GuardarNego's arguments keep one layout: the third is the payment amount, the
    ''' fourth its date, the seventh the payment's ordinal, the nineteenth a flag that is 1 only on
    ''' the last payment of the schedule, the twenty-third the frequency text, and the last the
    ''' total number of payments. If the selected type matches none of the seven labels, nothing is
    ''' saved but the redirect still happens.
    ''' </summary>
    Public Sub GuardarNegociacion(ByVal Telefono As String, ByVal Correo As String, ByVal V_orden As Integer)
        Dim NumLinea As String
        Dim MontoNegociado As Double
        Dim Etiqueta As String
        Dim phoneNumber As String
        ' Credito is read at the first comparison and user at every save, so both session entries
        ' must be set before this runs, or a null reference is raised.
        Dim Credito As Credito = Session("Credito")
        Dim user As USUARIO = Session("USUARIO")
        Dim Aplicacion As Aplicacion = Session("Aplicacion")
        Dim Observaciones_Generales As String = ""
        ' The call id and phone number are copied from session and passed unchanged as the
        ' twenty-ninth and thirtieth arguments of every save.
        Dim pCall_id As String = Session("call_id")
        phoneNumber = Session("phoneNumber")
        ' Fixed line code, passed as the twelfth argument of every save.
        NumLinea = "N3"
        ' On "Descuento", the negotiated amount is the minimum shown in the label; otherwise it is
        ' the amount the agent typed. Val reads only a leading number and stops at the first other
        ' character, so "1,200" gives 1 and "$1,200" gives 0; the text must be plain digits. The
        ' payment-plan branches later overwrite this value with LblSaldoReal.
        If (RblTipo.SelectedValue = "Descuento") Then
            MontoNegociado = Val(LblMinSaldoNego0.Text)
        Else
            MontoNegociado = Val(TxtSaldoNegociado.Text)
        End If

        Dim dt As New DataTable
        ' These figures are declared as String but filled with numbers, so each result is kept in
        ' text form; the initial 0 becomes "0".
        Dim MontosaPagar As String = 0
        Dim Descuento As String = 0
        Dim Capital As String = 0
        Dim Comisiones As String = 0
        ' The trailing space of the tag plus the leading space of " S ", " M " or " P " gives two
        ' spaces in every note, e.g. "GD  S ...".
        Etiqueta = "GD "
        Dim Tipo_pagos As String = ""
        Dim Tipo_pago_hist As String = ""
        ' The two conditions are complements, so exactly one runs. Example with COMPRASDISP 1000
        ' and SALDOACTUAL 1500: an amount of 800 gives Capital " una quita " and Descuento 200
        ' (1000-800); an amount of 1200 gives " un descuento " and Descuento 300 (1500-1200).
        If Val(MontoNegociado) < Val(Credito.PR_CF_COMPRASDISP) Then
            Capital = " una quita "
            Descuento = Val(Credito.PR_CF_COMPRASDISP) - Val(MontoNegociado)
        ElseIf Val(MontoNegociado) >= Val(Credito.PR_CF_COMPRASDISP) Then
            Capital = " un descuento "
            Descuento = Val(Credito.PR_CF_SALDOACTUAL) - Val(MontoNegociado)
        End If
        ' This test compares against the text box, converted by the comparison itself rather than
        ' by Val, so text it cannot read as a number raises a conversion error. With COMPRASDISP
        ' 1000 and SALDOACTUAL 1500: 1500 or more sets both to "0"; exactly 1000 makes
        ' MontosaPagar commissions plus interest; 1200 makes it 300; 800 falls to the last branch,
        ' with Comisiones 200 and MontosaPagar commissions plus interest.
        If Val(MontoNegociado) >= TxtPR_CF_SALDOACTUAL.Text Then
            MontosaPagar = "0" : Comisiones = "0"
        ElseIf (Val(MontoNegociado) >= Val(Credito.PR_CF_COMPRASDISP) And Val(MontoNegociado) < Val(Credito.PR_CF_SALDOACTUAL)) Then
            ' Here the Double is compared with the raw Credito field, which is converted
            ' implicitly, while the enclosing test used Val on it.
            If Val(MontoNegociado) = Credito.PR_CF_COMPRASDISP Then
                MontosaPagar = (Val(Credito.vi_comisiones) + Val(Credito.vi_intereses))
                Comisiones = "0"
            Else
                ' What remains of the current balance above the negotiated amount, e.g. 1500 -
                ' 1200 = 300.
                MontosaPagar = (Val(Credito.PR_CF_SALDOACTUAL) - Val(MontoNegociado))
                Comisiones = "0"
            End If

        ElseIf (Val(MontoNegociado) < Val(Credito.PR_CF_COMPRASDISP)) Then
            ' The Credito field is used without Val here, so it is converted implicitly.
            Comisiones = (Credito.PR_CF_COMPRASDISP - Val(MontoNegociado))
            MontosaPagar = (Val(Credito.vi_comisiones) + Val(Credito.vi_intereses))
        End If
        ' Schedule table: one row per payment, date first and amount second, both as text.
        dt.Columns.Add("Fecha", GetType(String))
        dt.Columns.Add("Pago", GetType(String))
        ' SelectedItem.ToString returns the item's display text, so each branch matches an exact
        ' label; renaming a list item makes its branch unreachable.
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then
            ' Each branch sets a schedule kind: SETTLEMENT for single payments, MULTIPAYMENT for
            ' the ninety-day types, PAYMENT PLAN for grid-driven plans.
            Tipo_pagos = "SETTLEMENT"
            ' An empty initial-payment field means a single payment: one save with ordinal "1",
            ' final flag "1", total "1" and frequency "DAILY".
            If TxtPagoInicialU.Text = "" Then
                ' Note layout: tag, "S", negotiated amount, "PI", then the amount and its compact
                ' date twice. Slashes are removed and characters 0-3 and 6-7 are kept, so
                ' "15/03/2024" becomes "15032024" and then "1503" + "24" = "150324". A date with
                ' fewer than eight characters after removing slashes makes Substring throw before
                ' anything is saved.
                Observaciones_Generales = Etiqueta & " S " & MontoNegociado & " PI " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, user.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, "1")
                Tipo_pago_hist = "1"
                dt.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)

            Else
                ' With an initial payment, two records are saved: the initial amount as ordinal 1
                ' with flag 0, then the remaining payment as ordinal 2 with flag 1, and both
                ' declare 2 payments.
                Observaciones_Generales = Etiqueta & " S " & MontoNegociado & " PI " & TxtPagoInicialU.Text & " " & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)
                ' Unlike the second save, this first record carries a readable note made of the
                ' type label, the amount formatted by Funciones.to_money and the agent's comment,
                ' not Observaciones_Generales.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPagoInicialU.Text, TxtFechaPagoInicialU.Text, user.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", "Negociacion " & DdlTiposNegociaciones.SelectedItem.ToString & " Por " & Funciones.to_money(MontoNegociado) & " " & TxtHist_Ge_Comentario.Text, "", Telefono, "0", LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, "2")
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, user.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, "2")
                Tipo_pago_hist = "2"
                ' The initial payment row is added before the final one, in the same order as the
                ' saved ordinals.
                dt.Rows.Add(TxtFechaPagoInicialU.Text, TxtPagoInicialU.Text)
                dt.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
            ' A ninety-day schedule has an initial payment plus up to three payments. Payments two
            ' and three count as absent only when both their amount and their date fields are
            ' empty.
            Tipo_pagos = "MULTIPAYMENT"
            ' Example note when only the first payment is given: "GD  M 3000 PI 1000 150324 1
            ' meses 2000 los dias 15 de cada mes"; the day is the first two characters of
            ' TxtFecha190. Tipo_pago_hist is 2, 3 or 4, equal to the number of table rows added.
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                Tipo_pago_hist = "2"
                Observaciones_Generales = Etiqueta & " M " & MontoNegociado & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 1 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Observaciones_Generales = Etiqueta & " M " & MontoNegociado & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 2 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                Tipo_pago_hist = "3"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                dt.Rows.Add(TxtFecha290.Text, TxtPago290.Text)
            Else
                Observaciones_Generales = Etiqueta & " M " & MontoNegociado & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 3 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                Tipo_pago_hist = "4"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                dt.Rows.Add(TxtFecha290.Text, TxtPago290.Text)
                dt.Rows.Add(TxtFecha390.Text, TxtPago390.Text)
            End If
            ' This repeats the same three-way test, so every save below declares the same total:
            ' 2, 3 or 4 payments including the initial one.
            Dim Num_Pagos_Hist As String = ""
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                Num_Pagos_Hist = "2"
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Num_Pagos_Hist = "3"
            Else
                Num_Pagos_Hist = "4"
            End If
            ' The initial payment is always saved as ordinal 1 with flag 0 and frequency
            ' "MONTHLY".
            Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtInicial90.Text, TxtFechaInicial90.Text, user.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            ' Payment one is flagged final only when both later pairs are fully empty.
            If TxtPago290.Text = "" And TxtFecha290.Text = "" And TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, user.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            Else
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, user.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            End If

            ' Payment two is saved as final when the third pair is empty, and as non-final only
            ' when all four later fields are filled. Any other mix of half-filled fields saves no
            ' record for it.
            If TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, user.CAT_LO_USUARIO, "Negociacion", "3", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            ElseIf TxtPago290.Text <> "" And TxtFecha290.Text <> "" And TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, user.CAT_LO_USUARIO, "Negociacion", "3", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            End If
            ' Payment three needs both its amount and its date, and when saved it is always the
            ' final one.
            If TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago390.Text, TxtFecha390.Text, user.CAT_LO_USUARIO, "Negociacion", "4", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
            ' This branch repeats the previous one field for field: the saves, notes and table
            ' rows are identical, and only the matched label differs.
            Tipo_pagos = "MULTIPAYMENT"
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                Observaciones_Generales = Etiqueta & " M " & MontoNegociado & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 1 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                Tipo_pago_hist = "2"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Observaciones_Generales = Etiqueta & " M " & MontoNegociado & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 2 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                Tipo_pago_hist = "3"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                dt.Rows.Add(TxtFecha290.Text, TxtPago290.Text)
            Else
                Observaciones_Generales = Etiqueta & " M " & MontoNegociado & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 3 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                Tipo_pago_hist = "4"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                dt.Rows.Add(TxtFecha290.Text, TxtPago290.Text)
                dt.Rows.Add(TxtFecha390.Text, TxtPago390.Text)
            End If
            Dim Num_Pagos_Hist As String = ""
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                Num_Pagos_Hist = "2"
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Num_Pagos_Hist = "3"
            Else
                Num_Pagos_Hist = "4"
            End If

            ' The same saving order as the branch above: the initial payment first, then payments
            ' one to three under the same empty-pair rules.
            Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtInicial90.Text, TxtFechaInicial90.Text, user.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            If TxtPago290.Text = "" And TxtFecha290.Text = "" And TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, user.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            Else
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, user.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            End If

            If TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, user.CAT_LO_USUARIO, "Negociacion", "3", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            ElseIf TxtPago290.Text <> "" And TxtFecha290.Text <> "" And TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, user.CAT_LO_USUARIO, "Negociacion", "3", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            End If
            If TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago390.Text, TxtFecha390.Text, user.CAT_LO_USUARIO, "Negociacion", "4", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, Num_Pagos_Hist)
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
            ' Plan branches take the schedule from the rows of GvCalendario rather than from fixed
            ' fields; Tipo_pago_hist stores the row count as text.
            Tipo_pagos = "PAYMENT PLAN"
            Dim Renglon As Int32
            Dim Actualizador_Pagocompleto As Int32
            Dim Num_Renglones As Int32
            Tipo_pago_hist = GvCalendario.Rows.Count
            ' Num_Renglones is the index of the last row. The negotiated amount is overwritten
            ' with LblSaldoReal, converted implicitly, so non-numeric text raises an error. With
            ' an empty grid the index is -1 and the loop saves nothing.
            Renglon = 0 : Actualizador_Pagocompleto = 0 : Num_Renglones = GvCalendario.Rows.Count - 1 : MontoNegociado = LblSaldoReal.Text
            ' Plan note: tag, "P", the amount from LblSaldoReal, "PI", the initial payment and its
            ' compact date, the month count from DdlCat_Ne_Num_Pagos, the monthly amount, and the
            ' day of the month from the first two characters of TxtFechaMenPay.
            Observaciones_Generales = Etiqueta & " P " & MontoNegociado & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes "
            Dim row As GridViewRow
            For Each row In GvCalendario.Rows
                ' The flag turns to 1 when the loop reaches the last row index and is never reset,
                ' so only the final save carries 1.
                If row.RowIndex = Num_Renglones Then
                    Actualizador_Pagocompleto = 1
                End If
                ' Cell 1 holds the amount and cell 0 the date; "$" and "," are stripped, so
                ' "$1,250.00" is sent as "1250.00". Ordinals here start at 0 (Renglon), unlike the
                ' fixed branches, which start at "1". The last argument is the grid's row count.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, row.Cells(1).Text.Replace("$", "").Replace(",", ""), row.Cells(0).Text.Replace("$", "").Replace(",", ""), user.CAT_LO_USUARIO, "Negociacion", Renglon, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, Actualizador_Pagocompleto, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, GvCalendario.Rows.Count)
                Renglon = Renglon + 1
                ' The table row takes the same cleaned cell values, date first.
                dt.Rows.Add(row.Cells(0).Text.Replace("$", "").Replace(",", ""), row.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 36 Meses" Then
            ' The same row-by-row saving as the 12-month branch; only the matched label and the
            ' leading space of the note differ.
            Tipo_pagos = "PAYMENT PLAN"
            Dim Renglon As Int32
            Dim Actualizador_Pagocompleto As Int32
            Dim Num_Renglones As Int32
            Tipo_pago_hist = GvCalendario.Rows.Count
            Renglon = 0 : Actualizador_Pagocompleto = 0
            Num_Renglones = GvCalendario.Rows.Count - 1 : MontoNegociado = LblSaldoReal.Text
            ' Here the note is built after MontoNegociado is replaced at the previous line, so the
            ' note and the saves both carry LblSaldoReal.
            Observaciones_Generales = " " & Etiqueta & " P " & MontoNegociado & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes "
            Dim row As GridViewRow
            ' As above, each row is saved with its 0-based ordinal, and the last row carries the
            ' final flag.
            For Each row In GvCalendario.Rows
                If row.RowIndex = Num_Renglones Then
                    Actualizador_Pagocompleto = 1
                End If
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, row.Cells(1).Text.Replace("$", "").Replace(",", ""), row.Cells(0).Text.Replace("$", "").Replace(",", ""), user.CAT_LO_USUARIO, "Negociacion", Renglon, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, Actualizador_Pagocompleto, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, GvCalendario.Rows.Count)
                Renglon = Renglon + 1
                dt.Rows.Add(row.Cells(0).Text.Replace("$", "").Replace(",", ""), row.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next

        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 60 Meses" Then
            ' The same grid loop a third time; the note, ordinals and final flag follow the
            ' 12-month branch exactly.
            Tipo_pagos = "PAYMENT PLAN"
            Dim Renglon As Int32
            Dim Actualizador_Pagocompleto As Int32
            Dim Num_Renglones As Int32
            Tipo_pago_hist = GvCalendario.Rows.Count
            Renglon = 0 : Actualizador_Pagocompleto = 0 : Num_Renglones = GvCalendario.Rows.Count - 1 : MontoNegociado = LblSaldoReal.Text
            Observaciones_Generales = Etiqueta & " P " & MontoNegociado & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes "
            Dim row As GridViewRow
            For Each row In GvCalendario.Rows
                If row.RowIndex = Num_Renglones Then
                    Actualizador_Pagocompleto = 1
                End If
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, row.Cells(1).Text.Replace("$", "").Replace(",", ""), row.Cells(0).Text.Replace("$", "").Replace(",", ""), user.CAT_LO_USUARIO, "Negociacion", Renglon, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, Actualizador_Pagocompleto, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, GvCalendario.Rows.Count)
                Renglon = Renglon + 1
                dt.Rows.Add(row.Cells(0).Text.Replace("$", "").Replace(",", ""), row.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico Sin Quita De Capital" Then
            ' Mirrors "Pago Unico" with the same notes, ordinals and flags, but sends frequency
            ' "MONTHLY" instead of "DAILY".
            Tipo_pagos = "SETTLEMENT"
            If TxtPagoInicialU.Text = "" Then
                dt.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)
                Observaciones_Generales = Etiqueta & " S " & MontoNegociado & " PI " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, user.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, "1")
            Else
                dt.Rows.Add(TxtFechaPagoInicialU.Text, TxtPagoInicialU.Text)
                dt.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)
                Observaciones_Generales = Etiqueta & " S " & MontoNegociado & " PI " & TxtPagoInicialU.Text & " " & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)
                ' Both saves here use Observaciones_Generales, unlike the "Pago Unico" branch,
                ' whose first save gets a readable note.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPagoInicialU.Text, TxtFechaPagoInicialU.Text, user.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "0", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, "2")
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, user.CAT_LO_USUARIO, "Negociacion", "2", "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, "2")
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
            ' Another grid-driven plan that uses the same loop, so the amount again comes from
            ' LblSaldoReal rather than from the earlier choice.
            Tipo_pagos = "PAYMENT PLAN"
            Dim Renglon As Int32
            Dim Actualizador_Pagocompleto As Int32
            Dim Num_Renglones As Int32
            Tipo_pago_hist = GvCalendario.Rows.Count
            Renglon = 0 : Actualizador_Pagocompleto = 0 : Num_Renglones = GvCalendario.Rows.Count - 1 : MontoNegociado = LblSaldoReal.Text
            Observaciones_Generales = Etiqueta & " P " & MontoNegociado & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes "
            Dim row As GridViewRow
            For Each row In GvCalendario.Rows
                If row.RowIndex = Num_Renglones Then
                    Actualizador_Pagocompleto = 1
                End If
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, row.Cells(1).Text.Replace("$", "").Replace(",", ""), row.Cells(0).Text.Replace("$", "").Replace(",", ""), user.CAT_LO_USUARIO, "Negociacion", Renglon, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", NumLinea, "", Observaciones_Generales, "", Telefono, "0", LblPR_MC_CODIGO.Text, Actualizador_Pagocompleto, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), MontoNegociado, "", Correo, V_orden, pCall_id, phoneNumber, GvCalendario.Rows.Count)
                Renglon = Renglon + 1
                dt.Rows.Add(row.Cells(0).Text.Replace("$", "").Replace(",", ""), row.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next
        End If
        Try
        Catch ex As Exception
        End Try
        ' Reached only when every save and every Substring above completed without throwing; an
        ' exception skips both this and the redirect.
        Session("Buscar") = 1
        ' Passing False skips Response.End, so no ThreadAbortException is raised and the rest of
        ' the current request still runs before the browser follows the redirect.
        Response.Redirect("MasterPage.aspx", False)
    End Sub

End Class
