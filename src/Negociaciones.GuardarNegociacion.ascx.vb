' Records a debt negotiation agreed during a call by saving one row per scheduled payment through
' Class_Negociaciones.GuardarNego. GuardarNegociacion first reads the credit, user and call data
' from Session, then settles the inbound or outbound contact tag and the negotiated balance
' (SaldoReal) from whichever panel is visible. Those values are fixed before the telephony note
' (coment) is built and before any save. The negotiation type selected in DdlTiposNegociaciones
' then picks the payment source: single-payment text boxes, the 90-day text boxes, or the
' GvCalendario grid. Each payment is saved in order with a sequence number, a flag on the final
' payment and the total payment count, and is copied into a local DataTable. Session("Buscar") is
' set to 1 once the method finishes without an exception.
Imports System.Data
Imports System.Data.OracleClient
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Services
Imports System.Web.Security
Imports System.Web.UI.WebControls

Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl


#Region "Guardar Negociacion"
    ''' <summary>
    ''' Telefono, Correo and V_orden are passed unchanged into every GuardarNego call, so all
    ''' payment rows of one negotiation share them. No Catch wraps the saving part: a failure
    ''' part-way through a multi-payment plan leaves the earlier rows saved and skips setting
    ''' Session("Buscar").
    ''' </summary>
    Public Sub GuardarNegociacion(ByVal Telefono As String, ByVal Correo As String, ByVal V_orden As Integer)
        ' Session must already hold "Credito" and "USUARIO". If "Credito" is missing, the first
        ' use of Credito.PR_CF_COMPRASDISP below throws NullReferenceException before anything is
        ' saved.
        Dim Credito As Credito = Session("Credito")
        Dim UsuarioActual As USUARIO = Session("USUARIO")
        Dim Aplicacion As Aplicacion = Session("Aplicacion")
        Dim Objetos As String = ""
        ' This starting value comes from "call_id", but the second Try block replaces it with
        ' Session("llamada"). The "call_id" value only survives if that block throws before
        ' reaching the llamada assignment.
        Dim llamada As String = CStr(Session("call_id"))
        Dim SaldoReal As Double
        Dim telefono_usado As String = CStr(Session("Setphone"))
        Dim tipo_contacto As String = ""
        Dim owner_phone As String = ""
        Dim iNumPagos As Integer
        Try
            ' An explicit Session("typeCall") takes priority over the operator's radio choice. A
            ' value of 1 gives inbound (owner "N2", tag "IN"), and 2 gives outbound (owner "N1",
            ' tag "OUT").
            If Session("typeCall") = 1 Then
                iNumPagos = 1
                owner_phone = "N2"
                tipo_contacto = "IN"
            ElseIf Session("typeCall") = 2 Then
                iNumPagos = 0
                owner_phone = "N1"
                tipo_contacto = "OUT"
            ElseIf RblHist_Ge_Inoutbound.SelectedValue = "IN" Then
                iNumPagos = 1
                owner_phone = "N2"
                tipo_contacto = "IN"
            ElseIf RblHist_Ge_Inoutbound.SelectedValue = "GT" Then
                iNumPagos = 0
                owner_phone = "N1"
                tipo_contacto = "OUT"
            Else
                iNumPagos = 0
                owner_phone = "N1"
                tipo_contacto = "OUT"
            End If
        Catch ex As Exception
            ' Comparing the late-bound Session object with 1 can throw, for example when it holds
            ' non-numeric text. The Catch then repeats the radio-list rules so the contact tag is
            ' still set.
            If RblHist_Ge_Inoutbound.SelectedValue = "IN" Then
                iNumPagos = 1
                owner_phone = "N2"
                tipo_contacto = "IN"
            ElseIf RblHist_Ge_Inoutbound.SelectedValue = "GT" Then
                iNumPagos = 0
                owner_phone = "N1"
                tipo_contacto = "OUT"
            Else
                iNumPagos = 0
                owner_phone = "N1"
                tipo_contacto = "OUT"
            End If
        End Try
        Try
            ' A session phone of "" or "undefined" becomes an empty string. A missing entry
            ' compares equal to "" under VB string comparison, so it also becomes empty.
            If System.Web.HttpContext.Current.Session("Setphone") = "" Or System.Web.HttpContext.Current.Session("Setphone") = "undefined" Then
                telefono_usado = ""
            Else
                telefono_usado = System.Web.HttpContext.Current.Session("Setphone")
            End If
            ' Same normalisation for the call identifier: empty or "undefined" becomes "".
            ' Otherwise the session value replaces the "call_id" value read at the top.
            If System.Web.HttpContext.Current.Session("llamada") = "" Or System.Web.HttpContext.Current.Session("llamada") = "undefined" Then
                llamada = ""
            Else
                llamada = System.Web.HttpContext.Current.Session("llamada")
            End If
            ' A missing, "null" or "undefined" typeCall gives 0 and only a value of 1 gives 1. If
            ' a comparison here throws, the empty Catch keeps the values already set, including
            ' the contact tag chosen above.
            If System.Web.HttpContext.Current.Session("typeCall") Is Nothing Or System.Web.HttpContext.Current.Session("typeCall") = "null" Or System.Web.HttpContext.Current.Session("typeCall") = "undefined" Then

                iNumPagos = 0
            ElseIf System.Web.HttpContext.Current.Session("typeCall") = 2 Then
                iNumPagos = 0
            ElseIf System.Web.HttpContext.Current.Session("typeCall") = 1 Then
                iNumPagos = 1
            Else
                iNumPagos = 0
            End If
        Catch ex As Exception

        End Try

        ' The 12-month panel has its own radio list and fields. "Descuento" takes the
        ' minimum-balance label, and any other choice takes the balance the operator typed.
        If Pnl12Meses.Visible = True Then
            If RblTipo0.SelectedValue = "Descuento" Then
                ' Val reads only the leading numeric part of the text and returns 0 when there is
                ' none, so a blank field gives a SaldoReal of 0 rather than an error.
                SaldoReal = Val(LblMinSaldoNego1.Text)
            Else
                SaldoReal = Val(TxtSaldoNegociado0.Text)
            End If
        Else
            If RblTipo.SelectedValue = "Descuento" Then
                SaldoReal = Val(LblMinSaldoNego0.Text)
            Else
                SaldoReal = Val(TxtSaldoNegociado.Text)
            End If
        End If
        ' These are Strings given the number 0, so they start as "0". Later numeric results are
        ' stored back as text.
        Dim RegPromDisp As String = 0
        Dim RegPromQuita As String = 0
        Dim Tipodescuento As String = 0
        Dim MontoQuita As String = 0
        Dim tipo_promesa As String = ""
        Dim cod_promesa As String = ""
        ' The balance is compared with the available purchases amount. With COMPRASDISP 8000,
        ' SALDOACTUAL 10000 and SaldoReal 7000, the result is " una quita " with MontoQuita 1000.
        ' With SaldoReal 9000, it is " un descuento " with MontoQuita 10000 - 9000 = 1000.
        If Val(SaldoReal) < Val(Credito.PR_CF_COMPRASDISP) Then
            Tipodescuento = " una quita "
            MontoQuita = (Val(Credito.PR_CF_COMPRASDISP) - Val(SaldoReal))
        ElseIf Val(SaldoReal) >= Val(Credito.PR_CF_COMPRASDISP) Then
            Tipodescuento = " un descuento "
            MontoQuita = (Val(Credito.PR_CF_SALDOACTUAL) - Val(SaldoReal))
        End If

        ' The first test compares SaldoReal with the current-balance text box, converted to a
        ' number. Paying at least that amount sets both values to "0". The next two branches
        ' compare with the Credito fields instead.
        If Val(SaldoReal) >= TxtPR_CF_SALDOACTUAL.Text Then
            RegPromDisp = "0"
            RegPromQuita = "0"
        ElseIf Val(SaldoReal) >= Val(Credito.PR_CF_COMPRASDISP) And Val(SaldoReal) < Val(Credito.PR_CF_SALDOACTUAL) Then
            ' An exact match with COMPRASDISP records commissions plus interest as RegPromDisp.
            ' Otherwise RegPromDisp is the gap to the current balance, for example 10000 - 9000 =
            ' 1000.
            If Val(SaldoReal) = Credito.PR_CF_COMPRASDISP Then
                RegPromDisp = Val(Credito.vi_comisiones) + Val(Credito.vi_intereses)
                RegPromQuita = "0"
            Else
                RegPromDisp = Val(Credito.PR_CF_SALDOACTUAL) - Val(SaldoReal)
                RegPromQuita = "0"
            End If
        ElseIf Val(SaldoReal) < Val(Credito.PR_CF_COMPRASDISP) Then
            ' Below the purchases amount, for example SaldoReal 7000 against COMPRASDISP 8000,
            ' RegPromQuita is 1000 and RegPromDisp is commissions plus interest.
            RegPromQuita = Credito.PR_CF_COMPRASDISP - Val(SaldoReal)
            RegPromDisp = Val(Credito.vi_comisiones) + Val(Credito.vi_intereses)
        End If
        ' Gets one row per payment (Fecha, Pago) in the same order as the GuardarNego calls. Both
        ' columns are strings, so amounts keep their text form.
        Dim dt As New DataTable()
        dt.Columns.Add("Fecha", GetType(String))
        dt.Columns.Add("Pago", GetType(String))
        Dim coment As String 'Texto del comentario que se dejará en telefonía
        Dim tipoPago As String  'SETTLEMENT/MULTIPAYMENT/PAYMENT PLAN
        Dim pagos As String
        ' The branch is chosen by the displayed text of the selected item, so the strings must
        ' match the list items exactly, including case and spacing.
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico" Then
            tipoPago = "SETTLEMENT"
            If TxtPagoInicialU.Text = "" Then
                ' The date is shortened by removing "/" and keeping characters 0-3 plus 6-7. For a
                ' "dd/mm/yyyy" value that gives "ddmmyy". A date shorter than 8 characters after
                ' removal makes Substring throw before any save. With no initial payment, the
                ' single amount and date appear twice, as "PI" and as the final payment.
                coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " S " & SaldoReal & " PI " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)

                ' Arguments by position: amount, date, sequence 1, and the 1 before
                ' LblEtiquetaNego marks this as the final payment. "DAILY" is the frequency, the
                ' purchases text has "$" and "," removed, and the trailing 1 is the total number
                ' of payments.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 1, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 1, "", LblEtiquetaNego.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, 1)
                pagos = "1"
                dt.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)
            Else
                ' With an initial payment, the note lists the initial amount and date, then the
                ' remaining amount and date.
                coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " S " & SaldoReal & " PI " & TxtPagoInicialU.Text & " " & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)
                ' The initial payment is sequence 1 with final flag 0 and total 2. Its note is a
                ' readable "Negociacion <type> Por <money>" text plus the operator comment, not
                ' the coded coment.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPagoInicialU.Text, TxtFechaPagoInicialU.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 1, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", "Negociacion " & DdlTiposNegociaciones.SelectedItem.ToString & " Por " & Funciones.to_money(SaldoReal) & " " & TxtHist_Ge_Comentario.Text, "", Telefono, 0, LblPR_MC_CODIGO.Text, 0, "", LblEtiquetaNego.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, 2)
                ' The second payment is sequence 2 with final flag 1 and carries the coded note.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 2, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 1, "", LblEtiquetaNego.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, 2)
                pagos = "2"
                dt.Rows.Add(TxtFechaPagoInicialU.Text, TxtPagoInicialU.Text)
                dt.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias Sin Quita De Capital" Then
            ' The payment count depends on which optional fields are filled. Payments 2 and 3 (the
            ' 290 and 390 boxes) both empty gives 2 payments, only payment 3 empty gives 3, and
            ' anything else gives 4.
            tipoPago = "MULTIPAYMENT"
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                ' TxtFecha190.Text.Substring(0, 2) takes the first two characters, the day of the
                ' month for a "dd/mm/yyyy" value. The month count in the note is 1, 2 or 3
                ' according to how many post-initial payments exist.
                coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " M " & SaldoReal & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 1 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                pagos = "2"
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " M " & SaldoReal & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 2 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                pagos = "3"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                dt.Rows.Add(TxtFecha290.Text, TxtPago290.Text)
            Else
                coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " M " & SaldoReal & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 3 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                pagos = "4"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                dt.Rows.Add(TxtFecha290.Text, TxtPago290.Text)
                dt.Rows.Add(TxtFecha390.Text, TxtPago390.Text)
            End If
            ' Same three-way test as above, repeated so every saved row of this negotiation
            ' carries the same total: 2, 3 or 4.
            Dim pagos_estado As String = ""
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                pagos_estado = "2"
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                pagos_estado = "3"
            Else
                pagos_estado = "4"
            End If
            ' The initial payment is always sequence 1 with final flag 0, using the "MONTHLY"
            ' frequency.
            Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtInicial90.Text, TxtFechaInicial90.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 1, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 0, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            ' Payment 1 is sequence 2. It is flagged final only when all payment 2 and 3 fields
            ' are empty, meaning the plan has just two payments.
            If TxtPago290.Text = "" And TxtFecha290.Text = "" And TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 2, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 1, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            Else
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 2, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 0, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            End If

            ' Payment 2 is sequence 3. It is flagged final whenever both payment-3 fields are
            ' empty, and saved with flag 0 only when all four payment 2 and 3 fields are filled.
            If TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 3, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 1, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            ElseIf TxtPago290.Text <> "" And TxtFecha290.Text <> "" And TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 3, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 0, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            End If

            ' Payment 3 is sequence 4 and is always the final one when both its amount and date
            ' are present.
            If TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago390.Text, TxtFecha390.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 4, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 1, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 90 Dias" Then
            ' Same rules as the "Sin Quita De Capital" 90-day branch: the same fields, counts,
            ' flags and note format.
            tipoPago = "MULTIPAYMENT"
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " M " & SaldoReal & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 1 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                pagos = "2"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " M " & SaldoReal & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 2 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                pagos = "3"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                dt.Rows.Add(TxtFecha290.Text, TxtPago290.Text)
            Else
                coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " M " & SaldoReal & " PI " & TxtInicial90.Text & " " & TxtFechaInicial90.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicial90.Text.Replace("/", "").Substring(6, 2) & " 3 meses " & TxtPago190.Text & " los dias " & TxtFecha190.Text.Substring(0, 2) & " de cada mes"
                pagos = "4"
                dt.Rows.Add(TxtFechaInicial90.Text, TxtInicial90.Text)
                dt.Rows.Add(TxtFecha190.Text, TxtPago190.Text)
                dt.Rows.Add(TxtFecha290.Text, TxtPago290.Text)
                dt.Rows.Add(TxtFecha390.Text, TxtPago390.Text)
            End If
            Dim pagos_estado As String = ""
            If TxtPago390.Text = "" And TxtFecha390.Text = "" And TxtPago290.Text = "" And TxtFecha290.Text = "" Then
                pagos_estado = "2"
            ElseIf TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                pagos_estado = "3"
            Else
                pagos_estado = "4"
            End If
            ' Initial payment, sequence 1, flag 0. The flags on the following rows mirror the
            ' branch above.
            Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtInicial90.Text, TxtFechaInicial90.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 1, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 0, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            If TxtPago290.Text = "" And TxtFecha290.Text = "" And TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 2, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 1, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            Else
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago190.Text, TxtFecha190.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 2, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 0, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            End If

            If TxtPago390.Text = "" And TxtFecha390.Text = "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 3, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 1, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            ElseIf TxtPago290.Text <> "" And TxtFecha290.Text <> "" And TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago290.Text, TxtFecha290.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 3, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 0, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            End If

            If TxtPago390.Text <> "" And TxtFecha390.Text <> "" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPago390.Text, TxtFecha390.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 4, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 1, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, pagos_estado)
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" And (Credito.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or Credito.PR_CA_ONUSOFFUS_REAL = "8ZGR") Then
            ' These two PR_CA_ONUSOFFUS_REAL codes use the 12-month panel fields (suffix 0/12) and
            ' LblEtiquetaNego0. This branch must come before the general "Pago A 12 Meses" one,
            ' which would otherwise catch them.
            tipoPago = "PAYMENT PLAN"
            ' The grid's row count becomes the payment count, converted to text. An empty grid
            ' gives "0".
            pagos = GvCalendario.Rows.Count
            Dim contador As Integer = 1
            Dim last As Integer = 0
            ' Despite the name, this holds the index of the grid's last row. Only that row gets
            ' last = 1.
            Dim Primerpag As Integer = GvCalendario.Rows.Count - 1
            ' Reading Rows(0) requires at least one calendar row. An empty grid throws here before
            ' any save.
            Dim pagoproximo As String = GvCalendario.Rows(0).Cells(1).Text.Replace("$", "").Replace(",", "")
            ' SaldoReal is not replaced in this branch, so it keeps the panel value chosen at the
            ' top. The first grid amount, stripped of "$" and ",", is the "PI" figure.
            coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " P " & SaldoReal & " PI " & pagoproximo & " " & TxtFechaPagoInicial12.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoInicial12.Text.Replace("/", "").Substring(6, 2) & " a " & DdlCat_Ne_Num_Pagos0.SelectedValue & " meses los dias " & TxtFechaPago12.Text.Substring(0, 2) & " de cada mes " & TxtHist_Ge_Comentario.Text
            ' Sequence numbers follow grid order starting at 1. With 12 rows, rows 0-10 are saved
            ' with flag 0 and row 11 with flag 1, each with total 12.
            For Each fila As GridViewRow In GvCalendario.Rows
                If fila.RowIndex = Primerpag Then
                    last = 1
                End If
                ' Cell 1 is the amount and cell 0 the date, both stripped of "$" and ",". The
                ' final argument is the grid row count, not the text in pagos.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, fila.Cells(1).Text.Replace("$", "").Replace(",", ""), fila.Cells(0).Text.Replace("$", "").Replace(",", ""), UsuarioActual.CAT_LO_USUARIO, "Negociacion", contador, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, last, "", LblEtiquetaNego0.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, GvCalendario.Rows.Count)
                contador = contador + 1
                ' The DataTable gets the date first, then the amount, matching its column order.
                dt.Rows.Add(fila.Cells(0).Text.Replace("$", "").Replace(",", ""), fila.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 12 Meses" Then
            ' The other 12-month plans use the general pay fields (TxtInicialPay, TxtMontoMenPay,
            ' DdlCat_Ne_Num_Pagos) and append the operator comment to the note.
            tipoPago = "PAYMENT PLAN"
            pagos = GvCalendario.Rows.Count
            Dim contador As Integer = 1
            Dim last As Integer = 0
            Dim Primerpag As Integer = GvCalendario.Rows.Count - 1
            ' The label text is converted implicitly to Double, so a non-numeric label throws
            ' here. The note and every saved row then use this value instead of the panel value.
            SaldoReal = LblSaldoReal.Text
            ' The note holds the initial amount and shortened date, the number of months, the
            ' monthly amount and its day of month, then the free-text comment.
            coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " P " & SaldoReal & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes " & TxtHist_Ge_Comentario.Text
            For Each fila As GridViewRow In GvCalendario.Rows
                If fila.RowIndex = Primerpag Then
                    last = 1
                End If
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, fila.Cells(1).Text.Replace("$", "").Replace(",", ""), fila.Cells(0).Text.Replace("$", "").Replace(",", ""), UsuarioActual.CAT_LO_USUARIO, "Negociacion", contador, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, last, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, GvCalendario.Rows.Count)
                contador = contador + 1

                dt.Rows.Add(fila.Cells(0).Text.Replace("$", "").Replace(",", ""), fila.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 36 Meses" Then
            ' Saved row by row from GvCalendario, with the same sequence, flag and total rules as
            ' the 12-month loop.
            tipoPago = "PAYMENT PLAN"
            pagos = GvCalendario.Rows.Count
            Dim contador As Integer = 1
            Dim last As Integer = 0
            ' SaldoReal is replaced before coment is built, so the note and every saved row
            ' carry LblSaldoReal. Unlike the
            ' 12-month note, TxtHist_Ge_Comentario is not appended.
            Dim Primerpag As Integer = GvCalendario.Rows.Count - 1
            SaldoReal = LblSaldoReal.Text
            coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " P " & SaldoReal & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes "
            For Each fila As GridViewRow In GvCalendario.Rows
                If fila.RowIndex = Primerpag Then
                    last = 1
                End If
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, fila.Cells(1).Text.Replace("$", "").Replace(",", ""), fila.Cells(0).Text.Replace("$", "").Replace(",", ""), UsuarioActual.CAT_LO_USUARIO, "Negociacion", contador, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, last, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, GvCalendario.Rows.Count)
                contador = contador + 1

                dt.Rows.Add(fila.Cells(0).Text.Replace("$", "").Replace(",", ""), fila.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago A 60 Meses" Then
            ' Same as the 36-month branch: the balance comes from LblSaldoReal, and the note has
            ' no operator comment.
            tipoPago = "PAYMENT PLAN"
            pagos = GvCalendario.Rows.Count
            Dim contador As Integer = 1
            Dim last As Integer = 0
            Dim Primerpag As Integer = GvCalendario.Rows.Count - 1
            SaldoReal = LblSaldoReal.Text
            coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " P " & SaldoReal & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes "
            For Each fila As GridViewRow In GvCalendario.Rows
                If fila.RowIndex = Primerpag Then
                    last = 1
                End If
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, fila.Cells(1).Text.Replace("$", "").Replace(",", ""), fila.Cells(0).Text.Replace("$", "").Replace(",", ""), UsuarioActual.CAT_LO_USUARIO, "Negociacion", contador, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, last, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, GvCalendario.Rows.Count)
                contador = contador + 1

                dt.Rows.Add(fila.Cells(0).Text.Replace("$", "").Replace(",", ""), fila.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Unico Sin Quita De Capital" Then
            ' Same saving pattern as "Pago Unico". The difference is that the two-payment case
            ' passes the coded note on both rows instead of the readable text on the first.
            tipoPago = "SETTLEMENT"
            If TxtPagoInicialU.Text = "" Then
                coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " S " & SaldoReal & " PI " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 1, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 1, "", LblEtiquetaNego.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, 1)
                pagos = "1"
                dt.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)
            Else
                coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " S " & SaldoReal & " PI " & TxtPagoInicialU.Text & " " & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoInicialU.Text.Replace("/", "").Substring(6, 2) & " " & TxtMontoPagosU.Text & " " & TxtFechaPagoU.Text.Replace("/", "").Substring(0, 4) & TxtFechaPagoU.Text.Replace("/", "").Substring(6, 2)
                ' Initial payment: sequence 1, flag 0, total 2.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtPagoInicialU.Text, TxtFechaPagoInicialU.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 1, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 0, "", LblEtiquetaNego.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, 2)
                ' Remaining payment: sequence 2, flag 1, total 2.
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPagosU.Text, TxtFechaPagoU.Text, UsuarioActual.CAT_LO_USUARIO, "Negociacion", 2, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, 1, "", LblEtiquetaNego.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, 2)
                pagos = "2"
                dt.Rows.Add(TxtFechaPagoInicialU.Text, TxtPagoInicialU.Text)
                dt.Rows.Add(TxtFechaPagoU.Text, TxtMontoPagosU.Text)
            End If
        ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Plan De Pagos Sin Quita De Capital" Then
            ' A grid-driven payment plan that follows the 36- and 60-month rules, with the balance
            ' taken from LblSaldoReal.
            tipoPago = "PAYMENT PLAN"
            pagos = GvCalendario.Rows.Count
            Dim contador As Integer = 1
            Dim last As Integer = 0
            Dim Primerpag As Integer = GvCalendario.Rows.Count - 1
            SaldoReal = LblSaldoReal.Text
            coment = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & tipo_contacto & " P " & SaldoReal & " PI " & TxtInicialPay.Text & " " & TxtFechaInicialPay.Text.Replace("/", "").Substring(0, 4) & TxtFechaInicialPay.Text.Replace("/", "").Substring(6, 2) & " " & DdlCat_Ne_Num_Pagos.SelectedValue & " meses " & TxtMontoMenPay.Text & " los dias " & TxtFechaMenPay.Text.Substring(0, 2) & " de cada mes "
            For Each fila As GridViewRow In GvCalendario.Rows
                If fila.RowIndex = Primerpag Then
                    last = 1
                End If
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, fila.Cells(1).Text.Replace("$", "").Replace(",", ""), fila.Cells(0).Text.Replace("$", "").Replace(",", ""), UsuarioActual.CAT_LO_USUARIO, "Negociacion", contador, "Telefonica", LblPR_CA_AGENCIA.Text, "PR", "NEGOCIACIÓN", owner_phone, "", coment, "", Telefono, 0, LblPR_MC_CODIGO.Text, last, "", LblEtiquetaNego.Text, "", "MONTHLY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), SaldoReal, "", Correo, V_orden, llamada, telefono_usado, GvCalendario.Rows.Count)
                contador = contador + 1

                dt.Rows.Add(fila.Cells(0).Text.Replace("$", "").Replace(",", ""), fila.Cells(1).Text.Replace("$", "").Replace(",", ""))
            Next
        End If
        ' Set after any branch, including when no listed negotiation type matched and nothing was
        ' saved.
        Session("Buscar") = 1

    End Sub


#End Region

End Class
