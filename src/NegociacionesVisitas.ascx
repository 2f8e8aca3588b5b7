<%@ Control Language="C#" AutoEventWireup="false" CodeBehind="NegociacionesVisitas.ascx.vb" Inherits="NegociacionesVisitas" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<div id="NegociacionesVisitas">
<b>Negociaciones Visitas</b>

<!-- ===================== Cabecera del credito (Llenar la muestra salvo "Retirada") ===================== -->
<asp:Panel ID="PnlEstatus" runat="server" Visible="False">
<table>
<tr>
<td>Crédito:</td><td><asp:Label ID="LblPR_MC_CREDITO" runat="server" /></td>
<td>Producto:</td><td><asp:Label ID="LblPR_MC_PRODUCTO" runat="server" /></td>
<td>Agencia:</td><td><asp:Label ID="LblPR_CA_AGENCIA" runat="server" /></td>
<td>Código:</td><td><asp:Label ID="LblPR_MC_CODIGO" runat="server" /></td>
</tr>
</table>
</asp:Panel>

<!-- ===================== Negociacion (visible por omision) ===================== -->
<asp:Panel ID="PnlNeGociacion" runat="server">
<table>
<tr>
<td><asp:Label ID="LblTiposNegociaciones" runat="server" Text="Tipo De Negociación" /></td>
<td><asp:DropDownList ID="DdlTiposNegociaciones" runat="server" AutoPostBack="True" AppendDataBoundItems="True" /></td>
<td><asp:Label ID="LblDescuentoMaximo" runat="server" Text="Descuento Máximo:" Visible="False" />
<asp:Label ID="LblDescuentoMaximo0" runat="server" />
<asp:Label ID="LblSimboloDesc" runat="server" Text="%" Visible="False" /></td>
<td><asp:Label ID="LblNumPagos" runat="server" Text="Número De Pagos:" Visible="False" />
<asp:Label ID="LblNumPagos0" runat="server" /></td>
</tr>
</table>
<table>
<tr>
<td><asp:Label ID="LblPR_CF_SALDOACTUAL" runat="server" Text="Saldo Actual" /></td>
<td><asp:TextBox ID="TxtPR_CF_SALDOACTUAL" runat="server" ReadOnly="True" /></td>
<td><asp:Label ID="LblPR_CF_SALDOVENCIDO" runat="server" Text="Saldo Vencido" /></td>
<td><asp:TextBox ID="TxtPR_CF_SALDOVENCIDO" runat="server" ReadOnly="True" /></td>
<td><asp:Label ID="LblPR_CA_DIASWO" runat="server" Text="Días WO" /></td>
<td><asp:TextBox ID="TxtPR_CA_DIASWO" runat="server" ReadOnly="True" /></td>
</tr>
<tr>
<td><asp:Label ID="LblPR_CF_MESVENCIDO" runat="server" Text="Meses Vencidos" /></td>
<td><asp:TextBox ID="TxtPR_CF_MESVENCIDO" runat="server" ReadOnly="True" /></td>
<td><asp:Label ID="LblPR_CF_COMPRASDISP" runat="server" Text="Compras Disponibles" /></td>
<td><asp:TextBox ID="TxtPR_CF_COMPRASDISP" runat="server" ReadOnly="True" /></td>
<td><asp:Label ID="LblPR_CA_ONUSOFFUS" runat="server" Text="On Us / Off Us" /></td>
<td><asp:TextBox ID="TxtPR_CA_ONUSOFFUS" runat="server" ReadOnly="True" /></td>
</tr>
<tr>
<td><asp:Label ID="LblPr_Mc_SubProd" runat="server" Text="Subproducto" /></td>
<td><asp:TextBox ID="TxtPr_Mc_SubProd" runat="server" ReadOnly="True" /></td>
<td><asp:Label ID="LblPR_CA_SEGMENTO" runat="server" Text="Segmento" /></td>
<td><asp:TextBox ID="TxtPR_CA_SEGMENTO" runat="server" ReadOnly="True" /></td>
<td><asp:Label ID="LblRollBack" runat="server" Text="Roll Back" Visible="False" /></td>
<td><asp:TextBox ID="TxtRollBack" runat="server" ReadOnly="True" Visible="False" /></td>
</tr>
</table>

<!-- Datos del cliente: se llenan y muestran al elegir un tipo de negociacion -->
<asp:Panel ID="PnlDetalle" runat="server" Visible="False">
<table>
<tr><td>Nombre:</td><td><asp:Label ID="PR_CD_NOMBRE" runat="server" /></td>
<td>Expediente:</td><td><asp:Label ID="PR_MC_EXPEDIENTE" runat="server" /></td>
<td>Fecha Visita:</td><td><asp:Label ID="VI_FECHA" runat="server" /></td></tr>
<tr><td>Calle Y Número:</td><td><asp:Label ID="PR_CD_CALLEYNUM" runat="server" /></td>
<td>Colonia:</td><td><asp:Label ID="PR_CD_COLONIA" runat="server" /></td>
<td>Ciudad:</td><td><asp:Label ID="PR_CD_CIUDAD" runat="server" /></td></tr>
<tr><td>C.P.:</td><td><asp:Label ID="PR_CD_CP" runat="server" /></td>
<td>Tipo Tarjeta:</td><td><asp:Label ID="PR_CA_TIPOTARJETA" runat="server" /></td>
<td>Compras Disponibles:</td><td><asp:Label ID="PR_CF_COMPRASDISP" runat="server" /></td></tr>
<tr><td>Saldo Actual:</td><td><asp:Label ID="PR_CF_SALDOACTUAL" runat="server" /></td>
<td>Intereses:</td><td><asp:Label ID="vi_intereses" runat="server" /></td>
<td>Comisiones:</td><td><asp:Label ID="vi_comisiones" runat="server" /></td></tr>
<tr><td>On Us / Off Us Real:</td><td><asp:Label ID="PR_CA_ONUSOFFUS_REAL" runat="server" /></td>
<td>Portafolio:</td><td><asp:Label ID="CAT_BP_PORTAFOLIO" runat="server" /></td>
<td>Producto:</td><td><asp:Label ID="CAT_BP_PRODUCTO" runat="server" /></td></tr>
</table>
</asp:Panel>

<!-- Configuracion de la negociacion: se muestra al elegir un tipo -->
<asp:Panel ID="PnlConfiguracion" runat="server" Visible="False">

<!-- Parametros (se ocultan para Pago Parcial; se deshabilitan tras Validar) -->
<asp:Panel ID="PnlParametros" runat="server">
<table>
<tr><td colspan="4"><asp:Label ID="LblFechaMax" runat="server" /></td></tr>
<tr><td colspan="4"><asp:Label ID="LblEtiquetaNego" runat="server" /></td></tr>
<tr>
<td>Saldo Mínimo A Negociar:</td><td><asp:Label ID="LblMinSaldoNego" runat="server" /></td>
<td colspan="2"></td>
</tr>
<tr>
<td><asp:Image ID="Img1" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
<asp:Label ID="LblSaldoNegociado1" runat="server" Text="Negociar Por:" /></td>
<td><asp:RadioButtonList ID="RblTipo" runat="server" AutoPostBack="True" RepeatDirection="Horizontal">
<asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True" />
<asp:ListItem Text="Descuento" Value="Descuento" />
<asp:ListItem Text="Saldo" Value="Saldo" />
</asp:RadioButtonList></td>
<td><asp:Image ID="Img2" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
<asp:Label ID="LblSaldoNegociado" runat="server" Text="Descuento" Visible="False" /></td>
<td><asp:TextBox ID="TxtSaldoNegociado" runat="server" AutoPostBack="True" Visible="False" />
<ajaxToolkit:FilteredTextBoxExtender ID="FtbTxtSaldoNegociado" runat="server" TargetControlID="TxtSaldoNegociado" FilterType="Numbers, Custom" ValidChars="." /></td>
</tr>
<tr>
<td>Saldo Con Descuento:</td><td><asp:Label ID="LblMinSaldoNego0" runat="server" /></td>
<td colspan="2"></td>
</tr>
</table>

<!-- Pago Unico / Pago Unico Sin Quita De Capital -->
<asp:Panel ID="PnlPagoUnico" runat="server" Visible="False">
<table>
<tr>
<td><asp:Label ID="LblPagoInicialU" runat="server" Text="Pago Inicial" /></td>
<td><asp:TextBox ID="TxtPagoInicialU" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="TxtPagoInicialU_FilteredTextBoxExtender" runat="server" TargetControlID="TxtPagoInicialU" FilterType="Numbers, Custom" ValidChars="." /></td>
<td><asp:Label ID="LblFechaPagoInicialU" runat="server" Text="Fecha Pago Inicial (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFechaPagoInicialU" runat="server" MaxLength="10" />
<ajaxToolkit:CalendarExtender ID="TxtFechaPagoInicialU_CalendarExtender" runat="server" TargetControlID="TxtFechaPagoInicialU" Format="dd/MM/yyyy" /></td>
</tr>
<tr>
<td><asp:Label ID="LblMontoPagosU" runat="server" Text="Monto Del Pago" /></td>
<td><asp:TextBox ID="TxtMontoPagosU" runat="server" />
<asp:Image ID="Img3" runat="server" ImageUrl="~/Images/pesos.png" AlternateText="$" />
<ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoPagosU_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoPagosU" FilterType="Numbers, Custom" ValidChars="." /></td>
<td><asp:Label ID="LblFechaPagoU" runat="server" Text="Fecha Del Pago (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFechaPagoU" runat="server" MaxLength="10" />
<ajaxToolkit:CalendarExtender ID="TxtFechaPagoU_CalendarExtender" runat="server" TargetControlID="TxtFechaPagoU" Format="dd/MM/yyyy" PopupButtonID="Img4" />
<asp:Image ID="Img4" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" /></td>
</tr>
</table>
</asp:Panel>

<!-- Pago A 90 Dias / Pago A 90 Dias Sin Quita De Capital -->
<asp:Panel ID="PnlPago90" runat="server" Visible="False">
<table>
<tr>
<td><asp:Image ID="Img5" runat="server" ImageUrl="~/Images/pesos.png" AlternateText="$" />
<asp:Label ID="LblInicial90" runat="server" Text="Pago Inicial" /></td>
<td><asp:TextBox ID="TxtInicial90" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="TxtInicial90_FilteredTextBoxExtender0" runat="server" TargetControlID="TxtInicial90" FilterType="Numbers, Custom" ValidChars="." /></td>
<td><asp:Label ID="LblFechaInicial90" runat="server" Text="Fecha Pago Inicial (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFechaInicial90" runat="server" MaxLength="10" />
<ajaxToolkit:CalendarExtender ID="CETxtFechaInicial90" runat="server" TargetControlID="TxtFechaInicial90" Format="dd/MM/yyyy" PopupButtonID="ImgFechaInicial90" />
<asp:Image ID="ImgFechaInicial90" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" /></td>
</tr>
<tr>
<td><asp:Image ID="Img6" runat="server" ImageUrl="~/Images/pesos.png" AlternateText="$" />
<asp:Label ID="LblPago190" runat="server" Text="Pago 1" /></td>
<td><asp:TextBox ID="TxtPago190" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtPago190" runat="server" TargetControlID="TxtPago190" FilterType="Numbers, Custom" ValidChars="." /></td>
<td><asp:Label ID="LblFecha190" runat="server" Text="Fecha Pago 1 (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFecha190" runat="server" MaxLength="10" />
<ajaxToolkit:CalendarExtender ID="CETxtFecha190" runat="server" TargetControlID="TxtFecha190" Format="dd/MM/yyyy" PopupButtonID="ImgFecha190" />
<asp:Image ID="ImgFecha190" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" /></td>
</tr>
<tr>
<td><asp:Image ID="Img7" runat="server" ImageUrl="~/Images/pesos.png" AlternateText="$" />
<asp:Label ID="LblPago290" runat="server" Text="Pago 2" /></td>
<td><asp:TextBox ID="TxtPago290" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="FTBLblPago290" runat="server" TargetControlID="TxtPago290" FilterType="Numbers, Custom" ValidChars="." /></td>
<td><asp:Label ID="LblFecha290" runat="server" Text="Fecha Pago 2 (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFecha290" runat="server" MaxLength="10" />
<ajaxToolkit:CalendarExtender ID="CETxtFecha290" runat="server" TargetControlID="TxtFecha290" Format="dd/MM/yyyy" PopupButtonID="ImgFecha290" />
<asp:Image ID="ImgFecha290" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" /></td>
</tr>
<tr>
<td><asp:Image ID="Img8" runat="server" ImageUrl="~/Images/pesos.png" AlternateText="$" />
<asp:Label ID="LblPago390" runat="server" Text="Pago 3" /></td>
<td><asp:TextBox ID="TxtPago390" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtPago390" runat="server" TargetControlID="TxtPago390" FilterType="Numbers, Custom" ValidChars="." /></td>
<td><asp:Label ID="LblFecha390" runat="server" Text="Fecha Pago 3 (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFecha390" runat="server" MaxLength="10" />
<ajaxToolkit:CalendarExtender ID="CETxtFecha390" runat="server" TargetControlID="TxtFecha390" Format="dd/MM/yyyy" PopupButtonID="ImgFecha390" />
<asp:Image ID="ImgFecha390" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" /></td>
</tr>
</table>
</asp:Panel>

<!-- Planes: 12 / 36 / 60 Meses y Plan De Pagos Sin Quita De Capital -->
<asp:Panel ID="PnlCalendario" runat="server" Visible="False">
<table>
<tr>
<td><asp:Label ID="LblCat_Ne_Num_Pagos" runat="server" Text="Número De Pagos" /></td>
<td><asp:DropDownList ID="DdlCat_Ne_Num_Pagos" runat="server" AutoPostBack="True" AppendDataBoundItems="True" /></td>
<td colspan="2"></td>
</tr>
<tr>
<td><asp:Image ID="Image1" runat="server" ImageUrl="~/Images/pesos.png" AlternateText="$" />
<asp:Label ID="LblInicialPay" runat="server" Text="Pago Inicial" /></td>
<td><asp:TextBox ID="TxtInicialPay" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtInicialPay" runat="server" TargetControlID="TxtInicialPay" FilterType="Numbers, Custom" ValidChars="." /></td>
<td><asp:Image ID="Image2" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
<asp:Label ID="LblFechaInicialPay" runat="server" Text="Fecha Pago Inicial (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFechaInicialPay" runat="server" MaxLength="10" />
<ajaxToolkit:CalendarExtender ID="CETxtFechaInicialPay" runat="server" TargetControlID="TxtFechaInicialPay" Format="dd/MM/yyyy" PopupButtonID="Img9" />
<asp:Image ID="Img9" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" /></td>
</tr>
<tr>
<td><asp:Label ID="LblMontoMenPay" runat="server" Text="Monto Mensual" /></td>
<td><asp:TextBox ID="TxtMontoMenPay" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtMontoMenPay" runat="server" TargetControlID="TxtMontoMenPay" FilterType="Numbers, Custom" ValidChars="." />
<asp:Image ID="Img10" runat="server" ImageUrl="~/Images/pesos.png" AlternateText="$" /></td>
<td><asp:Label ID="LblFechaMenPay" runat="server" Text="Fecha Primer Pago Mensual (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFechaMenPay" runat="server" MaxLength="10" />
<ajaxToolkit:CalendarExtender ID="CETxtFechaMenPay" runat="server" TargetControlID="TxtFechaMenPay" Format="dd/MM/yyyy" PopupButtonID="Img11" />
<asp:Image ID="Img11" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" /></td>
</tr>
<tr>
<td>Total Calendario:</td><td colspan="3"><asp:Label ID="LblSaldoReal" runat="server" /></td>
</tr>
</table>
</asp:Panel>
</asp:Panel>
<!-- fin PnlParametros -->

<div>
<asp:Button ID="BtnVisualizar" runat="server" Text="Validar" Visible="False" />
<asp:Button ID="BtnCancelarVis" runat="server" Text="Cancelar" Visible="False" />
</div>

<!-- Calendario de pagos calculado (oculto para Pago Parcial) -->
<asp:Panel ID="PnlFechas" runat="server">
<asp:Label ID="LblCalendario" runat="server" Text="Calendario De Pagos" />
<asp:GridView ID="GvCalendario" runat="server" AutoGenerateColumns="False">
<Columns>
<asp:BoundField DataField="Fecha" HeaderText="Fecha" />
<asp:BoundField DataField="Monto" HeaderText="Monto" />
</Columns>
</asp:GridView>
</asp:Panel>

<!-- ===================== Gestion de la visita ===================== -->
<asp:Panel ID="PnlGEstion" runat="server" Visible="False">
<table>
<tr>
<td><asp:Label ID="LblHIST_VI_FOLIO" runat="server" Text="Folio" /></td>
<td><asp:TextBox ID="TxtHIST_VI_FOLIO" runat="server" /></td>
<td><asp:Label ID="LblHist_Vi_Visitador" runat="server" Text="Visitador" /></td>
<td><asp:DropDownList ID="DdlHist_Vi_Visitador" runat="server" /></td>
</tr>
<tr>
<td><asp:Label ID="LblMotivo_Contacto" runat="server" Text="Motivo De Contacto" Visible="False" /></td>
<td><asp:DropDownList ID="DdlMotivo_Contacto" runat="server" Visible="False">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
</asp:DropDownList></td>
<td colspan="2"></td>
</tr>
<tr>
<td><asp:Label ID="LblResultado_Gestion" runat="server" Text="Resultado De La Gestión" /></td>
<td><asp:DropDownList ID="DdlResultado_Gestion" runat="server" AutoPostBack="True" /></td>
<td>Escenario</td>
<td><asp:DropDownList ID="DdlEscenario" runat="server" AutoPostBack="True" Visible="False">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Escenario 1" Value="Escenario 1" />
<asp:ListItem Text="Escenario 2" Value="Escenario 2" />
<asp:ListItem Text="1 - Ilocalizable Al Agotar Acciones Mínimas" Value="1" />
<asp:ListItem Text="2 - Documento Oficial" Value="2" />
</asp:DropDownList></td>
</tr>
</table>

<!-- Secciones por resultado (LimpiarEspecial las oculta; se muestran segun el resultado) -->
<asp:Panel ID="PnlGO" runat="server" Visible="False">
<asp:Label ID="LblCorreoGO" runat="server" Text="Correo" />
<asp:DropDownList ID="DdlCorreoGO" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
</asp:DropDownList>
</asp:Panel>

<asp:Panel ID="PnlNS" runat="server" Visible="False">
<table>
<tr>
<td><asp:Label ID="LblFechaNS" runat="server" Text="Fecha (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFechaNS" runat="server" MaxLength="10" />
<asp:Image ID="ImgFechaNS" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
<ajaxToolkit:CalendarExtender ID="TxtFechaNS_CalendarExtender" runat="server" TargetControlID="TxtFechaNS" Format="dd/MM/yyyy" PopupButtonID="ImgFechaNS" /></td>
<td><asp:Label ID="LblMontoNS" runat="server" Text="Monto" /></td>
<td><asp:TextBox ID="TxtMontoNS" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoNS_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoNS" FilterType="Numbers, Custom" ValidChars="." /></td>
</tr>
<tr>
<td><asp:Label ID="LblNombreNS" runat="server" Text="Nombre" /></td>
<td colspan="3"><asp:TextBox ID="TxtNombreNS" runat="server" /></td>
</tr>
</table>
</asp:Panel>

<asp:Panel ID="PnlPV" runat="server" Visible="False">
<table>
<tr>
<td><asp:Label ID="LblFechaPV" runat="server" Text="Fecha De Pago (ddmmaa)" /></td>
<td><asp:TextBox ID="TxtFechaPV" runat="server" MaxLength="6" />
<asp:Image ID="ImgFechaPV" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
<ajaxToolkit:CalendarExtender ID="TxtFechaPV_CalendarExtender" runat="server" TargetControlID="TxtFechaPV" Format="ddMMyy" PopupButtonID="ImgFechaPV" /></td>
<td><asp:Label ID="LblMontoPV" runat="server" Text="Monto" /></td>
<td><asp:TextBox ID="TxtMontoPV" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoPV_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoPV" FilterType="Numbers, Custom" ValidChars="." /></td>
</tr>
<tr>
<td><asp:Label ID="LblMedioPV" runat="server" Text="Medio De Pago" /></td>
<td><asp:TextBox ID="TxtMedioPV" runat="server" /></td>
<td><asp:Label ID="LblSecPV" runat="server" Text="Secuencia De Pago" /></td>
<td><asp:TextBox ID="TxtSecPV" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="TxtSecPV_FilteredTextBoxExtender" runat="server" TargetControlID="TxtSecPV" FilterType="Numbers" /></td>
</tr>
</table>
</asp:Panel>

<asp:Panel ID="PnlIl" runat="server" Visible="False">
<asp:Label ID="LblMotivoIl" runat="server" Text="Motivo" />
<asp:DropDownList ID="DdlMotivoIl" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="No Localizado" Value="No Localizado" />
<asp:ListItem Text="Domicilio Inexistente" Value="Domicilio Inexistente" />
<asp:ListItem Text="Cambio De Domicilio" Value="Cambio De Domicilio" />
<asp:ListItem Text="Fallecido" Value="Fallecido" />
</asp:DropDownList>
</asp:Panel>

<asp:Panel ID="PnlParentesco" runat="server" Visible="False">
<table>
<tr>
<td><asp:Label ID="LblParentesco" runat="server" Text="Parentesco" /></td>
<td><asp:DropDownList ID="DdlParentesco" runat="server" /></td>
<td><asp:Label ID="LblNombre" runat="server" Text="Nombre" /></td>
<td><asp:TextBox ID="TxtNombre" runat="server" /></td>
</tr>
<tr>
<td><asp:Label ID="LblFechaD" runat="server" Text="Fecha De Defunción (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFechaD" runat="server" MaxLength="10" />
<ajaxToolkit:CalendarExtender ID="TxtFechaD_CalendarExtender" runat="server" TargetControlID="TxtFechaD" Format="dd/MM/yyyy" PopupButtonID="ImgFechaD" />
<asp:Image ID="ImgFechaD" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" /></td>
<td><asp:Label ID="LblCiudad" runat="server" Text="Ciudad" /></td>
<td><asp:TextBox ID="TxtCiudad" runat="server" /></td>
</tr>
<tr>
<td><asp:Label ID="LblActaD" runat="server" Text="Acta De Defunción" /></td>
<td colspan="3"><asp:TextBox ID="TxtActaD" runat="server" /></td>
</tr>
</table>
</asp:Panel>

<asp:Panel ID="PnlACLQ" runat="server" Visible="False">
<table>
<tr>
<td><asp:Label ID="LblFolioDI" runat="server" Text="Folio" /></td>
<td><asp:DropDownList ID="DdlFolioDI" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Con Folio" Value="Con Folio" />
<asp:ListItem Text="Sin Folio" Value="Sin Folio" />
</asp:DropDownList></td>
<td><asp:Label ID="LblNumeroFDI" runat="server" Text="Número De Folio" /></td>
<td><asp:TextBox ID="TxtNumeroFDI" runat="server" /></td>
<td><asp:Label ID="LblTipoDI" runat="server" Text="Tipo" /></td>
<td><asp:DropDownList ID="DDlTipoDI" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Fraude Total" Value="Fraude Total" />
<asp:ListItem Text="Fraude Parcial" Value="Fraude Parcial" />
</asp:DropDownList></td>
</tr>
<tr>
<td><asp:Label ID="LblFechaDI" runat="server" Text="Fecha (dd/mm/aaaa)" /></td>
<td><asp:TextBox ID="TxtFechaDI" runat="server" MaxLength="10" />
<asp:Image ID="ImgFechaDI" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
<ajaxToolkit:CalendarExtender ID="FechaDI_CalendarExtender" runat="server" TargetControlID="TxtFechaDI" Format="dd/MM/yyyy" PopupButtonID="ImgFechaDI" /></td>
<td><asp:Label ID="LblMontoDI" runat="server" Text="Monto" /></td>
<td><asp:TextBox ID="TxtMontoDI" runat="server" />
<ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoDI_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoDI" FilterType="Numbers, Custom" ValidChars="." /></td>
<td><asp:Label ID="LblPlazoDI" runat="server" Text="Plazo" /></td>
<td><asp:TextBox ID="TxtPlazoDI" runat="server" /></td>
</tr>
<tr>
<td><asp:Label ID="LblMedioDI" runat="server" Text="Medio" /></td>
<td><asp:TextBox ID="TxtMedioDI" runat="server" /></td>
<td><asp:Label ID="LblAgenciaDI" runat="server" Text="Agencia" /></td>
<td><asp:TextBox ID="TxtAgenciaDI" runat="server" /></td>
<td colspan="2"></td>
</tr>
</table>
</asp:Panel>

<!-- Informacion adicional y restriccion de telefonos (abren MpuTelefonos) -->
<table>
<tr>
<td><asp:Label ID="LblInformacion_Adicional" runat="server" Text="Información Adicional" /></td>
<td><asp:DropDownList ID="DdlInformacion_Adicional" runat="server" AutoPostBack="True">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Información Actualizada" Value="GOIA" />
</asp:DropDownList>
<asp:ImageButton ID="ImgVerIA" runat="server" ImageUrl="~/Images/ver.png" AlternateText="Ver Información Adicional" Visible="False" /></td>
<td><asp:Label ID="LblRS" runat="server" Text="Restricción De Teléfonos" /></td>
<td><asp:DropDownList ID="DdlRS" runat="server" AutoPostBack="True">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Teléfono Restringido" Value="GDRS" />
</asp:DropDownList>
<asp:ImageButton ID="ImgVerRS" runat="server" ImageUrl="~/Images/ver.png" AlternateText="Ver Restricción De Teléfonos" Visible="False" /></td>
</tr>
<tr>
<td><asp:Label ID="LblPR_CD_DOM_VALIDO" runat="server" Text="Domicilio Válido" /></td>
<td><asp:DropDownList ID="DdlPR_CD_DOM_VALIDO" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Válido" Value="Valido" />
<asp:ListItem Text="No Válido" Value="NoValido" />
</asp:DropDownList></td>
<td colspan="2"><asp:TextBox ID="TxtEscenario" runat="server" Visible="False" /></td>
</tr>
<tr>
<td>Comentario</td>
<td colspan="3"><asp:TextBox ID="TxtHist_Ge_Comentario" runat="server" TextMode="MultiLine" Rows="3" Columns="60" />
<ajaxToolkit:FilteredTextBoxExtender ID="Hist_Vi_ComentarioFTB" runat="server" TargetControlID="TxtHist_Ge_Comentario" FilterType="Numbers, LowercaseLetters, UppercaseLetters, Custom" ValidChars=" .,;:-_/()$#@¿?¡!áéíóúÁÉÍÓÚñÑüÜ" /></td>
</tr>
</table>

<asp:Panel ID="PnlColores" runat="server">
Resultados: <span style="background-color:green">&nbsp;Verde&nbsp;</span>
<span style="background-color:red">&nbsp;Rojo (comentario opcional)&nbsp;</span>
<span style="background-color:gray">&nbsp;Gris&nbsp;</span>
</asp:Panel>

<!-- Telefonos del credito con su calificacion y validacion (DDV) -->
<asp:UpdatePanel ID="UpnlTelefonos" runat="server">
<ContentTemplate>
<asp:GridView ID="GvCalTelefonos" runat="server" AutoGenerateColumns="True">
<Columns>
<asp:TemplateField HeaderText="Calificacion Telefónica">
<ItemTemplate>
<asp:ImageButton ID="ImgValido" runat="server" ImageUrl="~/Images/valido.png" AlternateText="Válido" />
<asp:ImageButton ID="ImgNoValido" runat="server" ImageUrl="~/Images/novalido.png" AlternateText="No Válido" />
<asp:Image ID="ImgLike" runat="server" ImageUrl="~/Images/like.png" AlternateText="Like" />
<asp:Image ID="ImgNoLike" runat="server" ImageUrl="~/Images/nolike.png" AlternateText="No Like" Visible="False" />
<asp:DropDownList ID="DdlTEL_VALIDO" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Válido" Value="Valido" />
<asp:ListItem Text="No Válido" Value="NoValido" />
</asp:DropDownList>
</ItemTemplate>
</asp:TemplateField>
</Columns>
</asp:GridView>
</ContentTemplate>
</asp:UpdatePanel>

<!-- Autorizacion del supervisor (se muestra tras Validar) -->
<table>
<tr>
<td><asp:Label ID="LblHist_Pr_SupervisorAuto" runat="server" Text="Usuario Supervisor" Visible="False" /></td>
<td><asp:TextBox ID="TxtHist_Pr_SupervisorAuto" runat="server" Visible="False" /></td>
<td><asp:Label ID="LblContrasenaAuto" runat="server" Text="Contraseña" Visible="False" /></td>
<td><asp:TextBox ID="TxtContrasenaAuto" runat="server" TextMode="Password" Visible="False" /></td>
</tr>
</table>

<!-- Datos de la visita -->
<table>
<tr>
<td><asp:Label ID="LblHist_Vi_Dtevisita" runat="server" Text="Fecha De Visita (dd/mm/aaaa) / Hora (hh:mm)" /></td>
<td><asp:TextBox ID="TxtHist_Vi_Dtevisita" runat="server" MaxLength="10" />
<ajaxToolkit:CalendarExtender ID="TxtHist_Vi_Dtevisita_CalendarExtender" runat="server" TargetControlID="TxtHist_Vi_Dtevisita" Format="dd/MM/yyyy" />
<asp:TextBox ID="TxtHist_Vi_Dtevisita2" runat="server" MaxLength="5" Columns="5" />
<ajaxToolkit:MaskedEditExtender ID="TxtHist_Vi_Dtevisita2MEE" runat="server" TargetControlID="TxtHist_Vi_Dtevisita2" Mask="99:99" MaskType="Time" /></td>
<td><asp:Label ID="LblHist_Vi_Referencia" runat="server" Text="Referencia" /></td>
<td><asp:TextBox ID="TxtHist_Vi_Referencia" runat="server" /></td>
</tr>
<tr>
<td><asp:Label ID="LblHist_Vi_Entrecalle1" runat="server" Text="Entre Calle" /></td>
<td><asp:TextBox ID="TxtHist_Vi_Entrecalle1" runat="server" /></td>
<td><asp:Label ID="LblHist_Vi_Entrecalle2" runat="server" Text="Y Calle" /></td>
<td><asp:TextBox ID="TxtHist_Vi_Entrecalle2" runat="server" /></td>
</tr>
<tr>
<td><asp:Label ID="LblHist_Vi_Colorf" runat="server" Text="Color Fachada (hex)" /></td>
<td><asp:TextBox ID="TxtHist_Vi_Colorf" runat="server" MaxLength="6" Columns="8" />
<asp:ImageButton ID="ImgColorF" runat="server" ImageUrl="~/Images/color.png" AlternateText="Color" OnClientClick="return false;" />
<ajaxToolkit:ColorPickerExtender ID="CPImgColorF" runat="server" TargetControlID="TxtHist_Vi_Colorf" SampleControlID="ImgColorF" /></td>
<td><asp:Label ID="LblHist_Vi_Colorp" runat="server" Text="Color Puerta (hex)" /></td>
<td><asp:TextBox ID="TxtHist_Vi_Colorp" runat="server" MaxLength="6" Columns="8" />
<asp:ImageButton ID="ImgColorP" runat="server" ImageUrl="~/Images/color.png" AlternateText="Color" OnClientClick="return false;" />
<ajaxToolkit:ColorPickerExtender ID="CpImgColorP" runat="server" TargetControlID="TxtHist_Vi_Colorp" SampleControlID="ImgColorP" /></td>
</tr>
<tr>
<td><asp:Label ID="LblHist_Vi_Tipodomicilio" runat="server" Text="Tipo De Domicilio" /></td>
<td><asp:DropDownList ID="DdlHist_Vi_Tipodomicilio" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Casa Sola" Value="Casa Sola" />
<asp:ListItem Text="Departamento" Value="Departamento" />
<asp:ListItem Text="Condominio" Value="Condominio" />
<asp:ListItem Text="Vecindad" Value="Vecindad" />
<asp:ListItem Text="Local Comercial" Value="Local Comercial" />
<asp:ListItem Text="Otro" Value="Otro" />
</asp:DropDownList></td>
<td><asp:Label ID="LblHist_Vi_Caracteristicas" runat="server" Text="Características" /></td>
<td><asp:DropDownList ID="DdlHist_Vi_Caracteristicas" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Propia" Value="Propia" />
<asp:ListItem Text="Rentada" Value="Rentada" />
<asp:ListItem Text="Prestada" Value="Prestada" />
<asp:ListItem Text="Familiar" Value="Familiar" />
<asp:ListItem Text="Hipotecada" Value="Hipotecada" />
</asp:DropDownList></td>
</tr>
<tr>
<td><asp:Label ID="LblHist_Vi_Nivelsocio" runat="server" Text="Nivel Socioeconómico" /></td>
<td><asp:DropDownList ID="DdlHist_Vi_Nivelsocio" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="A/B" Value="A/B" />
<asp:ListItem Text="C+" Value="C+" />
<asp:ListItem Text="C" Value="C" />
<asp:ListItem Text="C-" Value="C-" />
<asp:ListItem Text="D+" Value="D+" />
<asp:ListItem Text="D" Value="D" />
<asp:ListItem Text="E" Value="E" />
</asp:DropDownList></td>
<td><asp:Label ID="LblHist_Vi_Niveles" runat="server" Text="Niveles" /></td>
<td><asp:TextBox ID="TxtHist_Vi_Niveles" runat="server" Columns="4" /></td>
</tr>
<tr>
<td><asp:Label ID="LblHist_Vi_Dcontacto" runat="server" Text="Días De Contacto" /></td>
<td><asp:GridView ID="GvDiasVisita" runat="server" AutoGenerateColumns="False">
<Columns>
<asp:TemplateField HeaderText="Día">
<ItemTemplate>
<asp:CheckBox ID="CbxDia" runat="server" />
<asp:Label ID="LblDia" runat="server" Text='<%# Eval("DIA") %>' />
</ItemTemplate>
</asp:TemplateField>
</Columns>
</asp:GridView></td>
<td><asp:Label ID="LblHist_Vi_Hcontacto" runat="server" Text="Horario De Contacto De (hh:mm)" /></td>
<td><asp:TextBox ID="TxtHist_Vi_Hcontacto" runat="server" MaxLength="5" Columns="5" />
<ajaxToolkit:MaskedEditExtender ID="TxtHist_Vi_HcontactoMEE" runat="server" TargetControlID="TxtHist_Vi_Hcontacto" Mask="99:99" MaskType="Time" />
<asp:Label ID="LblHist_Vi_Hcontacto0" runat="server" Text="A (hh:mm)" />
<asp:TextBox ID="TxtHist_Vi_Hcontacto0" runat="server" MaxLength="5" Columns="5" />
<ajaxToolkit:MaskedEditExtender ID="TxtHist_Vi_Hcontacto0MEE" runat="server" TargetControlID="TxtHist_Vi_Hcontacto0" Mask="99:99" MaskType="Time" /></td>
</tr>
</table>

<div>
<asp:Button ID="BtnGuardar" runat="server" Text="Guardar" Visible="False" />
<asp:Button ID="BtnGuardar0" runat="server" Text="Guardar" Visible="False" />
</div>
</asp:Panel>
<!-- fin PnlGEstion -->
</asp:Panel>
<!-- fin PnlConfiguracion -->
</asp:Panel>
<!-- fin PnlNeGociacion -->

<!-- ===================== Promesa vigente ===================== -->
<asp:Panel ID="PnlNegoVigente" runat="server" Visible="False">
<asp:Label ID="LblPromesa" runat="server" />
<asp:GridView ID="GvCalendarioVig" runat="server" AutoGenerateColumns="True" />
<table>
<tr>
<td><asp:Label ID="LblHist_Pr_Supervisor" runat="server" Text="Usuario Supervisor" /></td>
<td><asp:TextBox ID="TxtHist_Pr_Supervisor" runat="server" /></td>
<td><asp:Label ID="LblContrasena" runat="server" Text="Contraseña" /></td>
<td><asp:TextBox ID="TxtContrasena" runat="server" TextMode="Password" /></td>
</tr>
<tr>
<td><asp:Label ID="LblHist_Pr_Motivo" runat="server" Text="Motivo De Cancelación" /></td>
<td colspan="3"><asp:TextBox ID="TxtHist_Pr_Motivo" runat="server" TextMode="MultiLine" Rows="3" Columns="60" />
<ajaxToolkit:FilteredTextBoxExtender ID="TxtHist_Pr_Motivo_FilteredTextBoxExtender" runat="server" TargetControlID="TxtHist_Pr_Motivo" FilterType="Numbers, LowercaseLetters, UppercaseLetters, Custom" ValidChars=" .,;:-_/()$#@¿?¡!áéíóúÁÉÍÓÚñÑüÜ" /></td>
</tr>
</table>
<asp:Button ID="BtnAceptarPromesa" runat="server" Text="Cancelar Promesa" />
</asp:Panel>

<!-- ===================== Popup de mensajes ===================== -->
<asp:Button ID="BtnModalMsj" runat="server" Text="Mensaje" style="display:none" />
<asp:Panel ID="PnlModalMsj" runat="server" style="border:1px solid #000; background-color:#fff; padding:10px">
<asp:Label ID="LblMsj" runat="server" />
<br />
<asp:Button ID="BtnCancelarMsj" runat="server" Text="Aceptar" />
</asp:Panel>
<ajaxToolkit:ModalPopupExtender ID="MpuMensajes" runat="server" TargetControlID="BtnModalMsj" PopupControlID="PnlModalMsj" CancelControlID="BtnCancelarMsj" BackgroundCssClass="modalBackground" />

<!-- ===================== Popup de telefonos (Informacion adicional / Restriccion) ===================== -->
<asp:Button ID="BtnModalTelefonos" runat="server" Text="Telefonos" style="display:none" />
<asp:Button ID="BtnCancelarTelefonos_Hiden" runat="server" Text="Cerrar" style="display:none" />
<asp:Panel ID="PnlModalTelefonos" runat="server" style="border:1px solid #000; background-color:#fff; padding:10px">
<asp:Label ID="LblTituloTelefonos" runat="server" />
<asp:Panel ID="PnlIA" runat="server" Visible="False">
<table>
<tr><th></th><th>Teléfono</th><th>Tipo</th><th>Extensión</th><th>Correo</th></tr>
<tr>
<td><asp:Image ID="Image3" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="1" /></td>
<td><asp:TextBox ID="Telefono1" runat="server" MaxLength="10" />
<ajaxToolkit:FilteredTextBoxExtender ID="Ftbe_Telefono1" runat="server" TargetControlID="Telefono1" FilterType="Numbers" /></td>
<td><asp:DropDownList ID="DdlHist_Te_Tipo1" runat="server" AutoPostBack="True"><asp:ListItem Text="Seleccione" Value="Seleccione" /></asp:DropDownList></td>
<td><asp:TextBox ID="TxtHist_Te_Extension1" runat="server" Columns="6" Enabled="False" /></td>
<td><asp:TextBox ID="Correo1" runat="server" /></td>
</tr>
<tr>
<td><asp:Image ID="Image4" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="2" /></td>
<td><asp:TextBox ID="Telefono2" runat="server" MaxLength="10" />
<ajaxToolkit:FilteredTextBoxExtender ID="Telefono2_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono2" FilterType="Numbers" /></td>
<td><asp:DropDownList ID="DdlHist_Te_Tipo2" runat="server" AutoPostBack="True"><asp:ListItem Text="Seleccione" Value="Seleccione" /></asp:DropDownList></td>
<td><asp:TextBox ID="TxtHist_Te_Extension2" runat="server" Columns="6" Enabled="False" /></td>
<td><asp:TextBox ID="Correo2" runat="server" /></td>
</tr>
<tr>
<td><asp:Image ID="Image5" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="3" /></td>
<td><asp:TextBox ID="Telefono3" runat="server" MaxLength="10" />
<ajaxToolkit:FilteredTextBoxExtender ID="Telefono3_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono3" FilterType="Numbers" /></td>
<td><asp:DropDownList ID="DdlHist_Te_Tipo3" runat="server" AutoPostBack="True"><asp:ListItem Text="Seleccione" Value="Seleccione" /></asp:DropDownList></td>
<td><asp:TextBox ID="TxtHist_Te_Extension3" runat="server" Columns="6" Enabled="False" /></td>
<td><asp:TextBox ID="Correo3" runat="server" /></td>
</tr>
<tr>
<td><asp:Image ID="Image6" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="4" /></td>
<td><asp:TextBox ID="Telefono4" runat="server" MaxLength="10" />
<ajaxToolkit:FilteredTextBoxExtender ID="Telefono4_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono4" FilterType="Numbers" /></td>
<td><asp:DropDownList ID="DdlHist_Te_Tipo4" runat="server" AutoPostBack="True"><asp:ListItem Text="Seleccione" Value="Seleccione" /></asp:DropDownList></td>
<td><asp:TextBox ID="TxtHist_Te_Extension4" runat="server" Columns="6" Enabled="False" /></td>
<td><asp:TextBox ID="Correo4" runat="server" /></td>
</tr>
<tr>
<td><asp:Image ID="Image7" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="5" /></td>
<td><asp:TextBox ID="Telefono5" runat="server" MaxLength="10" />
<ajaxToolkit:FilteredTextBoxExtender ID="Telefono5_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono5" FilterType="Numbers" /></td>
<td><asp:DropDownList ID="DdlHist_Te_Tipo5" runat="server" AutoPostBack="True"><asp:ListItem Text="Seleccione" Value="Seleccione" /></asp:DropDownList></td>
<td><asp:TextBox ID="TxtHist_Te_Extension5" runat="server" Columns="6" Enabled="False" /></td>
<td><asp:TextBox ID="Correo5" runat="server" /></td>
</tr>
</table>
</asp:Panel>
<asp:Panel ID="PnlRS" runat="server" Visible="False">
<asp:GridView ID="GvRSTelefonos" runat="server" AutoGenerateColumns="True">
<Columns>
<asp:TemplateField HeaderText="Restricción De Telefonos">
<ItemTemplate>
<asp:CheckBox ID="CbxRS" runat="server" />
<asp:Label ID="LblTelefono" runat="server" Text='<%# Eval("TELEFONO") %>' />
<asp:DropDownList ID="DdlEscenario" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Escenario 1" Value="Escenario 1" />
<asp:ListItem Text="Escenario 2" Value="Escenario 2" />
</asp:DropDownList>
</ItemTemplate>
</asp:TemplateField>
</Columns>
</asp:GridView>
<asp:GridView ID="GvRSCoreos" runat="server" AutoGenerateColumns="True">
<Columns>
<asp:TemplateField HeaderText="Restricción De Correos">
<ItemTemplate>
<asp:CheckBox ID="CbxRS" runat="server" />
<asp:Label ID="LblCorreo" runat="server" Text='<%# Eval("CORREO") %>' />
<asp:DropDownList ID="DdlEscenario" runat="server">
<asp:ListItem Text="Seleccione" Value="Seleccione" />
<asp:ListItem Text="Escenario 1" Value="Escenario 1" />
<asp:ListItem Text="Escenario 2" Value="Escenario 2" />
</asp:DropDownList>
</ItemTemplate>
</asp:TemplateField>
</Columns>
</asp:GridView>
</asp:Panel>
<asp:Label ID="LblTelefonosError" runat="server" ForeColor="Red" />
<br />
<asp:Button ID="BtnAceptarTelefonos" runat="server" Text="Aceptar" />
<asp:Button ID="BtnCancelarTelefonos" runat="server" Text="Cancelar" />
</asp:Panel>
<ajaxToolkit:ModalPopupExtender ID="MpuTelefonos" runat="server" TargetControlID="BtnModalTelefonos" PopupControlID="PnlModalTelefonos" CancelControlID="BtnCancelarTelefonos_Hiden" BackgroundCssClass="modalBackground" />

<!-- ===================== Popup de autorizacion (dictamenes DI) ===================== -->
<asp:Button ID="BtnModalAceptar" runat="server" Text="Autorizar" style="display:none" />
<asp:Panel ID="PnlModalAceptar" runat="server" style="border:1px solid #000; background-color:#fff; padding:10px">
<asp:Label ID="LblAceptarA" runat="server" />
<br />
<asp:Label ID="LblAceptarA0" runat="server" />
<table>
<tr>
<td><asp:Label ID="LblUsuarioA" runat="server" Text="Usuario" /></td>
<td><asp:TextBox ID="TxtUsuarioA" runat="server" /></td>
</tr>
<tr>
<td><asp:Label ID="LblContrasenaA" runat="server" Text="Contraseña" /></td>
<td><asp:TextBox ID="TxtContrasenaA" runat="server" TextMode="Password" /></td>
</tr>
</table>
<asp:Label ID="LblErrorA" runat="server" ForeColor="Red" />
<br />
<asp:Button ID="BtnAceptarAceptar" runat="server" Text="Aceptar" />
<asp:Button ID="BtnCancelarAceptar" runat="server" Text="Cancelar" />
</asp:Panel>
<ajaxToolkit:ModalPopupExtender ID="MpuAceptar" runat="server" TargetControlID="BtnModalAceptar" PopupControlID="PnlModalAceptar" CancelControlID="BtnCancelarAceptar" BackgroundCssClass="modalBackground" />
</div>
