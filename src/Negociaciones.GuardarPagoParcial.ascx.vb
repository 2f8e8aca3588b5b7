' Saves a partial-payment negotiation from a user control, reading the user and credit objects
' from session. It runs structural and contact-data validation, then walks an ordered chain of
' checks where the first failing one shows its message in a popup and nothing is saved. When all
' checks pass, it records the management entry, generates a PDF for the credit and registers a
' browser redirect to download it. Digitalization cases save only if the user's permission string
' allows it; otherwise an authorization popup opens. A second method builds the history comment
' from the phone and the contact motive.
Imports System.Math
Imports System.Web.UI.WebControls

Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

    Public Sub GuardarPagoParcial()
        Dim Validador As String
        Dim ObjUsuario As USUARIO = Session.Item("USUARIO")
        Dim ObjCredito As Credito = Session.Item("Credito")
        Dim ObjAplicacion As Aplicacion = Session.Item("Aplicacion")
        Dim dr As System.Web.UI.WebControls.GridViewRow
        Dim ImgValido As ImageButton, ImgNoValido As ImageButton

        Dim ResultadoValidacion As String = "0", ValidarDdv As String
        Dim mensaje As String = ""

        LblAceptarA0.Text = ""
        ' ValidaEstructura returns "0" when the structure is acceptable; any other value is later
        ' shown verbatim as the error message.
        Validador = ValidaEstructura(" ")


        ' With DDV sending off the count is forced to 0. Otherwise the first four characters of
        ' the selected result code look up how many DDV items are mandatory, and a count of 0
        ' behaves the same as "No".
        If DdlEnviarDdv.SelectedValue = "No" Then
            ValidarDdv = 0
        Else
            Dim Ds As DataSet = Class_MasterPage.DDVObligatorio(DdlResultado_Gestion.SelectedValue.Substring(0, 4), "", 12)
            ValidarDdv = Ds.Tables(0).Rows(0).Item("Cuantos")
        End If

        'Se obliga a validar todos los telefonos de contacto
        If ValidarDdv = 0 Then
            ' The result is compared later: "1" means phones are pending, "2" means the address is
            ' pending, and 8 means validated data must be stored.
            ResultadoValidacion = ValidarDatos("0")
        Else
            ResultadoValidacion = ValidarDatos("1")
        End If


        'Guardar direccion si fue validada
        If ResultadoValidacion = 8 Then
            ' The session keeps 8 only when data was validated and saved, and 0 in every other
            ' case, so later steps read a consistent flag.
            Session("ValidarDatos") = ResultadoValidacion
            GuardarDatosValidados()
        Else
            Session("ValidarDatos") = 0
        End If

        'Revisar si el motivo de contacto es diferente de Seleccione

        If RblHist_Ge_Inoutbound.SelectedValue = "IN" And DdlMotivo_Contacto.SelectedValue = "Seleccione" Then
            LblMsj.Text = "Seleccione El Motivo De Contacto"
            MpuMensajes.Show()
        ElseIf DdlResultado_Gestion.SelectedValue = "Seleccione" Then
            LblMsj.Text = "Seleccione El Resultado De La Gestión"
            MpuMensajes.Show()
        ElseIf (TxtHist_Ge_Comentario.Text.Trim.Length < 10) And (DdlResultado_Gestion.SelectedValue.Split(",")(2) <> "2") Then
            LblMsj.Text = "Capture Un Comentario Valido"
            MpuMensajes.Show()
        ElseIf Validador <> "0" Then
            LblMsj.Text = Validador
            MpuMensajes.Show()
            'Validacar que no haya dirección o telefonos pendientes de validar
        ElseIf ResultadoValidacion = "1" Then
            LblMsj.Text = "Valide Todos Los Telefonos De Contacto"
            MpuMensajes.Show()
        ElseIf ResultadoValidacion = "2" Then
            LblMsj.Text = "Valide Dirección De Contacto"
            MpuMensajes.Show()
            'validar que haya seleccionado un telefono
        ElseIf (TxtHist_Ge_Telefono.Text = "") And ((RblHist_Ge_Inoutbound.SelectedValue <> "IN") Or ((DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOSA") And (DdlEscenario.SelectedValue = "Escenario 2"))) Then
            For Each dr In GvCalTelefonos.Rows
                ImgValido = DirectCast(dr.FindControl("ImgValido"), ImageButton)
                ImgNoValido = DirectCast(dr.FindControl("ImgNoValido"), ImageButton)
                ImgValido.Visible = True
                ImgNoValido.Visible = True
            Next dr
            LblMsj.Text = "Seleccione Telefono De Contacto"
            MpuMensajes.Show()
            'Guardar en digitalización
        ElseIf RblHist_Ge_Inoutbound.SelectedValue Like "DI*" Or ObjCredito.PR_MC_CODIGO Like "DI*" Then
            ' Only a "1" in the seventh character of the user's permission string lets a
            ' digitalization record be saved directly.
            If CType(Session.Item("USUARIO"), USUARIO).CAT_LO_PGESTION.ToString.Substring(6, 1) = "1" Then
                Guardar_Gestion(Me.TxtHist_Ge_Comentario.Text, ResultadoValidacion)
                Class_GenPDF.GenerarPDFTC(0, Session("Credito").PR_MC_CREDITO, CType(Session.Item("Usuario"), USUARIO).CAT_LO_USUARIO, Session("Credito").PR_MC_SUBPROD, Me.DdlTiposNegociaciones.SelectedItem.ToString, "")
                ' The redirect runs on the client after the postback, so the PDF generated just
                ' above is downloaded through MasterPage.aspx.
                ScriptManager.RegisterStartupScript(Me, Page.GetType(), "DescargarPDF", "window.location='MasterPage.aspx?PDF=1';", True)
            Else
                ' Credential boxes are cleared so each authorization attempt starts empty.
                TxtUsuarioA.Text = ""
                TxtContrasenaA.Text = ""
                MpuAceptar.Show()
                LblAceptarA.Text = "Para Guardar O Modificar Un Dicamen Necesita Autorización."
            End If

            'Guardar en mis asignaciones
        Else
            ' Regular assignments follow the same save, PDF and download sequence as an authorized
            ' digitalization.
            Guardar_Gestion(Me.TxtHist_Ge_Comentario.Text, ResultadoValidacion)
            Class_GenPDF.GenerarPDFTC(0, Session("Credito").PR_MC_CREDITO, CType(Session.Item("Usuario"), USUARIO).CAT_LO_USUARIO, Session("Credito").PR_MC_SUBPROD, Me.DdlTiposNegociaciones.SelectedItem.ToString, "")
            ScriptManager.RegisterStartupScript(Me, Page.GetType(), "DescargarPDF", "window.location='MasterPage.aspx?PDF=1';", True)

        End If


    End Sub

    ''' <summary>
    ''' The first four characters of the contact motive choose a fixed inbound text. For example,
    ''' "INRD…" yields the formatted phone plus " IN RD Cliente se comunica por recado", while any
    ''' unlisted code appends V_Comentario after a space.
    ''' </summary>
    Public Function GenerarComentarioMotivo(V_Comentario As String)
        If DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INAM" Then
            Return Funciones.ReparaTelefono(Me.TxtHist_Ge_Telefono.Text) & " IN Cliente se comunica por blaster recibido"
        ElseIf DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INRD" Then
            Return Funciones.ReparaTelefono(Me.TxtHist_Ge_Telefono.Text) & " IN RD Cliente se comunica por recado"
        ElseIf DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INCT" Then
            Return Funciones.ReparaTelefono(Me.TxtHist_Ge_Telefono.Text) & " IN Cliente se comunica por Carta recibida"
        ElseIf DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INCM" Then
            Return Funciones.ReparaTelefono(Me.TxtHist_Ge_Telefono.Text) & " IN Cliente se comunica por Email recibido"
        ElseIf DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INNF" Then
            Return Funciones.ReparaTelefono(Me.TxtHist_Ge_Telefono.Text) & " IN Cliente se comunica por Notificacion a Terceros"
        ElseIf DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INWI" Then
            Return Funciones.ReparaTelefono(Me.TxtHist_Ge_Telefono.Text) & " IN Cliente se comunica por SMS recibido"

        Else
            Return Funciones.ReparaTelefono(Me.TxtHist_Ge_Telefono.Text) & " " & V_Comentario
        End If

    End Function

End Class
