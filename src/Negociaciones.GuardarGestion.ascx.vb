' Records the outcome of a collections call for the credit held in session, writing gestion
' records, a payment, a negotiation, extra contact data and contact restrictions through shared
' data classes. It first settles the call direction from Session("typeCall") or, failing that,
' from the inbound/outbound radio list, and passes it to every gestion record and to the
' partial-payment negotiation. Several branches split two-letter codes out of dropdown values, so
' those values need at least four characters. Only after all writes does it clear the call-related
' session keys, which were read at the start, and then it checks for a current promise to switch
' panels.
Imports System.Web.HttpContext
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Mail

Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Comentario is the free text folded into the generated record comments; v_ddv is compared
    ''' numerically with 8 to decide whether an "updated information" record is written.
    ''' </summary>
    Public Sub Guardar_Gestion(ByVal Comentario As String,
                               ByVal v_ddv As String)

        ' Receives the return value of GuradarGestion in the restriction loops.
        Dim v_resp As Object


        ' Relies on USUARIO, Credito and Aplicacion already being in session; a missing entry
        ' leaves Nothing and the first member access on it fails.
        Dim visita As USUARIO = Session("USUARIO")
        Dim visita1 As Credito = Session("Credito")

        Dim vmaster1 As Aplicacion = Session("Aplicacion")
        ' Starts as the session's call_id but is replaced below whenever the second block reaches
        ' its idLlamada assignment.
        Dim idLlamada As String = Session("call_id")
        Dim numTel As String = Session("Setphone")
        Dim typeCall As Integer
        Dim tipoLabel As String = ""
        Dim tipo_marc As String = ""

        Try
            ' Late-bound compare: a missing value converts to 0 and falls to the radio list, while
            ' a non-numeric string such as "undefined" throws and the Catch applies the same radio
            ' rules. Inbound sets 1/"N2"/"IN", outbound sets 0/"N1"/"OUT".
            If (Session("typeCall") = 1) Then
                typeCall = 1
                tipoLabel = "N2"
                tipo_marc = "IN"
            ElseIf (Session("typeCall") = 2) Then
                typeCall = 0
                tipoLabel = "N1"
                tipo_marc = "OUT"
            Else

                ' Only "IN" yields inbound; "GT" and every other value, including no selection,
                ' yield outbound.
                If RblHist_Ge_Inoutbound.SelectedValue = "IN" Then
                    typeCall = 1
                    tipoLabel = "N2"
                    tipo_marc = "IN"
                ElseIf RblHist_Ge_Inoutbound.SelectedValue = "GT" Then
                    typeCall = 0
                    tipoLabel = "N1"
                    tipo_marc = "OUT"
                Else
                    typeCall = 0
                    tipoLabel = "N1"
                    tipo_marc = "OUT"
                End If

            End If
        Catch ex As Exception

            If RblHist_Ge_Inoutbound.SelectedValue = "IN" Then
                typeCall = 1
                tipoLabel = "N2"
                tipo_marc = "IN"
            ElseIf RblHist_Ge_Inoutbound.SelectedValue = "GT" Then
                typeCall = 0
                tipoLabel = "N1"
                tipo_marc = "OUT"
            Else
                typeCall = 0
                tipoLabel = "N1"
                tipo_marc = "OUT"
            End If

        End Try


        ' This block recomputes typeCall from the dialer's session value; without one, typeCall
        ' keeps the dropdown's choice from the first block. tipoLabel and tipo_marc keep the values
        ' set above. Errors are swallowed, leaving typeCall from the first block.
        Try
            obtenSetphone()
            ' A late-bound compare treats Nothing as equal to "", so Nothing, "" and "undefined"
            ' all clear idLlamada; if obtenSetphone throws first, idLlamada keeps the call_id
            ' value.
            If Current.Session("llamada") = "" Or Current.Session("llamada") = "undefined" Then
                idLlamada = ""
            Else
                idLlamada = Current.Session("llamada")
            End If

            ' Or evaluates all three tests; null, "null" and "undefined" leave typeCall as chosen
            ' above, and any other non-numeric text makes the compare below throw.
            If Current.Session("typeCall") Is Nothing Or Current.Session("typeCall") = "null" Or Current.Session("typeCall") = "undefined" Then
            Else

                ' 2 and any number other than 1 become outbound (0).
                If Current.Session("typeCall") = 2 Then
                    typeCall = 0
                ElseIf Current.Session("typeCall") = 1 Then
                    typeCall = 1
                Else
                    typeCall = 0
                End If


            End If
        Catch ex As Exception

        End Try

        ' Characters 2–3 of the result value are its second code; "PE" adds a payment before any
        ' gestion is saved.
        If DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2) = "PE" Then

            ' TxtFechaPV is read as six digits, two-two-two, with "20" prefixed to the year:
            ' "150324" becomes "15/03/2024". A shorter text throws.
            Class_Hist_Pagos.AgregarPago(visita1.PR_MC_CREDITO, visita1.PR_MC_PRODUCTO, visita.CAT_LO_USUARIO, TxtSecPV.Text, TxtMontoPV.Text, TxtFechaPV.Text.Substring(0, 2) & "/" & TxtFechaPV.Text.Substring(2, 2) & "/20" & TxtFechaPV.Text.Substring(4, 2), "Telefónico", TxtMedioPV.Text, visita1.PR_MC_AGENCIA)

        End If



        ' Inbound calls get an extra record for the contact reason, built from
        ' DdlMotivo_Contacto's two codes; it carries 0 where the result record below carries 1.
        If typeCall = 1 Then
            Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, visita1.PR_MC_PRODUCTO,
                                            visita.CAT_LO_USUARIO,
                                            DdlMotivo_Contacto.SelectedValue.ToString.Substring(0, 2),
                                            DdlMotivo_Contacto.SelectedItem.ToString,
                                            DdlMotivo_Contacto.SelectedValue.ToString.Substring(2, 2), "",
                                            GenerarComentarioMotivo(Comentario),
                                            typeCall,
                                            Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text),
                                            visita1.PR_MC_AGENCIA,
                                            "", "", vmaster1.ACCION, vmaster1.NOPAGO, visita1.PR_MC_CODIGO, 2, "", "", visita1.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, visita1.PR_CF_NUMCLIENTE, "", 0, idLlamada, numTel, "", "", "")
        End If


        Dim v_requerimiento As String = ""
        ' The requester is only filled for "DI" results or credits whose code starts with "DI"; it
        ' is passed only to the result record.
        If DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 2) = "DI" Or visita1.PR_MC_CODIGO Like "DI*" Then
            ' The seventh character of the user's CAT_LO_PGESTION decides whether the user is
            ' their own requester or the name typed in TxtUsuarioA is used.
            If DirectCast(Session("USUARIO"), USUARIO).CAT_LO_PGESTION.ToString.Substring(6, 1) = "1" Then
                v_requerimiento = DirectCast(Session("USUARIO"), USUARIO).CAT_LO_USUARIO
            Else
                v_requerimiento = TxtUsuarioA.Text
            End If
        End If

        ' "RS" results get no single record here; the restriction block below writes one per
        ' checked row instead.
        If DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2) <> "RS" Then
            Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, visita1.PR_MC_PRODUCTO,
                                    visita.CAT_LO_USUARIO,
                                    DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 2),
                                    DdlResultado_Gestion.SelectedItem.ToString,
                                    DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2), "",
                                    GenerarComentario(1, Comentario, "", ""),
                                    typeCall,
                                    Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text),
                                    visita1.PR_MC_AGENCIA,
                                    "", "", vmaster1.ACCION, vmaster1.NOPAGO, visita1.PR_MC_CODIGO, 2, "", "", visita1.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, visita1.PR_CF_NUMCLIENTE, "", 1, idLlamada, numTel, v_requerimiento, TxtHist_Pr_SupervisorAuto.Text, "")


        End If

        ' The choice depends on the dropdown's display text, so renaming the "Pago Parcial" item
        ' changes the branch taken.
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then

            ' When the radio value is "DI", the direction from tipo_marc is stored. The comment
            ' field is built as value, " PP  ", amount, "|", date and comment: "IN", "500",
            ' "150324", "ok" give "IN PP  500|150324 ok". "$1,250.00" in the available-purchases
            ' box is passed as "1250.00".
            Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text,
                                            TxtMontoPV.Text,
                                            TxtFechaPV.Text,
                                            visita.CAT_LO_USUARIO,
                                            "Negociacion", "1", "Telefonica",
                                            LblPR_CA_AGENCIA.Text,
                                            IIf(RblHist_Ge_Inoutbound.SelectedValue = "DI", tipo_marc, RblHist_Ge_Inoutbound.SelectedValue),
                                            "PAGO PARCIAL",
                                            "PP",
                                            "",
                                            RblHist_Ge_Inoutbound.SelectedValue & " PP  " & TxtMontoPV.Text & "|" & TxtFechaPV.Text & " " & TxtHist_Ge_Comentario.Text,
                                            "",
                                            Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text),
                                            typeCall, LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "DAILY",
                                            TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""),
                                            TxtMontoPV.Text, "", "", 2, idLlamada, numTel, "1")

        Else

            GuardarNegociacion(Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text), "", 2)

        End If


        ' Additional info takes precedence: when it is set, the DDV branch is skipped even if
        ' DdlEnviarDdv says "Si".
        If DdlInformacion_Adicional.SelectedValue <> "Seleccione" Then




            ' Looks up five numbered control sets by name (Telefono1, DdlHist_Te_Tipo1,
            ' TxtHist_Te_Extension1 …); each must exist or the cast result is Nothing and .Text
            ' fails. Blank phones are skipped.
            For i As Integer = 1 To 5
                Dim TxtTel As TextBox = CType(Me.FindControl("Telefono" & i), TextBox)
                Dim DdlTipoTel As DropDownList = CType(Me.FindControl("DdlHist_Te_Tipo" & i), DropDownList)
                Dim TxtExt As TextBox = CType(Me.FindControl("TxtHist_Te_Extension" & i), TextBox)
                If TxtTel.Text <> "" Then
                    ' Both time fields are fixed at "12:00", and the phone number is appended to
                    ' the generated comment.
                    Class_InformacionAdicional.AgregarTelefono_IA("", visita1.PR_MC_CREDITO, visita1.PR_MC_PRODUCTO, "", TxtTel.Text, DdlTipoTel.SelectedValue, Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text), visita1.PR_CD_NOMBRE, TxtExt.Text, "12:00", "12:00", visita.CAT_LO_USUARIO, visita1.PR_CA_AGENCIA, "Captura", "GO", GenerarComentario(2, "", "", "") & TxtTel.Text, 2)
                End If
            Next

            ' Same five-slot scan for emails; blank slots write nothing.
            For i As Integer = 1 To 5
                Dim TxtCorreo As TextBox = CType(Me.FindControl("Correo" & i), TextBox)
                If TxtCorreo.Text <> "" Then
                    Class_InformacionAdicional.AgregarCorreo_IA("0", visita1.PR_MC_CREDITO, visita1.PR_MC_PRODUCTO, "", Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text), TxtCorreo.Text, "1", visita.CAT_LO_USUARIO, visita1.PR_MC_AGENCIA, "Captura", "Personal", "GO", GenerarComentario(2, "", "", "") & TxtCorreo.Text, 3)
                End If
            Next


        ElseIf DdlEnviarDdv.SelectedValue = "Si" Then


            ' v_ddv is a string compared with an Integer, so "8" matches and a non-numeric value
            ' raises a cast error.
            If v_ddv = 8 Then

                ' Writes a fixed GO/IA "INFORMACIÓN ACTUALIZADA" record with comment "DDV" and 2
                ' in the kind slot.
                Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, visita1.PR_MC_PRODUCTO, visita.CAT_LO_USUARIO, "GO", "INFORMACIÓN ACTUALIZADA", "IA", "", "DDV", typeCall, Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text), visita1.PR_MC_AGENCIA, "", "", vmaster1.ACCION, vmaster1.NOPAGO, visita1.PR_MC_CODIGO, 2, "", "", visita1.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, visita1.PR_CF_NUMCLIENTE, "", 2, idLlamada, numTel, "", "", "")

            End If


        End If

        ' Each checked phone row gets its own record, with that row's number as both the phone and
        ' the restricted contact, and its scenario passed into the comment.
        If DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2) = "RS" Then
            For Each programaticItem As GridViewRow In GvRSTelefonos.Rows

                Dim cbx_Tel As CheckBox = CType(programaticItem.FindControl("CbxRS"), CheckBox)
                Dim lbl_Tel As Label = CType(programaticItem.FindControl("LblTelefono"), Label)
                Dim ddl_Tel As DropDownList = CType(programaticItem.FindControl("DdlEscenario"), DropDownList)

                If cbx_Tel.Checked = True Then
                    v_resp = Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, visita1.PR_MC_PRODUCTO,
                                             visita.CAT_LO_USUARIO,
                                             DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 2),
                                             DdlResultado_Gestion.SelectedItem.ToString,
                                             DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2), "",
                                             GenerarComentario(7, Comentario, lbl_Tel.Text, ddl_Tel.SelectedValue),
                                             typeCall,
                                             lbl_Tel.Text,
                                             visita1.PR_MC_AGENCIA,
                                             "", "", vmaster1.ACCION, vmaster1.NOPAGO, visita1.PR_MC_CODIGO, 2, "", "", visita1.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, visita1.PR_CF_NUMCLIENTE, lbl_Tel.Text, 3, idLlamada, numTel, "", "", "")
                End If
            Next

            ' Email rows always use the fixed "IN"/"RESTRINGIR EMAIL"/"RS" codes whatever the
            ' result, and they carry the call's phone with the email as the restricted contact.
            For Each programaticItem1 As GridViewRow In GvRSCoreos.Rows

                Dim cbx_Tel1 As CheckBox = CType(programaticItem1.FindControl("CbxRS"), CheckBox)
                Dim lbl_Tel2 As Label = CType(programaticItem1.FindControl("LblCorreo"), Label)
                Dim ddl_Tel2 As DropDownList = CType(programaticItem1.FindControl("DdlEscenario"), DropDownList)

                If cbx_Tel1.Checked = True Then
                    v_resp = Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, visita1.PR_MC_PRODUCTO,
                                             visita.CAT_LO_USUARIO,
                                             "IN",
                                             "RESTRINGIR EMAIL", "RS", "",
                                             GenerarComentario(6, lbl_Tel2.Text, Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text), ddl_Tel2.SelectedValue),
                                             typeCall,
                                             Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text),
                                             visita1.PR_MC_AGENCIA,
                                             "", "", vmaster1.ACCION, vmaster1.NOPAGO, visita1.PR_MC_CODIGO, 2, "", "", visita1.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, visita1.PR_CF_NUMCLIENTE, lbl_Tel2.Text, 3, idLlamada, numTel, "", "", "")
                End If
            Next
        ElseIf DdlRS.SelectedValue <> "Seleccione" Then
            ' Only when the result is not "RS" itself: that block has saved the checked rows.

            For Each programaticItem As GridViewRow In GvRSTelefonos.Rows

                Dim cbx_Tel As CheckBox = CType(programaticItem.FindControl("CbxRS"), CheckBox)
                Dim lbl_Tel As Label = CType(programaticItem.FindControl("LblTelefono"), Label)
                Dim ddl_Tel As DropDownList = CType(programaticItem.FindControl("DdlEscenario"), DropDownList)

                If cbx_Tel.Checked = True Then

                    ' Codes come from DdlRS instead of the result dropdown, and comment type 3 is
                    ' used instead of 7.
                    v_resp = Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, visita1.PR_MC_PRODUCTO,
                                           visita.CAT_LO_USUARIO,
                                           DdlRS.SelectedValue.ToString.Substring(0, 2),
                                           DdlRS.SelectedItem.ToString,
                                           DdlRS.SelectedValue.ToString.Substring(2, 2), "",
                                           GenerarComentario(3, Comentario, lbl_Tel.Text, ddl_Tel.SelectedValue),
                                           typeCall,
                                           lbl_Tel.Text,
                                           visita1.PR_MC_AGENCIA,
                                           "", "", vmaster1.ACCION, vmaster1.NOPAGO, visita1.PR_MC_CODIGO, 2, "", "", visita1.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, visita1.PR_CF_NUMCLIENTE, lbl_Tel.Text, 3, idLlamada, numTel, "", "", "")

                End If
            Next

            ' Email rows are written exactly as in the "RS" branch above.
            For Each programaticItem1 As GridViewRow In GvRSCoreos.Rows

                Dim cbx_Tel1 As CheckBox = CType(programaticItem1.FindControl("CbxRS"), CheckBox)
                Dim lbl_Tel2 As Label = CType(programaticItem1.FindControl("LblCorreo"), Label)
                Dim ddl_Tel2 As DropDownList = CType(programaticItem1.FindControl("DdlEscenario"), DropDownList)

                If cbx_Tel1.Checked = True Then
                    v_resp = Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, visita1.PR_MC_PRODUCTO,
                                             visita.CAT_LO_USUARIO,
                                             "IN",
                                             "RESTRINGIR EMAIL", "RS", "",
                                             GenerarComentario(6, lbl_Tel2.Text, Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text), ddl_Tel2.SelectedValue),
                                             typeCall,
                                             Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text),
                                             visita1.PR_MC_AGENCIA,
                                             "", "", vmaster1.ACCION, vmaster1.NOPAGO, visita1.PR_MC_CODIGO, 2, "", "", visita1.PR_CA_SEGMENTO, LblCampo.Text, LblTipoCampo.Text, visita1.PR_CF_NUMCLIENTE, lbl_Tel2.Text, 3, idLlamada, numTel, "", "", "")
                End If
            Next

        End If
        ' Concatenating the two substrings rebuilds the first four characters, so "DIAB" with item
        ' text "Cita" sends "DIAB|Cita" to query 14.
        If (DdlResultado_Gestion.SelectedValue Like "DI*") Then
            Dim resVarios As String = Class_CapturaVisitas.VariosQ(visita1.PR_MC_CREDITO, DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 2) & DdlResultado_Gestion.SelectedValue.ToString.Substring(2, 2) & "|" & DdlResultado_Gestion.SelectedItem.ToString, 14)

        End If

        ' Clearing happens after every write because idLlamada, numTel and typeCall were read from
        ' these keys; the next save then falls back to the radio list for direction.
        Session("call_id") = ""
        Session("phoneNumber") = ""
        Session("Setphone") = ""


        ' Session and Current.Session are the same session object for this request, so call_id,
        ' phoneNumber and Setphone get "" and the others get Nothing.
        Current.Session("typeCall") = Nothing
        Current.Session("llamada") = Nothing
        Current.Session("Setphone") = Nothing
        ' The fixed key registers limpiarApi() at most once per response, even if this method runs
        ' twice.
        ScriptManager.RegisterStartupScript(Me, Page.GetType(), "limpiarApiPr02g_", "limpiarApi();", True)
        Session("ValidarDatos") = ""


        ' Query 7 returns "amount,date" text; "0,0" means there is no current promise.
        Dim resp As String = Class_CapturaVisitas.VariosQ(LblPR_MC_CREDITO.Text, visita.CAT_LO_USUARIO, 7)


        If resp <> "0,0" Then

            ' The part after the comma is shown as the date and the part before it is
            ' money-formatted: "1500,15/03/2024" shows the promise for 15/03/2024 with 1500
            ' formatted.
            LblPromesa.Text = "Promesa Vigente Para " & resp.Split(",")(1) & " Por " & Funciones.to_money(resp.Split(",")(0))
            GvCalendarioVig.DataSource = Class_Negociaciones.LlenarElementosNego(LblPR_MC_CREDITO.Text, "", "", 6)
            GvCalendarioVig.DataBind()
            ' Hides the negotiation panel and shows the current-promise panel with its calendar.
            PnlNeGociacion.Visible = False
            PnlNegoVigente.Visible = True


        End If


        ' Stores the text "True", not a Boolean, so a reader of this key must compare it as a
        ' string.
        Session("Actualizar_MasterPage.GvHistAct") = "True"



    End Sub


End Class
