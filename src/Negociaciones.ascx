<%@ Control Language="C#" AutoEventWireup="false" CodeBehind="Negociaciones.ascx.vb" Inherits="Negociaciones" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<div>
<b>Negociaciones</b>

<%-- ===================== Account status (shown by Llenar) ===================== --%>
<asp:Panel ID="PnlEstatus" runat="server" Visible="False">
    <table>
        <tr>
            <td>Credito:</td><td><asp:Label ID="LblPR_MC_CREDITO" runat="server" /></td>
            <td>Producto:</td><td><asp:Label ID="LblPR_MC_PRODUCTO" runat="server" /></td>
            <td>Agencia:</td><td><asp:Label ID="LblPR_CA_AGENCIA" runat="server" /></td>
            <td>Codigo:</td><td><asp:Label ID="LblPR_MC_CODIGO" runat="server" /></td>
        </tr>
    </table>

    <%-- ===================== Negotiation form ===================== --%>
    <asp:Panel ID="PnlNeGociacion" runat="server">
        <table>
            <tr>
                <td><asp:Label ID="LblTiposNegociaciones" runat="server" Text="Tipo De Negociación" /></td>
                <td><asp:DropDownList ID="DdlTiposNegociaciones" runat="server" AutoPostBack="True" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LblDescuentoMaximo" runat="server" Text="Descuento Máximo" Visible="False" /></td>
                <td><asp:Label ID="LblDescuentoMaximo0" runat="server" /> <asp:Label ID="LblSimboloDesc" runat="server" Text="%" Visible="False" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="LblNumPagos" runat="server" Text="Número De Pagos" Visible="False" /></td>
                <td><asp:Label ID="LblNumPagos0" runat="server" /></td>
            </tr>
        </table>

        <table>
            <tr><td><asp:Label ID="LblRollBack" runat="server" Text="Roll Back" Visible="False" /></td><td><asp:TextBox ID="TxtRollBack" runat="server" ReadOnly="True" Visible="False" /></td></tr>
            <tr><td><asp:Label ID="LblPR_CF_SALDOACTUAL" runat="server" Text="Saldo Actual" /></td><td><asp:TextBox ID="TxtPR_CF_SALDOACTUAL" runat="server" ReadOnly="True" /></td></tr>
            <tr><td><asp:Label ID="LblPR_CF_SALDOVENCIDO" runat="server" Text="Saldo Vencido" /></td><td><asp:TextBox ID="TxtPR_CF_SALDOVENCIDO" runat="server" ReadOnly="True" /></td></tr>
            <tr><td><asp:Label ID="LblPR_CA_DIASWO" runat="server" Text="Dias WO" /></td><td><asp:TextBox ID="TxtPR_CA_DIASWO" runat="server" ReadOnly="True" /></td></tr>
            <tr><td><asp:Label ID="LblPR_CF_MESVENCIDO" runat="server" Text="Meses Vencidos" /></td><td><asp:TextBox ID="TxtPR_CF_MESVENCIDO" runat="server" ReadOnly="True" /></td></tr>
            <tr><td><asp:Label ID="LblPR_CF_COMPRASDISP" runat="server" Text="Compras Disponibles" /></td><td><asp:TextBox ID="TxtPR_CF_COMPRASDISP" runat="server" ReadOnly="True" /></td></tr>
            <tr><td><asp:Label ID="LblPR_CA_ONUSOFFUS" runat="server" Text="On Us / Off Us" /></td><td><asp:TextBox ID="TxtPR_CA_ONUSOFFUS" runat="server" ReadOnly="True" /></td></tr>
            <tr><td><asp:Label ID="LblPr_Mc_SubProd" runat="server" Text="Subproducto" /></td><td><asp:TextBox ID="TxtPr_Mc_SubProd" runat="server" ReadOnly="True" /></td></tr>
            <tr><td><asp:Label ID="LblPR_CA_SEGMENTO" runat="server" Text="Segmento" /></td><td><asp:TextBox ID="TxtPR_CA_SEGMENTO" runat="server" ReadOnly="True" /></td></tr>
        </table>

        <%-- ===================== Detail of the account (shown when a type is chosen) ===================== --%>
        <asp:Panel ID="PnlDetalle" runat="server" Visible="False">
            <table>
                <tr><td>Nombre:</td><td><asp:Label ID="PR_CD_NOMBRE" runat="server" /></td><td>Expediente:</td><td><asp:Label ID="PR_MC_EXPEDIENTE" runat="server" /></td></tr>
                <tr><td>Fecha:</td><td><asp:Label ID="VI_FECHA" runat="server" /></td><td>Calle y numero:</td><td><asp:Label ID="PR_CD_CALLEYNUM" runat="server" /></td></tr>
                <tr><td>Colonia:</td><td><asp:Label ID="PR_CD_COLONIA" runat="server" /></td><td>Ciudad:</td><td><asp:Label ID="PR_CD_CIUDAD" runat="server" /></td></tr>
                <tr><td>C.P.:</td><td><asp:Label ID="PR_CD_CP" runat="server" /></td><td>Tipo de tarjeta:</td><td><asp:Label ID="PR_CA_TIPOTARJETA" runat="server" /></td></tr>
                <tr><td>Compras disponibles:</td><td><asp:Label ID="PR_CF_COMPRASDISP" runat="server" /></td><td>Saldo actual:</td><td><asp:Label ID="PR_CF_SALDOACTUAL" runat="server" /></td></tr>
                <tr><td>Intereses:</td><td><asp:Label ID="vi_intereses" runat="server" /></td><td>Comisiones:</td><td><asp:Label ID="vi_comisiones" runat="server" /></td></tr>
                <tr><td>On Us / Off Us real:</td><td><asp:Label ID="PR_CA_ONUSOFFUS_REAL" runat="server" /></td><td>Portafolio:</td><td><asp:Label ID="CAT_BP_PORTAFOLIO" runat="server" /></td></tr>
                <tr><td>Producto:</td><td><asp:Label ID="CAT_BP_PRODUCTO" runat="server" /></td><td></td><td></td></tr>
            </table>
        </asp:Panel>

        <%-- ===================== Configuration of the chosen type ===================== --%>
        <asp:Panel ID="PnlConfiguracion" runat="server" Visible="False">

            <%-- Parameters (hidden for Pago Parcial and for the coded 12-month plan) --%>
            <asp:Panel ID="PnlParametros" runat="server">
                <table>
                    <tr><td colspan="2"><asp:Label ID="LblFechaMax" runat="server" /></td></tr>
                    <tr><td>Etiqueta:</td><td><asp:Label ID="LblEtiquetaNego" runat="server" /></td></tr>
                    <tr><td>Saldo Minimo A Negociar:</td><td><asp:Label ID="LblMinSaldoNego" runat="server" /></td></tr>
                    <tr>
                        <td><asp:Image ID="Img1" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" /> <asp:Label ID="LblSaldoNegociado1" runat="server" Text="Negociar Por" /></td>
                        <td>
                            <asp:RadioButtonList ID="RblTipo" runat="server" AutoPostBack="True" RepeatDirection="Horizontal">
                                <asp:ListItem Value="Seleccione" Selected="True">Seleccione</asp:ListItem>
                                <asp:ListItem Value="Descuento">Descuento</asp:ListItem>
                                <asp:ListItem Value="Saldo">Saldo</asp:ListItem>
                            </asp:RadioButtonList>
                            <asp:Image ID="Img2" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblSaldoNegociado" runat="server" Text="Saldo" Visible="False" /></td>
                        <td>
                            <asp:TextBox ID="TxtSaldoNegociado" runat="server" AutoPostBack="True" Visible="False" />
                            <ajaxToolkit:FilteredTextBoxExtender ID="FtbTxtSaldoNegociado" runat="server" TargetControlID="TxtSaldoNegociado" FilterType="Numbers, Custom" ValidChars="." />
                            <asp:Label ID="LblMinSaldoNego0" runat="server" />
                        </td>
                    </tr>
                </table>

                <%-- Pago Unico / Pago Unico Sin Quita De Capital --%>
                <asp:Panel ID="PnlPagoUnico" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Label ID="LblPagoInicialU" runat="server" Text="Pago Inicial" /></td>
                            <td>
                                <asp:TextBox ID="TxtPagoInicialU" runat="server" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtPagoInicialU_FilteredTextBoxExtender" runat="server" TargetControlID="TxtPagoInicialU" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td><asp:Label ID="LblFechaPagoInicialU" runat="server" Text="Fecha Pago Inicial" /></td>
                            <td>
                                <asp:TextBox ID="TxtFechaPagoInicialU" runat="server" MaxLength="10" />
                                <asp:Image ID="ImgFechaPagoInicialU" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                <ajaxToolkit:CalendarExtender ID="TxtFechaPagoInicialU_CalendarExtender" runat="server" TargetControlID="TxtFechaPagoInicialU" Format="dd/MM/yyyy" PopupButtonID="ImgFechaPagoInicialU" />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblMontoPagosU" runat="server" Text="Monto Del Pago" /></td>
                            <td>
                                <asp:TextBox ID="TxtMontoPagosU" runat="server" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoPagosU_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoPagosU" FilterType="Numbers, Custom" ValidChars="." />
                                <asp:Image ID="Img3" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
                            </td>
                            <td><asp:Label ID="LblFechaPagoU" runat="server" Text="Fecha Del Pago" /></td>
                            <td>
                                <asp:TextBox ID="TxtFechaPagoU" runat="server" MaxLength="10" />
                                <ajaxToolkit:CalendarExtender ID="TxtFechaPagoU_CalendarExtender" runat="server" TargetControlID="TxtFechaPagoU" Format="dd/MM/yyyy" PopupButtonID="ImgFechaPagoU" />
                                <asp:Image ID="ImgFechaPagoU" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                <asp:Image ID="Img4" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
                            </td>
                        </tr>
                    </table>
                </asp:Panel>

                <%-- Pago A 90 Dias / Pago A 90 Dias Sin Quita De Capital --%>
                <asp:Panel ID="PnlPago90" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Image ID="Img5" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" /> <asp:Label ID="LblInicial90" runat="server" Text="Pago Inicial" /></td>
                            <td>
                                <asp:TextBox ID="TxtInicial90" runat="server" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtInicial90_FilteredTextBoxExtender0" runat="server" TargetControlID="TxtInicial90" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td><asp:Label ID="LblFechaInicial90" runat="server" Text="Fecha Pago Inicial" /></td>
                            <td>
                                <asp:TextBox ID="TxtFechaInicial90" runat="server" MaxLength="10" />
                                <ajaxToolkit:CalendarExtender ID="CETxtFechaInicial90" runat="server" TargetControlID="TxtFechaInicial90" Format="dd/MM/yyyy" PopupButtonID="ImgFechaInicial90" />
                                <asp:Image ID="ImgFechaInicial90" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Image ID="Img6" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" /> <asp:Label ID="LblPago190" runat="server" Text="Pago 1" /></td>
                            <td>
                                <asp:TextBox ID="TxtPago190" runat="server" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtPago190" runat="server" TargetControlID="TxtPago190" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td><asp:Label ID="LblFecha190" runat="server" Text="Fecha Pago 1" /></td>
                            <td>
                                <asp:TextBox ID="TxtFecha190" runat="server" MaxLength="10" />
                                <ajaxToolkit:CalendarExtender ID="CETxtFecha190" runat="server" TargetControlID="TxtFecha190" Format="dd/MM/yyyy" PopupButtonID="ImgFecha190" />
                                <asp:Image ID="ImgFecha190" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Image ID="Img7" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" /> <asp:Label ID="LblPago290" runat="server" Text="Pago 2" /></td>
                            <td>
                                <asp:TextBox ID="TxtPago290" runat="server" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="FTBLblPago290" runat="server" TargetControlID="TxtPago290" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td><asp:Label ID="LblFecha290" runat="server" Text="Fecha Pago 2" /></td>
                            <td>
                                <asp:TextBox ID="TxtFecha290" runat="server" MaxLength="10" />
                                <ajaxToolkit:CalendarExtender ID="CETxtFecha290" runat="server" TargetControlID="TxtFecha290" Format="dd/MM/yyyy" PopupButtonID="ImgFecha290" />
                                <asp:Image ID="ImgFecha290" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Image ID="Img8" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" /> <asp:Label ID="LblPago390" runat="server" Text="Pago 3" /></td>
                            <td>
                                <asp:TextBox ID="TxtPago390" runat="server" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtPago390" runat="server" TargetControlID="TxtPago390" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td><asp:Label ID="LblFecha390" runat="server" Text="Fecha Pago 3" /></td>
                            <td>
                                <asp:TextBox ID="TxtFecha390" runat="server" MaxLength="10" />
                                <ajaxToolkit:CalendarExtender ID="CETxtFecha390" runat="server" TargetControlID="TxtFecha390" Format="dd/MM/yyyy" PopupButtonID="ImgFecha390" />
                                <asp:Image ID="ImgFecha390" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                            </td>
                        </tr>
                    </table>
                </asp:Panel>

                <%-- Pago A 12 / 36 / 60 Meses, Plan De Pagos Sin Quita De Capital --%>
                <asp:Panel ID="PnlCalendario" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Label ID="LblCat_Ne_Num_Pagos" runat="server" Text="Número De Pagos" /></td>
                            <td><asp:DropDownList ID="DdlCat_Ne_Num_Pagos" runat="server" AutoPostBack="True" /></td>
                        </tr>
                        <tr>
                            <td><asp:Image ID="Image1" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" /> <asp:Label ID="LblInicialPay" runat="server" Text="Pago Inicial" /></td>
                            <td>
                                <asp:TextBox ID="TxtInicialPay" runat="server" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtInicialPay" runat="server" TargetControlID="TxtInicialPay" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td><asp:Image ID="Image2" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" /> <asp:Label ID="LblFechaInicialPay" runat="server" Text="Fecha Pago Inicial" /></td>
                            <td>
                                <asp:TextBox ID="TxtFechaInicialPay" runat="server" MaxLength="10" />
                                <ajaxToolkit:CalendarExtender ID="CETxtFechaInicialPay" runat="server" TargetControlID="TxtFechaInicialPay" Format="dd/MM/yyyy" PopupButtonID="ImgFechaInicialPay" />
                                <asp:Image ID="Img9" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
                                <asp:Image ID="ImgFechaInicialPay" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblMontoMenPay" runat="server" Text="Monto Mensual" /></td>
                            <td>
                                <asp:TextBox ID="TxtMontoMenPay" runat="server" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtMontoMenPay" runat="server" TargetControlID="TxtMontoMenPay" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td><asp:Image ID="Img10" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" /> <asp:Label ID="LblFechaMenPay" runat="server" Text="Fecha Primer Pago Mensual" /></td>
                            <td>
                                <asp:TextBox ID="TxtFechaMenPay" runat="server" MaxLength="10" />
                                <ajaxToolkit:CalendarExtender ID="CETxtFechaMenPay" runat="server" TargetControlID="TxtFechaMenPay" Format="dd/MM/yyyy" PopupButtonID="ImgFechaMenPay" />
                                <asp:Image ID="Img11" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
                                <asp:Image ID="ImgFechaMenPay" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                            </td>
                        </tr>
                    </table>
                </asp:Panel>
            </asp:Panel>

            <%-- Coded 12-month plan (accounts 8ZGY / 8ZGR) --%>
            <asp:Panel ID="Pnl12Meses" runat="server" Visible="False">
                <table>
                    <tr><td colspan="2"><asp:Label ID="LblFechaMax0" runat="server" /></td></tr>
                    <tr><td>Etiqueta:</td><td><asp:Label ID="LblEtiquetaNego0" runat="server" /></td></tr>
                    <tr><td>Saldo Minimo A Negociar:</td><td><asp:Label ID="LblMinSaldoNego2" runat="server" /></td></tr>
                    <tr>
                        <td><asp:Label ID="LblCat_Ne_Num_Pagos0" runat="server" Text="Número De Pagos" /></td>
                        <td>
                            <asp:DropDownList ID="DdlCat_Ne_Num_Pagos0" runat="server" AutoPostBack="True" />
                            <asp:Image ID="Img13" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblSaldoNegociado2" runat="server" Text="Negociar Por" /> <asp:Image ID="Img14" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" /></td>
                        <td>
                            <asp:RadioButtonList ID="RblTipo0" runat="server" AutoPostBack="True" RepeatDirection="Horizontal">
                                <asp:ListItem Value="Seleccione" Selected="True">Seleccione</asp:ListItem>
                                <asp:ListItem Value="Descuento">Descuento</asp:ListItem>
                                <asp:ListItem Value="Saldo">Saldo</asp:ListItem>
                            </asp:RadioButtonList>
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblSaldoNegociado3" runat="server" Text="Saldo" Visible="False" /></td>
                        <td>
                            <asp:TextBox ID="TxtSaldoNegociado0" runat="server" AutoPostBack="True" Visible="False" />
                            <ajaxToolkit:FilteredTextBoxExtender ID="TxtSaldoNegociado0_FilteredTextBoxExtender" runat="server" TargetControlID="TxtSaldoNegociado0" FilterType="Numbers, Custom" ValidChars="." />
                            <asp:Label ID="LblMinSaldoNego1" runat="server" />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblPagoInicial12" runat="server" Text="Pago Inicial" /></td>
                        <td>
                            <asp:TextBox ID="TxtPagoInicial12" runat="server" />
                            <ajaxToolkit:FilteredTextBoxExtender ID="TxtPagoInicial12_FilteredTextBoxExtender" runat="server" TargetControlID="TxtPagoInicial12" FilterType="Numbers, Custom" ValidChars="." />
                            <asp:Image ID="Image9" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblFechaPagoInicial12" runat="server" Text="Fecha Pago Inicial" /></td>
                        <td>
                            <asp:TextBox ID="TxtFechaPagoInicial12" runat="server" MaxLength="10" />
                            <ajaxToolkit:CalendarExtender ID="TxtFechaPagoInicial12_CalendarExtender" runat="server" TargetControlID="TxtFechaPagoInicial12" Format="dd/MM/yyyy" PopupButtonID="ImgFechaPagoInicial12" />
                            <asp:Image ID="ImgFechaPagoInicial12" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                            <asp:Image ID="Img12" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblMontoPagos12" runat="server" Text="Monto Mensual" /></td>
                        <td>
                            <asp:TextBox ID="TxtMontoPagos12" runat="server" />
                            <ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoPagos12_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoPagos12" FilterType="Numbers, Custom" ValidChars="." />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblFechaPago12" runat="server" Text="Fecha Primer Pago Mensual" /></td>
                        <td>
                            <asp:TextBox ID="TxtFechaPago12" runat="server" MaxLength="10" />
                            <ajaxToolkit:CalendarExtender ID="TxtFechaPago12_CalendarExtender" runat="server" TargetControlID="TxtFechaPago12" Format="dd/MM/yyyy" PopupButtonID="ImgFechaPago12" />
                            <asp:Image ID="ImgFechaPago12" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                            <asp:Image ID="Image8" runat="server" ImageUrl="~/Images/info.png" AlternateText="i" />
                        </td>
                    </tr>
                </table>
            </asp:Panel>

            <%-- Validate / preview and the payment calendar (hidden for Pago Parcial) --%>
            <asp:Panel ID="PnlFechas" runat="server">
                <asp:Button ID="BtnVisualizar" runat="server" Text="Visualizar Calendario" Visible="False" />
                <asp:Button ID="BtnCancelarVis" runat="server" Text="Cancelar" Visible="False" />
                <br />
                <asp:Label ID="LblCalendario" runat="server" Text="Calendario De Pagos" />
                <asp:GridView ID="GvCalendario" runat="server" AutoGenerateColumns="False">
                    <Columns>
                        <asp:BoundField DataField="Fecha" HeaderText="Fecha" />
                        <asp:BoundField DataField="Monto" HeaderText="Monto" />
                    </Columns>
                </asp:GridView>
                Total: <asp:Label ID="LblSaldoReal" runat="server" />
            </asp:Panel>

            <%-- ===================== Contact record (gestion) ===================== --%>
            <asp:Panel ID="PnlGEstion" runat="server" Visible="False">
                <table>
                    <tr>
                        <td><asp:Label ID="LblEnviarDdv" runat="server" Text="Enviar DDV" Visible="False" /></td>
                        <td>
                            <asp:DropDownList ID="DdlEnviarDdv" runat="server">
                                <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                                <asp:ListItem Value="Si">Si</asp:ListItem>
                                <asp:ListItem Value="No">No</asp:ListItem>
                            </asp:DropDownList>
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblAccion" runat="server" Text="Tipo De Gestión" /></td>
                        <td>
                            <asp:DropDownList ID="RblHist_Ge_Inoutbound" runat="server" AutoPostBack="True">
                                <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                                <asp:ListItem Value="IN">IN - Entrante</asp:ListItem>
                                <asp:ListItem Value="GT">GT - Saliente</asp:ListItem>
                                <asp:ListItem Value="DI">DI - Dictamen</asp:ListItem>
                            </asp:DropDownList>
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblMotivo_Contacto" runat="server" Text="Motivo De Contacto" Visible="False" /></td>
                        <td>
                            <asp:DropDownList ID="DdlMotivo_Contacto" runat="server" Visible="False">
                                <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                            </asp:DropDownList>
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblResultado_Gestion" runat="server" Text="Resultado De La Gestión" Visible="False" /></td>
                        <td>
                            <asp:DropDownList ID="DdlResultado_Gestion" runat="server" AutoPostBack="True" Visible="False">
                                <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                            </asp:DropDownList>
                        </td>
                    </tr>
                </table>

                <%-- Scenario (results DIIL, GTRS, INRS, GTHU, GTNC, GTNM, INAM, INCT, GOSA, INHU) --%>
                <asp:Panel ID="PnlGO" runat="server" Visible="False">
                    Escenario:
                    <asp:DropDownList ID="DdlEscenario" runat="server" AutoPostBack="True">
                        <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                    </asp:DropDownList>
                </asp:Panel>

                <%-- NS / GOTG / GD codes --%>
                <asp:Panel ID="PnlNS" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Label ID="LblFechaNS" runat="server" Text="Fecha" Visible="False" /></td>
                            <td>
                                <asp:TextBox ID="TxtFechaNS" runat="server" MaxLength="10" Visible="False" />
                                <asp:Image ID="ImgFechaNS" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" Visible="False" />
                                <ajaxToolkit:CalendarExtender ID="TxtFechaNS_CalendarExtender" runat="server" TargetControlID="TxtFechaNS" Format="dd/MM/yyyy" PopupButtonID="ImgFechaNS" />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblMontoNS" runat="server" Text="Monto" Visible="False" /></td>
                            <td>
                                <asp:TextBox ID="TxtMontoNS" runat="server" Visible="False" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoNS_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoNS" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblNombreNS" runat="server" Text="Nombre" Visible="False" /></td>
                            <td><asp:TextBox ID="TxtNombreNS" runat="server" Visible="False" /></td>
                        </tr>
                    </table>
                </asp:Panel>

                <%-- Payment / pending payment (GTPV, GTPE, INPE) and Pago Parcial --%>
                <asp:Panel ID="PnlPV" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Label ID="LblFechaPV" runat="server" Text="Fecha De Pago (ddMMaa)" Visible="False" /></td>
                            <td>
                                <asp:TextBox ID="TxtFechaPV" runat="server" MaxLength="6" Visible="False" />
                                <asp:Image ID="ImgFechaPV" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" Visible="False" />
                                <ajaxToolkit:CalendarExtender ID="TxtFechaPV_CalendarExtender" runat="server" TargetControlID="TxtFechaPV" Format="ddMMyy" PopupButtonID="ImgFechaPV" />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblMontoPV" runat="server" Text="Monto" Visible="False" /></td>
                            <td>
                                <asp:TextBox ID="TxtMontoPV" runat="server" Visible="False" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoPV_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoPV" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblMedioPV" runat="server" Text="Medio De Pago" Visible="False" /></td>
                            <td><asp:TextBox ID="TxtMedioPV" runat="server" Visible="False" /></td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblSecPV" runat="server" Text="Secuencia De Pago" Visible="False" /></td>
                            <td>
                                <asp:TextBox ID="TxtSecPV" runat="server" Visible="False" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtSecPV_FilteredTextBoxExtender" runat="server" TargetControlID="TxtSecPV" FilterType="Numbers" />
                            </td>
                        </tr>
                    </table>
                </asp:Panel>

                <%-- DIIL with scenario 2 --%>
                <asp:Panel ID="PnlIl" runat="server" Visible="False">
                    <asp:Label ID="LblMotivoIl" runat="server" Text="Estatus" />
                    <asp:DropDownList ID="DdlMotivoIl" runat="server">
                        <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                        <asp:ListItem Value="No Localizado">No Localizado</asp:ListItem>
                        <asp:ListItem Value="Desaparecido">Desaparecido</asp:ListItem>
                        <asp:ListItem Value="Privado De Su Libertad">Privado De Su Libertad</asp:ListItem>
                        <asp:ListItem Value="Fallecido">Fallecido</asp:ListItem>
                        <asp:ListItem Value="Otro">Otro</asp:ListItem>
                    </asp:DropDownList>
                </asp:Panel>

                <%-- Third party / relationship (INND, GTRD, INRD, DIFA) --%>
                <asp:Panel ID="PnlParentesco" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Label ID="LblParentesco" runat="server" Text="Parentesco" Visible="False" /></td>
                            <td>
                                <asp:DropDownList ID="DdlParentesco" runat="server" Visible="False">
                                    <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                                </asp:DropDownList>
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblNombre" runat="server" Text="Nombre" Visible="False" /></td>
                            <td><asp:TextBox ID="TxtNombre" runat="server" Visible="False" /></td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblFechaD" runat="server" Text="Fecha De Defunción" Visible="False" /></td>
                            <td>
                                <asp:TextBox ID="TxtFechaD" runat="server" MaxLength="10" Visible="False" />
                                <ajaxToolkit:CalendarExtender ID="TxtFechaD_CalendarExtender" runat="server" TargetControlID="TxtFechaD" Format="dd/MM/yyyy" PopupButtonID="ImgFechaD" />
                                <asp:Image ID="ImgFechaD" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" Visible="False" />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblCiudad" runat="server" Text="Ciudad De Defunción" Visible="False" /></td>
                            <td><asp:TextBox ID="TxtCiudad" runat="server" Visible="False" /></td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblActaD" runat="server" Text="Acta De Defunción" Visible="False" /></td>
                            <td><asp:TextBox ID="TxtActaD" runat="server" Visible="False" /></td>
                        </tr>
                    </table>
                </asp:Panel>

                <%-- DI results (DIFR, DIAC, DILQ) --%>
                <asp:Panel ID="PnlACLQ" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Label ID="LblFolioDI" runat="server" Text="Folio" Visible="False" /></td>
                            <td>
                                <asp:DropDownList ID="DdlFolioDI" runat="server" Visible="False">
                                    <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                                    <asp:ListItem Value="Con Folio">Con Folio</asp:ListItem>
                                    <asp:ListItem Value="Sin Folio">Sin Folio</asp:ListItem>
                                </asp:DropDownList>
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblNumeroFDI" runat="server" Text="Número De Folio" Visible="False" /></td>
                            <td><asp:TextBox ID="TxtNumeroFDI" runat="server" Visible="False" /></td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblTipoDI" runat="server" Text="Tipo" Visible="False" /></td>
                            <td>
                                <asp:DropDownList ID="DDlTipoDI" runat="server" Visible="False">
                                    <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                                    <asp:ListItem Value="Robo De Identidad">Robo De Identidad</asp:ListItem>
                                    <asp:ListItem Value="Cargos No Reconocidos">Cargos No Reconocidos</asp:ListItem>
                                    <asp:ListItem Value="Clonacion">Clonacion</asp:ListItem>
                                    <asp:ListItem Value="Otro">Otro</asp:ListItem>
                                </asp:DropDownList>
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblFechaDI" runat="server" Text="Fecha" Visible="False" /></td>
                            <td>
                                <asp:TextBox ID="TxtFechaDI" runat="server" MaxLength="10" Visible="False" />
                                <asp:Image ID="ImgFechaDI" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" Visible="False" />
                                <ajaxToolkit:CalendarExtender ID="FechaDI_CalendarExtender" runat="server" TargetControlID="TxtFechaDI" Format="dd/MM/yyyy" PopupButtonID="ImgFechaDI" />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblMontoDI" runat="server" Text="Monto" Visible="False" /></td>
                            <td>
                                <asp:TextBox ID="TxtMontoDI" runat="server" Visible="False" />
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoDI_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoDI" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblPlazoDI" runat="server" Text="Plazo" Visible="False" /></td>
                            <td><asp:TextBox ID="TxtPlazoDI" runat="server" Visible="False" /></td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblMedioDI" runat="server" Text="Medio" Visible="False" /></td>
                            <td><asp:TextBox ID="TxtMedioDI" runat="server" Visible="False" /></td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblAgenciaDI" runat="server" Text="Agencia" Visible="False" /></td>
                            <td><asp:TextBox ID="TxtAgenciaDI" runat="server" Visible="False" /></td>
                        </tr>
                    </table>
                </asp:Panel>

                <table>
                    <tr>
                        <td><asp:Label ID="LblInformacion_Adicional" runat="server" Text="Información Adicional" /></td>
                        <td>
                            <asp:DropDownList ID="DdlInformacion_Adicional" runat="server" AutoPostBack="True">
                                <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                            </asp:DropDownList>
                            <asp:ImageButton ID="ImgVerIA" runat="server" ImageUrl="~/Images/ver.png" AlternateText="Ver Información Adicional" Visible="False" />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblRS" runat="server" Text="Restricción" /></td>
                        <td>
                            <asp:DropDownList ID="DdlRS" runat="server" AutoPostBack="True">
                                <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                            </asp:DropDownList>
                            <asp:ImageButton ID="ImgVerRS" runat="server" ImageUrl="~/Images/ver.png" AlternateText="Ver Restricciones" Visible="False" />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblHist_Ge_Telefono" runat="server" Text="Teléfono" Visible="False" /></td>
                        <td>
                            <asp:TextBox ID="TxtHist_Ge_Telefono" runat="server" MaxLength="10" Visible="False" />
                            <ajaxToolkit:FilteredTextBoxExtender ID="FtbTxtHist_Ge_Telefono" runat="server" TargetControlID="TxtHist_Ge_Telefono" FilterType="Numbers" />
                            <asp:Label ID="LblCampo" runat="server" />
                            <asp:Label ID="LblTipoCampo" runat="server" />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblPR_CD_DOM_VALIDO" runat="server" Text="Domicilio Válido" Visible="False" /></td>
                        <td>
                            <asp:DropDownList ID="DdlPR_CD_DOM_VALIDO" runat="server" Visible="False">
                                <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                                <asp:ListItem Value="Valido">Válido</asp:ListItem>
                                <asp:ListItem Value="NoValido">No Válido</asp:ListItem>
                            </asp:DropDownList>
                        </td>
                    </tr>
                </table>

                <%-- Phones of the account: one template column (cell 0) + 10 auto-generated data columns (cells 1-10) --%>
                <asp:UpdatePanel ID="UpnlTelefonos" runat="server">
                    <ContentTemplate>
                        <asp:GridView ID="GvCalTelefonos" runat="server" AutoGenerateColumns="True">
                            <Columns>
                                <asp:TemplateField HeaderText="Calificacion Telefónica">
                                    <ItemTemplate>
                                        <asp:ImageButton ID="ImgValido" runat="server" ImageUrl="~/Images/valido.png" AlternateText="Valido" OnClick="ImgValido_Click" />
                                        <asp:ImageButton ID="ImgNoValido" runat="server" ImageUrl="~/Images/novalido.png" AlternateText="No Valido" OnClick="ImgValido_Click" />
                                        <asp:Image ID="ImgLike" runat="server" ImageUrl="~/Images/like.png" AlternateText="Like" />
                                        <asp:Image ID="ImgNoLike" runat="server" ImageUrl="~/Images/nolike.png" AlternateText="No Like" Visible="False" />
                                        <asp:DropDownList ID="DdlTEL_VALIDO" runat="server">
                                            <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                                            <asp:ListItem Value="Valido">Válido</asp:ListItem>
                                            <asp:ListItem Value="NoValido">No Válido</asp:ListItem>
                                        </asp:DropDownList>
                                    </ItemTemplate>
                                </asp:TemplateField>
                            </Columns>
                        </asp:GridView>
                    </ContentTemplate>
                    <Triggers>
                        <asp:PostBackTrigger ControlID="GvCalTelefonos" />
                    </Triggers>
                </asp:UpdatePanel>

                <table>
                    <tr>
                        <td>Comentario:</td>
                        <td>
                            <asp:TextBox ID="TxtHist_Ge_Comentario" runat="server" TextMode="MultiLine" Rows="4" Columns="60" />
                            <ajaxToolkit:FilteredTextBoxExtender ID="Hist_Vi_ComentarioFTB" runat="server" TargetControlID="TxtHist_Ge_Comentario" FilterType="Numbers, LowercaseLetters, UppercaseLetters, Custom" ValidChars=" .,:;-/$#%()áéíóúÁÉÍÓÚñÑüÜ" />
                            <asp:TextBox ID="TxtEscenario" runat="server" Visible="False" />
                        </td>
                    </tr>
                </table>

                <asp:Panel ID="PnlColores" runat="server">
                    Resultados:
                    <span style="background-color:green">&nbsp;&nbsp;&nbsp;</span> Contacto
                    <span style="background-color:red">&nbsp;&nbsp;&nbsp;</span> Sin comentario obligatorio
                    <span style="background-color:gray">&nbsp;&nbsp;&nbsp;</span> Otros
                </asp:Panel>

                <table>
                    <tr>
                        <td><asp:Label ID="LblHist_Pr_SupervisorAuto" runat="server" Text="Supervisor" Visible="False" /></td>
                        <td><asp:TextBox ID="TxtHist_Pr_SupervisorAuto" runat="server" Visible="False" /></td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblContrasenaAuto" runat="server" Text="Contraseña" Visible="False" /></td>
                        <td><asp:TextBox ID="TxtContrasenaAuto" runat="server" TextMode="Password" Visible="False" /></td>
                    </tr>
                </table>

                <asp:Button ID="BtnGuardar" runat="server" Text="Guardar" Visible="False" />
            </asp:Panel>
        </asp:Panel>
    </asp:Panel>
</asp:Panel>

<%-- ===================== Active promise (shown by Llenar / after a save) ===================== --%>
<asp:Panel ID="PnlNegoVigente" runat="server" Visible="False">
    <asp:Label ID="LblPromesa" runat="server" />
    <asp:GridView ID="GvCalendarioVig" runat="server" AutoGenerateColumns="True" />
    <table>
        <tr>
            <td><asp:Label ID="LblHist_Pr_Supervisor" runat="server" Text="Supervisor" /></td>
            <td><asp:TextBox ID="TxtHist_Pr_Supervisor" runat="server" /></td>
        </tr>
        <tr>
            <td><asp:Label ID="LblContrasena" runat="server" Text="Contraseña" /></td>
            <td><asp:TextBox ID="TxtContrasena" runat="server" TextMode="Password" /></td>
        </tr>
        <tr>
            <td><asp:Label ID="LblHist_Pr_Motivo" runat="server" Text="Motivo De Cancelación" /></td>
            <td>
                <asp:TextBox ID="TxtHist_Pr_Motivo" runat="server" TextMode="MultiLine" Rows="3" Columns="50" />
                <ajaxToolkit:FilteredTextBoxExtender ID="TxtHist_Pr_Motivo_FilteredTextBoxExtender" runat="server" TargetControlID="TxtHist_Pr_Motivo" FilterType="Numbers, LowercaseLetters, UppercaseLetters, Custom" ValidChars=" .,:;-/$#%()áéíóúÁÉÍÓÚñÑüÜ" />
            </td>
        </tr>
    </table>
    <asp:Button ID="BtnAceptarPromesa" runat="server" Text="Cancelar Promesa" />
</asp:Panel>

<%-- ===================== Popup: messages ===================== --%>
<asp:Button ID="BtnModalMsj" runat="server" Text="Mensaje" style="display:none" />
<asp:Panel ID="PnlModalMsj" runat="server" style="border:1px solid #333; background-color:#fff; padding:8px;">
    <asp:Label ID="LblMsj" runat="server" />
    <br />
    <asp:Button ID="BtnCancelarMsj" runat="server" Text="Aceptar" />
</asp:Panel>
<ajaxToolkit:ModalPopupExtender ID="MpuMensajes" runat="server" TargetControlID="BtnModalMsj" PopupControlID="PnlModalMsj" CancelControlID="BtnCancelarMsj" BackgroundCssClass="modalBackground" />

<%-- ===================== Popup: additional phones / restrictions ===================== --%>
<asp:Button ID="BtnModalTelefonos" runat="server" Text="Telefonos" style="display:none" />
<asp:Panel ID="PnlModalTelefonos" runat="server" style="border:1px solid #333; background-color:#fff; padding:8px;">
    <b><asp:Label ID="LblTituloTelefonos" runat="server" Text="Información Adicional" /></b>
    <asp:Panel ID="PnlIA" runat="server">
        <table>
            <tr><th></th><th>Teléfono</th><th>Tipo</th><th>Extensión</th><th>Correo</th></tr>
            <tr>
                <td><asp:Image ID="Image3" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="1" /></td>
                <td>
                    <asp:TextBox ID="Telefono1" runat="server" MaxLength="10" />
                    <ajaxToolkit:FilteredTextBoxExtender ID="Ftbe_Telefono1" runat="server" TargetControlID="Telefono1" FilterType="Numbers" />
                </td>
                <td><asp:DropDownList ID="DdlHist_Te_Tipo1" runat="server" AutoPostBack="True" /></td>
                <td><asp:TextBox ID="TxtHist_Te_Extension1" runat="server" Enabled="False" /></td>
                <td><asp:TextBox ID="Correo1" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Image ID="Image4" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="2" /></td>
                <td>
                    <asp:TextBox ID="Telefono2" runat="server" MaxLength="10" />
                    <ajaxToolkit:FilteredTextBoxExtender ID="Telefono2_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono2" FilterType="Numbers" />
                </td>
                <td><asp:DropDownList ID="DdlHist_Te_Tipo2" runat="server" AutoPostBack="True" /></td>
                <td><asp:TextBox ID="TxtHist_Te_Extension2" runat="server" Enabled="False" /></td>
                <td><asp:TextBox ID="Correo2" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Image ID="Image5" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="3" /></td>
                <td>
                    <asp:TextBox ID="Telefono3" runat="server" MaxLength="10" />
                    <ajaxToolkit:FilteredTextBoxExtender ID="Telefono3_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono3" FilterType="Numbers" />
                </td>
                <td><asp:DropDownList ID="DdlHist_Te_Tipo3" runat="server" AutoPostBack="True" /></td>
                <td><asp:TextBox ID="TxtHist_Te_Extension3" runat="server" Enabled="False" /></td>
                <td><asp:TextBox ID="Correo3" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Image ID="Image6" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="4" /></td>
                <td>
                    <asp:TextBox ID="Telefono4" runat="server" MaxLength="10" />
                    <ajaxToolkit:FilteredTextBoxExtender ID="Telefono4_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono4" FilterType="Numbers" />
                </td>
                <td><asp:DropDownList ID="DdlHist_Te_Tipo4" runat="server" AutoPostBack="True" /></td>
                <td><asp:TextBox ID="TxtHist_Te_Extension4" runat="server" Enabled="False" /></td>
                <td><asp:TextBox ID="Correo4" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Image ID="Image7" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="5" /></td>
                <td>
                    <asp:TextBox ID="Telefono5" runat="server" MaxLength="10" />
                    <ajaxToolkit:FilteredTextBoxExtender ID="Telefono5_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono5" FilterType="Numbers" />
                </td>
                <td><asp:DropDownList ID="DdlHist_Te_Tipo5" runat="server" AutoPostBack="True" /></td>
                <td><asp:TextBox ID="TxtHist_Te_Extension5" runat="server" Enabled="False" /></td>
                <td><asp:TextBox ID="Correo5" runat="server" /></td>
            </tr>
        </table>
    </asp:Panel>
    <asp:Panel ID="PnlRS" runat="server">
        <%-- Phones: one template column + 10 auto-generated data columns (phone column "TELEFONO") --%>
        <asp:GridView ID="GvRSTelefonos" runat="server" AutoGenerateColumns="True">
            <Columns>
                <asp:TemplateField HeaderText="Restricción De Telefonos">
                    <ItemTemplate>
                        <asp:CheckBox ID="CbxRS" runat="server" />
                        <asp:Label ID="LblTelefono" runat="server" Text='<%# Eval("TELEFONO") %>' />
                        <asp:DropDownList ID="DdlEscenario" runat="server">
                            <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                            <asp:ListItem Value="Escenario 1">Escenario 1</asp:ListItem>
                            <asp:ListItem Value="Escenario 2">Escenario 2</asp:ListItem>
                        </asp:DropDownList>
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
        <%-- E-mails: one template column + the e-mail data column "CORREO" --%>
        <asp:GridView ID="GvRSCoreos" runat="server" AutoGenerateColumns="True">
            <Columns>
                <asp:TemplateField HeaderText="Restricción De Correos">
                    <ItemTemplate>
                        <asp:CheckBox ID="CbxRS" runat="server" />
                        <asp:Label ID="LblCorreo" runat="server" Text='<%# Eval("CORREO") %>' />
                        <asp:DropDownList ID="DdlEscenario" runat="server">
                            <asp:ListItem Value="Seleccione">Seleccione</asp:ListItem>
                            <asp:ListItem Value="Escenario 1">Escenario 1</asp:ListItem>
                            <asp:ListItem Value="Escenario 2">Escenario 2</asp:ListItem>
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
    <asp:Button ID="BtnCancelarTelefonos_Hiden" runat="server" Text="Cerrar" style="display:none" />
</asp:Panel>
<ajaxToolkit:ModalPopupExtender ID="MpuTelefonos" runat="server" TargetControlID="BtnModalTelefonos" PopupControlID="PnlModalTelefonos" CancelControlID="BtnCancelarTelefonos_Hiden" BackgroundCssClass="modalBackground" />

<%-- ===================== Popup: supervisor approval (DI saves) ===================== --%>
<asp:Button ID="BtnModalAceptar" runat="server" Text="Autorizar" style="display:none" />
<asp:Panel ID="PnlModalAceptar" runat="server" style="border:1px solid #333; background-color:#fff; padding:8px;">
    <asp:Label ID="LblAceptarA" runat="server" />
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
<ajaxToolkit:ModalPopupExtender ID="MpuAceptar" runat="server" TargetControlID="BtnModalAceptar" PopupControlID="PnlModalAceptar" BackgroundCssClass="modalBackground" />
</div>
