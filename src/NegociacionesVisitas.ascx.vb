' Populates a user control for negotiating and visiting a credit, using the Credito and USUARIO
' objects kept in session. On the first request Page_Load calls Llenar. Llenar either builds the
' list of negotiation types from the credit's rate strings or, when a promise is already in force,
' shows that promise and its calendar in a separate panel. Limpiar resets the negotiation form,
' and LlenarVisita loads visit history, visitors, result codes and the last recorded address
' details. Each method catches its own failures and reports them through SendMail instead of
' showing them to the user.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing

Partial Public Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Only on the first request, because Llenar appends list items without clearing them,
            ' so running it on a postback would add the options again.
            If Not IsPostBack Then
                Llenar()
            End If
        Catch ex As Exception
            SendMail("Page_Load", ex, "", "", "")
        End Try
    End Sub
    Sub Llenar()
        Try
            Dim miCred As Credito = CType(Session("Credito"), Credito)
            Dim USUARIO As USUARIO = CType(Session("USUARIO"), USUARIO)
            ' A credit with status Retirada skips all filling and only shows the negotiation
            ' panel, through the Else branch at the end.
            If miCred.PR_MC_ESTATUS <> "Retirada" Then
                LblPR_MC_CREDITO.Text = miCred.PR_MC_CREDITO
                LblPR_MC_PRODUCTO.Text = miCred.PR_MC_PRODUCTO
                LblPR_CA_AGENCIA.Text = miCred.PR_CA_AGENCIA
                LblPR_MC_CODIGO.Text = miCred.PR_MC_CODIGO
                PnlEstatus.Visible = True
                ' Query option 7 returns two comma-separated values; "0,0" means no promise is in
                ' force, and anything else is split in the Else branch below.
                Dim ciclo As String = VariosQ(LblPR_MC_CREDITO.Text, USUARIO.CAT_LO_USUARIO, "7")
                If ciclo = "0,0" Then

                    If CType(Session("Credito"), Credito).PR_MC_CREDITO <> "" Then
                        Dim Contador As Integer = 0
                        Dim TamanioPP As Integer

                        ' Plan rates are packed two characters per term, and the length decides
                        ' how many terms are offered. For example, length 6 "101520" gives 90 days
                        ' "10", 12 months "15" and 36 months "20". Lengths other than 8, 6, 4 or 2
                        ' add no plan items.
                        TamanioPP = miCred.PR_CA_TASAOUOUPAYPLA.Length

                        ' A single space marks no settlement rate. Otherwise the first two
                        ' characters of the settlement rate become the Pago Unico value, alongside
                        ' a "0" option with no capital reduction.
                        If miCred.PR_CA_TASAOUOUSETTLE <> " " Then

                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago Unico", miCred.PR_CA_TASAOUOUSETTLE.ToString.Substring(0, 2)))
                            Contador += 1
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago Unico Sin Quita De Capital", "0"))

                        End If


                        If TamanioPP = 8 Then

                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", miCred.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", miCred.PR_CA_TASAOUOUPAYPLA.Substring(2, 2)))
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 36 Meses", miCred.PR_CA_TASAOUOUPAYPLA.Substring(4, 2)))
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 60 Meses", miCred.PR_CA_TASAOUOUPAYPLA.Substring(6, 2)))
                            Contador += 1

                        ElseIf TamanioPP = 6 Then

                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", miCred.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", miCred.PR_CA_TASAOUOUPAYPLA.Substring(2, 2)))
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 36 Meses", miCred.PR_CA_TASAOUOUPAYPLA.Substring(4, 2)))
                            Contador += 1

                        ElseIf TamanioPP = 4 Then

                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", miCred.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", miCred.PR_CA_TASAOUOUPAYPLA.Substring(2, 2)))
                            Contador += 1

                        ElseIf TamanioPP = 2 Then

                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", miCred.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                            Contador += 1

                        End If

                        ' Contador rises at most once for the settlement rate and once for the
                        ' plan, so only zero versus non-zero matters: whether any rate-based
                        ' option was added.
                        If Contador <> 0 Then

                            ' Credits with the SORIANA subproduct don't get the
                            ' plan-without-reduction option.
                            If miCred.PR_MC_SUBPROD <> "SORIANA" Then
                                DdlTiposNegociaciones.Items.Add(New ListItem("Plan De Pagos Sin Quita De Capital", "00"))
                            End If


                            DdlTiposNegociaciones.DataBind()

                            ' Pago Parcial is appended after the bind and Seleccione is inserted
                            ' at index 0, so the placeholder is placed ahead of every option added
                            ' so far.
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago Parcial", "PP"))

                            DdlTiposNegociaciones.Items.Insert(0, New ListItem("Seleccione", "Seleccione"))
                            Class_MasterPage.ValoresUnicos(DdlTiposNegociaciones)

                            TxtPr_Mc_SubProd.Text = miCred.PR_MC_SUBPROD
                            TxtPR_CA_DIASWO.Text = miCred.PR_CA_DIASWO
                            TxtPR_CA_ONUSOFFUS.Text = miCred.PR_CA_ONUSOFFUS
                            TxtPR_CA_SEGMENTO.Text = miCred.PR_CA_SEGMENTO
                            ' Money fields are formatted with to_money; the other fields are
                            ' copied as they are.
                            TxtPR_CF_COMPRASDISP.Text = to_money(miCred.PR_CF_COMPRASDISP)
                            TxtPR_CF_MESVENCIDO.Text = miCred.PR_CF_MESVENCIDO
                            TxtPR_CF_SALDOACTUAL.Text = to_money(miCred.PR_CF_SALDOACTUAL)
                            TxtPR_CF_SALDOVENCIDO.Text = to_money(miCred.PR_CF_SALDOVENCIDO)
                            ' Only Back End products show the rollback amount; for other products
                            ' its label and box stay hidden.
                            If miCred.PR_MC_PRODUCTO = "Back End" Then
                                TxtRollBack.Visible = True
                                LblRollBack.Visible = True
                                TxtRollBack.Text = to_money(miCred.ROLLBACK)
                            End If
                            Dim ObjCredito As Credito = CType(Session("Credito"), Credito)
                            PnlNeGociacion.Visible = True
                            PnlNegoVigente.Visible = False
                        Else
                            DdlTiposNegociaciones.DataBind()
                            DdlTiposNegociaciones.Items.Add(New ListItem("Pago Parcial", "PP"))
                            DdlTiposNegociaciones.Items.Insert(0, New ListItem("Seleccione", "Seleccione"))
                        End If

                    End If

                Else

                    ' For example, ciclo "1500,X" shows "Promesa Vigente Para X Por " followed by
                    ' 1500 formatted by to_money.
                    LblPromesa.Text = "Promesa Vigente Para " & ciclo.Split(",")(1) & " Por " & to_money(ciclo.Split(",")(0))
                    ' Option 6 loads the calendar of the promise in force, and the negotiation
                    ' panel is hidden in favour of the current-promise panel.
                    GvCalendarioVig.DataSource = LlenarElementosNego(LblPR_MC_CREDITO.Text, "", "", "6")
                    GvCalendarioVig.DataBind()
                    PnlNeGociacion.Visible = False
                    PnlNegoVigente.Visible = True


                End If
            Else

                PnlNeGociacion.Visible = True
                PnlNegoVigente.Visible = False

            End If

        Catch ex As Exception
            ' Any failure, such as no credit in session, falls back to the negotiation panel
            ' and is reported by mail. Items added before the failure stay in the list.
            SendMail("Llenar", ex, "", "", "")
            PnlNeGociacion.Visible = True
            PnlNegoVigente.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Returns the negotiation form to its empty state. It clears results and amounts, and hides
    ''' the supervisor authorization fields, the payment-count and discount labels, the action
    ''' buttons and the plan panels. It also re-enables type selection and the parameters panel.
    ''' </summary>
    Sub Limpiar()
        LblEtiquetaNego.Text = ""
        LimpiarEspecial()
        LblSaldoReal.Text = ""
        LblHist_Pr_SupervisorAuto.Visible = False
        TxtHist_Pr_SupervisorAuto.Visible = False
        TxtContrasenaAuto.Visible = False
        LblContrasenaAuto.Visible = False
        LblFechaMax.Text = ""
        LblDescuentoMaximo.Visible = False
        LblDescuentoMaximo0.Text = ""
        LblNumPagos.Visible = False
        LblNumPagos0.Text = ""
        LblSimboloDesc.Visible = False
        ' Items are cleared before DataBind so the payment-count list starts empty until it is
        ' filled again.
        DdlCat_Ne_Num_Pagos.Items.Clear()
        DdlCat_Ne_Num_Pagos.DataBind()
        LblSaldoNegociado.Visible = False
        TxtSaldoNegociado.Visible = False
        TxtSaldoNegociado.Text = ""
        ' RblTipo must contain an item with value Seleccione; setting a value that isn't in the
        ' list throws.
        RblTipo.SelectedValue = "Seleccione"
        RblTipo.Enabled = True
        BtnGuardar.Visible = False
        BtnVisualizar.Visible = False
        BtnCancelarVis.Visible = False
        PnlPagoUnico.Visible = False
        PnlPago90.Visible = False
        PnlCalendario.Visible = False
        PnlParametros.Enabled = True
    End Sub
    ''' <summary>
    ''' Option 0 fills the visit-days grid, option 2 the visitor list (Nombre shown, Usuario as the
    ''' value), and option 4 the last recorded address details.
    ''' </summary>
    Protected Sub LlenarVisita()
        ' Errors are reported by mail, and every field after a failing one keeps its previous value.
        Try
            Dim MiCredito As Credito = CType(Session("Credito"), Credito)
            If MiCredito.PR_MC_CREDITO <> "" Then
                GvDiasVisita.DataSource = LlenarElementosVisitas(CType(Session("Credito"), Credito).PR_MC_CREDITO, "0")
                GvDiasVisita.DataBind()
                DdlHist_Vi_Visitador.DataTextField = "Nombre"
                DdlHist_Vi_Visitador.DataValueField = "Usuario"
                DdlHist_Vi_Visitador.DataSource = LlenarElementosVisitas(CType(Session("Credito"), Credito).PR_MC_CREDITO, "2")
                DdlHist_Vi_Visitador.DataBind()
                LlenarElementosMaster(DdlResultado_Gestion, "'GD'", MiCredito.PR_MC_PRODUCTO, CType(Session("USUARIO"), USUARIO).CAT_LO_PERFIL, "2,3", "4,3", "5")
                Dim datos As DataSet = LlenarElementosVisitas(CType(Session("Credito"), Credito).PR_MC_CREDITO, "4")
                Dim vista As DataView = datos.Tables(0).DefaultView
                ' Only the first row of option 4 is read; with no rows the address fields keep
                ' whatever they already held.
                If vista.Count > 0 Then
                    Me.TxtHist_Vi_Entrecalle1.Text = CType(datos.Tables(0).Rows(0).Item("Hist_Vi_Entrecalle1"), String)
                    Me.TxtHist_Vi_Entrecalle2.Text = CType(datos.Tables(0).Rows(0).Item("Hist_Vi_Entrecalle2"), String)
                    Me.TxtHist_Vi_Referencia.Text = CType(datos.Tables(0).Rows(0).Item("Hist_Vi_Referencia"), String)
                    Me.TxtHist_Vi_Colorf.Text = CType(datos.Tables(0).Rows(0).Item("Hist_Vi_Colorf"), String)
                    Me.TxtHist_Vi_Colorp.Text = CType(datos.Tables(0).Rows(0).Item("Hist_Vi_Colorp"), String)
                    ' Colours are stored as hex without the leading "#", which is added so
                    ' ColorTranslator.FromHtml can read them; each box is then painted in the
                    ' colour it names.
                    Me.TxtHist_Vi_Colorf.BackColor = ColorTranslator.FromHtml("#" & datos.Tables(0).Rows(0).Item("Hist_Vi_Colorf"))
                    Me.TxtHist_Vi_Colorp.BackColor = ColorTranslator.FromHtml("#" & datos.Tables(0).Rows(0).Item("Hist_Vi_Colorp"))
                    ' Each SelectedValue must match an existing list item; a value missing from
                    ' the list throws and ends the filling at this field.
                    Me.DdlHist_Vi_Tipodomicilio.SelectedValue = CType(datos.Tables(0).Rows(0).Item("Hist_Vi_Tipodomicilio"), String)
                    Me.DdlHist_Vi_Caracteristicas.SelectedValue = CType(datos.Tables(0).Rows(0).Item("Hist_Vi_Caracteristicas"), String)
                    Me.TxtHist_Vi_Niveles.Text = CType(datos.Tables(0).Rows(0).Item("Hist_Vi_Niveles"), String)
                    Me.DdlHist_Vi_Nivelsocio.SelectedValue = CType(datos.Tables(0).Rows(0).Item("Hist_Vi_Nivelsocio"), String)
                End If
            End If
        Catch ex As Exception
            SendMail("LlenarVisita", ex, "", "", "")
        End Try
    End Sub
End Class
