Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Shows the capture fields that the chosen visit result needs (the ones ValidaEstructura and
    ''' GenerarComentarioMotivo read) after hiding every optional section.
    ''' </summary>
    Protected Sub DdlResultado_Gestion_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlResultado_Gestion.SelectedIndexChanged
        LimpiarEspecial()
        Dim Credito As Credito = Session("Credito")
        Dim Codigo As String = ""
        If DdlResultado_Gestion.SelectedValue <> "Seleccione" Then
            Codigo = DdlResultado_Gestion.SelectedValue.Substring(0, 4)
        End If
        ' Pago Parcial is saved from the amount and date of PnlPV (ValidaEstructura, Guardar_Gestion).
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then
            PnlPV.Visible = True
            LblMontoPV.Visible = True
            TxtMontoPV.Visible = True
            LblFechaPV.Visible = True
            TxtFechaPV.Visible = True
            ImgFechaPV.Visible = True
        End If
        Select Case Codigo
            Case "GDAD", "GDPC", "GDID", "GDDM", "GDDR", "GDDS", "GDAT", "GDNQ", "GDBN"
                PnlNS.Visible = True
                LblFechaNS.Visible = True
                TxtFechaNS.Visible = True
                ImgFechaNS.Visible = True
            Case "GDMT"
                ' LimpiarEspecial empties the relationship list, so it is filled again here.
                PnlParentesco.Visible = True
                LblParentesco.Visible = True
                DdlParentesco.Visible = True
                LblNombre.Visible = True
                TxtNombre.Visible = True
                For Each Parentesco As String In {"Seleccione", "Titular", "Conyuge", "Padre", "Madre", "Hijo(a)", "Hermano(a)", "Otro Familiar", "Tercero"}
                    DdlParentesco.Items.Add(Parentesco)
                Next
            Case "GOTG"
                PnlNS.Visible = True
                LblNombreNS.Text = "Dato A Reestringir"
                LblNombreNS.Visible = True
                TxtNombreNS.Visible = True
                LblFechaNS.Visible = True
                TxtFechaNS.Visible = True
                ImgFechaNS.Visible = True
            Case "GOEL"
                ' The credit's e-mails; LimpiarEspecial emptied the list.
                PnlGO.Visible = True
                DdlCorreoGO.DataTextField = "CORREO"
                DdlCorreoGO.DataValueField = "CORREO"
                DdlCorreoGO.DataSource = Class_MasterPage.Telefonos(Credito.PR_MC_CREDITO, "", "", "", "", 5, "", "")
                DdlCorreoGO.DataBind()
                DdlCorreoGO.Items.Insert(0, "Seleccione")
        End Select
        ' The results that ValidaEstructura checks against a scenario.
        DdlEscenario.Visible = Array.IndexOf({"DIIL", "GTRS", "INRS", "GTHU", "GTNC", "GTNM", "INAM", "INCT", "GOSA", "INHU"}, Codigo) >= 0
        DdlEscenario.SelectedValue = "Seleccione"
        PnlIl.Visible = False
        ' Phones and address are validated (DDV) only for credits whose validation is due today.
        If Credito.PR_CD_VALIDACION = "Hoy" Then
            ValidaDatos("1")
        Else
            ValidaDatos("0")
        End If
        Class_MasterPage.ColorearResultados(DdlResultado_Gestion)
    End Sub

    ''' <summary>
    ''' DIIL with scenario "2" needs the reason (ValidaEstructura, GenerarComentario); GOSA with
    ''' "Escenario 2" puts TxtNombreNS in the note.
    ''' </summary>
    Protected Sub DdlEscenario_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlEscenario.SelectedIndexChanged
        Dim Codigo As String = ""
        If DdlResultado_Gestion.SelectedValue <> "Seleccione" Then
            Codigo = DdlResultado_Gestion.SelectedValue.Substring(0, 4)
        End If
        If Codigo = "DIIL" And DdlEscenario.SelectedValue = "2" Then
            PnlIl.Visible = True
        Else
            PnlIl.Visible = False
            DdlMotivoIl.SelectedValue = "Seleccione"
        End If
        If Codigo = "GOSA" Then
            PnlNS.Visible = (DdlEscenario.SelectedValue = "Escenario 2")
            LblNombreNS.Visible = PnlNS.Visible
            TxtNombreNS.Visible = PnlNS.Visible
        End If
    End Sub

    ''' <summary>
    ''' An office phone needs an extension (ValidaTelefono); the other types take none. The popup
    ''' closes on every postback, so it is shown again.
    ''' </summary>
    Protected Sub DdlHist_Te_Tipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlHist_Te_Tipo1.SelectedIndexChanged, DdlHist_Te_Tipo2.SelectedIndexChanged, DdlHist_Te_Tipo3.SelectedIndexChanged, DdlHist_Te_Tipo4.SelectedIndexChanged, DdlHist_Te_Tipo5.SelectedIndexChanged
        Class_MasterPage.HabilitarExtension(sender)
        MpuTelefonos.Show()
    End Sub

    ''' <summary>
    ''' Opens the additional-information popup again with what was typed; the title tells
    ''' BtnAceptarTelefonos which checks to run.
    ''' </summary>
    Protected Sub ImgVerIA_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs) Handles ImgVerIA.Click
        MpuTelefonos.Show()
        PnlRS.Visible = False
        PnlIA.Visible = True
        LblTituloTelefonos.Text = "Información Adicional"
    End Sub

    Protected Sub ImgVerRS_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs) Handles ImgVerRS.Click
        MpuTelefonos.Show()
        PnlRS.Visible = True
        PnlIA.Visible = False
        LblTituloTelefonos.Text = "Restricción De Telefonos"
    End Sub

    ''' <summary>
    ''' The authoriser of a DI credit: with permission the visit is saved as GuardarPagoParcial
    ''' does, with the validation code it kept in Session("ValidarDatos").
    ''' </summary>
    Protected Sub BtnAceptarAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAceptarAceptar.Click
        If TxtContrasenaA.Text = "" Then
            LblErrorA.Text = "Capture Una Contraseña Valida"
            MpuAceptar.Show()
        ElseIf TxtUsuarioA.Text = "" Then
            LblErrorA.Text = "Capture Un Usuario Valido"
            MpuAceptar.Show()
        Else
            Dim Tabla As DataSet = Class_Negociaciones.LlenarElementosNego(TxtUsuarioA.Text, TxtContrasenaA.Text, "", 7)
            If Tabla.Tables("ELEMENTOS").Rows(0).Item("Permiso") = 0 Then
                LblErrorA.Text = "Usuario O Contraseña Incorrectos O Usuario Sin Facultades"
                MpuAceptar.Show()
            Else
                Dim V_ValidaDatos As String = CStr(Session("ValidarDatos"))
                If V_ValidaDatos = 8 Then
                    GuardarDatosValidados()
                End If
                Guardar_VIsita()
                Guardar_Gestion(TxtHist_Ge_Comentario.Text, V_ValidaDatos)
                Class_GenPDF.GenerarPDFTC(0, Session("Credito").PR_MC_CREDITO, CType(Session("Usuario"), USUARIO).CAT_LO_USUARIO, Session("Credito").PR_MC_SUBPROD, DdlTiposNegociaciones.SelectedItem.ToString(), "")
            End If
        End If
    End Sub

    Protected Sub BtnCancelarAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancelarAceptar.Click
        MpuAceptar.Hide()
    End Sub

End Class
