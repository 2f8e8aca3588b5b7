' Drives a negotiation and visit capture screen: it checks a negotiated balance or discount, works
' out an initial payment and instalments, and runs one shared popup, MpuTelefonos, in two modes.
' The modes are additional information (new phones and emails) and phone restriction.
' DdlInformacion_Adicional and DdlRS open the popup and write the mode into
' LblTituloTelefonos.Text. BtnAceptarTelefonos and BtnCancelarTelefonos branch on that exact text,
' so the title string is shared state between handlers. ValidaTelefono passes its error text back
' through Session("ErrorIA"), and other messages go through LblMsj and the MpuMensajes popup.
Imports System.Drawing
Imports System.Net.Mail
Imports System.Web.UI.WebControls


Partial Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl


    ''' <summary>
    ''' Returns the calendar capture to its starting state: hides the supervisor authorization
    ''' fields and the save and cancel buttons, and re-enables PnlParametros so parameters can be
    ''' chosen again.
    ''' </summary>
    Protected Sub BtnCancelarVis_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancelarVis.Click
        LblSaldoReal.Text = ""
        LblHist_Pr_SupervisorAuto.Visible = False
        TxtHist_Pr_SupervisorAuto.Visible = False
        TxtContrasenaAuto.Visible = False
        LblContrasenaAuto.Visible = False
        BtnCancelarVis.Visible = False
        BtnGuardar.Visible = False
        PnlParametros.Enabled = True
        GvCalendario.DataSource = Nothing 'Asignamos la fuente del datagrid como nula para quede vacio
        GvCalendario.DataBind() 'Actualizamos el control

    End Sub


    ''' <summary>
    ''' Checks TxtSaldoNegociado against the limits for the chosen RblTipo. In discount mode it also
    ''' stores the discounted balance in LblMinSaldoNego0, which
    ''' DdlCat_Ne_Num_Pagos_SelectedIndexChanged later splits into payments. In balance mode nothing
    ''' is stored, and the typed value is used directly.
    ''' </summary>
    Protected Sub TxtSaldoNegociado_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtSaldoNegociado.TextChanged
        If RblTipo.SelectedValue = "Descuento" Then
            ' Val reads only a leading number and gives 0 for empty or non-numeric text, so a
            ' blank entry always passes this check.
            If Val(TxtSaldoNegociado.Text) > Val(LblDescuentoMaximo0.Text) Then
                ' Clearing the box makes the user type the value again; the payments handler then
                ' reports the empty capture instead of computing from a rejected value.
                TxtSaldoNegociado.Text = ""

                LblMsj.Text = "El Descuento No Puede Ser Mayor A " & LblDescuentoMaximo0.Text
                MpuMensajes.Show()
            Else
                ' The balance after the typed percentage off TxtPR_CF_COMPRASDISP: 10000 with a
                ' discount of 10 gives 10000 - 1000 = 9000.
                LblMinSaldoNego0.Text = Math.Round(Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) - Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) * Val(TxtSaldoNegociado.Text) / 100, 2)
            End If
        Else
            ' Balance mode keeps the value only within the range from LblMinSaldoNego to
            ' TxtPR_CF_SALDOACTUAL, inclusive. With a minimum of 5000 and a current balance of
            ' 12000, typing 4000 or 13000 clears the box, and 8000 is kept.
            If Val(TxtSaldoNegociado.Text) < Val(Funciones.No_money(LblMinSaldoNego.Text)) Then
                TxtSaldoNegociado.Text = ""
                LblMsj.Text = "El Saldo No Puede Ser Menor A " & LblMinSaldoNego.Text
                MpuMensajes.Show()
            ElseIf Val(TxtSaldoNegociado.Text) > Val(Funciones.No_money(TxtPR_CF_SALDOACTUAL.Text)) Then
                TxtSaldoNegociado.Text = ""
                LblMsj.Text = "El Saldo No Puede Ser Mayor A " & TxtPR_CF_SALDOACTUAL.Text
                MpuMensajes.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits the negotiated amount into a 3% initial payment plus equal instalments. The selected
    ''' value is read as the number of payments. With 10000 and 10 payments, TxtInicialPay gets 300
    ''' and TxtMontoMenPay gets (10000 - 300) / 10 = 970. Both values use Math.Round with zero
    ''' decimals.
    ''' </summary>
    Protected Sub DdlCat_Ne_Num_Pagos_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlCat_Ne_Num_Pagos.SelectedIndexChanged
        If DdlCat_Ne_Num_Pagos.SelectedValue <> "Seleccione" Then
            If RblTipo.SelectedValue = "Seleccione" Then
                LblMsj.Text = "Seleccione Una Opción De Negociar Por (1)"
                MpuMensajes.Show()
                ' The selection is reset only when no negotiation type was chosen. When the amount
                ' is empty, the selection stays as it is.
                DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            ElseIf TxtSaldoNegociado.Text = "" Then
                ' On a list control, Text returns the selected value, so the message names the
                ' chosen type, for example "Capture El Descuento A Negociar".
                LblMsj.Text = "Capture El " & RblTipo.Text & " A Negociar "
                MpuMensajes.Show()
            ElseIf RblTipo.SelectedValue = "Descuento" Then
                ' Discount mode works from the already discounted balance that
                ' TxtSaldoNegociado_TextChanged wrote into LblMinSaldoNego0, not from the typed
                ' percentage.
                TxtMontoMenPay.Text = Math.Round((Val(LblMinSaldoNego0.Text) - Val(LblMinSaldoNego0.Text) * 0.03) / Val(DdlCat_Ne_Num_Pagos.SelectedValue), 0)
                TxtInicialPay.Text = Math.Round(Val(LblMinSaldoNego0.Text) * 0.03, 0)
            Else
                TxtMontoMenPay.Text = Math.Round((Val(TxtSaldoNegociado.Text) - Val(TxtSaldoNegociado.Text) * 0.03) / Val(DdlCat_Ne_Num_Pagos.SelectedValue), 0)
                TxtInicialPay.Text = Math.Round(Val(TxtSaldoNegociado.Text) * 0.03, 0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Flag "1" shows the per-row validity dropdowns in GvCalTelefonos and the address validity
    ''' dropdown. Any other flag hides them and resets them to "Seleccione", so hidden controls
    ''' don't keep an earlier choice.
    ''' </summary>
    Sub ValidaDatos(ByVal V_Bandera As String) 'ValidaDatos
        Dim Info As Credito = CType(Session("Credito"), Credito)
        Dim DdlTelefonosValido As DropDownList
        Dim GvRowTelefonos As GridViewRow
        If V_Bandera = "1" Then
            For Each GvRowTelefonos In GvCalTelefonos.Rows 'Hacemos ciclo para cada fila del grid
                ' Every row of GvCalTelefonos is expected to contain a DdlTEL_VALIDO control,
                ' because the result is used without a Nothing check.
                DdlTelefonosValido = CType(GvRowTelefonos.FindControl("DdlTEL_VALIDO"), DropDownList) 'Recuperamos el DropDownList de la fila
                DdlTelefonosValido.Visible = True
            Next
            LblPR_CD_DOM_VALIDO.Visible = True
            DdlPR_CD_DOM_VALIDO.Visible = True
        Else
            For Each GvRowTelefonos In GvCalTelefonos.Rows 'Hacemos ciclo para cada fila del grid
                DdlTelefonosValido = CType(GvRowTelefonos.FindControl("DdlTEL_VALIDO"), DropDownList) 'Recuperamos el DropDownList de la fila
                DdlTelefonosValido.Visible = False
                DdlTelefonosValido.SelectedValue = "Seleccione"
            Next
            LblPR_CD_DOM_VALIDO.Visible = False
            DdlPR_CD_DOM_VALIDO.Visible = False
            DdlPR_CD_DOM_VALIDO.SelectedValue = "Seleccione"
        End If

    End Sub 'End Sub ValidaDatos

    ''' <summary>
    ''' Opens the shared popup in additional information mode. The title text set here is what the
    ''' accept and cancel handlers compare against to choose their branch.
    ''' </summary>
    Protected Sub DdlInformacion_Adicional_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlInformacion_Adicional.SelectedIndexChanged
        If DdlInformacion_Adicional.SelectedValue <> "Seleccione" Then
            ImgVerIA.Visible = True
            MpuTelefonos.Show()
            PnlRS.Visible = False
            PnlIA.Visible = True
            LblTituloTelefonos.Text = "Información Adicional"
            ' One data set fills all five phone type lists. "Seleccione" is added after DataBind,
            ' so it is the last item and becomes the placeholder. Values are the Descripcion text,
            ' which is why ValidaTelefono compares against words such as "Oficina".
            Dim DsRS As DataSet = Class_InformacionAdicional.LlenarElementosAgregar("700", 4)
            DdlHist_Te_Tipo1.DataTextField = "Descripcion"
            DdlHist_Te_Tipo1.DataValueField = "Descripcion"
            DdlHist_Te_Tipo1.DataSource = DsRS
            DdlHist_Te_Tipo1.DataBind()
            DdlHist_Te_Tipo1.Items.Add("Seleccione")
            DdlHist_Te_Tipo1.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo2.DataTextField = "Descripcion"
            DdlHist_Te_Tipo2.DataValueField = "Descripcion"
            DdlHist_Te_Tipo2.DataSource = DsRS
            DdlHist_Te_Tipo2.DataBind()
            DdlHist_Te_Tipo2.Items.Add("Seleccione")
            DdlHist_Te_Tipo2.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo3.DataTextField = "Descripcion"
            DdlHist_Te_Tipo3.DataValueField = "Descripcion"
            DdlHist_Te_Tipo3.DataSource = DsRS
            DdlHist_Te_Tipo3.DataBind()
            DdlHist_Te_Tipo3.Items.Add("Seleccione")
            DdlHist_Te_Tipo3.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo4.DataTextField = "Descripcion"
            DdlHist_Te_Tipo4.DataValueField = "Descripcion"
            DdlHist_Te_Tipo4.DataSource = DsRS
            DdlHist_Te_Tipo4.DataBind()
            DdlHist_Te_Tipo4.Items.Add("Seleccione")
            DdlHist_Te_Tipo4.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo5.DataTextField = "Descripcion"
            DdlHist_Te_Tipo5.DataValueField = "Descripcion"
            DdlHist_Te_Tipo5.DataSource = DsRS
            DdlHist_Te_Tipo5.DataBind()
            DdlHist_Te_Tipo5.Items.Add("Seleccione")
            DdlHist_Te_Tipo5.SelectedValue = "Seleccione"
            ' Clears the five phone and extension boxes and the error label, so entries from an
            ' earlier opening of the popup do not reappear.
            LimpiarTelefonos(1)

            ' Attributes added to ListItem objects are not kept in view state, so the colours of
            ' DdlResultado_Gestion are applied again on this postback. Each value is comma
            ' separated, and its third field picks the colour: for example "a,b,2" turns red.
            ' Codes other than 1, 2 or 3 get no style.
            Dim Items As ListItem
            For Each Items In DdlResultado_Gestion.Items
                If Items.Value <> "Seleccione" Then
                    ' A value with fewer than three fields makes Split(",")(2) throw here, because
                    ' this loop has no Try, unlike the one in DdlRS_SelectedIndexChanged.
                    If Items.Value.Split(",")(2) = "1" Then
                        Items.Attributes.Add("style", "background-color:green")
                    ElseIf Items.Value.Split(",")(2) = "2" Then
                        Items.Attributes.Add("style", "background-color:red")
                    ElseIf Items.Value.Split(",")(2) = "3" Then
                        Items.Attributes.Add("style", "background-color:gray")
                    End If
                End If
            Next
        Else
            ' Going back to "Seleccione" only hides the view image; the popup is not opened.
            ImgVerIA.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' The error label is cleared for any flag, but the phone and extension boxes are cleared only
    ''' when the flag is 1.
    ''' </summary>
    Sub LimpiarTelefonos(ByVal V_Bandera As Integer) 'Sub LimpiarTelefonos función que limpia los divs que ocupan los telefonos
        LblTelefonosError.Text = ""

        If V_Bandera = 1 Then
            Telefono1.Text = ""
            Telefono2.Text = ""
            Telefono3.Text = ""
            Telefono4.Text = ""
            Telefono5.Text = ""

            TxtHist_Te_Extension1.Text = ""
            TxtHist_Te_Extension2.Text = ""
            TxtHist_Te_Extension3.Text = ""
            TxtHist_Te_Extension4.Text = ""
            TxtHist_Te_Extension5.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Loads the phones of the credit shown in LblPR_MC_CREDITO. If there is at least one, it opens
    ''' the shared popup in restriction mode with a grid that shows only the first column. If there
    ''' are none, it resets the selection and shows a message instead.
    ''' </summary>
    Protected Sub DdlRS_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlRS.SelectedIndexChanged
        If DdlRS.SelectedValue <> "Seleccione" Then
            LblTelefonosError.Text = ""
            Dim DsRS As DataSet = Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, "", "", "", "", 0, "", "")
            Dim Dv As DataView = DsRS.Tables("Telefonos").DefaultView

            ' The Dv.Count > 0 test also ensures that HeaderRow exists before its cells are hidden
            ' below.
            If Dv.Count > 0 Then
                ImgVerRS.Visible = True
                MpuTelefonos.Show()
                PnlRS.Visible = True
                PnlIA.Visible = False
                LblTituloTelefonos.Text = "Restricción De Telefonos"
                GvRSTelefonos.DataSource = DsRS
                GvRSTelefonos.DataBind()
                ' Columns 1 to 10 are hidden after DataBind, so the grid must bind at least eleven
                ' columns. The hiding lasts only for this render, and the header and each data row
                ' are hidden separately.
                GvRSTelefonos.HeaderRow.Cells(1).Visible = False
                GvRSTelefonos.HeaderRow.Cells(2).Visible = False

                GvRSTelefonos.HeaderRow.Cells(3).Visible = False
                GvRSTelefonos.HeaderRow.Cells(4).Visible = False

                GvRSTelefonos.HeaderRow.Cells(5).Visible = False
                GvRSTelefonos.HeaderRow.Cells(6).Visible = False
                GvRSTelefonos.HeaderRow.Cells(7).Visible = False
                GvRSTelefonos.HeaderRow.Cells(8).Visible = False
                GvRSTelefonos.HeaderRow.Cells(9).Visible = False
                GvRSTelefonos.HeaderRow.Cells(10).Visible = False

                GvRSTelefonos.HeaderRow.Cells(0).Text = "Restricción De Telefonos"

                Dim GvFila As GridViewRow

                For Each GvFila In GvRSTelefonos.Rows
                    GvFila.Cells(1).Visible = False
                    GvFila.Cells(2).Visible = False
                    GvFila.Cells(3).Visible = False
                    GvFila.Cells(4).Visible = False
                    GvFila.Cells(5).Visible = False
                    GvFila.Cells(6).Visible = False
                    GvFila.Cells(7).Visible = False
                    GvFila.Cells(8).Visible = False
                    GvFila.Cells(9).Visible = False
                    GvFila.Cells(10).Visible = False
                Next

            Else
                DdlRS.SelectedValue = "Seleccione"
                ImgVerRS.Visible = False
                LblMsj.Text = "No Existen Telefonos Para Restringir"
                MpuMensajes.Show()

            End If

        End If


        ' Colours DdlResultado_Gestion again on each selection change, even when "Seleccione" was
        ' chosen. An item with a malformed value throws, and the empty Catch stops the colouring
        ' at that item with no message.
        Try
            Dim Items As ListItem
            For Each Items In DdlResultado_Gestion.Items
                If Items.Value <> "Seleccione" Then
                    If Items.Value.Split(",")(2) = "1" Then
                        Items.Attributes.Add("style", "background-color:green")
                    ElseIf Items.Value.Split(",")(2) = "2" Then
                        Items.Attributes.Add("style", "background-color:red")
                    ElseIf Items.Value.Split(",")(2) = "3" Then
                        Items.Attributes.Add("style", "background-color:gray")
                    End If
                End If
            Next
        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' Validates the popup according to its mode. Every failure calls Show again so the popup stays
    ''' open with the error in LblTelefonosError. The checks run in order, and the first failure
    ''' ends them: at least one entry, no repeated phones, no repeated emails, phone length, email
    ''' format, then each phone through ValidaTelefono.
    ''' </summary>
    Protected Sub BtnAceptarTelefonos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAceptarTelefonos.Click
        If LblTituloTelefonos.Text = "Información Adicional" Then
            Dim V_Ok As Integer = 0
            Dim V_Ok_Correos As Integer = 0
            Dim V_Ok_Telefonos As Integer = 0
            Dim V_Vacio_Telefono As Integer = 0
            Dim V_Vacio_Correo As Integer = 0
            Dim V_Correos_Repetidos As Integer = 0
            ' VB array bounds are inclusive, so (4) gives five slots, 0 to 4, one for each text
            ' box.
            Dim Arr_Telefonos(4) As String
            Dim Arr_Correos(4) As String
            Dim V_Cont As Integer
            Dim TxtTelefono As TextBox
            For V_Cont = 1 To 5
                ' Looks up the boxes Telefono1 to Telefono5 by name. Filled values are packed from
                ' slot 0, so V_Vacio_Telefono ends up as the count of filled boxes.
                TxtTelefono = CType(FindControl("Telefono" & V_Cont), TextBox)
                If TxtTelefono.Text <> "" Then 'Solo se guardara información en el array
                    Arr_Telefonos(V_Vacio_Telefono) = TxtTelefono.Text
                    V_Vacio_Telefono += 1
                    V_Ok_Telefonos = 1
                End If
            Next

            ' When fewer than five are filled, the unused slots stay Nothing, and Distinct adds
            ' one extra Nothing entry; hence the + 1. Phones A, B, A give {A, B, Nothing}, which
            ' is 3 against 3 + 1, so they are flagged. A, B give 3 against 2 + 1, so they pass. No
            ' phones give 1 against 0 + 1.
            If V_Vacio_Telefono = 5 Then
                If Arr_Telefonos.Distinct().Count <> V_Vacio_Telefono Then
                    V_Ok = 1
                End If
            Else
                'Puede ser vacio El elemento para que liste un elemento
                If Arr_Telefonos.Distinct.DefaultIfEmpty.Count <> V_Vacio_Telefono + 1 Then 'DefaultIfEmpty
                    V_Ok = 1
                End If
            End If


            'Vericamos que no se repita la información en el arreglo
            Dim TxtEmail As TextBox
            ' Email boxes Correo1 to Correo5 are collected and checked for repeats in the same way
            ' as the phones, with the same + 1 rule for unused slots.
            For V_Cont = 1 To 5
                TxtEmail = CType(FindControl("Correo" & V_Cont), TextBox)
                If TxtEmail.Text <> "" Then 'Solo se guardara información en el array
                    Arr_Correos(V_Vacio_Correo) = TxtEmail.Text
                    V_Vacio_Correo += 1
                    V_Ok_Correos = 1
                End If
            Next
            If V_Vacio_Correo = 5 Then
                If Arr_Correos.Distinct().Count <> V_Vacio_Correo Then
                    V_Correos_Repetidos = 1
                End If
            Else
                'Puede ser vacio El elemento para que liste un elemento
                If Arr_Correos.Distinct.DefaultIfEmpty.Count <> V_Vacio_Correo + 1 Then 'DefaultIfEmpty
                    V_Correos_Repetidos = 1
                End If
            End If


            ' Returns early only when both phones and emails are empty. Either kind alone is
            ' enough to go on.
            If V_Ok_Telefonos = 0 And V_Ok_Correos = 0 Then
                LblTelefonosError.Text = "Debe De Capturar Por Lo Menos Un Teléfono O Correo Nuevo"
                MpuTelefonos.Show()
                Exit Sub
            End If


            If V_Ok <> 0 Then
                LblTelefonosError.Text = "La Informació Proporcionada Es Incorrecta, Números Repetidos"
                MpuTelefonos.Show()
                Exit Sub
            End If
            If V_Correos_Repetidos <> 0 Then
                LblTelefonosError.Text = "La Informació Proporcionada Es Incorrecta, Correos Repetidos"
                MpuTelefonos.Show()
                Exit Sub
            End If

            Dim V_ValidarTelefonos As Integer = 0
            ' Keeps the position of the first filled phone whose length is not exactly 10
            ' characters. Later phones are not checked once one is found. Digits are not checked
            ' here.
            If Telefono1.Text <> "" And Telefono1.Text.Length <> 10 Then
                V_ValidarTelefonos = 1
            ElseIf Telefono2.Text <> "" And Telefono2.Text.Length <> 10 Then
                V_ValidarTelefonos = 2
            ElseIf Telefono3.Text <> "" And Telefono3.Text.Length <> 10 Then
                V_ValidarTelefonos = 3
            ElseIf Telefono4.Text <> "" And Telefono4.Text.Length <> 10 Then
                V_ValidarTelefonos = 4
            ElseIf Telefono5.Text <> "" And Telefono5.Text.Length <> 10 Then
                V_ValidarTelefonos = 5
            End If
            Dim V_ValidarCorreos As Integer = 0
            ' Keeps the position 1 to 5 of the first filled email for which Funciones.EmailValida
            ' returns True, and reports only that position.
            If Correo1.Text <> "" And Funciones.EmailValida(Correo1.Text) Then
                V_ValidarCorreos = 1
            ElseIf Correo2.Text <> "" And Funciones.EmailValida(Correo2.Text) Then
                V_ValidarCorreos = 2
            ElseIf Correo3.Text <> "" And Funciones.EmailValida(Correo3.Text) Then
                V_ValidarCorreos = 3
            ElseIf Correo4.Text <> "" And Funciones.EmailValida(Correo4.Text) Then
                V_ValidarCorreos = 4
            ElseIf Correo5.Text <> "" And Funciones.EmailValida(Correo5.Text) Then
                V_ValidarCorreos = 5
            End If
            If V_ValidarTelefonos <> 0 Then
                LblTelefonosError.Text = "Teléfono " & V_ValidarTelefonos & " Incorrecto, Valide"

                MpuTelefonos.Show()
            ElseIf V_ValidarCorreos <> 0 Then
                LblTelefonosError.Text = "Correo " & V_ValidarCorreos & " Incorrecto, Valide"

                MpuTelefonos.Show()
            ElseIf ValidaTelefono(Telefono1.Text, DdlHist_Te_Tipo1.SelectedValue, TxtHist_Te_Extension1.Text, 1) <> "3" Then
                LblTelefonosError.Text = Session("ErrorIA")
                MpuTelefonos.Show()
            ElseIf ValidaTelefono(Telefono2.Text, DdlHist_Te_Tipo2.SelectedValue, TxtHist_Te_Extension2.Text, 2) <> "3" Then
                LblTelefonosError.Text = Session("ErrorIA")
                MpuTelefonos.Show()
            ElseIf ValidaTelefono(Telefono3.Text, DdlHist_Te_Tipo3.SelectedValue, TxtHist_Te_Extension3.Text, 3) <> "3" Then
                LblTelefonosError.Text = Session("ErrorIA")
                MpuTelefonos.Show()
            ElseIf ValidaTelefono(Telefono4.Text, DdlHist_Te_Tipo4.SelectedValue, TxtHist_Te_Extension4.Text, 4) <> "3" Then
                LblTelefonosError.Text = Session("ErrorIA")
                MpuTelefonos.Show()
            ElseIf ValidaTelefono(Telefono5.Text, DdlHist_Te_Tipo5.SelectedValue, TxtHist_Te_Extension5.Text, 5) <> "3" Then
                LblTelefonosError.Text = Session("ErrorIA")
                MpuTelefonos.Show()
            Else 'Si todos los tel están buenos Cerramos ventana 
                MpuTelefonos.Hide()
            End If

        Else 'If InfoAdicional Else Restricción de Telefonos
            ' Restriction mode requires at least one checked row, and every checked row must have
            ' an escenario chosen. When both hold, the handler ends without calling Show again.
            Dim V_CheckOk As Integer = 0
            Dim V_CheckOkEscenario As Integer = 0
            Dim Ckb_Tel As CheckBox
            Dim DdlEscenario As DropDownList
            Dim GvRow As GridViewRow
            For Each GvRow In GvRSTelefonos.Rows
                Ckb_Tel = CType(GvRow.FindControl("CbxRS"), CheckBox)
                DdlEscenario = CType(GvRow.FindControl("DdlEscenario"), DropDownList)

                If Ckb_Tel.Checked = True Then
                    V_CheckOk = 1
                    If DdlEscenario.SelectedValue = "Seleccione" Then
                        V_CheckOkEscenario = 1
                    End If
                End If
            Next

            If V_CheckOk = 0 Then
                LblTelefonosError.Text = "Debe De Seleccionar Por Lo Menos Un Teléfono De Lo Contrario De Clic En Cancelar"
                MpuTelefonos.Show()
                Exit Sub
            ElseIf V_CheckOkEscenario = 1 Then
                LblTelefonosError.Text = "Debe De Seleccionar El Escenario Del Teléfono Seleccionado"
                MpuTelefonos.Show()
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns 3 for a blank or acceptable phone. It returns 4 for a leading zero, ten repeated
    ''' digits, a missing type or a missing office extension. It returns 1 when the client lookup
    ''' (mode 4) does not return "0", and 2 when the credit lookup (mode 3) does not return "0".
    ''' Local checks run before the two lookups. Session("ErrorIA") is set only on a non-3 result,
    ''' and callers read it only in that case.
    ''' </summary>
    Function ValidaTelefono(ByVal V_Telefono As String, ByVal V_Tipo As String, ByVal V_Extension As String, ByVal V_Cual As Integer) As Integer 'Function Funcion diseñada para validar telefonos que sean correctos
        Dim V_Ok As String
        If V_Telefono <> "" Then
            ' "0551234567" stops here with 4; a phone such as "5555555555" passes this check and
            ' stops at one of the repeated-digit checks below.
            If V_Telefono.Substring(0, 1) = "0" Then 'Si el primer digito es cero 
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Return 4
            End If
            If V_Telefono = "1111111111" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Return 4
            End If
            If V_Telefono = "2222222222" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Return 4
            End If
            If V_Telefono = "3333333333" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Return 4
            End If
            If V_Telefono = "4444444444" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Return 4
            End If
            If V_Telefono = "5555555555" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Return 4
            End If
            If V_Telefono = "6666666666" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Return 4
            End If
            If V_Telefono = "7777777777" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Return 4
            End If
            If V_Telefono = "8888888888" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Return 4
            End If
            If V_Telefono = "9999999999" Then
                Session("ErrorIA") = "Teléfono " & V_Cual & " Incorrecto ,Valide La Información Capturada"
                Return 4
            End If
            ' "Seleccione" is the placeholder that DdlInformacion_Adicional_SelectedIndexChanged
            ' adds to each type list, so it means no type was chosen.
            If V_Tipo = "Seleccione" Then
                Session("ErrorIA") = "Seleccione El Tipo De Teléfono " & V_Cual
                Return 4
            End If
            ' Only the "Oficina" type needs an extension; other types accept an empty one.
            If V_Tipo = "Oficina" And V_Extension = "" Then
                Session("ErrorIA") = "Capture La Extensión Para El Teléfono " & V_Cual
                Return 4
            End If
            ' The client number and the credit number come from the Credito kept in
            ' Session("Credito").
            Dim Info As Credito = CType(Session("Credito"), Credito)
            V_Ok = Class_InformacionAdicional.ValidarTelefono(Info.PR_CF_NUMCLIENTE, V_Telefono, "", 4)
            If V_Ok <> "0" Then
                Session("ErrorIA") = "El Teléfono " & V_Cual & " Se Encuentra En Lista Negra,Valide La Información Capturada"
                Return 1
            Else
                V_Ok = Class_InformacionAdicional.ValidarTelefono(Info.PR_MC_CREDITO, V_Telefono, "", 3)
                If V_Ok <> "0" Then
                    Session("ErrorIA") = "El Teléfono " & V_Cual & " Ya Existe,Valide La Información Capturada"
                    Return 2
                Else
                    Return 3
                End If
            End If
        Else
            Return 3
        End If

    End Function

    ''' <summary>
    ''' Cancels the mode named by the popup title: resets the dropdown that opened the popup and
    ''' hides its view image, so choosing the same option again raises SelectedIndexChanged once
    ''' more.
    ''' </summary>
    Protected Sub BtnCancelarTelefonos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancelarTelefonos.Click
        If LblTituloTelefonos.Text = "Información Adicional" Then
            DdlInformacion_Adicional.SelectedValue = "Seleccione"
            ImgVerIA.Visible = False
        Else
            DdlRS.SelectedValue = "Seleccione"
            ImgVerRS.Visible = False
        End If
        MpuTelefonos.Hide()
    End Sub

End Class
