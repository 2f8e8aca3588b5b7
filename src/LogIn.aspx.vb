' The start page: checks user and password against cat_login and opens the user's licence session.
Partial Public Class LogIn
    Inherits System.Web.UI.Page

    Protected WithEvents TxtUsuario As TextBox
    Protected WithEvents TxtContrasena As TextBox
    Protected WithEvents BtnEntrar As Button
    Protected WithEvents LblMensaje As Label

    Protected Sub BtnEntrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnEntrar.Click
        ' The user name is trimmed but the password is passed exactly as typed, so spaces around a
        ' password count. Either field empty stops before any lookup.
        If TxtUsuario.Text.Trim = "" Or TxtContrasena.Text = "" Then
            LblMensaje.Text = "Capture Usuario Y Contraseña"
            Exit Sub
        End If
        Dim Dst As DataSet = Class_Sesion.LlenarElementos(TxtUsuario.Text.Trim, TxtContrasena.Text, "", "", 1, "", "", "")
        ' Zero rows means no matching login. When rows exist, only the first one is read.
        If Dst.Tables(0).Rows.Count = 0 Then
            LblMensaje.Text = "Usuario O Contraseña Incorrectos"
            Exit Sub
        End If
        Dim Fila As DataRow = Dst.Tables(0).Rows(0)
        Dim U As New USUARIO
        ' Each column value is converted implicitly to the property's type, so a DBNull in any of
        ' these columns raises an exception here instead of showing a message.
        U.CAT_LO_USUARIO = Fila("cat_lo_usuario")
        U.CAT_LO_NOMBRE = Fila("cat_lo_nombre")
        U.CAT_PE_PERFIL = Fila("cat_pe_perfil")
        U.CAT_LO_PERFIL = Fila("cat_lo_perfil")
        U.CAT_LO_PRODUCTOS = Fila("cat_lo_productos")
        U.CAT_LO_ENTRADA = Fila("cat_lo_entrada")
        U.CAT_LO_SALIDA = Fila("cat_lo_salida")
        U.CAT_LO_MGESTION = Fila("cat_lo_mgestion")
        U.CAT_LO_MSESSION = Fila("cat_lo_msession")
        U.CAT_LO_PGESTION = Fila("cat_lo_pgestion")
        U.Licencias = Fila("licencias")
        If ValidaLicencias(U.Licencias, U.CAT_LO_USUARIO, Request.UserHostAddress, U.CAT_LO_PRODUCTOS, 2) <> 1 Then
            LblMensaje.Text = "No Hay Licencias Disponibles, Intente Más Tarde"
            Exit Sub
        End If
        ' The user is stored only after the licence call returns 1. Page_Init in MasterPage sends
        ' anyone without this entry back here.
        Session("USUARIO") = U
        Response.Redirect("MasterPage.aspx", False)
    End Sub

End Class
