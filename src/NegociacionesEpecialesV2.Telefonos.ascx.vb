Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

#Region "Telefonos"
    ''' <summary>
    ''' Checks the popup: in "Información Adicional" the new phones and e-mails, otherwise the
    ''' checked restriction rows. Every failure keeps the popup open with its message; the entries
    ''' themselves are saved later by Guardar_Gestion.
    ''' </summary>
    Protected Sub BtnAceptarTelefonos_Click(sender As Object, e As EventArgs) Handles BtnAceptarTelefonos.Click
        ' The title acts as the mode switch. ImgVerIA_Click sets "Información Adicional",
        ' ImgVerRS_Click sets the restriction title, and any other title runs the restriction
        ' checks in the Else branch.
        If LblTituloTelefonos.Text = "Información Adicional" Then
            ' Baandera and Baandera2 end up holding the number (1 to 5) of the first phone or
            ' e-mail box that fails its format check, and stay 0 when none does.
            Dim Baandera As Integer = 0
            Dim Baandera2 As Integer = 0
            Dim EsRepetido As Integer = 0
            Dim EsRepetido2 As Integer = 0
            Dim ContinuaTelefonos As Integer = 0
            Dim ContinuaCorreos As Integer = 0
            ' Five slots, one per box; unfilled slots stay Nothing and count once as distinct.
            Dim Telefonos(4) As String
            Dim Correos(4) As String
            Dim VerificadorCorreo As Integer = 0
            Dim VerificadorTelefono As Integer = 0
            ' Non-empty boxes are packed to the front of Telefonos in box order, so
            ' VerificadorTelefono is both the count of filled boxes and the next free slot. For
            ' example, with boxes 2 and 5 filled, their values land in slots 0 and 1.
            For I As Integer = 1 To 5 Step 1
                Dim TxtTelefono As TextBox = Me.FindControl("Telefono" & I)
                If TxtTelefono.Text <> "" Then
                    Telefonos(VerificadorTelefono) = TxtTelefono.Text
                    VerificadorTelefono = VerificadorTelefono + 1
                    ContinuaTelefonos = 1
                End If
            Next
            ' With all five boxes filled there is no Nothing slot, so the distinct count must be
            ' exactly 5 for the numbers to be unique.
            If VerificadorTelefono = 5 Then
                Dim Repetidos = Telefonos.Distinct.Count
                If Repetidos <> VerificadorTelefono Then
                    EsRepetido = 1
                End If
            Else
                ' With fewer than five filled, the leftover Nothing slots collapse into one extra
                ' distinct value, hence the +1. Two boxes holding "1234567890" give {x, x,
                ' Nothing, Nothing, Nothing}; Distinct counts 2 against an expected 3, so
                ' EsRepetido becomes 1. The array always has five elements, so DefaultIfEmpty
                ' never changes the count.
                Dim Repetidos = Telefonos.Distinct.DefaultIfEmpty.Count
                If Repetidos <> VerificadorTelefono + 1 Then
                    EsRepetido = 1
                End If
            End If
            ' The five e-mail boxes follow the same packing and counting rule as the phones.
            ' Distinct uses default ordinal string equality, so two addresses that differ only in
            ' letter case do not count as repeated.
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
            ' Only the first error found is shown: nothing entered, repeated numbers, repeated
            ' e-mails, number length, e-mail form, then ValidaTelefono per slot.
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
                    ' Only the exact length is checked here, not that the characters are digits.
                    ' The first filled box whose text is not 10 characters long is the one
                    ' reported.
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
                    ' EmailValida returns True for an address that is NOT valid.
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
                    ' A length error outranks an e-mail format error, and both are reported before
                    ' any ValidaTelefono lookup runs.
                    If Baandera <> 0 Then
                        LblTelefonosError.Text = "Teléfono " & Baandera & " Incorrecto, Valide"
                        MpuTelefonos.Show()
                    ElseIf Baandera2 <> 0 Then
                        LblTelefonosError.Text = "Correo " & Baandera2 & " Incorrecto, Valide"
                        MpuTelefonos.Show()
                    Else
                        ' Boxes are validated in order 1 to 5, and the ElseIf chain stops at the
                        ' first that does not return 3. A blank box returns 3 at once, so empty
                        ' slots pass. The message shown comes from Session("ErrorIA"), which
                        ' ValidaTelefono sets before returning any other code.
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
                            ' Only here, when every check has passed, is the popup closed; the
                            ' typed values stay in their boxes.
                            MpuTelefonos.Hide()
                        End If
                    End If
                End If
            End If
        Else
            ' In restriction mode, ContadorVariable marks that at least one phone row is checked,
            ' and Bandera that some checked phone row still has "Seleccione" as its escenario.
            Dim ContadorVariable As Integer = 0
            Dim Bandera As Integer = 0
            ' Starts at 0 so that, with no e-mail rows, only the phone rows decide.
            Dim ContadorVariableCorreos As Integer = 0
            Dim BanderaCorreo As Integer = 0
            ' Each row of GvRSTelefonos is read through its CbxRS and DdlEscenario controls;
            ' unchecked rows are ignored whatever their escenario says.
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
            ' The e-mail grid is scanned the same way, into ContadorVariableCorreos and
            ' BanderaCorreo, and only when it has rows.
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
            ' The phone escenario message takes precedence over the e-mail one; with nothing
            ' checked in either grid, the user is told to select something or cancel.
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
    ''' Returns 3 when the number passes or is blank; otherwise 4 (form, type or extension), 1
    ''' (blacklisted for the client) or 2 (already on the credit), with the message in
    ''' Session("ErrorIA").
    ''' </summary>
    Public Function ValidaTelefono(ByVal V_Telefono As String, ByVal V_Tipo As String, ByVal V_Extension As String, ByVal V_Cual As Integer) As Integer
        ' Valida is assigned on every path below, so the returned code is always 1, 2, 3 or 4.
        Dim Valida As Integer
        If V_Telefono <> "" Then
            ' The format checks run before any lookup. A number starting with "0", or made of one
            ' digit repeated ten times, returns 4 whatever its type. Length is not checked here,
            ' because BtnAceptarTelefonos_Click rejects lengths other than 10 first. Example:
            ' "0123456789" with V_Cual 2 returns 4 and the message "Teléfono 2 Incorrecto".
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
                ' Session("Credito") must hold a Credito at this point; its client number and
                ' credit number key the two lookups.
                Dim Cuenta As Credito = CType(Session("Credito"), Credito)
                ' The blacklist is looked up before the numbers already on the credit.
                Val_Cliente = Class_InformacionAdicional.ValidarTelefono(Cuenta.PR_CF_NUMCLIENTE, V_Telefono, "", 4)
                If Val_Cliente <> "0" Then
                    Session("ErrorIA") = "El Teléfono " & V_Cual & " Se Encuentra En Lista Negra,Valide La Información Capturada"
                    Valida = 1
                Else
                    Val_Credito = Class_InformacionAdicional.ValidarTelefono(Cuenta.PR_MC_CREDITO, V_Telefono, "", 3)
                    ' This is reached only when the blacklist lookup returned "0", so code 2 never
                    ' hides a blacklisted number.
                    If Val_Credito <> "0" Then
                        Session("ErrorIA") = "El Teléfono " & V_Cual & " Ya Existe,Valide La Información Capturada"
                        Valida = 2
                    Else
                        Valida = 3
                    End If
                End If
            End If
        Else
            ' A blank number returns 3 without touching Session("ErrorIA"), which lets callers
            ' pass every slot, filled or not.
            Valida = 3
        End If
        Return Valida
    End Function

    ''' <summary>
    ''' Cancel undoes the choice that opened the popup: the title decides which list goes back to
    ''' "Seleccione" and which image is hidden.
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
    ''' The title set here is what makes the accept button run the additional-information checks.
    ''' </summary>
    Protected Sub ImgVerIA_Click(sender As Object, e As ImageClickEventArgs) Handles ImgVerIA.Click
        MpuTelefonos.Show()
        ' Exactly one of PnlIA and PnlRS is visible; ImgVerRS_Click makes the opposite choice.
        PnlRS.Visible = False
        PnlIA.Visible = True
        LblTituloTelefonos.Text = "Información Adicional"
    End Sub

    ''' <summary>
    ''' Opens the same popup in restriction mode. The title it sets is not "Información Adicional",
    ''' so BtnAceptarTelefonos_Click and BtnCancelarTelefonos_Click take their restriction branches.
    ''' </summary>
    Protected Sub ImgVerRS_Click(sender As Object, e As ImageClickEventArgs) Handles ImgVerRS.Click
        MpuTelefonos.Show()
        PnlRS.Visible = True
        PnlIA.Visible = False
        LblTituloTelefonos.Text = "Restricción De Telefonos"
    End Sub

    ''' <summary>
    ''' Only an "Oficina" phone takes an extension. The type lists sit in the popup, and their
    ''' postback would close it: it is shown again.
    ''' </summary>
    Protected Sub DdlHist_Te_Tipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DdlHist_Te_Tipo1.SelectedIndexChanged, DdlHist_Te_Tipo2.SelectedIndexChanged, DdlHist_Te_Tipo3.SelectedIndexChanged, DdlHist_Te_Tipo4.SelectedIndexChanged, DdlHist_Te_Tipo5.SelectedIndexChanged
        ' sender is whichever of the five type lists changed, so this one handler serves all five
        ' phone boxes.
        Class_MasterPage.HabilitarExtension(sender)
        MpuTelefonos.Show()
        ' ColorearResultados is run on DdlResultado_Gestion at the end of each list handler in
        ' this file, after the postback.
        Class_MasterPage.ColorearResultados(DdlResultado_Gestion)
    End Sub
#End Region

#Region "Resultado De La Gestion"
    ''' <summary>
    ''' Shows the fields that ValidaEstructura and GenerarComentario read for the chosen result
    ''' (first four characters of its value), after LimpiarEspecial has hidden them all. "Pago
    ''' Parcial" also needs the amount and date of PnlPV.
    ''' </summary>
    Protected Sub DdlResultado_Gestion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DdlResultado_Gestion.SelectedIndexChanged
        ' LimpiarEspecial runs first so the fields of the previous result never stay visible. The
        ' escenario list is rebuilt with only "Seleccione", and PnlIl and its motive are reset,
        ' because they belong to codes chosen below.
        LimpiarEspecial()
        PnlIl.Visible = False
        DdlMotivoIl.SelectedValue = "Seleccione"
        DdlEscenario.Visible = False
        DdlEscenario.Items.Clear()
        DdlEscenario.Items.Add("Seleccione")

        Dim Codigo As String = ""
        ' Only the first four characters pick the fields, so values sharing a prefix behave alike.
        ' "Seleccione" leaves Codigo empty, which matches no Case; a value beginning "GDPC" shows
        ' just the NS date fields.
        If DdlResultado_Gestion.SelectedValue <> "Seleccione" Then
            Codigo = DdlResultado_Gestion.SelectedValue.Substring(0, 4)
        End If
        Select Case Codigo
            Case "GTPV", "GTPE", "INPE"
                PnlPV.Visible = True
                LblFechaPV.Visible = True
                TxtFechaPV.Visible = True
                ImgFechaPV.Visible = True
                LblMontoPV.Visible = True
                TxtMontoPV.Visible = True
                LblSecPV.Visible = True
                TxtSecPV.Visible = True
                ' GTPE and INPE also ask for the payment medium, and the sequence field is
                ' relabelled as an authorization number; GTPV keeps the label's current text.
                If Codigo <> "GTPV" Then
                    LblMedioPV.Visible = True
                    TxtMedioPV.Visible = True
                    LblSecPV.Text = "Número De Autorización"
                End If
            Case "NSMN"
                PnlNS.Visible = True
                LblFechaNS.Visible = True
                TxtFechaNS.Visible = True
                ImgFechaNS.Visible = True
                LblMontoNS.Visible = True
                TxtMontoNS.Visible = True
            ' These codes ask only for a date. GOTG also shows the name field, relabelled for the
            ' data to restrict.
            Case "GDAD", "GDPC", "GDID", "GDDM", "GDDR", "GDDS", "GDAT", "GDNQ", "GDBN", "GOTG"
                PnlNS.Visible = True
                LblFechaNS.Visible = True
                TxtFechaNS.Visible = True
                ImgFechaNS.Visible = True
                If Codigo = "GOTG" Then
                    LblNombreNS.Visible = True
                    TxtNombreNS.Visible = True
                    LblNombreNS.Text = "Dato A Restringir"
                End If
            Case "INND", "GTRD", "INRD", "DIFA"
                PnlParentesco.Visible = True
                LblParentesco.Visible = True
                DdlParentesco.Visible = True
                LblNombre.Visible = True
                TxtNombre.Visible = True
                ' LimpiarEspecial empties the list; its items are put back here.
                For Each Parentesco As String In {"Seleccione", "Padre", "Madre", "Cónyuge", "Hijo(a)", "Hermano(a)", "Otro"}
                    DdlParentesco.Items.Add(Parentesco)
                Next
                ' DIFA adds date, city and acta fields next to the relationship and name.
                If Codigo = "DIFA" Then
                    LblFechaD.Visible = True
                    TxtFechaD.Visible = True
                    ImgFechaD.Visible = True
                    LblCiudad.Visible = True
                    TxtCiudad.Visible = True
                    LblActaD.Visible = True
                    TxtActaD.Visible = True
                End If
            ' All three codes share date and amount. DIAC adds plazo and medio, DILQ adds medio
            ' and agencia, and DIFR adds folio, number and type but no medio. DdlFolioDI is reset
            ' so an earlier folio choice does not carry over.
            Case "DIAC", "DILQ", "DIFR"
                PnlACLQ.Visible = True
                LblFechaDI.Visible = True
                TxtFechaDI.Visible = True
                ImgFechaDI.Visible = True
                LblMontoDI.Visible = True
                TxtMontoDI.Visible = True
                If Codigo = "DIAC" Then
                    LblPlazoDI.Visible = True
                    TxtPlazoDI.Visible = True
                End If
                If Codigo <> "DIFR" Then
                    LblMedioDI.Visible = True
                    TxtMedioDI.Visible = True
                End If
                If Codigo = "DILQ" Then
                    LblAgenciaDI.Visible = True
                    TxtAgenciaDI.Visible = True
                End If
                If Codigo = "DIFR" Then
                    LblFolioDI.Visible = True
                    DdlFolioDI.Visible = True
                    DdlFolioDI.SelectedValue = "Seleccione"
                    LblNumeroFDI.Visible = True
                    TxtNumeroFDI.Visible = True
                    LblTipoDI.Visible = True
                    DDlTipoDI.Visible = True
                End If
            Case "GOEL"
                ' The e-mails of the credit are the ones it can be sent to.
                PnlGO.Visible = True
                ' Called with mode 5 and the credit number, Class_MasterPage.Telefonos yields a
                ' table whose CORREO column is bound as both text and value.
                Dim R_DtsCorreos As DataSet = Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, "", "", "", "", 5, "", "")
                DdlCorreoGO.DataTextField = "CORREO"
                DdlCorreoGO.DataValueField = "CORREO"
                DdlCorreoGO.DataSource = R_DtsCorreos
                DdlCorreoGO.DataBind()
                ' "Seleccione" is inserted after DataBind, which replaces the list items, so it
                ' stays first.
                DdlCorreoGO.Items.Insert(0, "Seleccione")
            Case "DIIL"
                ' DIIL reads the escenario as "1" or "2" (ValidaEstructura, GenerarComentario).
                DdlEscenario.Visible = True
                DdlEscenario.Items.Add(New ListItem("Acciones Mínimas Agotadas", "1"))
                DdlEscenario.Items.Add(New ListItem("Documento Oficial", "2"))
            ' Added as plain strings, these items have a value equal to their text, which is why
            ' DdlEscenario_SelectedIndexChanged compares GOSA against "Escenario 2".
            Case "GTRS", "INRS", "GTHU", "GTNC", "GTNM", "INAM", "INCT", "GOSA", "INHU"
                DdlEscenario.Visible = True
                DdlEscenario.Items.Add("Escenario 1")
                DdlEscenario.Items.Add("Escenario 2")
        End Select

        ' This runs after the Select Case for any result code, so with "Pago Parcial" as the
        ' negotiation type, the PnlPV date and amount appear even beside another code's fields.
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then
            PnlPV.Visible = True
            LblFechaPV.Visible = True
            TxtFechaPV.Visible = True
            ImgFechaPV.Visible = True
            LblMontoPV.Visible = True
            TxtMontoPV.Visible = True
        End If
        Class_MasterPage.ColorearResultados(DdlResultado_Gestion)
    End Sub

    ''' <summary>
    ''' DIIL with escenario "2" asks for the motive (PnlIl); GOSA with "Escenario 2" for the name of
    ''' who asked for it (TxtNombreNS).
    ''' </summary>
    Protected Sub DdlEscenario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DdlEscenario.SelectedIndexChanged
        ' Codigo is rebuilt exactly as in DdlResultado_Gestion_SelectedIndexChanged.
        Dim Codigo As String = ""
        If DdlResultado_Gestion.SelectedValue <> "Seleccione" Then
            Codigo = DdlResultado_Gestion.SelectedValue.Substring(0, 4)
        End If
        ' The first = assigns and the others compare, and comparison binds tighter than And, so
        ' PnlIl shows only for DIIL with value "2". Choosing "1" afterwards hides it again, along
        ' with its label and list.
        PnlIl.Visible = Codigo = "DIIL" And DdlEscenario.SelectedValue = "2"
        LblMotivoIl.Visible = PnlIl.Visible
        DdlMotivoIl.Visible = PnlIl.Visible
        ' For every code but GOSA, PnlNS keeps the visibility
        ' DdlResultado_Gestion_SelectedIndexChanged gave it.
        If Codigo = "GOSA" Then
            PnlNS.Visible = DdlEscenario.SelectedValue = "Escenario 2"
            LblNombreNS.Visible = PnlNS.Visible
            TxtNombreNS.Visible = PnlNS.Visible
        End If
        Class_MasterPage.ColorearResultados(DdlResultado_Gestion)
    End Sub
#End Region

End Class
