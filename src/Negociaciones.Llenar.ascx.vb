' Code-behind for a user control that shows the negotiation options for the credit held in
' Session("Credito"). Page_Load serves the agreement PDF when the query string asks for it, and on
' the first request calls Llenar. Llenar checks the user's working hours and the credit's status.
' It then either lists the payment plans the credit allows or shows the promise that is already in
' force. Limpiar returns the entry fields and panels to their starting state.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Registering the button as a full postback control keeps it out of any partial update, so
        ' a response that carries a file can reach the browser.
        ScriptManager.GetCurrent(Page).RegisterPostBackControl(BtnAceptarPromesa)
        ' The agreement PDF written on save is sent when the page comes back with ?PDF=1.
        If Request.QueryString("PDF") = "1" Then DescargarPDF(CType(Session("Credito"), Credito).PR_MC_CREDITO & ".pdf", "pdf")
        ' ASP.NET session keys ignore case, so this is the same entry that Llenar reads as
        ' Session("USUARIO"). Llenar runs only on the first request, so later postbacks keep the
        ' dropdown items the user already has.
        If Session("Usuario") IsNot Nothing Then
            If Not IsPostBack Then
                Llenar()
            End If
        End If
    End Sub

    Public Sub Llenar()
        Dim Cliente As Credito = Session("Credito")
        Dim User As USUARIO = Session("USUARIO")
        ' Now.Hour is whole hours, so with CAT_LO_ENTRADA "9" and CAT_LO_SALIDA "18" the panels
        ' still show at 18:59 and are hidden from 19:00. Val turns a non-numeric limit into 0.
        Dim Hora As String = Now.Hour
        If Val(Hora) < Val(User.CAT_LO_ENTRADA) Or Val(Hora) > Val(User.CAT_LO_SALIDA) Then

            Me.PnlNeGociacion.Visible = False
            Me.PnlNegoVigente.Visible = False
        Else
            ' The hour check comes first, so outside hours the panels are hidden even when no
            ' credit is loaded.
            If Cliente Is Nothing Then Exit Sub
            If Cliente.PR_MC_ESTATUS = "Retirada" Then
                Me.PnlNeGociacion.Visible = False
                Me.PnlNegoVigente.Visible = False
            Else
                Me.LblPR_MC_CREDITO.Text = Cliente.PR_MC_CREDITO
                Me.LblPR_MC_PRODUCTO.Text = Cliente.PR_MC_PRODUCTO
                Me.LblPR_CA_AGENCIA.Text = Cliente.PR_CA_AGENCIA
                Me.LblPR_MC_CODIGO.Text = Cliente.PR_MC_CODIGO
                Me.PnlEstatus.Visible = True
                Dim DtPromesa As String

                ' The result is split on a comma further down. The first part is formatted as
                ' money and the second is shown as is. The exact text "0,0" means no promise is in
                ' force.
                DtPromesa = Class_CapturaVisitas.VariosQ(Me.LblPR_MC_CREDITO.Text, User.CAT_LO_USUARIO, 7)
                If DtPromesa = "0,0" Then
                    If Session("Credito") IsNot Nothing Then
                        If (CType(Session("Credito"), Credito).PR_MC_CREDITO) <> "" Then

                            Me.DdlTiposNegociaciones.Items.Clear()
                            Dim CantTiposPagos As Integer = 0
                            ' These two codes get a single fixed 12-month item. They also skip the
                            ' single-payment items, the plan without capital reduction and the
                            ' partial payment.
                            If Cliente.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or Cliente.PR_CA_ONUSOFFUS_REAL = "8ZGR" Then
                                If Cliente.PR_CA_ONUSOFFUS_REAL = "8ZGY" Then
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", "70"))
                                Else
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", "60"))
                                End If
                                CantTiposPagos += 1
                            Else
                                ' PR_CA_TASAOUOUPAYPLA holds one two-character value per term,
                                ' read in steps of two. A length of 8 yields 90 days, 12, 36 and
                                ' 60 months. A length of 6 drops the 60-month item, and a length
                                ' of 4 keeps only 90 days and 12 months. Any other length adds no
                                ' term items.
                                Dim Tamano As Integer = Cliente.PR_CA_TASAOUOUPAYPLA.Length
                                ' This reads whatever RblTipo holds during this first render.
                                If Me.RblTipo.SelectedValue <> "8ZGY" Then
                                    If Cliente.PR_CA_TASAOUOUSETTLE <> " " Then
                                        ' Only the first two characters of the settle value become
                                        ' the item value. The value must therefore be at least two
                                        ' characters long, or Substring throws.
                                        Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago Unico", Cliente.PR_CA_TASAOUOUSETTLE.ToString.Substring(0, 2)))
                                        CantTiposPagos += 1
                                        Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago Unico Sin Quita De Capital", "0"))
                                    End If
                                End If
                                If Tamano = 8 Then
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", Cliente.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", Cliente.PR_CA_TASAOUOUPAYPLA.Substring(2, 2)))
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 36 Meses", Cliente.PR_CA_TASAOUOUPAYPLA.Substring(4, 2)))
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 60 Meses", Cliente.PR_CA_TASAOUOUPAYPLA.Substring(6, 2)))
                                    ' CantTiposPagos counts branches that added items, not items.
                                    ' Each term branch adds one, whatever number of items it
                                    ' appended.
                                    CantTiposPagos += 1
                                ElseIf Tamano = 6 Then
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", Cliente.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", Cliente.PR_CA_TASAOUOUPAYPLA.Substring(2, 2)))
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 36 Meses", Cliente.PR_CA_TASAOUOUPAYPLA.Substring(4, 2)))
                                    CantTiposPagos += 1
                                ElseIf Tamano = 4 Then
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", Cliente.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 12 Meses", Cliente.PR_CA_TASAOUOUPAYPLA.Substring(2, 2)))
                                    CantTiposPagos += 1
                                ElseIf Tamano = 2 Then
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias", Cliente.PR_CA_TASAOUOUPAYPLA.ToString.Substring(0, 2)))
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago A 90 Dias Sin Quita De Capital", "000"))
                                    CantTiposPagos += 1
                                End If
                            End If
                            ' At zero, no plan was found. The dropdown then offers only
                            ' "Seleccione" and "Pago Parcial", and the panels keep the visibility
                            ' set in markup.
                            If CantTiposPagos <> 0 Then
                                If Cliente.PR_CA_ONUSOFFUS_REAL = "8ZGY" Or Cliente.PR_CA_ONUSOFFUS_REAL = "8ZGR" Then
                                Else
                                    If Cliente.PR_MC_SUBPROD <> "SORIANA" Then
                                        ' Credits whose subproduct is "SORIANA" do not get the
                                        ' plan without capital reduction.
                                        Me.DdlTiposNegociaciones.Items.Add(New ListItem("Plan De Pagos Sin Quita De Capital", "00"))
                                    End If
                                    Me.DdlTiposNegociaciones.DataBind()
                                    Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago Parcial", "PP"))
                                End If
                                ' "Seleccione" goes in at index 0 after all other items, so it is
                                ' always the first entry shown.
                                Me.DdlTiposNegociaciones.Items.Insert(0, New ListItem("Seleccione", "Seleccione"))
                                Class_MasterPage.ValoresUnicos(DdlTiposNegociaciones)
                                TxtPr_Mc_SubProd.Text = Cliente.PR_MC_SUBPROD
                                TxtPR_CA_DIASWO.Text = Cliente.PR_CA_DIASWO
                                TxtPR_CA_ONUSOFFUS.Text = Cliente.PR_CA_ONUSOFFUS
                                TxtPR_CA_SEGMENTO.Text = Cliente.PR_CA_SEGMENTO
                                TxtPR_CF_COMPRASDISP.Text = Funciones.to_money(Cliente.PR_CF_COMPRASDISP)
                                TxtPR_CF_MESVENCIDO.Text = Cliente.PR_CF_MESVENCIDO
                                TxtPR_CF_SALDOACTUAL.Text = Funciones.to_money(Cliente.PR_CF_SALDOACTUAL)
                                TxtPR_CF_SALDOVENCIDO.Text = Funciones.to_money(Cliente.PR_CF_SALDOVENCIDO)
                                ' The rollback field stays hidden unless the product is exactly
                                ' "Back End".
                                If Cliente.PR_MC_PRODUCTO = "Back End" Then
                                    TxtRollBack.Visible = True
                                    LblRollBack.Visible = True
                                    TxtRollBack.Text = Funciones.to_money(Cliente.ROLLBACK)
                                End If

                                Me.PnlNeGociacion.Visible = True
                                Me.PnlNegoVigente.Visible = False
                            Else
                                Me.DdlTiposNegociaciones.DataBind()
                                Me.DdlTiposNegociaciones.Items.Add(New ListItem("Pago Parcial", "PP"))
                                Me.DdlTiposNegociaciones.Items.Insert(0, New ListItem("Seleccione", "Seleccione"))
                            End If
                        End If
                    End If
                Else
                    ' With a result such as "1500,15/03", the label reads "Promesa Vigente Para
                    ' 15/03 Por" followed by 1500 formatted as money.
                    Me.LblPromesa.Text = "Promesa Vigente Para " + DtPromesa.Split(",")(1) + " Por " + Funciones.to_money(DtPromesa.Split(",")(0))
                    ' The calendar of the active promise replaces the negotiation panel, so a new
                    ' agreement cannot be entered while one is in force.
                    Me.GvCalendarioVig.DataSource = Class_Negociaciones.LlenarElementosNego(Me.LblPR_MC_CREDITO.Text, "", "", 6)
                    Me.GvCalendarioVig.DataBind()
                    Me.PnlNeGociacion.Visible = False
                    Me.PnlNegoVigente.Visible = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Limpiar undoes what the negotiation steps show. It hides the supervisor authorisation
    ''' fields, clears the computed labels and hides the save and preview buttons. It also
    ''' re-enables the parameter panel and the type selector so a new negotiation can begin.
    ''' </summary>
    Public Sub Limpiar()
        Me.LblSaldoReal.Text = ""
        Me.LblHist_Pr_SupervisorAuto.Visible = False
        Me.TxtHist_Pr_SupervisorAuto.Visible = False
        Me.TxtContrasenaAuto.Visible = False
        Me.LblContrasenaAuto.Visible = False
        Me.LblFechaMax.Text = ""
        Me.LblDescuentoMaximo.Visible = False
        Me.LblDescuentoMaximo0.Text = ""
        Me.LblNumPagos.Visible = False
        Me.LblNumPagos0.Text = ""
        Me.LblSimboloDesc.Visible = False
        ' The payment-count list is emptied before rebinding, so choices from the previous plan do
        ' not remain.
        Me.DdlCat_Ne_Num_Pagos.Items.Clear()
        Me.DdlCat_Ne_Num_Pagos.DataBind()
        Me.LblSaldoNegociado.Visible = False
        Me.TxtSaldoNegociado.Visible = False
        Me.TxtSaldoNegociado.Text = ""
        ' Setting SelectedValue needs an item with the value "Seleccione" in RblTipo, or the
        ' control throws.
        Me.RblTipo.SelectedValue = "Seleccione"
        Me.RblTipo.Enabled = True
        Me.BtnGuardar.Visible = False
        Me.LblEnviarDdv.Visible = False
        Me.BtnVisualizar.Visible = False
        Me.BtnCancelarVis.Visible = False
        Me.PnlPagoUnico.Visible = False
        Me.PnlPago90.Visible = False
        Me.PnlCalendario.Visible = False
        Me.PnlParametros.Enabled = True
        Me.Pnl12Meses.Visible = False
        Me.LblEtiquetaNego.Text = ""
    End Sub
End Class
