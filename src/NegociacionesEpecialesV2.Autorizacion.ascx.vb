' Hides and resets the detail entry panels of this user control and runs the credential dialog
' that authorizes saving a record. LimpiarEspecial turns off each panel, label, text box and
' calendar image it names, empties the parentesco and correo lists and restores two default
' captions. BtnAceptarAceptar_Click checks that a user and a password were typed and looks up a
' permission for them through Class_Negociaciones. Only when Permiso is nonzero does it call
' Guardar_Gestion with the comment text and the ValidarDatos session value; every failure reshows
' MpuAceptar with a message in LblErrorA.
Imports Microsoft.VisualBasic
Imports System.Data.OracleClient

Partial Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

#Region "Funciones"

    Protected Sub LimpiarEspecial()

        PnlGO.Visible = False
        ' Clearing before DataBind leaves the list with only what its data binding supplies, not
        ' items from an earlier selection.
        Me.DdlCorreoGO.Items.Clear()
        Me.DdlCorreoGO.DataBind()

        PnlParentesco.Visible = False
        LblParentesco.Visible = False
        DdlParentesco.Visible = False
        LblNombre.Visible = False
        TxtNombre.Visible = False
        LblFechaD.Visible = False
        TxtFechaD.Visible = False
        ImgFechaD.Visible = False
        LblCiudad.Visible = False
        TxtCiudad.Visible = False
        LblActaD.Visible = False
        TxtActaD.Visible = False

        PnlACLQ.Visible = False
        LblMontoDI.Visible = False
        TxtMontoDI.Visible = False
        LblFechaDI.Visible = False
        TxtFechaDI.Visible = False
        ImgFechaDI.Visible = False
        LblPlazoDI.Visible = False
        TxtPlazoDI.Visible = False
        LblMedioDI.Visible = False
        TxtMedioDI.Visible = False
        LblAgenciaDI.Visible = False
        TxtAgenciaDI.Visible = False

        LblFolioDI.Visible = False
        DdlFolioDI.Visible = False
        LblNumeroFDI.Visible = False
        TxtNumeroFDI.Visible = False
        LblTipoDI.Visible = False
        DDlTipoDI.Visible = False

        PnlPV.Visible = False
        LblFechaPV.Visible = False
        TxtFechaPV.Visible = False
        ImgFechaPV.Visible = False
        LblMontoPV.Visible = False
        TxtMontoPV.Visible = False
        LblSecPV.Visible = False
        TxtSecPV.Visible = False
        ' Restores the default caption so a reset always leaves this label with the same text.
        LblSecPV.Text = "Secuencia De Pago"
        TxtMedioPV.Visible = False
        LblMedioPV.Visible = False

        PnlNS.Visible = False
        LblFechaNS.Visible = False
        TxtFechaNS.Visible = False
        ImgFechaNS.Visible = False
        LblMontoNS.Visible = False
        TxtMontoNS.Visible = False
        LblNombreNS.Visible = False
        TxtNombreNS.Visible = False
        LblNombreNS.Text = "Nombre"

        DdlParentesco.Items.Clear()
        DdlParentesco.DataBind()

    End Sub

#End Region

#Region "Eventos del DDl Autorizacion de Descuentos"

    Protected Sub BtnAceptarAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptarAceptar.Click

        ' The password is checked before the user, so when both are empty only the password
        ' message shows.
        If TxtContrasenaA.Text = "" Then
            LblErrorA.Text = "Capture Una Contraseña Valida"
            MpuAceptar.Show()
        ElseIf TxtUsuarioA.Text = "" Then
            LblErrorA.Text = "Capture Un Usuario Valido"
            MpuAceptar.Show()
        Else


            Dim Rs_Des As Object = Class_Negociaciones.LlenarElementosNego(TxtUsuarioA.Text, TxtContrasenaA.Text, "", CStr(7))
            ' Only the first row of the ELEMENTOS table is read, and a Permiso of 0 rejects the
            ' login.
            If Rs_Des.Tables("ELEMENTOS").Rows(0).Item("Permiso") = 0 Then
                LblErrorA.Text = "Usuario O Contraseña Incorrectos O Usuario Sin Facultades"
                MpuAceptar.Show()
            Else
                Guardar_Gestion(TxtHist_Ge_Comentario.Text, CStr(Session("ValidarDatos")))
            End If
        End If

    End Sub

    Protected Sub BtnCancelarAceptar_Click(sender As Object, e As EventArgs) Handles BtnCancelarAceptar.Click

        ' Closes the dialog without saving anything.
        MpuAceptar.Hide()

    End Sub

#End Region


End Class
