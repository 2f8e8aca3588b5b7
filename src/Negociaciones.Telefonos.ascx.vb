' Runs a modal phone popup that works in two modes, chosen by the text of LblTituloTelefonos:
' additional information, where up to five new phones and e-mails are typed in, and restriction,
' where rows in two grids are checked and given a scenario. ImgVerIA_Click, ImgVerRS_Click and the
' phone-type handler set that title and switch PnlIA and PnlRS, and the accept and cancel handlers
' branch on the same title text, so those strings act as the mode flag. Accept runs its checks in
' a fixed order and shows the popup again with the first error it finds. ValidaTelefono passes its
' error text back through Session("ErrorIA").
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System.Data.Sql
Imports System.Data.OracleClient

Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

#Region "Telefonos"
    ''' <summary>
    ''' Validates the popup in whichever mode the title shows and keeps it open on any error. In
    ''' additional-information mode the checks run in this order: at least one entry, no repeated
    ''' phones, no repeated e-mails, phone length, e-mail format, then per-phone checks through
    ''' ValidaTelefono.
    ''' </summary>
    Protected Sub BtnAceptarTelefonos_Click(sender As Object, e As EventArgs) Handles BtnAceptarTelefonos.Click
        ' The comparison must match exactly the title set by ImgVerIA_Click and
        ' DdlHist_Te_Tipo_SelectedIndexChanged, or the restriction branch runs instead.
        If LblTituloTelefonos.Text = "Información Adicional" Then
            Dim Baandera As Integer = 0
            Dim Baandera2 As Integer = 0
            Dim EsRepetido As Integer = 0
            Dim EsRepetido2 As Integer = 0
            Dim ContinuaTelefonos As Integer = 0
            Dim ContinuaCorreos As Integer = 0
            ' Both arrays have five slots (indices 0 to 4). Filled boxes are packed at the front
            ' in box order, and the slots left over stay Nothing.
            Dim Telefonos(4) As String
            Dim Correos(4) As String
            Dim VerificadorCorreo As Integer = 0
            Dim VerificadorTelefono As Integer = 0
            ' Relies on text boxes named Telefono1 to Telefono5 being reachable through this
            ' control's FindControl.
            For I As Integer = 1 To 5 Step 1
                Dim TxtTelefono As TextBox = Me.FindControl("Telefono" & I)
                If TxtTelefono.Text <> "" Then
                    Telefonos(VerificadorTelefono) = TxtTelefono.Text
                    VerificadorTelefono = VerificadorTelefono + 1
                    ContinuaTelefonos = 1
                End If
            Next
            ' When all five slots are filled, the distinct count must equal 5. Otherwise the
            ' trailing Nothing slots add exactly one distinct value, so the distinct count must be
            ' the filled count plus one. For example, two equal numbers give {a, a, Nothing,
            ' Nothing, Nothing}, whose distinct count is 2, not 3, so they are flagged. The array
            ' is never empty, so DefaultIfEmpty never adds anything.
            If VerificadorTelefono = 5 Then
                Dim Repetidos = Telefonos.Distinct.Count
                If Repetidos <> VerificadorTelefono Then
                    EsRepetido = 1
                End If
            Else
                Dim Repetidos = Telefonos.Distinct.DefaultIfEmpty.Count
                If Repetidos <> VerificadorTelefono + 1 Then
                    EsRepetido = 1
                End If
            End If
            ' Same packing and duplicate test as for phones, applied to Correo1 to Correo5. Values
            ' are compared as exact strings, so case differences count as distinct.
            For I As Integer = 1 To 5 Step 1
                Dim TxtCorreo As TextBox = Me.FindControl("Correo" & I)
                If TxtCorreo.Text <> "" Then
                    Correos(VerificadorCorreo) = TxtCorreo.Text
                    VerificadorCorreo = VerificadorCorreo + 1
                    ContinuaCorreos = 1
                End If
            Next
            If VerificadorCorreo = 5 Then
                Dim Repetidos = Correos.Distinct.Count
                If Repetidos <> VerificadorCorreo Then
                    EsRepetido2 = 1
                End If
            Else
                Dim Repetidos = Correos.Distinct.DefaultIfEmpty.Count
                If Repetidos <> VerificadorCorreo + 1 Then
                    EsRepetido2 = 1
                End If
            End If
            If ContinuaTelefonos = 0 And ContinuaCorreos = 0 Then
                LblTelefonosError.Text = "Debe De Capturar Por Lo Menos Un Teléfono O Correo Nuevo"
                MpuTelefonos.Show()
            Else
                If EsRepetido = 1 Then
                    LblTelefonosError.Text = "La Informació Proporcionada Es Incorrecta, Números Repetidos"
                    MpuTelefonos.Show()
                ElseIf EsRepetido2 = 1 Then
                    LblTelefonosError.Text = "La Informació Proporcionada Es Incorrecta, Correos Repetidos"
                    MpuTelefonos.Show()
                Else
                    ' VB's And does not short-circuit, but both operands are safe to evaluate on
                    ' empty text. Only the first filled phone whose length is not 10 is reported,
                    ' by its box number.
                    If Telefono1.Text <> "" And Telefono1.Text.Length <> 10 Then
                        Baandera = 1
                    ElseIf Telefono2.Text <> "" And Telefono2.Text.Length <> 10 Then
                        Baandera = 2
                    ElseIf Telefono3.Text <> "" And Telefono3.Text.Length <> 10 Then
                        Baandera = 3
                    ElseIf Telefono4.Text <> "" And Telefono4.Text.Length <> 10 Then
                        Baandera = 4
                    ElseIf Telefono5.Text <> "" And Telefono5.Text.Length <> 10 Then
                        Baandera = 5
                    End If
                    ' Flags the first filled e-mail box for which Funciones.EmailValida returns
                    ' True. As with And above, EmailValida is also called for empty boxes.
                    If Correo1.Text <> "" And Funciones.EmailValida(Correo1.Text) Then
                        Baandera2 = 1
                    ElseIf Correo2.Text <> "" And Funciones.EmailValida(Correo2.Text) Then
                        Baandera2 = 2
                    ElseIf Correo3.Text <> "" And Funciones.EmailValida(Correo3.Text) Then
                        Baandera2 = 3
                    ElseIf Correo4.Text <> "" And Funciones.EmailValida(Correo4.Text) Then
                        Baandera2 = 4
                    ElseIf Correo5.Text <> "" And Funciones.EmailValida(Correo5.Text) Then
                        Baandera2 = 5
                    End If
                    ' A phone-length error is shown before any e-mail error, and the database
                    ' checks below run only when both flags are 0.
                    If Baandera <> 0 Then
                        LblTelefonosError.Text = "Teléfono " & Baandera & " Incorrecto, Valide"
                        MpuTelefonos.Show()
                    ElseIf Baandera2 <> 0 Then
                        LblTelefonosError.Text = "Correo " & Baandera2 & " Incorrecto, Valide"
                        MpuTelefonos.Show()
                    Else
                        ' ValidaTelefono returns 3 for a blank or accepted number. Because of the
                        ' ElseIf chain, numbers are checked from 1 to 5 and stop at the first
                        ' failure, so later numbers are not looked up.
                        If ValidaTelefono(Telefono1.Text, DdlHist_Te_Tipo1.SelectedValue, TxtHist_Te_Extension1.Text, 1) <> 3 Then
                            LblTelefonosError.Text = Session("ErrorIA")
                            MpuTelefonos.Show()
                        ElseIf ValidaTelefono(Telefono2.Text, DdlHist_Te_Tipo2.SelectedValue, TxtHist_Te_Extension2.Text, 2) <> 3 Then
                            LblTelefonosError.Text = Session("ErrorIA")
                            MpuTelefonos.Show()
                        ElseIf ValidaTelefono(Telefono3.Text, DdlHist_Te_Tipo3.SelectedValue, TxtHist_Te_Extension3.Text, 3) <> 3 Then
                            LblTelefonosError.Text = Session("ErrorIA")
                            MpuTelefonos.Show()
                        ElseIf ValidaTelefono(Telefono4.Text, DdlHist_Te_Tipo4.SelectedValue, TxtHist_Te_Extension4.Text, 4) <> 3 Then
                            LblTelefonosError.Text = Session("ErrorIA")
                            MpuTelefonos.Show()
                        ElseIf ValidaTelefono(Telefono5.Text, DdlHist_Te_Tipo5.SelectedValue, TxtHist_Te_Extension5.Text, 5) <> 3 Then
                            LblTelefonosError.Text = Session("ErrorIA")
                            MpuTelefonos.Show()
                        Else
                            ' The popup closes only when every check has passed; this handler
                            ' stores nothing itself.
                            MpuTelefonos.Hide()
                        End If
                    End If
                End If
            End If
        Else
            Dim ContadorVariable As Integer = 0
            Dim Bandera As Integer = 0
            ' This starts at 0 so that, when the e-mail grid has no rows, the "select at least
            ' one" error below fires if no phone row is checked.
            Dim ContadorVariableCorreos As Integer = 0
            Dim BanderaCorreo As Integer = 0
            ' Restriction mode: a checked phone row with no scenario chosen sets Bandera, and one
            ' checked row is enough to count as a selection.
            For Each Fila As GridViewRow In GvRSTelefonos.Rows
                Dim Cbx As CheckBox = CType(Fila.FindControl("CbxRS"), CheckBox)
                Dim DdlEscenarioTelefono As DropDownList = CType(Fila.FindControl("DdlEscenario"), DropDownList)
                If (Cbx.Checked = True) Then
                    ContadorVariable = 1
                    If DdlEscenarioTelefono.SelectedValue = "Seleccione" Then
                        Bandera = 1
                    End If
                End If
            Next
            ' The e-mail grid is checked the same way, with the same control IDs in each row.
            If GvRSCoreos.Rows.Count <> 0 Then
                ContadorVariableCorreos = 0
                For Each Fila As GridViewRow In GvRSCoreos.Rows
                    Dim Cbx As CheckBox = CType(Fila.FindControl("CbxRS"), CheckBox)
                    Dim DdlEscenarioTelefono As DropDownList = CType(Fila.FindControl("DdlEscenario"), DropDownList)
                    If (Cbx.Checked = True) Then
                        ContadorVariableCorreos = 1
                        If DdlEscenarioTelefono.SelectedValue = "Seleccione" Then
                            BanderaCorreo = 1
                        End If
                    End If
                Next
            End If
            ' The missing-selection error wins over the scenario errors, and phone scenarios are
            ' reported before e-mail ones. When every check passes, nothing in this branch changes
            ' the popup.
            If ContadorVariable = 0 And ContadorVariableCorreos = 0 Then
                LblTelefonosError.Text = "Debe De Seleccionar Por Lo Menos Un Teléfono o Correo De Lo Contrario De Clic En Cancelar"
                MpuTelefonos.Show()
            ElseIf Bandera = 1 Then
                LblTelefonosError.Text = "Debe De Seleccionar El Escenario Del Teléfono Seleccionado"
                MpuTelefonos.Show()
            ElseIf BanderaCorreo = 1 Then
                LblTelefonosError.Text = "Debe De Seleccionar El Escenario Del Correo Seleccionado"
                MpuTelefonos.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns 3 when the number is blank or accepted, 4 for a format, type or extension problem, 1
    ''' when the customer lookup matches, and 2 when the credit lookup matches. V_Cual is only the
    ''' box number used in messages, and any result other than 3 leaves its message in
    ''' Session("ErrorIA").
    ''' </summary>
    Public Function ValidaTelefono(ByVal V_Telefono As String, ByVal V_Tipo As String, ByVal V_Extension As String, ByVal V_Cual As Integer) As Integer
        Dim Valida As Integer
        If V_Telefono <> "" Then
            ' Safe because V_Telefono is known to be non-empty here. Any number starting with 0 is
            ' rejected.
            If V_Telefono.Substring(0, 1) = "0" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Valida = 4
            ElseIf V_Telefono = "1111111111" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Valida = 4
            ElseIf V_Telefono = "2222222222" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Valida = 4
            ElseIf V_Telefono = "3333333333" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Valida = 4
            ElseIf V_Telefono = "4444444444" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Valida = 4
            ElseIf V_Telefono = "5555555555" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Valida = 4
            ElseIf V_Telefono = "6666666666" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Valida = 4
            ElseIf V_Telefono = "7777777777" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Valida = 4
            ElseIf V_Telefono = "8888888888" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Valida = 4
            ElseIf V_Telefono = "9999999999" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Valida = 4
            ElseIf V_Tipo = "Seleccione" Then
                Session("ErrorIA") = "Seleccione El Tipo De Teléfono " & V_Cual
                Valida = 4
            ElseIf V_Tipo = "Oficina" And V_Extension = "" Then
                Session("ErrorIA") = "Capture La Extensión Para El Teléfono " & V_Cual
                Valida = 4
            Else
                Dim Val_Cliente As String
                Dim Val_Credito As String
                ' Requires Session("Credito") to hold the current Credito, whose customer and
                ' credit numbers key the two lookups.
                Dim Cuenta As Credito = CType(Session("Credito"), Credito)
                ' The customer lookup runs first, with mode 4, and any result other than "0" is
                ' reported as a blacklist hit. The credit lookup runs only if this one passes.
                Val_Cliente = Class_InformacionAdicional.ValidarTelefono(Cuenta.PR_CF_NUMCLIENTE, V_Telefono, "", 4)
                If Val_Cliente <> "0" Then
                    Session("ErrorIA") = "El Teléfono " & V_Cual & " Se Encuentra En Lista Negra,Valide La Información Capturada"
                    Valida = 1
                Else
                    ' With mode 3 against the credit, any result other than "0" means the number
                    ' is already registered.
                    Val_Credito = Class_InformacionAdicional.ValidarTelefono(Cuenta.PR_MC_CREDITO, V_Telefono, "", 3)
                    If Val_Credito <> "0" Then
                        Session("ErrorIA") = "El Teléfono " & V_Cual & " Ya Existe,Valide La Información Capturada"
                        Valida = 2
                    Else
                        Valida = 3
                    End If
                End If
            End If
        Else
            ' A blank slot counts as valid, which lets the caller pass all five boxes through
            ' unchanged.
            Valida = 3
        End If
        Return Valida
    End Function

    ''' <summary>
    ''' Undoes the choice that opened the popup in the current mode by resetting its dropdown and
    ''' hiding its view image, then closes the popup.
    ''' </summary>
    Protected Sub BtnCancelarTelefonos_Click(sender As Object, e As EventArgs) Handles BtnCancelarTelefonos.Click
        If LblTituloTelefonos.Text = "Información Adicional" Then
            DdlInformacion_Adicional.SelectedValue = "Seleccione"
            ImgVerIA.Visible = False
        Else
            DdlRS.SelectedValue = "Seleccione"
            ImgVerRS.Visible = False
        End If
        MpuTelefonos.Hide()
    End Sub

    ''' <summary>
    ''' Opens the popup in additional-information mode; the title text set here is what the accept
    ''' and cancel handlers test.
    ''' </summary>
    Protected Sub ImgVerIA_Click(sender As Object, e As ImageClickEventArgs) Handles ImgVerIA.Click
        MpuTelefonos.Show()
        PnlRS.Visible = False
        PnlIA.Visible = True
        LblTituloTelefonos.Text = "Información Adicional"
    End Sub

    ''' <summary>
    ''' Opens the popup in restriction mode; any title other than the additional-information one
    ''' sends accept and cancel down their restriction branches.
    ''' </summary>
    Protected Sub ImgVerRS_Click(sender As Object, e As ImageClickEventArgs) Handles ImgVerRS.Click
        MpuTelefonos.Show()
        PnlRS.Visible = True
        PnlIA.Visible = False
        LblTituloTelefonos.Text = "Restricción De Telefonos"
    End Sub

    ''' <summary>
    ''' Only an "Oficina" phone takes an extension, which ValidaTelefono then requires. The postback
    ''' comes from inside the popup, so it is shown again.
    ''' </summary>
    Protected Sub DdlHist_Te_Tipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DdlHist_Te_Tipo1.SelectedIndexChanged, DdlHist_Te_Tipo2.SelectedIndexChanged, DdlHist_Te_Tipo3.SelectedIndexChanged, DdlHist_Te_Tipo4.SelectedIndexChanged, DdlHist_Te_Tipo5.SelectedIndexChanged
        ' One handler serves all five type dropdowns, and the sender identifies which row changed.
        ' The panel and title are then reset so the popup stays in additional-information mode
        ' after the postback.
        Class_MasterPage.HabilitarExtension(sender)
        MpuTelefonos.Show()
        PnlRS.Visible = False
        PnlIA.Visible = True
        LblTituloTelefonos.Text = "Información Adicional"
    End Sub

#End Region

End Class
