' Saves one call record (a "gestion") for the credit held in session, then redirects to
' MasterPage.aspx. Guardar_Gestion first settles the call direction, call id and phone number from
' session values left by the dialer, falling back to the inbound/outbound radio list. It then
' writes, in order: an optional payment, a contact-reason record for inbound calls, the result
' record, a negotiation, added phones and emails or a DDV record, and restriction records for
' checked grid rows. The dialer's session values are cleared only after these writes, so the next
' call starts without them.
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Security.Cryptography

Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Comentario is the agent's text passed to the comment builders. v_ddv is compared with 8 to
    ''' decide whether a DDV record is written. Every save reads the selected result value as two
    ''' two-letter codes (characters 1-2 and 3-4), so that value must be at least four characters
    ''' long or Substring throws.
    ''' </summary>
    Public Sub Guardar_Gestion(ByVal Comentario As String, ByVal v_ddv As String)

        ' The user, credit and application objects come from session and are used without a null
        ' check, so they must be set before this runs.
        Dim USUARIO As USUARIO = Session("USUARIO")
        Dim Credito As Credito = Session("Credito")
        Dim Aplicacion As Aplicacion = Session("Aplicacion")
        Dim callid As String = Session("call_id")
        Dim phoneNumber As String = Session("phoneNumber")

        Dim typeCall As Integer
        Dim v_Negociacion As String = ""
        Dim v_Proceso As String = ""

        Try

            ' A session typeCall of 1 means inbound (typeCall 1, N2, IN) and 2 means outbound
            ' (typeCall 0, N1, OUT). Any other value falls through to the radio list, where only
            ' "IN" gives inbound; "GT" or anything else gives outbound.
            If (Session("typeCall") = 1) Then
                typeCall = 1
                v_Negociacion = "N2"
                v_Proceso = "IN"
            Else
                If (Session("typeCall") = 2) Then
                    typeCall = 0
                    v_Negociacion = "N1"
                    v_Proceso = "OUT"
                Else
                    If (RblHist_Ge_Inoutbound.SelectedValue = "IN") Then
                        typeCall = 1
                        v_Negociacion = "N2"
                        v_Proceso = "IN"
                    Else
                        If (RblHist_Ge_Inoutbound.SelectedValue = "GT") Then
                            typeCall = 0
                            v_Negociacion = "N1"
                            v_Proceso = "OUT"
                        Else
                            typeCall = 0
                            v_Negociacion = "N1"
                            v_Proceso = "OUT"
                        End If
                    End If
                End If
            End If

            callid = Session("call_id")
            phoneNumber = Session("phoneNumber")
        Catch ex As Exception
            ' Reached when the session value cannot be compared with a number, for example a
            ' non-numeric string. The radio list then decides alone, with the same mapping as the
            ' first block.
            If (RblHist_Ge_Inoutbound.SelectedValue = "IN") Then
                typeCall = 1
                v_Negociacion = "N2"
                v_Proceso = "IN"
            Else
                If (RblHist_Ge_Inoutbound.SelectedValue = "GT") Then
                    typeCall = 0
                    v_Negociacion = "N1"
                    v_Proceso = "OUT"
                Else
                    typeCall = 0
                    v_Negociacion = "N1"
                    v_Proceso = "OUT"
                End If
            End If


            callid = Session("call_id")
            phoneNumber = Session("phoneNumber")
        End Try


        Try

            ' Setphone and llamada replace the phone and call id read from phoneNumber and call_id
            ' above. A missing value compares equal to "" in Visual Basic, so a missing, empty or
            ' "undefined" value gives an empty string.
            If (System.Web.HttpContext.Current.Session("Setphone") = "" Or System.Web.HttpContext.Current.Session("Setphone") = "undefined") Then
                phoneNumber = ""
            Else
                phoneNumber = System.Web.HttpContext.Current.Session("Setphone")
            End If

            If (System.Web.HttpContext.Current.Session("llamada") = "" Or System.Web.HttpContext.Current.Session("llamada") = "undefined") Then
                callid = ""
            Else
                callid = System.Web.HttpContext.Current.Session("llamada")
            End If

            ' This block sets typeCall again from the dialer's session value; without one, typeCall
            ' keeps the dropdown's choice from the first block. v_Negociacion and v_Proceso keep the
            ' values from the first block. Or evaluates every comparison, and an exception
            ' anywhere in this Try leaves the values as they stood before it.
            If (System.Web.HttpContext.Current.Session("typeCall") Is Nothing Or System.Web.HttpContext.Current.Session("typeCall") = "null" Or System.Web.HttpContext.Current.Session("typeCall") = "undefined") Then
            Else
                If (System.Web.HttpContext.Current.Session("typeCall") = 2) Then
                    typeCall = 0
                Else
                    If (System.Web.HttpContext.Current.Session("typeCall") = 1) Then
                        typeCall = 1
                    Else
                        typeCall = 0
                    End If
                End If
            End If

        Catch ex As Exception
        End Try


        'Guardado de Pago
        If (DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2) = "PE") Then

            ' Only a result whose second code is "PE" writes a payment. The six-character
            ' TxtFechaPV is split into pairs and given a "20" century prefix, so "120525" becomes
            ' "12/05/2025"; shorter text makes Substring throw before the payment is saved.
            Class_Hist_Pagos.AgregarPago(Credito.PR_MC_CREDITO, Credito.PR_MC_PRODUCTO, USUARIO.CAT_LO_USUARIO, TxtSecPV.Text, TxtMontoPV.Text, TxtFechaPV.Text.Substring(0, 2) + "/" + TxtFechaPV.Text.Substring(2, 2) + "/20" + TxtFechaPV.Text.Substring(4, 2), "Telefónico", TxtMedioPV.Text, Credito.PR_MC_AGENCIA)

        End If

        ' Inbound calls get an extra record built from the contact-reason dropdown, whose value
        ' also holds two two-letter codes. The number passed just before callid marks the record
        ' kind: 0 here, 1 for the result record, 2 for the DDV record and 3 for restriction
        ' records.
        If (typeCall = 1) Then
            Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, Credito.PR_MC_PRODUCTO, USUARIO.CAT_LO_USUARIO, DdlMotivo_Contacto.SelectedValue.ToString.Substring(0, 2), DdlMotivo_Contacto.SelectedItem.ToString, DdlMotivo_Contacto.SelectedValue.ToString.Substring(2, 2), "", Me.GenerarComentarioMotivo(Comentario), typeCall, ReparaTelefono(TxtHist_Ge_Telefono.Text), Credito.PR_MC_AGENCIA, "", "", Aplicacion.ACCION, Aplicacion.NOPAGO, Credito.PR_MC_CODIGO, 2, "", "", Credito.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, Credito.PR_CF_NUMCLIENTE, "", 0, callid, phoneNumber, "", "", "")
        End If


        Dim v_Detalle As String = ""

        ' v_Detalle is filled only when the result or the credit code starts with "DI". In every
        ' other case the result record gets an empty detail.
        If DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 2) = "DI" Or Credito.PR_MC_CODIGO Like "DI*" Then
            ' The seventh character of CAT_LO_PGESTION decides: "1" records the logged-in user,
            ' and anything else records the name typed in TxtUsuarioA. For example, "0000001"
            ' gives the user's own login. The string must be at least seven characters long.
            If CType(Session("USUARIO"), USUARIO).CAT_LO_PGESTION.ToString.Substring(6, 1) = "1" Then  'Si usuario puede gestionar
                v_Detalle = CType(Session("USUARIO"), USUARIO).CAT_LO_USUARIO
            Else
                v_Detalle = TxtUsuarioA.Text
            End If
        End If

        ' A result coded "RS" writes no single result record. The restriction section below writes
        ' one record for each checked phone or email instead.
        If DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2) <> "RS" Then
            Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, Credito.PR_MC_PRODUCTO, USUARIO.CAT_LO_USUARIO, DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 2), DdlResultado_Gestion.SelectedItem.ToString, DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2), "", Me.GenerarComentario(1, Comentario), typeCall, ReparaTelefono(TxtHist_Ge_Telefono.Text), Credito.PR_MC_AGENCIA, "", "", Aplicacion.ACCION, Aplicacion.NOPAGO, Credito.PR_MC_CODIGO, 2, "", "", Credito.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, Credito.PR_CF_NUMCLIENTE, "", 1, callid, phoneNumber, v_Detalle, TxtHist_Pr_SupervisorAuto.Text, "")
        End If

        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then
            ' The process argument is v_Proceso when the radio list says "DI", and otherwise the
            ' radio value itself. The text argument joins radio, type, amount, date and comment,
            ' so "IN", 500, "120525" and "ok" give "IN PP  500|120525 ok". Available purchases
            ' lose "$" and ",", so "$1,250.00" is passed as "1250.00".
            Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPV.Text, TxtFechaPV.Text, USUARIO.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica", LblPR_CA_AGENCIA.Text, IIf(RblHist_Ge_Inoutbound.SelectedValue = "DI", v_Proceso, RblHist_Ge_Inoutbound.SelectedValue), "PAGO PARCIAL ESPECIAL", "PP", "", RblHist_Ge_Inoutbound.SelectedValue & " PP  " & TxtMontoPV.Text & "|" & TxtFechaPV.Text & " " & TxtHist_Ge_Comentario.Text, "", ReparaTelefono(TxtHist_Ge_Telefono.Text), typeCall, LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text & TxtDescuentoCapturado.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), TxtMontoPV.Text, "", "", 2, callid, phoneNumber, "1")

        Else
            ' Any negotiation type other than "Pago Parcial" is saved through GuardarNegociacion
            ' with the repaired phone number.
            Call GuardarNegociacion(ReparaTelefono(TxtHist_Ge_Telefono.Text), "", 2)
        End If

        'Informacion Adicional TEL/CEL Y CORREOS
        If DdlInformacion_Adicional.SelectedValue <> "Seleccione" Then

            'Guarda Telefono
            For i = 1 To 5
                ' Telefono1 to Telefono5 are found by name, each with the type and extension
                ' controls of the same suffix. Each control must exist, because the DirectCast
                ' result is used without a null check.
                Dim LblTelefono As TextBox = DirectCast(FindControl("Telefono" & i), TextBox)
                Dim DdlTipoTelefono As DropDownList = DirectCast(FindControl("DdlHist_Te_Tipo" & i), DropDownList)
                Dim TxtExtension As TextBox = DirectCast(FindControl("TxtHist_Te_Extension" & i), TextBox)

                ' Blank boxes are skipped, so at most five phones are saved. Each gets a fixed
                ' 12:00 to 12:00 schedule, and the number is appended to comment type 2.
                If LblTelefono.Text <> "" Then

                    Class_InformacionAdicional.AgregarTelefono_IA("", Credito.PR_MC_CREDITO, Credito.PR_MC_PRODUCTO, "", LblTelefono.Text, DdlTipoTelefono.SelectedValue, ReparaTelefono(TxtHist_Ge_Telefono.Text), Credito.PR_CD_NOMBRE, TxtExtension.Text, "12:00", "12:00", USUARIO.CAT_LO_USUARIO, Credito.PR_CA_AGENCIA, "Captura", "GO", Me.GenerarComentario(2) & LblTelefono.Text, 2)

                End If
            Next

            'Guarda Correo
            For i = 1 To 5
                ' Correo1 to Correo5 are read the same way. Each non-blank address is saved as a
                ' personal email, with comment type 2 followed by the address.
                Dim LblCorreo As TextBox = DirectCast(FindControl("Correo" & i), TextBox)

                If LblCorreo.Text <> "" Then

                    Class_InformacionAdicional.AgregarCorreo_IA(0, Credito.PR_MC_CREDITO, Credito.PR_MC_PRODUCTO, "", ReparaTelefono(TxtHist_Ge_Telefono.Text), LblCorreo.Text, 1, USUARIO.CAT_LO_USUARIO, Credito.PR_MC_AGENCIA, "Captura", "Personal", "GO", Me.GenerarComentario(2) & LblCorreo.Text, 3)

                End If
            Next

        Else
            ' When no additional info is chosen, a GO/IA record with comment "DDV" is written only
            ' if DdlEnviarDdv is "Si" and v_ddv equals 8. v_ddv is a string compared numerically,
            ' so "8" matches. AndAlso skips that comparison when the dropdown is not "Si".
            If (DdlEnviarDdv.SelectedValue = "Si" AndAlso v_ddv = 8) Then 'Si envio ddv en telefono
                'Guardado De La Informacion Adicional
                Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, Credito.PR_MC_PRODUCTO, USUARIO.CAT_LO_USUARIO, "GO", "INFORMACIÓN ACTUALIZADA", "IA", "", "DDV", typeCall, ReparaTelefono(TxtHist_Ge_Telefono.Text), Credito.PR_MC_AGENCIA, "", "", Aplicacion.ACCION, Aplicacion.NOPAGO, Credito.PR_MC_CODIGO, 2, "", "", Credito.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, Credito.PR_CF_NUMCLIENTE, "", 2, callid, phoneNumber, "", "", "")
            End If
        End If

        'Restringir
        If DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2) = "RS" Then
            Dim IdGestion As Object
            ' Phone rows use the result's own codes and comment type 7. The row's number is passed
            ' both as the call phone and as the restricted value, and each checked row gives one
            ' record.
            Dim Grid_Telefonos As GridView = GvRSTelefonos
            For Each row As GridViewRow In Grid_Telefonos.Rows
                Dim Check As CheckBox = DirectCast(row.FindControl("CbxRS"), CheckBox)
                Dim LblTelefono As Label = DirectCast(row.FindControl("LblTelefono"), Label)
                Dim DdlEscenario As DropDownList = DirectCast(row.FindControl("DdlEscenario"), DropDownList)
                If Check.Checked = True Then
                    IdGestion = Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, Credito.PR_MC_PRODUCTO, USUARIO.CAT_LO_USUARIO, DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 2), DdlResultado_Gestion.SelectedItem.ToString, DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2), "", Me.GenerarComentario(7, Comentario, LblTelefono.Text, DdlEscenario.SelectedValue), typeCall, LblTelefono.Text, Credito.PR_MC_AGENCIA, "", "", Aplicacion.ACCION, Aplicacion.NOPAGO, Credito.PR_MC_CODIGO, 2, "", "", Credito.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, Credito.PR_CF_NUMCLIENTE, LblTelefono.Text, 3, callid, phoneNumber, "", "", "")
                End If
            Next
            ' Email rows always use the fixed codes IN and RS with "RESTRINGIR EMAIL", comment
            ' type 6 and the call's repaired phone, whatever the result dropdown holds.
            Dim Grid_Correos As GridView = GvRSCoreos
            For Each row As GridViewRow In Grid_Correos.Rows
                Dim Check As CheckBox = DirectCast(row.FindControl("CbxRS"), CheckBox)
                Dim LblCorreo As Label = DirectCast(row.FindControl("LblCorreo"), Label)
                Dim DdlEscenario As DropDownList = DirectCast(row.FindControl("DdlEscenario"), DropDownList)
                If Check.Checked = True Then
                    IdGestion = Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, Credito.PR_MC_PRODUCTO, USUARIO.CAT_LO_USUARIO, "IN", "RESTRINGIR EMAIL", "RS", "", Me.GenerarComentario(6, LblCorreo.Text, ReparaTelefono(TxtHist_Ge_Telefono.Text), DdlEscenario.SelectedValue), typeCall, ReparaTelefono(TxtHist_Ge_Telefono.Text), Credito.PR_MC_AGENCIA, "", "", Aplicacion.ACCION, Aplicacion.NOPAGO, Credito.PR_MC_CODIGO, 2, "", "", Credito.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, Credito.PR_CF_NUMCLIENTE, LblCorreo.Text, 3, callid, phoneNumber, "", "", "")
                End If
            Next
        ElseIf DdlRS.SelectedValue <> "Seleccione" Then
            ' Only when the result is not "RS" itself: that block has written the checked rows.
            Dim IdGestion As Object
            ' These are the same loops, but phone records take their codes and text from DdlRS and
            ' use comment type 3, so a restriction can be attached to a result that is not "RS".
            Dim Grid_Telefonos As GridView = GvRSTelefonos
            For Each row As GridViewRow In Grid_Telefonos.Rows
                Dim Check As CheckBox = DirectCast(row.FindControl("CbxRS"), CheckBox)
                Dim LblTelefono As Label = DirectCast(row.FindControl("LblTelefono"), Label)
                Dim DdlEscenario As DropDownList = DirectCast(row.FindControl("DdlEscenario"), DropDownList)
                If Check.Checked = True Then
                    IdGestion = Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, Credito.PR_MC_PRODUCTO, USUARIO.CAT_LO_USUARIO, DdlRS.SelectedValue.ToString.Substring(0, 2), DdlRS.SelectedItem.ToString, DdlRS.SelectedValue.ToString.Substring(2, 2), "", Me.GenerarComentario(3, Comentario, LblTelefono.Text, DdlEscenario.SelectedValue), typeCall, LblTelefono.Text, Credito.PR_MC_AGENCIA, "", "", Aplicacion.ACCION, Aplicacion.NOPAGO, Credito.PR_MC_CODIGO, 2, "", "", Credito.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, Credito.PR_CF_NUMCLIENTE, LblTelefono.Text, 3, callid, phoneNumber, "", "", "")
                End If
            Next
            Dim Grid_Correos As GridView = GvRSCoreos
            For Each row As GridViewRow In Grid_Correos.Rows
                Dim Check As CheckBox = DirectCast(row.FindControl("CbxRS"), CheckBox)
                Dim LblCorreo As Label = DirectCast(row.FindControl("LblCorreo"), Label)
                Dim DdlEscenario As DropDownList = DirectCast(row.FindControl("DdlEscenario"), DropDownList)
                If Check.Checked = True Then
                    IdGestion = Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, Credito.PR_MC_PRODUCTO, USUARIO.CAT_LO_USUARIO, "IN", "RESTRINGIR EMAIL", "RS", "", Me.GenerarComentario(6, LblCorreo.Text, ReparaTelefono(TxtHist_Ge_Telefono.Text), DdlEscenario.SelectedValue), typeCall, ReparaTelefono(TxtHist_Ge_Telefono.Text), Credito.PR_MC_AGENCIA, "", "", Aplicacion.ACCION, Aplicacion.NOPAGO, Credito.PR_MC_CODIGO, 2, "", "", Credito.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, Credito.PR_CF_NUMCLIENTE, LblCorreo.Text, 3, callid, phoneNumber, "", "", "")
                End If
            Next
        End If

        Dim MensajePromesa As String
        If DdlResultado_Gestion.SelectedValue Like "DI*" Then
            ' For a result starting with "DI", VariosQ gets the credit and a key built from the
            ' four-character code and the item text, for example "DIPE|Pago", with 14 as its last
            ' argument.
            MensajePromesa = Class_CapturaVisitas.VariosQ(Credito.PR_MC_CREDITO, DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 2) & DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2) & "|" & DdlResultado_Gestion.SelectedItem.ToString(), 14)
        End If

        ' These three keys are cleared only after all writes, so the next gestion cannot reuse
        ' this call's direction, call id or phone. With typeCall gone, the first block falls back
        ' to the radio list.
        System.Web.HttpContext.Current.Session("typeCall") = Nothing
        System.Web.HttpContext.Current.Session("llamada") = Nothing
        System.Web.HttpContext.Current.Session("Setphone") = Nothing
        ' Queues a client-side call to limpiarApi() for the next render. The key limpiarApiPr02g_
        ' keeps it from being registered twice.
        ScriptManager.RegisterStartupScript(Me, Page.GetType(), "limpiarApiPr02g_", "limpiarApi(); ", True)


        Session("ValidarDatos") = ""
        ' Passing False lets the request finish normally instead of ending it with a thread abort.
        ' The rest of the page cycle still runs after the redirect is set.
        Response.Redirect("MasterPage.aspx", False)
    End Sub

End Class
