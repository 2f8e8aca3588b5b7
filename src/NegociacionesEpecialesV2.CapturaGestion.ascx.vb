' Handles the postback events of a user control where an agent records a collection contact and
' sets up a negotiated payment plan. Choosing the contact direction resets the form, shows or
' hides fields and fills the result, additional-info and restriction lists from the credit and
' user in Session. Picking additional info or a restriction opens the shared MpuTelefonos popup
' with either PnlIA or PnlRS. The negotiation handlers turn the available balance, the negotiated
' figure and the number of payments into an initial payment and a monthly amount. Because ASP.NET
' does not keep ListItem attributes in view state, several handlers repaint the
' DdlResultado_Gestion colors after each postback.
Imports System.Web.UI.WebControls

Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Returns the form to editing mode: the authorization fields and the save button are hidden,
    ''' the parameter panel is unlocked, and the calendar grid is emptied so a new plan can be
    ''' built.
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
        GvCalendario.DataSource = Nothing
        GvCalendario.DataBind()
    End Sub
    ''' <summary>
    ''' Only a "Descuento" negotiation derives a minimum balance here; for other types the label
    ''' keeps its previous value.
    ''' </summary>
    Protected Sub TxtSaldoNegociado_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtSaldoNegociado.TextChanged
        If RblTipo.SelectedValue = "Descuento" Then
            ' TxtSaldoNegociado is read as a percentage off the available balance. For example,
            ' with 10,000 available and 20 captured: 10000 - 10000 * 20 / 100 = 8000. Val gives 0
            ' for text it cannot parse, so a blank percentage leaves the full balance.
            LblMinSaldoNego0.Text = Val(No_money(TxtPR_CF_COMPRASDISP.Text)) - (Val(No_money(TxtPR_CF_COMPRASDISP.Text)) * Val(TxtSaldoNegociado.Text) / 100)
        End If
    End Sub

    ''' <summary>
    ''' Splits the negotiated amount into a 3% initial payment plus equal monthly payments for the
    ''' selected count. Both the type and the amount must be captured first.
    ''' </summary>
    Protected Sub DdlCat_Ne_Num_Pagos_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlCat_Ne_Num_Pagos.SelectedIndexChanged
        If DdlCat_Ne_Num_Pagos.SelectedValue <> "Seleccione" Then
            If RblTipo.SelectedValue = "Seleccione" Then
                LblMsj.Text = "Seleccione Una Opción De Negociar Por (1)"
                MpuMensajes.Show()
                ' Puts the payment count back to the placeholder so the user has to pick it again
                ' once a type is chosen.
                DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            ElseIf TxtSaldoNegociado.Text = "" Then
                ' RblTipo.Text returns the selected value, so the message names the chosen
                ' negotiation type.
                LblMsj.Text = "Capture El " & RblTipo.Text & " A Negociar "
                MpuMensajes.Show()
            Else
                If RblTipo.SelectedValue = "Descuento" Then
                    ' The base is the discounted minimum from TxtSaldoNegociado_TextChanged. For
                    ' example, a base of 8000 with 12 payments gives (8000 - 240) / 12 = 646.67,
                    ' rounded to 647. Math.Round with no mode rounds exact halves to the even
                    ' number.
                    TxtMontoMenPay.Text = Math.Round((Val(LblMinSaldoNego0.Text) - (Val(LblMinSaldoNego0.Text) * 0.03)) / Val(DdlCat_Ne_Num_Pagos.SelectedValue), 0)
                    ' The initial payment is 3% of the same base, so 8000 gives 240, and it plus
                    ' the monthly payments covers the whole base.
                    TxtInicialPay.Text = Math.Round(Val(LblMinSaldoNego0.Text) * 0.03, 0)
                Else
                    ' For types other than "Descuento", the captured amount itself is the balance
                    ' being split, with the same 3% and 97% division.
                    TxtMontoMenPay.Text = Math.Round((Val(TxtSaldoNegociado.Text) - (Val(TxtSaldoNegociado.Text) * 0.03)) / Val(DdlCat_Ne_Num_Pagos.SelectedValue), 0)
                    TxtInicialPay.Text = Math.Round(Val(TxtSaldoNegociado.Text) * 0.03, 0)
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' A flag of "1" shows the validity dropdown on each phone row and for the address. Any other
    ''' value hides them and resets them to "Seleccione". Callers pass the integers 1 and 0, which
    ''' become "1" and "0". Every row must contain a DdlTEL_VALIDO with a "Seleccione" item.
    ''' </summary>
    Public Sub ValidaDatos(ByVal V_Bandera As String)
        Dim R_Creditos As Credito = Session("Credito")
        If V_Bandera = "1" Then
            For Each R_Fila As GridViewRow In GvCalTelefonos.Rows
                Dim Ddl As DropDownList = R_Fila.FindControl("DdlTEL_VALIDO")
                Ddl.Visible = True
            Next
            LblPR_CD_DOM_VALIDO.Visible = True
            DdlPR_CD_DOM_VALIDO.Visible = True
        Else
            For Each R_Fila As GridViewRow In GvCalTelefonos.Rows
                Dim Ddl As DropDownList = R_Fila.FindControl("DdlTEL_VALIDO")
                Ddl.Visible = False
                Ddl.SelectedValue = "Seleccione"
            Next
            LblPR_CD_DOM_VALIDO.Visible = False
            DdlPR_CD_DOM_VALIDO.Visible = False
            DdlPR_CD_DOM_VALIDO.SelectedValue = "Seleccione"
        End If
    End Sub
    ''' <summary>
    ''' Each change of direction starts from a cleared form and a default "contact made" layout.
    ''' Index 0 then hides everything. Index 1 fills four lists, including the contact reason. Any
    ''' other index hides the reason and fills the other three.
    ''' </summary>
    Protected Sub RblHist_Ge_Inoutbound_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RblHist_Ge_Inoutbound.SelectedIndexChanged
        LimpiarEspecial()

        Dim R_Credito As Credito
        Dim R_UsuarioLogeado As USUARIO = Session("USUARIO")
        R_Credito = Session("Credito")

        BtnGuardar.Visible = True
        TxtEscenario.Text = ""
        TxtEscenario.Visible = False
        LblMotivo_Contacto.Visible = True
        DdlMotivo_Contacto.Visible = True
        ' The lists are cleared so entries from an earlier direction do not remain.
        DdlMotivo_Contacto.Items.Clear()
        DdlMotivo_Contacto.DataBind()
        LblResultado_Gestion.Visible = True
        DdlResultado_Gestion.Visible = True
        DdlResultado_Gestion.Items.Clear()
        DdlResultado_Gestion.DataBind()
        ImgVerIA.Visible = False
        ImgVerRS.Visible = False

        LblHist_Ge_Telefono.Visible = True
        TxtHist_Ge_Telefono.Visible = True
        LblPR_CD_DOM_VALIDO.Visible = False
        DdlPR_CD_DOM_VALIDO.Visible = False
        TxtHist_Ge_Telefono.ReadOnly = True
        ' This shows the address validity controls again, undoing the hiding just above.
        ValidaDatos(1)
        If RblHist_Ge_Inoutbound.SelectedIndex = 0 Then
            BtnGuardar.Visible = False
            LblMotivo_Contacto.Visible = False
            DdlMotivo_Contacto.Visible = False
            LblResultado_Gestion.Visible = False
            DdlResultado_Gestion.Visible = False
            LblInformacion_Adicional.Visible = False
            DdlInformacion_Adicional.Visible = False
            LblRS.Visible = False
            DdlRS.Visible = False
            LblHist_Ge_Telefono.Visible = False
            TxtHist_Ge_Telefono.Visible = False
            ImgVerIA.Visible = False
            ImgVerRS.Visible = False
            LblHist_Ge_Telefono.Visible = False
            TxtHist_Ge_Telefono.Visible = False
            ' Hides and resets every validity dropdown, so no earlier choice stays selected.
            ValidaDatos(0)
        ElseIf RblHist_Ge_Inoutbound.SelectedIndex = 1 Then
            Class_MasterPage.LlenarElementosMaster(DdlMotivo_Contacto, RblHist_Ge_Inoutbound.SelectedValue, R_Credito.PR_MC_PRODUCTO, R_UsuarioLogeado.CAT_LO_PERFIL, "1,3", "2,3", 1)

            ' The result list gets the direction value inside single quotes, while the reason list
            ' gets it bare. The restriction list gets it with "RS" appended.
            Class_MasterPage.LlenarElementosMaster(DdlResultado_Gestion, "'" & RblHist_Ge_Inoutbound.SelectedValue & "'", R_Credito.PR_MC_PRODUCTO, R_UsuarioLogeado.CAT_LO_PERFIL, "1,3", "2,3", 2)
            Class_MasterPage.LlenarElementosMaster(DdlInformacion_Adicional, "GOIA", R_Credito.PR_MC_PRODUCTO, R_UsuarioLogeado.CAT_LO_PERFIL, "1,3", "2,3", 3)
            Class_MasterPage.LlenarElementosMaster(DdlRS, RblHist_Ge_Inoutbound.SelectedValue & "RS", R_Credito.PR_MC_PRODUCTO, R_UsuarioLogeado.CAT_LO_PERFIL, "1,3", "2,3", 4)
            ' Each result value is comma-separated. Its third field picks the color: 1 green, 2
            ' red, 3 gray, and any other code gets no style. A value with fewer than three fields
            ' throws. Here the Try stops the coloring at that item. The loop in the other branch
            ' has no Try.
            Try
                For Each li As ListItem In DdlResultado_Gestion.Items
                    If li.Value <> "Seleccione" Then
                        If li.Value.Split(",")(2) = "1" Then
                            li.Attributes.Add("style", "background-color:green")
                        ElseIf li.Value.Split(",")(2) = "2" Then
                            li.Attributes.Add("style", "background-color:red")
                        ElseIf li.Value.Split(",")(2) = "3" Then
                            li.Attributes.Add("style", "background-color:gray")
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try
        Else
            LblMotivo_Contacto.Visible = False
            DdlMotivo_Contacto.Visible = False

            Class_MasterPage.LlenarElementosMaster(DdlResultado_Gestion, "'" & RblHist_Ge_Inoutbound.SelectedValue & "'", R_Credito.PR_MC_PRODUCTO, R_UsuarioLogeado.CAT_LO_PERFIL, "1,3", "2,3", 2)
            Class_MasterPage.LlenarElementosMaster(DdlInformacion_Adicional, "GOIA", R_Credito.PR_MC_PRODUCTO, R_UsuarioLogeado.CAT_LO_PERFIL, "1,3", "2,3", 3)
            Class_MasterPage.LlenarElementosMaster(DdlRS, RblHist_Ge_Inoutbound.SelectedValue & "RS", R_Credito.PR_MC_PRODUCTO, R_UsuarioLogeado.CAT_LO_PERFIL, "1,3", "2,3", 4)
            For Each li As ListItem In DdlResultado_Gestion.Items
                If li.Value <> "Seleccione" Then
                    If li.Value.Split(",")(2) = "1" Then
                        li.Attributes.Add("style", "background-color:green")
                    ElseIf li.Value.Split(",")(2) = "2" Then
                        li.Attributes.Add("style", "background-color:red")
                    ElseIf li.Value.Split(",")(2) = "3" Then
                        li.Attributes.Add("style", "background-color:gray")
                    End If
                End If
            Next
        End If
        ' Runs for every branch, so the session phone number is loaded even when the field is
        ' hidden.
        TxtHist_Ge_Telefono.Text = Session("phoneNumber")

    End Sub

    ''' <summary>
    ''' Opens the popup on the additional-info panel and fills five phone-type lists from one
    ''' dataset. "Seleccione" is added after binding, so it sits last in each list and starts
    ''' selected.
    ''' </summary>
    Protected Sub DdlInformacion_Adicional_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlInformacion_Adicional.SelectedIndexChanged
        If DdlInformacion_Adicional.SelectedValue <> "Seleccione" Then
            ImgVerIA.Visible = True
            MpuTelefonos.Show()
            PnlRS.Visible = False
            PnlIA.Visible = True
            LblTituloTelefonos.Text = "Información Adicional"

            Dim R_Dts As DataSet = Class_InformacionAdicional.LlenarElementosAgregar("700", 4)
            DdlHist_Te_Tipo1.DataTextField = "Descripcion"
            DdlHist_Te_Tipo1.DataValueField = "Descripcion"
            DdlHist_Te_Tipo1.DataSource = R_Dts
            DdlHist_Te_Tipo1.DataBind()
            DdlHist_Te_Tipo1.Items.Add("Seleccione")
            DdlHist_Te_Tipo1.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo2.DataTextField = "Descripcion"
            DdlHist_Te_Tipo2.DataValueField = "Descripcion"
            DdlHist_Te_Tipo2.DataSource = R_Dts
            DdlHist_Te_Tipo2.DataBind()
            DdlHist_Te_Tipo2.Items.Add("Seleccione")
            DdlHist_Te_Tipo2.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo3.DataTextField = "Descripcion"
            DdlHist_Te_Tipo3.DataValueField = "Descripcion"
            DdlHist_Te_Tipo3.DataSource = R_Dts
            DdlHist_Te_Tipo3.DataBind()
            DdlHist_Te_Tipo3.Items.Add("Seleccione")
            DdlHist_Te_Tipo3.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo4.DataTextField = "Descripcion"
            DdlHist_Te_Tipo4.DataValueField = "Descripcion"
            DdlHist_Te_Tipo4.DataSource = R_Dts
            DdlHist_Te_Tipo4.DataBind()
            DdlHist_Te_Tipo4.Items.Add("Seleccione")
            DdlHist_Te_Tipo4.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo5.DataTextField = "Descripcion"
            DdlHist_Te_Tipo5.DataValueField = "Descripcion"
            DdlHist_Te_Tipo5.DataSource = R_Dts
            DdlHist_Te_Tipo5.DataBind()
            DdlHist_Te_Tipo5.Items.Add("Seleccione")
            DdlHist_Te_Tipo5.SelectedValue = "Seleccione"

            ' Empties all five phone and extension boxes so each additional-info entry starts
            ' blank.
            LimpiarTelefonos(1)
            For Each li As ListItem In DdlResultado_Gestion.Items
                If li.Value <> "Seleccione" Then
                    If li.Value.Split(",")(2) = "1" Then
                        li.Attributes.Add("style", "background-color:green")
                    ElseIf li.Value.Split(",")(2) = "2" Then
                        li.Attributes.Add("style", "background-color:red")
                    ElseIf li.Value.Split(",")(2) = "3" Then
                        li.Attributes.Add("style", "background-color:gray")
                    End If
                End If
            Next
        Else
            ' Going back to the placeholder only hides the view icon; the popup fields keep their
            ' contents.
            ImgVerIA.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' A flag of 1 clears the five phone and extension boxes. Any other value clears only the error
    ''' label.
    ''' </summary>
    Public Sub LimpiarTelefonos(ByVal V_Bandera As Integer)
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

    Protected Sub DdlRS_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlRS.SelectedIndexChanged
        ' The restriction popup opens only for a real selection; choosing the placeholder does
        ' nothing.
        If DdlRS.SelectedValue <> "Seleccione" Then
            RsTelefonos()
        End If
    End Sub

    ''' <summary>
    ''' Loads the credit's phones (mode 0) and emails (mode 5), keyed by the number in
    ''' LblPR_MC_CREDITO. The restriction popup opens when either query returns rows. Otherwise the
    ''' selection is undone and a message is shown.
    ''' </summary>
    Public Sub RsTelefonos()
        LblTelefonosError.Text = ""
        Dim R_Dts As DataSet
        R_Dts = Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, "", "", "", "", 0, "", "")
        Dim V_Restriccion As Integer = 0
        ' Both grids are emptied first so rows from an earlier credit or call cannot appear.
        GvRSCoreos.DataSource = Nothing
        GvRSCoreos.DataBind()
        GvRSTelefonos.DataSource = Nothing
        GvRSTelefonos.DataBind()
        Dim R_DtsCorreos As DataSet = Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, "", "", "", "", 5, "", "")
        V_Restriccion = R_DtsCorreos.Tables(0).Rows.Count
        If R_Dts.Tables(0).Rows.Count > 0 Or V_Restriccion > 0 Then

            ImgVerRS.Visible = True
            MpuTelefonos.Show()
            PnlRS.Visible = True
            PnlIA.Visible = False
            LblTituloTelefonos.Text = "Restricción De Telefonos"
            GvRSTelefonos.DataSource = R_Dts
            GvRSTelefonos.DataBind()
            ' A grid bound to no rows has no header row, so the check allows the email-only case.
            If GvRSTelefonos.HeaderRow IsNot Nothing Then
                ' Only the first column stays visible. The phone result therefore needs at least
                ' eleven columns whenever it has rows.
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
            End If
            For Each R_Fila As GridViewRow In GvRSTelefonos.Rows
                R_Fila.Cells(1).Visible = False
                R_Fila.Cells(2).Visible = False
                R_Fila.Cells(3).Visible = False
                R_Fila.Cells(4).Visible = False
                R_Fila.Cells(5).Visible = False
                R_Fila.Cells(6).Visible = False
                R_Fila.Cells(7).Visible = False
                R_Fila.Cells(8).Visible = False
                R_Fila.Cells(9).Visible = False
                R_Fila.Cells(10).Visible = False

            Next

            If V_Restriccion <> 0 Then
                GvRSCoreos.DataSource = R_DtsCorreos
                GvRSCoreos.DataBind()
                ' The header can be used without a check because this branch runs only when the
                ' email query returned rows.
                GvRSCoreos.HeaderRow.Cells(1).Visible = False
                GvRSCoreos.HeaderRow.Cells(0).Text = "Restricción De Correos"
                For Each R_Fila As GridViewRow In GvRSCoreos.Rows
                    R_Fila.Cells(1).Visible = False
                Next
            End If
        Else
            ' Resetting to the placeholder keeps the restriction list consistent with the message
            ' that there is nothing to restrict.
            DdlRS.SelectedValue = "Seleccione"
            ImgVerRS.Visible = False
            LblMsj.Text = "No Existen Telefonos Para Restringir"
            MpuMensajes.Show()
        End If

        ' The result-list colors are repainted whether or not the popup opened, since this
        ' postback re-renders that list.
        Try
            For Each li As ListItem In DdlResultado_Gestion.Items
                If li.Value <> "Seleccione" Then
                    If li.Value.Split(",")(2) = "1" Then
                        li.Attributes.Add("style", "background-color:green")
                    ElseIf li.Value.Split(",")(2) = "2" Then
                        li.Attributes.Add("style", "background-color:red")
                    ElseIf li.Value.Split(",")(2) = "3" Then
                        li.Attributes.Add("style", "background-color:gray")
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

End Class
