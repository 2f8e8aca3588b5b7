' Captures a special negotiation on a credit: rating contact phones from a grid, checking
' authorization and saving the gestión, and building contact comments. The phone rating buttons in
' each row call ImgValido_Click, which records the rating with Class_MasterPage.Telefonos and, for
' a valid rating, selects that phone in TxtHist_Ge_Telefono. BtnGuardar_Click decides whether
' supervisor authorization is needed and then calls GuardarPagoParcial. GuardarPagoParcial runs
' the validations in a fixed order, saves through Guardar_Gestion and generates a PDF. The methods
' share the user, credit and validation state through Session and report problems in LblMsj inside
' the MpuMensajes popup.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data

Imports AjaxControlToolkit

Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Serves both the ImgValido and ImgNoValido buttons of a row, told apart by the sender's ID.
    ''' The row is reached through the button's parent's naming container, and nothing happens
    ''' without a session user.
    ''' </summary>
    Protected Sub ImgValido_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs)
        If Session("Usuario") IsNot Nothing Then
            Dim Grw As GridViewRow = TryCast(TryCast(sender, Control).Parent.NamingContainer, GridViewRow)
            ' Skips the first character of cell 10 and parses the next ten as a date. A phone
            ' whose cell holds today's date is refused and no rating is recorded.
            If CDate(Grw.Cells(10).Text.Substring(1, 10)) = Date.Today Then
                LblMsj.Text = "No Puede Trabajar Hoy Esta Cuenta Con Este Teléfono"
                MpuMensajes.Show()
            Else
                Dim Valido As String
                Dim IB As ImageButton = CType(sender, ImageButton)
                If IB.ID = "ImgValido" Then
                    Valido = "Valido"
                    ' Only a valid rating selects the phone for the gestión; an invalid one leaves
                    ' TxtHist_Ge_Telefono unchanged.
                    TxtHist_Ge_Telefono.Text = Grw.Cells(1).Text
                Else
                    Valido = "NoValido"
                End If
                LblTipoCampo.Text = Grw.Cells(7).Text
                ' Records the rating with the credit number, row cells 8 and 7, the rating and the
                ' phone number. The icons below are then updated in place without reloading the
                ' grid.
                Class_MasterPage.Telefonos(Me.LblPR_MC_CREDITO.Text, Grw.Cells(8).Text, Grw.Cells(7).Text, Valido, Grw.Cells(1).Text, 1, "", "")
                Dim IBInHouseC As ImageButton = DirectCast(Grw.FindControl("ImgValido"), ImageButton)
                Dim IBInHouseK As ImageButton = DirectCast(Grw.FindControl("ImgNoValido"), ImageButton)
                Dim [Like] As Image = DirectCast(Grw.FindControl("ImgLike"), Image)
                Dim NoLike As Image = DirectCast(Grw.FindControl("ImgNoLike"), Image)
                If Valido = "Valido" Then
                    ' Tooltips hold "count,text date", and Val reads the leading count. So
                    ' "3,Último Contacto ..." becomes "4,Último Contacto " followed by today's
                    ' short date.
                    IBInHouseC.ToolTip = String.Concat((Val(IBInHouseC.ToolTip.ToString.Split(",")(0)) + 1), ",Último Contacto ", Now.ToShortDateString)
                    ' The valid count was already raised on the line above, so this adds one more.
                    ' With 4 valid and 4 invalid the Like icon shows, so a tie shows Like. When the
                    ' test fails, the icons keep their earlier state.
                    If Val(IBInHouseK.ToolTip.ToString.Split(",")(0)) < (Val(IBInHouseC.ToolTip.ToString.Split(",")(0)) + 1) Then
                        [Like].Visible = True
                        NoLike.Visible = False
                    End If
                Else
                    ' Uses the same count scheme for invalid ratings, e.g. "2,..." becomes
                    ' "3,Último Calificación " followed by today's short date.
                    IBInHouseK.ToolTip = String.Concat((Val(IBInHouseK.ToolTip.ToString.Split(",")(0)) + 1), ",Último Calificación ", Now.ToShortDateString)
                    ' NoLike shows only when invalid ratings outnumber valid ones, as when the grid
                    ' is filled: raising invalid to 4 with 4 valid keeps the icons as they are.
                    If Val(IBInHouseK.ToolTip.ToString.Split(",")(0)) > Val(IBInHouseC.ToolTip.ToString.Split(",")(0)) Then
                        [Like].Visible = False
                        NoLike.Visible = True
                    End If
                End If
                LblCampo.Text = Grw.Cells(8).Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pago Parcial saves without authorization. Every other negotiation type needs a supervisor
    ''' user and password that pass the check below.
    ''' </summary>
    Protected Sub BtnGuardar_Click(sender As Object, e As System.EventArgs) Handles BtnGuardar.Click
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then
            GuardarPagoParcial()
        Else
            If TxtContrasenaAuto.Text = "" Then
                LblMsj.Text = "Capture Una Contraseña"
                MpuMensajes.Show()
            Else
                If TxtHist_Pr_SupervisorAuto.Text = "" Then
                    LblMsj.Text = "Capture Un Usuario"
                    MpuMensajes.Show()
                ElseIf LblEtiquetaNego.Text Like "No existe etiq*" Then
                    ' The label is cut by two characters (EtiquetarNegociacion), so the text that
                    ' says no label matched comes here shortened.
                    LblMsj.Text = "Etiqueta De Negociacion No Valida"
                    MpuMensajes.Show()
                Else
                    Dim UsuarioSesion As USUARIO = Session("USUARIO")
                    Dim ValidarUsuarioAutoriza As String
                    ' VariosQ in mode 11 returns "INCORRECTO" for bad credentials and "1" when the
                    ' user may authorize. Any other value is treated as lacking permission.
                    ValidarUsuarioAutoriza = Class_CapturaVisitas.VariosQ(TxtContrasenaAuto.Text, TxtHist_Pr_SupervisorAuto.Text, 11)
                    If ValidarUsuarioAutoriza = "INCORRECTO" Then
                        LblMsj.Text = "Usuario O Contraseña Incorrectos"
                        MpuMensajes.Show()
                    Else
                        If ValidarUsuarioAutoriza = "1" Then
                            GuardarPagoParcial()
                        Else
                            LblMsj.Text = "El Usuario No Tiene Permiso Para Realizar Esta Acción"
                            MpuMensajes.Show()
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Saves any negotiation type, despite its name. Validations run in a fixed order, and the
    ''' first failure shows its message in MpuMensajes and stops the save.
    ''' </summary>
    Public Sub GuardarPagoParcial()
        Dim UsuarioSesion As USUARIO = Session("USUARIO")
        Dim Credito As Credito
        Credito = DirectCast(Session("Credito"), Credito)
        Dim Aplicacion As Aplicacion
        Aplicacion = DirectCast(Session("Aplicacion"), Aplicacion)
        Dim ValidarDatos As String
        Dim dv As String
        ValidarDatos = "0"
        dv = ""
        Me.LblAceptarA0.Text = ""
        Dim dtValidacion As DataSet
        Dim Respuesta As String
        ' Returns "0" when the structure is fine; otherwise the returned message is shown at the
        ' Respuesta check.
        Respuesta = ValidaEstructura(" ")
        Dim cuantos As String
        ' cuantos counts the DDV items required for the result code, taken from its first four
        ' characters. Sending no DDV means none are required, which leads to ValidarDatos("0").
        If Me.DdlEnviarDdv.SelectedValue = "No" Then
            cuantos = 0
        Else
            dtValidacion = Class_MasterPage.DDVObligatorio(Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4), "", 12)
            cuantos = dtValidacion.Tables(0).Rows(0).Item("Cuantos")
        End If
        If cuantos = 0 Then
            ValidarDatos = Me.ValidarDatos("0")
        Else
            ValidarDatos = Me.ValidarDatos("1")
        End If
        ' A code of 8 means everything validated. The validated data is saved here, before the
        ' checks below, so it is stored even if a later check stops the gestión. Codes 1 and 2
        ' mean unvalidated phones or an unvalidated address.
        If ValidarDatos = 8 Then
            Session.Item("ValidarDatos") = ValidarDatos
            Me.GuardarDatosValidados()
        Else
            Session.Item("ValidarDatos") = 0
        End If
        ' Only inbound gestiones must give a contact reason.
        If Me.RblHist_Ge_Inoutbound.SelectedValue = "IN" And Me.DdlMotivo_Contacto.SelectedValue = "Seleccione" Then
            Me.LblMsj.Text = "Seleccione El Motivo De Contacto"
            Me.MpuMensajes.Show()
        ElseIf Me.DdlResultado_Gestion.SelectedValue = "Seleccione" Then
            Me.LblMsj.Text = "Seleccione El Resultado De La Gestión"
            Me.MpuMensajes.Show()
        ElseIf Me.TxtHist_Ge_Comentario.Text.Trim.Length < 10 And Me.DdlResultado_Gestion.SelectedValue.Split(",")(2) <> "2" Then
            Me.LblMsj.Text = "Capture Un Comentario Valido"
            Me.MpuMensajes.Show()
        ElseIf Respuesta <> "0" Then
            Me.LblMsj.Text = Respuesta
            Me.MpuMensajes.Show()
        ElseIf ValidarDatos = "1" Then
            Me.LblMsj.Text = "Valide Todos Los Telefonos De Contacto"
            Me.MpuMensajes.Show()
        ElseIf ValidarDatos = "2" Then
            Me.LblMsj.Text = "Valide Dirección De Contacto"
            Me.MpuMensajes.Show()
        ElseIf Me.TxtHist_Ge_Telefono.Text = "" And (Me.RblHist_Ge_Inoutbound.SelectedValue <> "IN" Or (Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOSA" And Me.DdlEscenario.SelectedValue = "Escenario 2")) Then
            Dim resultado As GridViewRow
            Dim IBInHouseC As ImageButton
            Dim IBInHouseK As ImageButton
            For Each resultado In Me.GvCalTelefonos.Rows
                IBInHouseC = DirectCast(resultado.FindControl("ImgValido"), ImageButton)
                IBInHouseK = DirectCast(resultado.FindControl("ImgNoValido"), ImageButton)
                IBInHouseC.Visible = True
                IBInHouseK.Visible = True
            Next
            Me.LblMsj.Text = "Seleccione Telefono De Contacto"
            Me.MpuMensajes.Show()
        ElseIf Me.RblHist_Ge_Inoutbound.SelectedValue Like "DI*" Or Credito.PR_MC_CODIGO Like "DI*" Then
            If DirectCast(Session("USUARIO"), USUARIO).CAT_LO_PGESTION.ToString.Substring(6, 1) = "1" Then
                Me.Guardar_Gestion(Me.TxtHist_Ge_Comentario.Text, ValidarDatos)
                ' After saving, builds a PDF from the credit number, user, subproduct and
                ' negotiation type name.
                Class_GenPDF.GenerarPDFTC(0, Session("Credito").PR_MC_CREDITO, CType(Session("Usuario"), USUARIO).CAT_LO_USUARIO, Session("Credito").PR_MC_SUBPROD, Me.DdlTiposNegociaciones.SelectedItem.ToString, "")
            Else
                Me.TxtUsuarioA.Text = ""
                Me.TxtContrasenaA.Text = ""
                Me.MpuAceptar.Show()
                Me.LblAceptarA.Text = "Para Guardar O Modificar Un Dicamen Necesita Autorización."
            End If
        Else
            Me.Guardar_Gestion(Me.TxtHist_Ge_Comentario.Text, ValidarDatos)
            Class_GenPDF.GenerarPDFTC(0, Session("Credito").PR_MC_CREDITO, CType(Session("Usuario"), USUARIO).CAT_LO_USUARIO, Session("Credito").PR_MC_SUBPROD, Me.DdlTiposNegociaciones.SelectedItem.ToString, "")
        End If

    End Sub
    ''' <summary>
    ''' Puts the repaired phone before a fixed text chosen by the first four characters of the
    ''' contact reason. For example, "INRD..." gives the phone plus "IN RD Cliente se comunica por
    ''' recado"; any other reason keeps V_Comentario.
    ''' </summary>
    Function GenerarComentarioMotivo(ByVal V_Comentario As String)
        If Me.DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INAM" Then
            Return Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & "IN Cliente se comunica por blaster recibido"
        ElseIf Me.DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INRD" Then
            Return Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & "IN RD Cliente se comunica por recado"
        ElseIf Me.DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INCT" Then
            Return Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & "IN Cliente se comunica por Carta recibida"
        ElseIf Me.DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INCM" Then
            Return Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & "IN Cliente se comunica por Email recibido"
        ElseIf Me.DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INNF" Then
            Return Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & "IN Cliente se comunica por Notificacion a Terceros"
        ElseIf Me.DdlMotivo_Contacto.SelectedValue.Substring(0, 4) = "INWI" Then
            Return Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & "IN Cliente se comunica por SMS recibido"
        Else
            Return Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & V_Comentario
        End If
    End Function

End Class
