' Runs the capture screen for a collection call, which has three parts: negotiation figures, the
' call direction with its result catalogs, and the result-specific capture panels. The negotiated
' balance or discount is checked against on-screen limits, and then split into a 3% down payment
' plus equal monthly payments. The direction choice loads the motive, result,
' additional-information and restriction lists through Class_MasterPage.LlenarElementosMaster,
' using the credit and user kept in Session("Credito") and Session("USUARIO"). The popup
' MpuTelefonos is shared by two panels, PnlIA and PnlRS, and each handler shows one panel and
' hides the other. Result items carry a comma-separated value whose third field picks their
' background colour, so several handlers set those colours again after a postback.
Imports System.Data
Imports System.Math
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

    Protected Sub BtnCancelarVis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelarVis.Click
        celarVis()
    End Sub

    ''' <summary>
    ''' Puts the screen back into its editable state. The authorization fields and BtnGuardar are
    ''' hidden, PnlParametros and Pnl12Meses are enabled again, and GvCalendario is bound to Nothing
    ''' so that no earlier payment rows stay visible.
    ''' </summary>
    Public Sub celarVis()
        LblSaldoReal.Text = ""
        LblHist_Pr_SupervisorAuto.Visible = False
        TxtHist_Pr_SupervisorAuto.Visible = False
        TxtContrasenaAuto.Visible = False
        LblContrasenaAuto.Visible = False
        BtnCancelarVis.Visible = False
        BtnGuardar.Visible = False
        PnlParametros.Enabled = True
        Pnl12Meses.Enabled = True
        GvCalendario.DataSource = Nothing
        GvCalendario.DataBind()
    End Sub

    Protected Sub TxtSaldoNegociado_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSaldoNegociado.TextChanged
        ' In "Descuento" mode the text box holds a percentage, which is checked against
        ' LblDescuentoMaximo0. In the other mode it holds an amount, which must fall between
        ' LblMinSaldoNego and the current balance, with both bounds allowed.
        If RblTipo.SelectedValue = "Descuento" Then
            If Val(TxtSaldoNegociado.Text) > Val(LblDescuentoMaximo0.Text) Then
                ' The rejected input is cleared rather than clamped, so the user has to type a new
                ' value after the message popup.
                TxtSaldoNegociado.Text = ""
                LblMsj.Text = "El Descuento No Puede Ser Mayor A " + LblDescuentoMaximo0.Text
                MpuMensajes.Show()
            Else
                ' Derives the balance left after the discount from TxtPR_CF_COMPRASDISP. For
                ' example, 10000 available with a discount of 20 gives 10000 - 10000 * 20 / 100 =
                ' 8000. DdlCat_Ne_Num_Pagos later reads that value back from LblMinSaldoNego0.
                LblMinSaldoNego0.Text = Math.Round(Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) - Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) * Val(TxtSaldoNegociado.Text) / 100, 2)
            End If
        Else
            ' Val reads only the leading digits of a string, so each label goes through
            ' Funciones.No_money before it is compared.
            If Val(TxtSaldoNegociado.Text) < Val(Funciones.No_money(LblMinSaldoNego.Text)) Then
                TxtSaldoNegociado.Text = ""
                LblMsj.Text = "El Saldo No Puede Ser Menor A " + LblMinSaldoNego.Text
                MpuMensajes.Show()
            Else
                If Val(TxtSaldoNegociado.Text) > Val(Funciones.No_money(TxtPR_CF_SALDOACTUAL.Text)) Then
                    TxtSaldoNegociado.Text = ""
                    LblMsj.Text = "El Saldo No Puede Ser Mayor A " + TxtPR_CF_SALDOACTUAL.Text
                    MpuMensajes.Show()
                End If
            End If
        End If
    End Sub

    Protected Sub DdlCat_Ne_Num_Pagos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DdlCat_Ne_Num_Pagos.SelectedIndexChanged
        ' Computes the plan only after a payment count is chosen. The type must be chosen and the
        ' amount captured first; with no type the count goes back to "Seleccione", while with no
        ' amount it keeps the selection and only shows the message.
        If DdlCat_Ne_Num_Pagos.SelectedValue <> "Seleccione" Then
            If RblTipo.SelectedValue = "Seleccione" Then
                LblMsj.Text = "Seleccione Una Opción De Negociar Por (1)"
                MpuMensajes.Show()
                DdlCat_Ne_Num_Pagos.SelectedValue = "Seleccione"
            ElseIf TxtSaldoNegociado.Text = "" Then
                ' RblTipo.Text returns the selected value of the list, so the message names the
                ' chosen mode, for example "Capture El Saldo A Negociar".
                LblMsj.Text = "Capture El " + RblTipo.Text + " A Negociar "
                MpuMensajes.Show()
            Else
                If RblTipo.SelectedValue = "Descuento" Then
                    ' Discount mode splits the post-discount balance that the TextChanged handler
                    ' stored, so that handler must have run first. With 8000 and 12 payments the
                    ' down payment is 240, and each monthly payment is Round((8000 - 240) / 12) =
                    ' Round(646.67) = 647.
                    TxtMontoMenPay.Text = Math.Round((Val(LblMinSaldoNego0.Text) - Val(LblMinSaldoNego0.Text) * 0.03) / Val(DdlCat_Ne_Num_Pagos.SelectedValue), 0)
                    TxtInicialPay.Text = Math.Round(Val(LblMinSaldoNego0.Text) * 0.03, 0)
                Else
                    ' Balance mode applies the same 3% down payment and 97% split to the typed
                    ' amount itself. Math.Round with no digits rounds a midpoint such as 0.5 to
                    ' the nearest even number.
                    TxtMontoMenPay.Text = Math.Round((Val(TxtSaldoNegociado.Text) - Val(TxtSaldoNegociado.Text) * 0.03) / Val(DdlCat_Ne_Num_Pagos.SelectedValue), 0)
                    TxtInicialPay.Text = Math.Round(Val(TxtSaldoNegociado.Text) * 0.03, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the validity dropdowns for the phone rows and the address. A flag of "1"
    ''' shows them, and any other value hides them and resets them.
    ''' </summary>
    Public Sub ValidaDatos(ByVal V_Bandera As String)
        Dim V_Credito As Credito = Session("Credito")
        If V_Bandera = "1" Then
            For Each FilaCalTelefonos As GridViewRow In GvCalTelefonos.Rows
                ' Each row of GvCalTelefonos must contain a DropDownList named DdlTEL_VALIDO, or
                ' DirectCast returns Nothing and the next line fails.
                Dim DdlTEL_VALIDO As DropDownList = DirectCast(FilaCalTelefonos.FindControl("DdlTEL_VALIDO"), DropDownList)
                DdlTEL_VALIDO.Visible = True

            Next
            LblPR_CD_DOM_VALIDO.Visible = True
            DdlPR_CD_DOM_VALIDO.Visible = True
        Else
            For Each FilaCalTelefonos As GridViewRow In GvCalTelefonos.Rows
                Dim DdlTEL_VALIDO As DropDownList = DirectCast(FilaCalTelefonos.FindControl("DdlTEL_VALIDO"), DropDownList)
                DdlTEL_VALIDO.Visible = False
                ' Setting SelectedValue to "Seleccione" requires that item to exist in every list,
                ' or ASP.NET throws ArgumentOutOfRangeException.
                DdlTEL_VALIDO.SelectedValue = "Seleccione"

            Next
            LblPR_CD_DOM_VALIDO.Visible = False
            DdlPR_CD_DOM_VALIDO.Visible = False
            DdlPR_CD_DOM_VALIDO.SelectedValue = "Seleccione"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole capture area for the chosen call direction. Everything is first shown and
    ''' the lists are emptied, and then each branch hides or fills what applies: the DDV
    ''' placeholder, index 0, index 1, or any later index.
    ''' </summary>
    Protected Sub RblHist_Ge_Inoutbound_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RblHist_Ge_Inoutbound.SelectedIndexChanged
        LimpiarEspecial()
        Dim V_USUARIO As USUARIO = Session("USUARIO")
        Dim V_Credito As Credito = Session("Credito")
        BtnGuardar.Visible = True
        TxtEscenario.Text = ""
        TxtEscenario.Visible = False
        LblMotivo_Contacto.Visible = True
        DdlMotivo_Contacto.Visible = True
        ' Clearing Items before DataBind stops the new catalog from being added to the items of
        ' the previous direction.
        DdlMotivo_Contacto.Items.Clear()
        DdlMotivo_Contacto.DataBind()
        LblResultado_Gestion.Visible = True
        DdlResultado_Gestion.Visible = True
        DdlResultado_Gestion.Items.Clear()
        DdlResultado_Gestion.DataBind()
        LblInformacion_Adicional.Visible = True
        DdlInformacion_Adicional.Visible = True
        LblRS.Visible = True
        DdlRS.Visible = True
        ImgVerIA.Visible = False
        ImgVerRS.Visible = False
        LblHist_Ge_Telefono.Visible = True
        TxtHist_Ge_Telefono.Visible = True
        LblPR_CD_DOM_VALIDO.Visible = False
        DdlPR_CD_DOM_VALIDO.Visible = False
        TxtHist_Ge_Telefono.ReadOnly = True
        ' This shows the address validity controls again after they are hidden above. The DDV
        ' placeholder branch below leaves them visible, the direction placeholder hides them, and
        ' the later branches decide by DdlEnviarDdv.
        ValidaDatos(1)
        If DdlEnviarDdv.SelectedValue = "Seleccione" Then
            ' The direction is forced back to its first item, so no direction can be used until a
            ' DDV option is chosen.
            RblHist_Ge_Inoutbound.SelectedIndex = 0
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
            LblMsj.Text = "Seleccione Una Opcion Para Envio De DDV"
            MpuMensajes.Show()
        ElseIf RblHist_Ge_Inoutbound.SelectedIndex = 0 Then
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
            ValidaDatos(0)
        ElseIf RblHist_Ge_Inoutbound.SelectedIndex = 1 Then
            ' A DDV answer of "No" hides and resets the validity dropdowns; any other answer keeps
            ' them shown.
            If DdlEnviarDdv.SelectedValue = "No" Then
                ValidaDatos(0)
            Else
                ValidaDatos(1)
            End If

            ' The last argument picks the catalog: 1 is motives, 2 is results, 3 is additional
            ' information and 4 is restrictions. The result catalog gets the direction wrapped in
            ' single quotes, while the restriction catalog gets the direction followed by "RS".
            Class_MasterPage.LlenarElementosMaster(DdlMotivo_Contacto, RblHist_Ge_Inoutbound.SelectedValue, V_Credito.PR_MC_PRODUCTO, V_USUARIO.CAT_LO_PERFIL, "1,3", "2,3", 1)
            Class_MasterPage.LlenarElementosMaster(DdlResultado_Gestion, "'" + RblHist_Ge_Inoutbound.SelectedValue + "'", V_Credito.PR_MC_PRODUCTO, V_USUARIO.CAT_LO_PERFIL, "1,3", "2,3", 2)
            Class_MasterPage.LlenarElementosMaster(DdlInformacion_Adicional, "GOIA", V_Credito.PR_MC_PRODUCTO, V_USUARIO.CAT_LO_PERFIL, "1,3", "2,3", 3)
            Class_MasterPage.LlenarElementosMaster(DdlRS, RblHist_Ge_Inoutbound.SelectedValue + "RS", V_Credito.PR_MC_PRODUCTO, V_USUARIO.CAT_LO_PERFIL, "1,3", "2,3", 4)

            Try
                ' ListItem attributes are not kept in view state, so the colours are set on each
                ' postback. Values "1", "2" and "3" in the third comma field give green, red and
                ' gray. Any other value is left uncoloured.
                For Each Elemento As ListItem In DdlResultado_Gestion.Items

                    If Not Elemento.Value = "Seleccione" Then

                        ' A value with fewer than three comma-separated fields throws
                        ' IndexOutOfRangeException here, which ends the loop inside the Try, so
                        ' the items after it keep no colour.
                        If Elemento.Value.Split(",")(2) = "1" Then
                            Elemento.Attributes.Add("style", "background-color:green")
                        ElseIf Elemento.Value.Split(",")(2) = "2" Then
                            Elemento.Attributes.Add("style", "background-color:red")
                        ElseIf Elemento.Value.Split(",")(2) = "3" Then
                            Elemento.Attributes.Add("style", "background-color:gray")
                        End If
                    End If

                Next

            Catch ex As Exception

            End Try
        Else
            If DdlEnviarDdv.SelectedValue = "No" Then
                ValidaDatos(0)
            Else
                ValidaDatos(1)
            End If
            ' For any direction after index 1 no contact motive is asked, so only the result,
            ' additional-information and restriction lists are loaded.
            LblMotivo_Contacto.Visible = False
            DdlMotivo_Contacto.Visible = False
            Class_MasterPage.LlenarElementosMaster(DdlResultado_Gestion, "'" + RblHist_Ge_Inoutbound.SelectedValue + "'", V_Credito.PR_MC_PRODUCTO, V_USUARIO.CAT_LO_PERFIL, "1,3", "2,3", 2)
            Class_MasterPage.LlenarElementosMaster(DdlInformacion_Adicional, "GOIA", V_Credito.PR_MC_PRODUCTO, V_USUARIO.CAT_LO_PERFIL, "1,3", "2,3", 3)
            Class_MasterPage.LlenarElementosMaster(DdlRS, RblHist_Ge_Inoutbound.SelectedValue + "RS", V_Credito.PR_MC_PRODUCTO, V_USUARIO.CAT_LO_PERFIL, "1,3", "2,3", 4)

            ' This loop runs without a Try, so an item value with fewer than three fields raises
            ' the exception to the page.
            For Each Elemento As ListItem In DdlResultado_Gestion.Items

                If Not Elemento.Value = "Seleccione" Then

                    If Elemento.Value.Split(",")(2) = "1" Then
                        Elemento.Attributes.Add("style", "background-color:green")
                    ElseIf Elemento.Value.Split(",")(2) = "2" Then
                        Elemento.Attributes.Add("style", "background-color:red")
                    ElseIf Elemento.Value.Split(",")(2) = "3" Then
                        Elemento.Attributes.Add("style", "background-color:gray")
                    End If
                End If

            Next
        End If
        ' The phone number comes from Session("Setphone") rather than from user input, which is
        ' why the box is set ReadOnly above.
        TxtHist_Ge_Telefono.Text = Session("Setphone")
    End Sub


    Protected Sub DdlInformacion_Adicional_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlInformacion_Adicional.SelectedIndexChanged
        ' Choosing a real item opens MpuTelefonos with the additional-information panel. Going
        ' back to "Seleccione" only hides the ImgVerIA icon.
        If DdlInformacion_Adicional.SelectedValue <> "Seleccione" Then
            ImgVerIA.Visible = True
            MpuTelefonos.Show()
            PnlRS.Visible = False
            PnlIA.Visible = True
            LblTituloTelefonos.Text = "Información Adicional"
            ' One DataSet feeds all five type dropdowns, each bound on its "Descripcion" column
            ' for both text and value.
            Dim Ds_LlenarAdicionales As DataSet = Class_InformacionAdicional.LlenarElementosAgregar("700", 4)
            DdlHist_Te_Tipo1.DataTextField = "Descripcion"
            DdlHist_Te_Tipo1.DataValueField = "Descripcion"
            DdlHist_Te_Tipo1.DataSource = Ds_LlenarAdicionales
            DdlHist_Te_Tipo1.DataBind()
            ' "Seleccione" is appended after binding, so it ends up as the last item, and it is
            ' selected so that no type is chosen by default.
            DdlHist_Te_Tipo1.Items.Add("Seleccione")
            DdlHist_Te_Tipo1.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo2.DataTextField = "Descripcion"
            DdlHist_Te_Tipo2.DataValueField = "Descripcion"
            DdlHist_Te_Tipo2.DataSource = Ds_LlenarAdicionales
            DdlHist_Te_Tipo2.DataBind()
            DdlHist_Te_Tipo2.Items.Add("Seleccione")
            DdlHist_Te_Tipo2.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo3.DataTextField = "Descripcion"
            DdlHist_Te_Tipo3.DataValueField = "Descripcion"
            DdlHist_Te_Tipo3.DataSource = Ds_LlenarAdicionales
            DdlHist_Te_Tipo3.DataBind()
            DdlHist_Te_Tipo3.Items.Add("Seleccione")
            DdlHist_Te_Tipo3.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo4.DataTextField = "Descripcion"
            DdlHist_Te_Tipo4.DataValueField = "Descripcion"
            DdlHist_Te_Tipo4.DataSource = Ds_LlenarAdicionales
            DdlHist_Te_Tipo4.DataBind()
            DdlHist_Te_Tipo4.Items.Add("Seleccione")
            DdlHist_Te_Tipo4.SelectedValue = "Seleccione"

            DdlHist_Te_Tipo5.DataTextField = "Descripcion"
            DdlHist_Te_Tipo5.DataValueField = "Descripcion"
            DdlHist_Te_Tipo5.DataSource = Ds_LlenarAdicionales
            DdlHist_Te_Tipo5.DataBind()
            DdlHist_Te_Tipo5.Items.Add("Seleccione")
            DdlHist_Te_Tipo5.SelectedValue = "Seleccione"
            ' Clears the five numbers and extensions so that the popup opens empty each time.
            LimpiarTelefonos(1)

            ' The postback caused by this dropdown drops the result colours, so they are set again
            ' here.
            For Each Elemento As ListItem In DdlResultado_Gestion.Items

                If Not Elemento.Value = "Seleccione" Then

                    If Elemento.Value.Split(",")(2) = "1" Then
                        Elemento.Attributes.Add("style", "background-color:green")
                    ElseIf Elemento.Value.Split(",")(2) = "2" Then
                        Elemento.Attributes.Add("style", "background-color:red")
                    ElseIf Elemento.Value.Split(",")(2) = "3" Then
                        Elemento.Attributes.Add("style", "background-color:gray")
                    End If

                End If
            Next

        Else
            ImgVerIA.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' The error label is always cleared. The five phone numbers and extensions are cleared only
    ''' when the flag is 1.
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
        If DdlRS.SelectedValue <> "Seleccione" Then
            RsTelefonos()
        End If
    End Sub

    ''' <summary>
    ''' Lists the phones and e-mails of the credit in LblPR_MC_CREDITO for restriction, using
    ''' Class_MasterPage.Telefonos with type 0 for phones and type 5 for e-mails. When neither list
    ''' has rows, the popup stays closed and the restriction choice is reset.
    ''' </summary>
    Public Sub RsTelefonos()
        Dim f As Integer
        Dim DtRestricciones As DataSet
        LblTelefonosError.Text = ""
        Dim DtRestTelefonos As DataSet = Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, "", "", "", "", 0, "", "")
        f = 0
        ' Both grids are emptied first, so rows from an earlier credit or call never remain when a
        ' query returns nothing.
        GvRSCoreos.DataSource = Nothing
        GvRSCoreos.DataBind()
        GvRSTelefonos.DataSource = Nothing
        GvRSTelefonos.DataBind()
        DtRestricciones = Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, "", "", "", "", 5, "", "") 'Correos
        f = DtRestricciones.Tables(0).Rows.Count

        ' Or here evaluates both counts; the popup opens if either list has at least one row.
        If DtRestTelefonos.Tables(0).Rows.Count > 0 Or f > 0 Then
            ImgVerRS.Visible = True
            MpuTelefonos.Show()
            PnlRS.Visible = True
            PnlIA.Visible = False
            LblTituloTelefonos.Text = "Restricción De Telefonos"
            GvRSTelefonos.DataSource = DtRestTelefonos
            GvRSTelefonos.DataBind()
            ' A GridView bound to an empty source has no header row, so the check is needed
            ' whenever only e-mails were found.
            If GvRSTelefonos.HeaderRow IsNot Nothing Then
                ' Only column 0 stays visible, so the phone source must produce at least eleven
                ' cells per row, indexes 0 to 10.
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
            For Each fila As GridViewRow In GvRSTelefonos.Rows
                fila.Cells(1).Visible = False
                fila.Cells(2).Visible = False
                fila.Cells(3).Visible = False
                fila.Cells(4).Visible = False
                fila.Cells(5).Visible = False
                fila.Cells(6).Visible = False
                fila.Cells(7).Visible = False
                fila.Cells(8).Visible = False
                fila.Cells(9).Visible = False
                fila.Cells(10).Visible = False
            Next
            ' Because f is not zero, the e-mail grid has rows, so its HeaderRow exists and needs
            ' no Nothing check.
            If f <> 0 Then
                GvRSCoreos.DataSource = DtRestricciones
                GvRSCoreos.DataBind()
                GvRSCoreos.HeaderRow.Cells(1).Visible = False
                GvRSCoreos.HeaderRow.Cells(0).Text = "Restricción De Correos"
                For Each fila As GridViewRow In GvRSCoreos.Rows
                    fila.Cells(1).Visible = False
                Next
            End If
        Else
            ' Resetting the choice keeps a restriction result from being saved with nothing to
            ' restrict.
            DdlRS.SelectedValue = "Seleccione"
            ImgVerRS.Visible = False
            LblMsj.Text = "No Existen Telefonos Para Restringir"
            MpuMensajes.Show()
        End If
        ' The popup postback also drops the result colours, so they are set again here, with the
        ' same absorbing Try as the direction handler.
        Try
            For Each Elemento As ListItem In DdlResultado_Gestion.Items

                If Not Elemento.Value = "Seleccione" Then

                    If Elemento.Value.Split(",")(2) = "1" Then
                        Elemento.Attributes.Add("style", "background-color:green")
                    ElseIf Elemento.Value.Split(",")(2) = "2" Then
                        Elemento.Attributes.Add("style", "background-color:red")
                    ElseIf Elemento.Value.Split(",")(2) = "3" Then
                        Elemento.Attributes.Add("style", "background-color:gray")
                    End If

                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows and fills the capture fields that the chosen result needs: the ones ValidaEstructura
    ''' checks and GenerarComentario reads, keyed on the first four characters of the value.
    ''' </summary>
    Protected Sub DdlResultado_Gestion_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlResultado_Gestion.SelectedIndexChanged
        LimpiarEspecial()
        PnlIl.Visible = False
        DdlMotivoIl.SelectedValue = "Seleccione"
        ' Substring(0, 4) needs a value of at least four characters. The placeholder "Seleccione"
        ' yields "Sele", which matches no branch, so only the clearing above and the Pago Parcial
        ' check below apply.
        Dim V_Codigo As String = DdlResultado_Gestion.SelectedValue.Substring(0, 4)
        DdlEscenario.Items.Clear()
        DdlEscenario.Items.Add("Seleccione")
        If V_Codigo = "DIIL" Then
            ' Scenario "1" gives the wording of exhausted actions, "2" the official document, which
            ' also asks for the status in DdlMotivoIl.
            PnlGO.Visible = True
            DdlEscenario.Items.Add(New ListItem("Acciones Minimas Agotadas", "1"))
            DdlEscenario.Items.Add(New ListItem("Documento Oficial", "2"))
        ElseIf V_Codigo = "GTRS" Or V_Codigo = "INRS" Or V_Codigo = "GTHU" Or V_Codigo = "GTNC" Or V_Codigo = "GTNM" Or V_Codigo = "INAM" Or V_Codigo = "INCT" Or V_Codigo = "GOSA" Or V_Codigo = "INHU" Then
            PnlGO.Visible = True
            DdlEscenario.Items.Add("Escenario 1")
            DdlEscenario.Items.Add("Escenario 2")
        ElseIf V_Codigo = "INND" Or V_Codigo = "GTRD" Or V_Codigo = "INRD" Or V_Codigo = "DIFA" Then
            PnlParentesco.Visible = True
            LblParentesco.Visible = True
            DdlParentesco.Visible = True
            DdlParentesco.Items.Add("Seleccione")
            ' The relationship list is rebuilt on each change, with "Seleccione" first and then
            ' the eight fixed relationships.
            For Each Parentesco As String In {"Esposo(a)", "Padre", "Madre", "Hijo(a)", "Hermano(a)", "Otro Familiar", "Conocido", "Companero De Trabajo"}
                DdlParentesco.Items.Add(Parentesco)
            Next
            LblNombre.Visible = True
            TxtNombre.Visible = True
            ' DIFA also asks for the date, city and record number in addition to the relationship
            ' and name.
            If V_Codigo = "DIFA" Then
                LblFechaD.Visible = True
                TxtFechaD.Visible = True
                ImgFechaD.Visible = True
                LblCiudad.Visible = True
                TxtCiudad.Visible = True
                LblActaD.Visible = True
                TxtActaD.Visible = True
            End If
        ElseIf V_Codigo = "DIFR" Or V_Codigo = "DIAC" Or V_Codigo = "DILQ" Then
            PnlACLQ.Visible = True
            LblFechaDI.Visible = True
            TxtFechaDI.Visible = True
            ImgFechaDI.Visible = True
            LblMontoDI.Visible = True
            TxtMontoDI.Visible = True
            ' DIFR asks for folio, number and type. DIAC and DILQ instead ask for the medium, and
            ' then the term for DIAC or the agency for DILQ.
            If V_Codigo = "DIFR" Then
                LblFolioDI.Visible = True
                DdlFolioDI.Visible = True
                LblNumeroFDI.Visible = True
                TxtNumeroFDI.Visible = True
                LblTipoDI.Visible = True
                DDlTipoDI.Visible = True
            Else
                LblMedioDI.Visible = True
                TxtMedioDI.Visible = True
                ' Each flag is set from a comparison, so every field of the pair is also set
                ' hidden explicitly when the code does not match.
                LblPlazoDI.Visible = (V_Codigo = "DIAC")
                TxtPlazoDI.Visible = (V_Codigo = "DIAC")
                LblAgenciaDI.Visible = (V_Codigo = "DILQ")
                TxtAgenciaDI.Visible = (V_Codigo = "DILQ")
            End If
        ElseIf V_Codigo = "GTPV" Or V_Codigo = "GTPE" Or V_Codigo = "INPE" Then
            PnlPV.Visible = True
            LblFechaPV.Visible = True
            TxtFechaPV.Visible = True
            ImgFechaPV.Visible = True
            LblMontoPV.Visible = True
            TxtMontoPV.Visible = True
            LblSecPV.Visible = True
            TxtSecPV.Visible = True
            ' GTPE and INPE add the medium field and rename the sequence label to an authorization
            ' number, while GTPV keeps the sequence label.
            If V_Codigo <> "GTPV" Then
                LblMedioPV.Visible = True
                TxtMedioPV.Visible = True
                LblSecPV.Text = "Número De Autorización"
            End If
        ElseIf V_Codigo = "NSMN" Or V_Codigo = "GOTG" Or V_Codigo Like "GD*" Then
            PnlNS.Visible = True
            LblFechaNS.Visible = True
            TxtFechaNS.Visible = True
            ImgFechaNS.Visible = True
            If V_Codigo = "NSMN" Then
                LblMontoNS.Visible = True
                TxtMontoNS.Visible = True
            ElseIf V_Codigo = "GOTG" Then
                LblNombreNS.Text = "Dato A Restringir"
                LblNombreNS.Visible = True
                TxtNombreNS.Visible = True
            End If
        End If
        ' Pago Parcial saves the amount and date of the payment whatever the result.
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then
            PnlPV.Visible = True
            LblFechaPV.Visible = True
            TxtFechaPV.Visible = True
            ImgFechaPV.Visible = True
            LblMontoPV.Visible = True
            TxtMontoPV.Visible = True
        End If
        ' Restriction results are saved once per phone or e-mail checked in the popup.
        If V_Codigo.Substring(2, 2) = "RS" Then
            RsTelefonos()
        End If
        Class_MasterPage.ColorearResultados(DdlResultado_Gestion)
    End Sub

    ''' <summary>
    ''' DIIL with scenario "2" asks for the status; GOSA with "Escenario 2" asks for the name that the
    ''' comment carries.
    ''' </summary>
    Protected Sub DdlEscenario_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlEscenario.SelectedIndexChanged
        Dim V_Codigo As String = DdlResultado_Gestion.SelectedValue.Substring(0, 4)
        ' The status panel shows only for DIIL with scenario "2". Every other code or scenario
        ' hides it.
        PnlIl.Visible = (V_Codigo = "DIIL" And DdlEscenario.SelectedValue = "2")
        ' The status is reset when the panel is hidden, so a value chosen under scenario "2" does
        ' not stay after the scenario changes.
        If Not PnlIl.Visible Then DdlMotivoIl.SelectedValue = "Seleccione"
        If V_Codigo = "GOSA" Then
            ' For GOSA, "Escenario 2" shows the panel and the name field together, and any other
            ' scenario hides them. Other codes leave PnlNS as it was.
            PnlNS.Visible = (DdlEscenario.SelectedValue = "Escenario 2")
            LblNombreNS.Visible = PnlNS.Visible
            TxtNombreNS.Visible = PnlNS.Visible
        End If
        Class_MasterPage.ColorearResultados(DdlResultado_Gestion)
    End Sub

End Class
