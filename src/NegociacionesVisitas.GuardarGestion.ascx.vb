Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class NegociacionesVisitas
    Inherits UserControl

    ''' <summary>
    ''' Builds the note saved with the main result. The branch is chosen by the first four
    ''' characters of DdlResultado_Gestion.SelectedValue, and a value shorter than four characters
    ''' throws ArgumentOutOfRangeException, which is not caught here. Most codes give "GD
    ''' &lt;phrase&gt; &lt;date&gt; &lt;comment&gt;". GDNU drops the comment, GDRG and GDRV drop
    ''' both the date and the comment, GDMT adds TxtNombre and DdlParentesco, and any code not
    ''' listed falls back to the item's display text.
    ''' </summary>
    Function GenerarComentarioMotivo(ByVal V_Comentario As String)
        Dim V_Fecha As String
        Try
            ' Removes "/" and joins characters 0-3 with characters 6-7, so "15/03/2024" becomes
            ' "15032024" and then "150324". Text that is too short throws, the exception is
            ' swallowed, V_Fecha stays Nothing, and it concatenates as an empty string.
            V_Fecha = TxtHist_Vi_Dtevisita.Text.Replace("/", "").Substring(0, 4) + TxtHist_Vi_Dtevisita.Text.Replace("/", "").Substring(6, 2)
        Catch ex As Exception
        End Try
        ' Example: with code "GDDE", date "15/03/2024" and comment "x", the result is "GD
        ' Desempleo 150324 x".
        Return If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDE", "GD Desempleo " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDI", "GD Domicilio Incorrecto " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDL", "GD Desastre natural " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDT", "GD Gastos inesperados " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDIS", "GD Sobre endeudado " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDMT", "GD " & TxtNombre.Text & " " & DdlParentesco.SelectedValue & " " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDNP", "GD " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDNU", "GD Notificacion bajo puerta " & V_Fecha & " ", If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDPA", "GD " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDPP", "GD " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDRC", "GD Reparadora de Credito " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDRG", "GD No se gestiona la cuenta corresponde a Zona de riesgo 0 declarada por el banco ", If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDRV", "GD Se programa visita Zona de Dispersion 1", If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDZD", "GD Disminucion de ingresos " & V_Fecha & " " & V_Comentario, If(DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDCC", "GD No se deja notificacion" & V_Fecha & " " & V_Comentario, DdlResultado_Gestion.SelectedItem.ToString() & " " & V_Fecha & " " & V_Comentario)))))))))))))))
    End Function

    ''' <summary>
    ''' Records the main gestion and then the negotiation, any additional phones and emails, and any
    ''' checked RS phones, in that order. GuardarNegociacion also calls Response.Redirect with
    ''' False, which does not stop the thread, so the later steps still run before the final
    ''' redirect.
    ''' </summary>
    Sub Guardar_Gestion(ByVal Comentario As String, ByVal v_ddv As String)
        Try
            Dim v_Usuario As USUARIO = Session("USUARIO")
            Dim v_credito As Credito = Session("Credito")
            Dim v_Credito2 As Credito = Session("Credito")
            Dim v_aplicacion As Aplicacion = Session("Aplicacion")
            ' Zero is passed as the same argument to every GuradarGestion call below.
            Dim V_Telefvi = 0
            'INICIAMOS LA GESTION'
            Dim V_cti As String = ""
            Dim V_telefono As String = ""
            ' Only when the session says "SI" are the call id and phone taken from the session.
            ' Otherwise both stay empty strings in every save.
            If Session("Marcador") = "SI" Then
                V_cti = Session("callid")
                V_telefono = Session("telefono")
            End If

            ' Characters 2-3 of the result value select the payment branch. TxtFechaPV is read as
            ' "ddmmyy" and needs at least six characters, so "150324" is sent as "15/03/2024".
            If DdlResultado_Gestion.SelectedValue.ToString().Substring(2, 2) = "PE" Then
                Class_Hist_Pagos.AgregarPago(v_credito.PR_MC_CREDITO, v_credito.PR_MC_PRODUCTO, v_Usuario.CAT_LO_USUARIO, TxtSecPV.Text, TxtMontoPV.Text, TxtFechaPV.Text.Substring(0, 2) & "/" & TxtFechaPV.Text.Substring(2, 2) & "/20" & TxtFechaPV.Text.Substring(4, 2), "Telefónico", TxtMedioPV.Text, v_credito.PR_MC_AGENCIA)
            End If

            Dim V_UsuarioMarcador As String = ""
            ' For results starting with "DI", the character at index 6 of CAT_LO_PGESTION decides
            ' the user. When it is "1" the logged-in user is used, otherwise TxtUsuarioA. For
            ' every other result the value stays "".
            If DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 2) = "DI" Then
                If CType(Session("USUARIO"), USUARIO).CAT_LO_PGESTION.ToString().Substring(6, 1) = "1" Then
                    V_UsuarioMarcador = CType(Session("USUARIO"), USUARIO).CAT_LO_USUARIO
                Else
                    V_UsuarioMarcador = TxtUsuarioA.Text
                End If
            End If

            ' The result value is split into two codes, characters 0-1 and characters 2-3. For
            ' example, "GDDE" is sent as "GD" and "DE", with the item text and the note from
            ' GenerarComentarioMotivo.
            Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, v_credito.PR_MC_PRODUCTO, v_Usuario.CAT_LO_USUARIO, DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 2), DdlResultado_Gestion.SelectedItem.ToString(), DdlResultado_Gestion.SelectedValue.ToString().Substring(2, 2), "", GenerarComentarioMotivo(Comentario), V_Telefvi, "", v_credito.PR_MC_AGENCIA, "", "", v_aplicacion.ACCION, v_aplicacion.NOPAGO, v_credito.PR_MC_CODIGO, 2, "", "", v_credito.PR_CA_SEGMENTO, "", "", v_credito.PR_CF_NUMCLIENTE, "", 1, V_cti, V_telefono, V_UsuarioMarcador, TxtHist_Pr_SupervisorAuto.Text, "")

            ' A partial payment is saved directly as a single "PP" record. Every other type goes
            ' to GuardarNegociacion, which matches the same dropdown text.
            If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then
                Class_Negociaciones.GuardarNego(LblPR_MC_CREDITO.Text, LblPR_MC_PRODUCTO.Text, TxtMontoPV.Text, TxtFechaPV.Text, v_Usuario.CAT_LO_USUARIO, "Negociacion", "1", "Telefonica", LblPR_CA_AGENCIA.Text, "GD", "PAGO PARCIAL", "PP", "", "GD PP  " & TxtMontoPV.Text & "|" & TxtFechaPV.Text & " " & TxtHist_Ge_Comentario.Text, "", "", 0, LblPR_MC_CODIGO.Text, "1", "", LblEtiquetaNego.Text, "", "DAILY", TxtPR_CF_COMPRASDISP.Text.Replace("$", "").Replace(",", ""), TxtMontoPV.Text, "", "", 2, V_cti, V_telefono, "1")
            Else
                GuardarNegociacion("", "", 2)
            End If

            'SE GUARDA LA INFORMACION ADICIONAL DE TELEFONO Y CORREO'
            If DdlInformacion_Adicional.SelectedValue <> "Seleccione" Then
                ' Looks up the controls Telefono1..Telefono5 with their matching type and
                ' extension controls by name. If a name is missing, FindControl returns Nothing
                ' and reading .Text throws. Blank boxes are skipped.
                For i As Integer = 1 To 5
                    Dim Telef As TextBox = CType(Me.FindControl("Telefono" & i), TextBox)
                    Dim DdlTelTipo As DropDownList = CType(Me.FindControl("DdlHist_Te_Tipo" & i), DropDownList)
                    Dim Txtext As TextBox = CType(Me.FindControl("TxtHist_Te_Extension" & i), TextBox)
                    If Telef.Text <> "" Then
                        Class_InformacionAdicional.AgregarTelefono_IA("", v_credito.PR_MC_CREDITO, v_credito.PR_MC_PRODUCTO, "", Telef.Text, DdlTelTipo.SelectedValue, "", v_credito.PR_CD_NOMBRE, Txtext.Text, "12:00", "12:00",
                                                      v_Usuario.CAT_LO_USUARIO, v_credito.PR_CA_AGENCIA, "Captura", "GO", GenerarComentario(2, "", "", "") & Telef.Text, 2)
                    End If
                Next
                ' Each of Correo1..Correo5 that is not blank is saved as a "Personal" email.
                For i As Integer = 1 To 5
                    Dim Corre As TextBox = CType(Me.FindControl("Correo" & i), TextBox)
                    If Corre.Text <> "" Then
                        Class_InformacionAdicional.AgregarCorreo_IA(0, v_credito.PR_MC_CREDITO, v_credito.PR_MC_PRODUCTO, "", "", Corre.Text, 1, v_Usuario.CAT_LO_USUARIO, v_credito.PR_MC_AGENCIA, "Captura", "Personal", "GO", GenerarComentario(2, "", "", "") & Corre.Text, 3)
                    End If
                Next
            ElseIf v_credito.PR_CD_VALIDACION = "Hoy" And v_ddv = 8 Then
                ' Runs only when no additional information was chosen, the credit's validation is
                ' "Hoy" and v_ddv equals 8. It records a fixed "GO"/"IA" gestion with the note
                ' "DDV".
                Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, v_credito.PR_MC_PRODUCTO, v_Usuario.CAT_LO_USUARIO, "GO", "INFORMACIÓN ACTUALIZADA", "IA",
                                                "", "DDV", V_Telefvi, "", v_credito.PR_MC_AGENCIA, "", "", v_aplicacion.ACCION, v_aplicacion.NOPAGO, v_credito.PR_MC_CODIGO, 2, "", "",
                                                v_credito.PR_CA_SEGMENTO, "", "", v_credito.PR_CF_NUMCLIENTE, "", 2, V_cti, V_telefono, "", "", "")
            End If

            'SE GUARDA LAS GESTIONES DE LOS RS'
            If DdlRS.SelectedValue <> "Seleccione" Then
                ' One gestion is saved for each checked row, using the DdlRS codes and that row's
                ' phone label. Unchecked rows are ignored.
                For Each row As GridViewRow In GvRSTelefonos.Rows
                    Dim ChKSelect As CheckBox = DirectCast(row.FindControl("CbxRS"), CheckBox)
                    Dim LblTel As Label = DirectCast(row.FindControl("LblTelefono"), Label)
                    Dim Escenariotel As DropDownList = DirectCast(row.FindControl("DdlEscenario"), DropDownList)
                    If ChKSelect.Checked = True Then
                        Dim V_call = Class_MasterPage.GuradarGestion(LblPR_MC_CREDITO.Text, v_credito.PR_MC_PRODUCTO, v_Usuario.CAT_LO_USUARIO, DdlRS.SelectedValue.ToString().Substring(0, 2), DdlRS.SelectedItem.ToString(), DdlRS.SelectedValue.ToString().Substring(2, 2), "", GenerarComentario(3, Comentario, LblTel.Text, Escenariotel.SelectedValue), V_Telefvi, LblTel.Text, v_credito.PR_MC_AGENCIA, "", "", v_aplicacion.ACCION, v_aplicacion.NOPAGO, v_credito.PR_MC_CODIGO, 2, "", "", v_credito.PR_CA_SEGMENTO, "", "", v_credito.PR_CF_NUMCLIENTE, LblTel.Text, 3, V_cti, V_telefono, "", "", "")
                    End If
                Next
            End If
            Response.Redirect("MasterPage.aspx", False)
        Catch ex As Exception
            ' Rethrows the original exception with its stack trace, so the redirect above is
            ' skipped on failure.
            Throw
        End Try
    End Sub

End Class
