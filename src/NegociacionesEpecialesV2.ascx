<%@ Control Language="C#" AutoEventWireup="false" CodeBehind="NegociacionesEpecialesV2.ascx.vb" Inherits="NegociacionesEpecialesV2" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>

<%-- ===================== Account status (shown by Llenar) ===================== --%>
<asp:Panel ID="PnlEstatus" runat="server" Visible="False">
    <table>
        <tr>
            <td>Crédito:</td><td><asp:Label ID="LblPR_MC_CREDITO" runat="server" Text=""></asp:Label></td>
            <td>Producto:</td><td><asp:Label ID="LblPR_MC_PRODUCTO" runat="server" Text=""></asp:Label></td>
            <td>Agencia:</td><td><asp:Label ID="LblPR_CA_AGENCIA" runat="server" Text=""></asp:Label></td>
            <td>Código:</td><td><asp:Label ID="LblPR_MC_CODIGO" runat="server" Text=""></asp:Label></td>
        </tr>
    </table>

    <%-- ===================== New negotiation ===================== --%>
    <asp:Panel ID="PnlNeGociacion" runat="server">
        <table>
            <tr>
                <td><asp:Label ID="LblTiposNegociaciones" runat="server" Text="Tipo De Negociación:"></asp:Label></td>
                <td><asp:DropDownList ID="DdlTiposNegociaciones" runat="server" AutoPostBack="True"></asp:DropDownList></td>
                <td>
                    <asp:Label ID="LblDescuentoMaximo" runat="server" Text="Descuento Máximo:" Visible="False"></asp:Label>
                    <asp:Label ID="LblDescuentoMaximo0" runat="server" Text=""></asp:Label>
                    <asp:Label ID="LblSimboloDesc" runat="server" Text="%" Visible="False"></asp:Label>
                </td>
                <td>
                    <asp:Label ID="LblNumPagos" runat="server" Text="Número De Pagos:" Visible="False"></asp:Label>
                    <asp:Label ID="LblNumPagos0" runat="server" Text=""></asp:Label>
                </td>
            </tr>
        </table>
        <table>
            <tr>
                <td><asp:Label ID="LblRollBack" runat="server" Text="Roll Back:" Visible="False"></asp:Label></td>
                <td><asp:TextBox ID="TxtRollBack" runat="server" ReadOnly="True" Visible="False"></asp:TextBox></td>
                <td><asp:Label ID="LblPR_CF_SALDOACTUAL" runat="server" Text="Saldo Actual:"></asp:Label></td>
                <td><asp:TextBox ID="TxtPR_CF_SALDOACTUAL" runat="server" ReadOnly="True"></asp:TextBox></td>
                <td><asp:Label ID="LblPR_CF_SALDOVENCIDO" runat="server" Text="Saldo Vencido:"></asp:Label></td>
                <td><asp:TextBox ID="TxtPR_CF_SALDOVENCIDO" runat="server" ReadOnly="True"></asp:TextBox></td>
            </tr>
            <tr>
                <td><asp:Label ID="LblPR_CA_DIASWO" runat="server" Text="Días WO:"></asp:Label></td>
                <td><asp:TextBox ID="TxtPR_CA_DIASWO" runat="server" ReadOnly="True"></asp:TextBox></td>
                <td><asp:Label ID="LblPR_CF_MESVENCIDO" runat="server" Text="Meses Vencidos:"></asp:Label></td>
                <td><asp:TextBox ID="TxtPR_CF_MESVENCIDO" runat="server" ReadOnly="True"></asp:TextBox></td>
                <td><asp:Label ID="LblPR_CF_COMPRASDISP" runat="server" Text="Compras Disponibles:"></asp:Label></td>
                <td><asp:TextBox ID="TxtPR_CF_COMPRASDISP" runat="server" ReadOnly="True"></asp:TextBox></td>
            </tr>
            <tr>
                <td><asp:Label ID="LblPR_CA_ONUSOFFUS" runat="server" Text="OnUs/OffUs:"></asp:Label></td>
                <td><asp:TextBox ID="TxtPR_CA_ONUSOFFUS" runat="server" ReadOnly="True"></asp:TextBox></td>
                <td><asp:Label ID="LblPr_Mc_SubProd" runat="server" Text="Subproducto:"></asp:Label></td>
                <td><asp:TextBox ID="TxtPr_Mc_SubProd" runat="server" ReadOnly="True"></asp:TextBox></td>
                <td><asp:Label ID="LblPR_CA_SEGMENTO" runat="server" Text="Segmento:"></asp:Label></td>
                <td><asp:TextBox ID="TxtPR_CA_SEGMENTO" runat="server" ReadOnly="True"></asp:TextBox></td>
            </tr>
        </table>

        <%-- Account detail, filled when a type is picked --%>
        <asp:Panel ID="PnlDetalle" runat="server" Visible="False">
            <table>
                <tr>
                    <td>Nombre:</td><td><asp:Label ID="PR_CD_NOMBRE" runat="server" Text=""></asp:Label></td>
                    <td>Expediente:</td><td><asp:Label ID="PR_MC_EXPEDIENTE" runat="server" Text=""></asp:Label></td>
                    <td>Fecha:</td><td><asp:Label ID="VI_FECHA" runat="server" Text=""></asp:Label></td>
                </tr>
                <tr>
                    <td>Calle Y Número:</td><td><asp:Label ID="PR_CD_CALLEYNUM" runat="server" Text=""></asp:Label></td>
                    <td>Colonia:</td><td><asp:Label ID="PR_CD_COLONIA" runat="server" Text=""></asp:Label></td>
                    <td>Ciudad:</td><td><asp:Label ID="PR_CD_CIUDAD" runat="server" Text=""></asp:Label></td>
                </tr>
                <tr>
                    <td>C.P.:</td><td><asp:Label ID="PR_CD_CP" runat="server" Text=""></asp:Label></td>
                    <td>Tipo De Tarjeta:</td><td><asp:Label ID="PR_CA_TIPOTARJETA" runat="server" Text=""></asp:Label></td>
                    <td>Compras Disponibles:</td><td><asp:Label ID="PR_CF_COMPRASDISP" runat="server" Text=""></asp:Label></td>
                </tr>
                <tr>
                    <td>Saldo Actual:</td><td><asp:Label ID="PR_CF_SALDOACTUAL" runat="server" Text=""></asp:Label></td>
                    <td>Intereses:</td><td><asp:Label ID="vi_intereses" runat="server" Text=""></asp:Label></td>
                    <td>Comisiones:</td><td><asp:Label ID="vi_comisiones" runat="server" Text=""></asp:Label></td>
                </tr>
                <tr>
                    <td>OnUs/OffUs Real:</td><td><asp:Label ID="PR_CA_ONUSOFFUS_REAL" runat="server" Text=""></asp:Label></td>
                    <td>Portafolio:</td><td><asp:Label ID="CAT_BP_PORTAFOLIO" runat="server" Text=""></asp:Label></td>
                    <td>Producto:</td><td><asp:Label ID="CAT_BP_PRODUCTO" runat="server" Text=""></asp:Label></td>
                </tr>
            </table>
        </asp:Panel>

        <%-- Negotiation configuration, shown when a type is picked --%>
        <asp:Panel ID="PnlConfiguracion" runat="server" Visible="False">

            <asp:Panel ID="PnlFechas" runat="server" Visible="False">
                <asp:Panel ID="PnlParametros" runat="server">
                    <table>
                        <tr>
                            <td colspan="4"><asp:Label ID="LblFechaMax" runat="server" Text=""></asp:Label></td>
                        </tr>
                        <tr>
                            <td colspan="4"><asp:Label ID="LblEtiquetaNego" runat="server" Text=""></asp:Label></td>
                        </tr>
                        <tr>
                            <td>Descuento Real:</td>
                            <td><asp:TextBox ID="TxtDescuentoCapturado" runat="server"></asp:TextBox></td>
                            <td>Saldo Mínimo A Negociar:</td>
                            <td><asp:Label ID="LblMinSaldoNego" runat="server" Text=""></asp:Label></td>
                        </tr>
                        <tr>
                            <td><asp:Image ID="Img1" runat="server" ImageUrl="~/Images/uno.png" AlternateText="(1)" />
                                <asp:Label ID="LblSaldoNegociado1" runat="server" Text="Negociar Por:"></asp:Label></td>
                            <td colspan="3">
                                <asp:RadioButtonList ID="RblTipo" runat="server" AutoPostBack="True" RepeatDirection="Horizontal">
                                    <asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True"></asp:ListItem>
                                    <asp:ListItem Text="Descuento" Value="Descuento"></asp:ListItem>
                                    <asp:ListItem Text="Saldo" Value="Saldo"></asp:ListItem>
                                </asp:RadioButtonList>
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Image ID="Img2" runat="server" ImageUrl="~/Images/dos.png" AlternateText="(2)" />
                                <asp:Label ID="LblSaldoNegociado" runat="server" Text="Saldo" Visible="False"></asp:Label></td>
                            <td>
                                <asp:TextBox ID="TxtSaldoNegociado" runat="server" AutoPostBack="True" Visible="False"></asp:TextBox>
                                <ajaxToolkit:FilteredTextBoxExtender ID="FtbTxtSaldoNegociado" runat="server" TargetControlID="TxtSaldoNegociado" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td colspan="2"><asp:Label ID="LblMinSaldoNego0" runat="server" Text=""></asp:Label></td>
                        </tr>
                    </table>

                    <%-- Pago Unico / Pago Unico Sin Quita De Capital --%>
                    <asp:Panel ID="PnlPagoUnico" runat="server" Visible="False">
                        <table>
                            <tr>
                                <td><asp:Label ID="LblPagoInicialU" runat="server" Text="Pago Inicial:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtPagoInicialU" runat="server"></asp:TextBox>
                                    <ajaxToolkit:FilteredTextBoxExtender ID="TxtPagoInicialU_FilteredTextBoxExtender" runat="server" TargetControlID="TxtPagoInicialU" FilterType="Numbers, Custom" ValidChars="." />
                                </td>
                                <td><asp:Label ID="LblFechaPagoInicialU" runat="server" Text="Fecha Pago Inicial:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtFechaPagoInicialU" runat="server"></asp:TextBox>
                                    <ajaxToolkit:CalendarExtender ID="TxtFechaPagoInicialU_CalendarExtender" runat="server" TargetControlID="TxtFechaPagoInicialU" Format="dd/MM/yyyy" PopupButtonID="ImgFechaPagoInicialU" />
                                    <asp:Image ID="ImgFechaPagoInicialU" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                </td>
                            </tr>
                            <tr>
                                <td><asp:Label ID="LblMontoPagosU" runat="server" Text="Monto Del Pago:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtMontoPagosU" runat="server"></asp:TextBox>
                                    <ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoPagosU_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoPagosU" FilterType="Numbers, Custom" ValidChars="." />
                                    <asp:Image ID="Img3" runat="server" ImageUrl="~/Images/tres.png" AlternateText="(3)" />
                                </td>
                                <td><asp:Label ID="LblFechaPagoU" runat="server" Text="Fecha Del Pago:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtFechaPagoU" runat="server"></asp:TextBox>
                                    <ajaxToolkit:CalendarExtender ID="TxtFechaPagoU_CalendarExtender" runat="server" TargetControlID="TxtFechaPagoU" Format="dd/MM/yyyy" PopupButtonID="ImgFechaPagoU" />
                                    <asp:Image ID="ImgFechaPagoU" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                    <asp:Image ID="Img4" runat="server" ImageUrl="~/Images/cuatro.png" AlternateText="(4)" />
                                </td>
                            </tr>
                        </table>
                    </asp:Panel>

                    <%-- Pago A 90 Dias / Pago A 90 Dias Sin Quita De Capital --%>
                    <asp:Panel ID="PnlPago90" runat="server" Visible="False">
                        <table>
                            <tr>
                                <td><asp:Image ID="Img5" runat="server" ImageUrl="~/Images/tres.png" AlternateText="(3)" />
                                    <asp:Label ID="LblInicial90" runat="server" Text="Pago Inicial:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtInicial90" runat="server"></asp:TextBox>
                                    <ajaxToolkit:FilteredTextBoxExtender ID="TxtInicial90_FilteredTextBoxExtender0" runat="server" TargetControlID="TxtInicial90" FilterType="Numbers, Custom" ValidChars="." />
                                </td>
                                <td><asp:Label ID="LblFechaInicial90" runat="server" Text="Fecha Pago Inicial:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtFechaInicial90" runat="server"></asp:TextBox>
                                    <ajaxToolkit:CalendarExtender ID="CETxtFechaInicial90" runat="server" TargetControlID="TxtFechaInicial90" Format="dd/MM/yyyy" PopupButtonID="ImgFechaInicial90" />
                                    <asp:Image ID="ImgFechaInicial90" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                </td>
                            </tr>
                            <tr>
                                <td><asp:Image ID="Img6" runat="server" ImageUrl="~/Images/cuatro.png" AlternateText="(4)" />
                                    <asp:Label ID="LblPago190" runat="server" Text="Pago 1:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtPago190" runat="server"></asp:TextBox>
                                    <ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtPago190" runat="server" TargetControlID="TxtPago190" FilterType="Numbers, Custom" ValidChars="." />
                                </td>
                                <td><asp:Label ID="LblFecha190" runat="server" Text="Fecha Pago 1:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtFecha190" runat="server"></asp:TextBox>
                                    <ajaxToolkit:CalendarExtender ID="CETxtFecha190" runat="server" TargetControlID="TxtFecha190" Format="dd/MM/yyyy" PopupButtonID="ImgFecha190" />
                                    <asp:Image ID="ImgFecha190" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                </td>
                            </tr>
                            <tr>
                                <td><asp:Image ID="Img7" runat="server" ImageUrl="~/Images/cinco.png" AlternateText="(5)" />
                                    <asp:Label ID="LblPago290" runat="server" Text="Pago 2:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtPago290" runat="server"></asp:TextBox>
                                    <ajaxToolkit:FilteredTextBoxExtender ID="FTBLblPago290" runat="server" TargetControlID="TxtPago290" FilterType="Numbers, Custom" ValidChars="." />
                                </td>
                                <td><asp:Label ID="LblFecha290" runat="server" Text="Fecha Pago 2:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtFecha290" runat="server"></asp:TextBox>
                                    <ajaxToolkit:CalendarExtender ID="CETxtFecha290" runat="server" TargetControlID="TxtFecha290" Format="dd/MM/yyyy" PopupButtonID="ImgFecha290" />
                                    <asp:Image ID="ImgFecha290" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                </td>
                            </tr>
                            <tr>
                                <td><asp:Image ID="Img8" runat="server" ImageUrl="~/Images/seis.png" AlternateText="(6)" />
                                    <asp:Label ID="LblPago390" runat="server" Text="Pago 3:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtPago390" runat="server"></asp:TextBox>
                                    <ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtPago390" runat="server" TargetControlID="TxtPago390" FilterType="Numbers, Custom" ValidChars="." />
                                </td>
                                <td><asp:Label ID="LblFecha390" runat="server" Text="Fecha Pago 3:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtFecha390" runat="server"></asp:TextBox>
                                    <ajaxToolkit:CalendarExtender ID="CETxtFecha390" runat="server" TargetControlID="TxtFecha390" Format="dd/MM/yyyy" PopupButtonID="ImgFecha390" />
                                    <asp:Image ID="ImgFecha390" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                </td>
                            </tr>
                        </table>
                    </asp:Panel>

                    <%-- Monthly plans (12 / 36 / 60 months, Plan De Pagos Sin Quita De Capital) --%>
                    <asp:Panel ID="PnlCalendario" runat="server" Visible="False">
                        <table>
                            <tr>
                                <td><asp:Label ID="LblCat_Ne_Num_Pagos" runat="server" Text="Número De Pagos:"></asp:Label></td>
                                <td colspan="3"><asp:DropDownList ID="DdlCat_Ne_Num_Pagos" runat="server" AutoPostBack="True"></asp:DropDownList></td>
                            </tr>
                            <tr>
                                <td><asp:Image ID="Image1" runat="server" ImageUrl="~/Images/tres.png" AlternateText="(3)" />
                                    <asp:Label ID="LblInicialPay" runat="server" Text="Pago Inicial:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtInicialPay" runat="server"></asp:TextBox>
                                    <ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtInicialPay" runat="server" TargetControlID="TxtInicialPay" FilterType="Numbers, Custom" ValidChars="." />
                                </td>
                                <td><asp:Image ID="Image2" runat="server" ImageUrl="~/Images/cuatro.png" AlternateText="(4)" />
                                    <asp:Label ID="LblFechaInicialPay" runat="server" Text="Fecha Pago Inicial:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtFechaInicialPay" runat="server"></asp:TextBox>
                                    <ajaxToolkit:CalendarExtender ID="CETxtFechaInicialPay" runat="server" TargetControlID="TxtFechaInicialPay" Format="dd/MM/yyyy" PopupButtonID="ImgFechaInicialPay" />
                                    <asp:Image ID="Img9" runat="server" ImageUrl="~/Images/cinco.png" AlternateText="(5)" />
                                    <asp:Image ID="ImgFechaInicialPay" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                </td>
                            </tr>
                            <tr>
                                <td><asp:Label ID="LblMontoMenPay" runat="server" Text="Monto Mensual:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtMontoMenPay" runat="server"></asp:TextBox>
                                    <ajaxToolkit:FilteredTextBoxExtender ID="FTBTxtMontoMenPay" runat="server" TargetControlID="TxtMontoMenPay" FilterType="Numbers, Custom" ValidChars="." />
                                </td>
                                <td><asp:Image ID="Img10" runat="server" ImageUrl="~/Images/seis.png" AlternateText="(6)" />
                                    <asp:Label ID="LblFechaMenPay" runat="server" Text="Fecha Primer Pago Mensual:"></asp:Label></td>
                                <td>
                                    <asp:TextBox ID="TxtFechaMenPay" runat="server"></asp:TextBox>
                                    <ajaxToolkit:CalendarExtender ID="CETxtFechaMenPay" runat="server" TargetControlID="TxtFechaMenPay" Format="dd/MM/yyyy" PopupButtonID="ImgFechaMenPay" />
                                    <asp:Image ID="Img11" runat="server" ImageUrl="~/Images/siete.png" AlternateText="(7)" />
                                    <asp:Image ID="ImgFechaMenPay" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                </td>
                            </tr>
                            <tr>
                                <td>Saldo Del Calendario:</td>
                                <td colspan="3"><asp:Label ID="LblSaldoReal" runat="server" Text=""></asp:Label></td>
                            </tr>
                        </table>
                    </asp:Panel>
                </asp:Panel>

                <div>
                    <asp:Button ID="BtnVisualizar" runat="server" Text="Validar" Visible="False" />
                    <asp:Button ID="BtnCancelarVis" runat="server" Text="Cancelar" Visible="False" />
                </div>
                <asp:Label ID="LblCalendario" runat="server" Text="Calendario De Pagos"></asp:Label>
                <asp:GridView ID="GvCalendario" runat="server" AutoGenerateColumns="False">
                    <Columns>
                        <asp:BoundField DataField="Fecha" HeaderText="Fecha" />
                        <asp:BoundField DataField="Monto" HeaderText="Monto" />
                    </Columns>
                </asp:GridView>
            </asp:Panel>

            <%-- ===================== Call management (gestión) ===================== --%>
            <asp:Panel ID="PnlGEstion" runat="server" Visible="False">
                <table>
                    <tr>
                        <td>
                            <asp:Label ID="LblEnviarDdv" runat="server" Text="Enviar DDV:" Visible="False"></asp:Label>
                            <asp:Label ID="LblEnviarTelnevel" runat="server" Text="Enviar DDV:" Visible="False"></asp:Label>
                        </td>
                        <td>
                            <asp:DropDownList ID="DdlEnviarDdv" runat="server">
                                <asp:ListItem Text="No" Value="No" Selected="True"></asp:ListItem>
                                <asp:ListItem Text="Si" Value="Si"></asp:ListItem>
                            </asp:DropDownList>
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblAccion" runat="server" Text="Acción:"></asp:Label></td>
                        <td>
                            <asp:DropDownList ID="RblHist_Ge_Inoutbound" runat="server" AutoPostBack="True">
                                <asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True"></asp:ListItem>
                                <asp:ListItem Text="IN - Entrante" Value="IN"></asp:ListItem>
                                <asp:ListItem Text="GT - Saliente" Value="GT"></asp:ListItem>
                                <asp:ListItem Text="DI - Dictamen" Value="DI"></asp:ListItem>
                            </asp:DropDownList>
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblMotivo_Contacto" runat="server" Text="Motivo De Contacto:" Visible="False"></asp:Label></td>
                        <td><asp:DropDownList ID="DdlMotivo_Contacto" runat="server" Visible="False"></asp:DropDownList></td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblResultado_Gestion" runat="server" Text="Resultado De La Gestión:" Visible="False"></asp:Label></td>
                        <td>
                            <asp:DropDownList ID="DdlResultado_Gestion" runat="server" AutoPostBack="True" Visible="False"></asp:DropDownList>
                            <%-- Its items per result are set by DdlResultado_Gestion_SelectedIndexChanged --%>
                            <asp:DropDownList ID="DdlEscenario" runat="server" AutoPostBack="True" Visible="False">
                                <asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True"></asp:ListItem>
                            </asp:DropDownList>
                        </td>
                    </tr>
                </table>

                <%-- Per-result sections (hidden by LimpiarEspecial) --%>
                <asp:Panel ID="PnlGO" runat="server" Visible="False">
                    <asp:Label ID="LblCorreoGO" runat="server" Text="Correo:"></asp:Label>
                    <asp:DropDownList ID="DdlCorreoGO" runat="server">
                        <asp:ListItem Text="Seleccione" Value="Seleccione"></asp:ListItem>
                    </asp:DropDownList>
                </asp:Panel>

                <asp:Panel ID="PnlNS" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Label ID="LblFechaNS" runat="server" Text="Fecha:"></asp:Label></td>
                            <td><asp:Label ID="LblMontoNS" runat="server" Text="Monto:"></asp:Label></td>
                            <td><asp:Label ID="LblNombreNS" runat="server" Text="Nombre"></asp:Label></td>
                        </tr>
                        <tr>
                            <td>
                                <asp:TextBox ID="TxtFechaNS" runat="server"></asp:TextBox>
                                <asp:Image ID="ImgFechaNS" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                <ajaxToolkit:CalendarExtender ID="TxtFechaNS_CalendarExtender" runat="server" TargetControlID="TxtFechaNS" Format="dd/MM/yyyy" PopupButtonID="ImgFechaNS" />
                            </td>
                            <td>
                                <asp:TextBox ID="TxtMontoNS" runat="server"></asp:TextBox>
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoNS_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoNS" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td><asp:TextBox ID="TxtNombreNS" runat="server"></asp:TextBox></td>
                        </tr>
                    </table>
                </asp:Panel>

                <asp:Panel ID="PnlPV" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Label ID="LblFechaPV" runat="server" Text="Fecha De Pago (ddMMaa):"></asp:Label></td>
                            <td><asp:Label ID="LblMontoPV" runat="server" Text="Monto:"></asp:Label></td>
                            <td><asp:Label ID="LblMedioPV" runat="server" Text="Medio De Pago:"></asp:Label></td>
                            <td><asp:Label ID="LblSecPV" runat="server" Text="Secuencia De Pago"></asp:Label></td>
                        </tr>
                        <tr>
                            <td>
                                <asp:TextBox ID="TxtFechaPV" runat="server" MaxLength="6"></asp:TextBox>
                                <asp:Image ID="ImgFechaPV" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                <ajaxToolkit:CalendarExtender ID="TxtFechaPV_CalendarExtender" runat="server" TargetControlID="TxtFechaPV" Format="ddMMyy" PopupButtonID="ImgFechaPV" />
                            </td>
                            <td>
                                <asp:TextBox ID="TxtMontoPV" runat="server"></asp:TextBox>
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoPV_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoPV" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td><asp:TextBox ID="TxtMedioPV" runat="server"></asp:TextBox></td>
                            <td>
                                <asp:TextBox ID="TxtSecPV" runat="server"></asp:TextBox>
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtSecPV_FilteredTextBoxExtender" runat="server" TargetControlID="TxtSecPV" FilterType="Numbers" />
                            </td>
                        </tr>
                    </table>
                </asp:Panel>

                <asp:Panel ID="PnlIl" runat="server" Visible="False">
                    <asp:Label ID="LblMotivoIl" runat="server" Text="Motivo:"></asp:Label>
                    <asp:DropDownList ID="DdlMotivoIl" runat="server">
                        <asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True"></asp:ListItem>
                        <asp:ListItem Text="No Localizado" Value="No Localizado"></asp:ListItem>
                        <asp:ListItem Text="Domicilio Inexistente" Value="Domicilio Inexistente"></asp:ListItem>
                        <asp:ListItem Text="Desconocido En Domicilio" Value="Desconocido En Domicilio"></asp:ListItem>
                    </asp:DropDownList>
                </asp:Panel>

                <asp:Panel ID="PnlParentesco" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Label ID="LblParentesco" runat="server" Text="Parentesco:"></asp:Label></td>
                            <td><asp:Label ID="LblNombre" runat="server" Text="Nombre:"></asp:Label></td>
                        </tr>
                        <tr>
                            <td>
                                <%-- Filled by DdlResultado_Gestion_SelectedIndexChanged (LimpiarEspecial empties it) --%>
                                <asp:DropDownList ID="DdlParentesco" runat="server"></asp:DropDownList>
                            </td>
                            <td><asp:TextBox ID="TxtNombre" runat="server"></asp:TextBox></td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblFechaD" runat="server" Text="Fecha De Defunción:"></asp:Label></td>
                            <td><asp:Label ID="LblCiudad" runat="server" Text="Ciudad De Defunción:"></asp:Label></td>
                        </tr>
                        <tr>
                            <td>
                                <asp:TextBox ID="TxtFechaD" runat="server"></asp:TextBox>
                                <ajaxToolkit:CalendarExtender ID="TxtFechaD_CalendarExtender" runat="server" TargetControlID="TxtFechaD" Format="dd/MM/yyyy" PopupButtonID="ImgFechaD" />
                                <asp:Image ID="ImgFechaD" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                            </td>
                            <td><asp:TextBox ID="TxtCiudad" runat="server"></asp:TextBox></td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblActaD" runat="server" Text="Acta De Defunción:"></asp:Label></td>
                            <td><asp:TextBox ID="TxtActaD" runat="server"></asp:TextBox></td>
                        </tr>
                    </table>
                </asp:Panel>

                <asp:Panel ID="PnlACLQ" runat="server" Visible="False">
                    <table>
                        <tr>
                            <td><asp:Label ID="LblFolioDI" runat="server" Text="Folio:"></asp:Label></td>
                            <td><asp:Label ID="LblNumeroFDI" runat="server" Text="Número De Folio:"></asp:Label></td>
                            <td><asp:Label ID="LblTipoDI" runat="server" Text="Tipo:"></asp:Label></td>
                        </tr>
                        <tr>
                            <td>
                                <asp:DropDownList ID="DdlFolioDI" runat="server">
                                    <asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True"></asp:ListItem>
                                    <asp:ListItem Text="Con Folio" Value="Con Folio"></asp:ListItem>
                                    <asp:ListItem Text="Sin Folio" Value="Sin Folio"></asp:ListItem>
                                </asp:DropDownList>
                            </td>
                            <td><asp:TextBox ID="TxtNumeroFDI" runat="server"></asp:TextBox></td>
                            <td>
                                <asp:DropDownList ID="DDlTipoDI" runat="server">
                                    <asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True"></asp:ListItem>
                                    <asp:ListItem Text="Robo De Identidad" Value="Robo De Identidad"></asp:ListItem>
                                    <asp:ListItem Text="Suplantación" Value="Suplantacion"></asp:ListItem>
                                    <asp:ListItem Text="Otro" Value="Otro"></asp:ListItem>
                                </asp:DropDownList>
                            </td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblFechaDI" runat="server" Text="Fecha:"></asp:Label></td>
                            <td><asp:Label ID="LblMontoDI" runat="server" Text="Monto:"></asp:Label></td>
                            <td><asp:Label ID="LblPlazoDI" runat="server" Text="Plazo:"></asp:Label></td>
                        </tr>
                        <tr>
                            <td>
                                <asp:TextBox ID="TxtFechaDI" runat="server"></asp:TextBox>
                                <asp:Image ID="ImgFechaDI" runat="server" ImageUrl="~/Images/calendario.png" AlternateText="Calendario" />
                                <ajaxToolkit:CalendarExtender ID="FechaDI_CalendarExtender" runat="server" TargetControlID="TxtFechaDI" Format="dd/MM/yyyy" PopupButtonID="ImgFechaDI" />
                            </td>
                            <td>
                                <asp:TextBox ID="TxtMontoDI" runat="server"></asp:TextBox>
                                <ajaxToolkit:FilteredTextBoxExtender ID="TxtMontoDI_FilteredTextBoxExtender" runat="server" TargetControlID="TxtMontoDI" FilterType="Numbers, Custom" ValidChars="." />
                            </td>
                            <td><asp:TextBox ID="TxtPlazoDI" runat="server"></asp:TextBox></td>
                        </tr>
                        <tr>
                            <td><asp:Label ID="LblMedioDI" runat="server" Text="Medio De Pago:"></asp:Label></td>
                            <td><asp:Label ID="LblAgenciaDI" runat="server" Text="Agencia:"></asp:Label></td>
                            <td></td>
                        </tr>
                        <tr>
                            <td><asp:TextBox ID="TxtMedioDI" runat="server"></asp:TextBox></td>
                            <td><asp:TextBox ID="TxtAgenciaDI" runat="server"></asp:TextBox></td>
                            <td></td>
                        </tr>
                    </table>
                </asp:Panel>

                <table>
                    <tr>
                        <td><asp:Label ID="LblInformacion_Adicional" runat="server" Text="Información Adicional:"></asp:Label></td>
                        <td>
                            <asp:DropDownList ID="DdlInformacion_Adicional" runat="server" AutoPostBack="True"></asp:DropDownList>
                            <asp:ImageButton ID="ImgVerIA" runat="server" ImageUrl="~/Images/ver.png" AlternateText="Ver Información Adicional" Visible="False" />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblRS" runat="server" Text="Restringir:"></asp:Label></td>
                        <td>
                            <asp:DropDownList ID="DdlRS" runat="server" AutoPostBack="True"></asp:DropDownList>
                            <asp:ImageButton ID="ImgVerRS" runat="server" ImageUrl="~/Images/ver.png" AlternateText="Ver Restricciones" Visible="False" />
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblHist_Ge_Telefono" runat="server" Text="Teléfono De Contacto:" Visible="False"></asp:Label></td>
                        <td>
                            <asp:TextBox ID="TxtHist_Ge_Telefono" runat="server" MaxLength="10" Visible="False"></asp:TextBox>
                            <ajaxToolkit:FilteredTextBoxExtender ID="FtbTxtHist_Ge_Telefono" runat="server" TargetControlID="TxtHist_Ge_Telefono" FilterType="Numbers" />
                            <asp:Label ID="LblCampo" runat="server" Text=""></asp:Label>
                            <asp:Label ID="LblTipoCampo" runat="server" Text=""></asp:Label>
                        </td>
                    </tr>
                    <tr>
                        <td><asp:Label ID="LblPR_CD_DOM_VALIDO" runat="server" Text="Domicilio Válido:" Visible="False"></asp:Label></td>
                        <td>
                            <asp:DropDownList ID="DdlPR_CD_DOM_VALIDO" runat="server" Visible="False">
                                <asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True"></asp:ListItem>
                                <asp:ListItem Text="Válido" Value="Valido"></asp:ListItem>
                                <asp:ListItem Text="No Válido" Value="NoValido"></asp:ListItem>
                            </asp:DropDownList>
                        </td>
                    </tr>
                    <tr>
                        <td>Comentario:</td>
                        <td>
                            <asp:TextBox ID="TxtHist_Ge_Comentario" runat="server" TextMode="MultiLine" Rows="4" Columns="60"></asp:TextBox>
                            <ajaxToolkit:FilteredTextBoxExtender ID="Hist_Vi_ComentarioFTB" runat="server" TargetControlID="TxtHist_Ge_Comentario" FilterType="Numbers, LowercaseLetters, UppercaseLetters, Custom" ValidChars=" .,:;-/$()áéíóúÁÉÍÓÚñÑüÜ" />
                            <asp:TextBox ID="TxtEscenario" runat="server" Visible="False"></asp:TextBox>
                        </td>
                    </tr>
                </table>

                <asp:Panel ID="PnlColores" runat="server">
                    <span style="background-color:green">&nbsp;&nbsp;&nbsp;</span> Contacto
                    <span style="background-color:red">&nbsp;&nbsp;&nbsp;</span> Sin Comentario Obligatorio
                    <span style="background-color:gray">&nbsp;&nbsp;&nbsp;</span> Otros
                </asp:Panel>

                <table>
                    <tr>
                        <td><asp:Label ID="LblHist_Pr_SupervisorAuto" runat="server" Text="Usuario Que Autoriza:" Visible="False"></asp:Label></td>
                        <td><asp:TextBox ID="TxtHist_Pr_SupervisorAuto" runat="server" Visible="False"></asp:TextBox></td>
                        <td><asp:Label ID="LblContrasenaAuto" runat="server" Text="Contraseña:" Visible="False"></asp:Label></td>
                        <td><asp:TextBox ID="TxtContrasenaAuto" runat="server" TextMode="Password" Visible="False"></asp:TextBox></td>
                    </tr>
                </table>

                <%-- Phone rating grid: cell 0 = template, cells 1..10 = the 10 columns of Telefonos(...,0) --%>
                <asp:UpdatePanel ID="UpnlTelefonos" runat="server">
                    <ContentTemplate>
                        <asp:GridView ID="GvCalTelefonos" runat="server" AutoGenerateColumns="True" ShowHeader="True">
                            <Columns>
                                <asp:TemplateField HeaderText="Calificacion Telefónica">
                                    <ItemTemplate>
                                        <asp:ImageButton ID="ImgValido" runat="server" ImageUrl="~/Images/valido.png" AlternateText="Válido" OnClick="ImgValido_Click" />
                                        <asp:ImageButton ID="ImgNoValido" runat="server" ImageUrl="~/Images/novalido.png" AlternateText="No Válido" OnClick="ImgValido_Click" />
                                        <asp:Image ID="ImgLike" runat="server" ImageUrl="~/Images/like.png" AlternateText="Like" />
                                        <asp:Image ID="ImgNoLike" runat="server" ImageUrl="~/Images/nolike.png" AlternateText="No Like" Visible="False" />
                                        <asp:DropDownList ID="DdlTEL_VALIDO" runat="server">
                                            <asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True"></asp:ListItem>
                                            <asp:ListItem Text="Válido" Value="Valido"></asp:ListItem>
                                            <asp:ListItem Text="No Válido" Value="NoValido"></asp:ListItem>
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

                <asp:Button ID="BtnGuardar" runat="server" Text="Guardar" Visible="False" />
            </asp:Panel>
        </asp:Panel>
    </asp:Panel>

    <%-- ===================== Promise in force ===================== --%>
    <asp:Panel ID="PnlNegoVigente" runat="server" Visible="False">
        <asp:Label ID="LblPromesa" runat="server" Text=""></asp:Label>
        <table>
            <tr>
                <td><asp:Label ID="LblHist_Pr_Supervisor" runat="server" Text="Supervisor:"></asp:Label></td>
                <td><asp:TextBox ID="TxtHist_Pr_Supervisor" runat="server"></asp:TextBox></td>
            </tr>
            <tr>
                <td><asp:Label ID="LblContrasena" runat="server" Text="Contraseña:"></asp:Label></td>
                <td><asp:TextBox ID="TxtContrasena" runat="server" TextMode="Password"></asp:TextBox></td>
            </tr>
            <tr>
                <td><asp:Label ID="LblHist_Pr_Motivo" runat="server" Text="Motivo De Cancelación:"></asp:Label></td>
                <td>
                    <asp:TextBox ID="TxtHist_Pr_Motivo" runat="server" TextMode="MultiLine" Rows="3" Columns="50"></asp:TextBox>
                    <ajaxToolkit:FilteredTextBoxExtender ID="TxtHist_Pr_Motivo_FilteredTextBoxExtender" runat="server" TargetControlID="TxtHist_Pr_Motivo" FilterType="Numbers, LowercaseLetters, UppercaseLetters, Custom" ValidChars=" .:;-/$()áéíóúÁÉÍÓÚñÑüÜ" />
                </td>
            </tr>
        </table>
        <asp:Button ID="BtnAceptarPromesa" runat="server" Text="Cancelar Negociación" />
        <asp:GridView ID="GvCalendarioVig" runat="server" AutoGenerateColumns="True"></asp:GridView>
    </asp:Panel>
</asp:Panel>

<%-- ===================== Popup: messages ===================== --%>
<asp:Button ID="BtnModalMsj" runat="server" Text="Mensaje" style="display:none" />
<asp:Panel ID="PnlModalMsj" runat="server" style="border:1px solid #000; background-color:#fff; padding:10px">
    <asp:Label ID="LblMsj" runat="server" Text=""></asp:Label>
    <br />
    <asp:Button ID="BtnCancelarMsj" runat="server" Text="Aceptar" />
</asp:Panel>
<ajaxToolkit:ModalPopupExtender ID="MpuMensajes" runat="server" TargetControlID="BtnModalMsj" PopupControlID="PnlModalMsj" CancelControlID="BtnCancelarMsj" BackgroundCssClass="modalBackground" DropShadow="True" />

<%-- ===================== Popup: additional info / restrictions ===================== --%>
<asp:Button ID="BtnModalTelefonos" runat="server" Text="Telefonos" style="display:none" />
<asp:Panel ID="PnlModalTelefonos" runat="server" style="border:1px solid #000; background-color:#fff; padding:10px">
    <asp:Button ID="BtnCancelarTelefonos_Hiden" runat="server" Text="Cerrar" style="display:none" />
    <asp:Label ID="LblTituloTelefonos" runat="server" Text=""></asp:Label>

    <asp:Panel ID="PnlIA" runat="server" Visible="False">
        <table>
            <tr>
                <td></td><td>Teléfono</td><td>Tipo</td><td>Extensión</td><td>Correo</td>
            </tr>
            <tr>
                <td><asp:Image ID="Image3" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="1" /></td>
                <td>
                    <asp:TextBox ID="Telefono1" runat="server" MaxLength="10"></asp:TextBox>
                    <ajaxToolkit:FilteredTextBoxExtender ID="Ftbe_Telefono1" runat="server" TargetControlID="Telefono1" FilterType="Numbers" />
                </td>
                <td><asp:DropDownList ID="DdlHist_Te_Tipo1" runat="server" AutoPostBack="True"></asp:DropDownList></td>
                <td><asp:TextBox ID="TxtHist_Te_Extension1" runat="server" Enabled="False"></asp:TextBox></td>
                <td><asp:TextBox ID="Correo1" runat="server"></asp:TextBox></td>
            </tr>
            <tr>
                <td><asp:Image ID="Image4" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="2" /></td>
                <td>
                    <asp:TextBox ID="Telefono2" runat="server" MaxLength="10"></asp:TextBox>
                    <ajaxToolkit:FilteredTextBoxExtender ID="Telefono2_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono2" FilterType="Numbers" />
                </td>
                <td><asp:DropDownList ID="DdlHist_Te_Tipo2" runat="server" AutoPostBack="True"></asp:DropDownList></td>
                <td><asp:TextBox ID="TxtHist_Te_Extension2" runat="server" Enabled="False"></asp:TextBox></td>
                <td><asp:TextBox ID="Correo2" runat="server"></asp:TextBox></td>
            </tr>
            <tr>
                <td><asp:Image ID="Image5" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="3" /></td>
                <td>
                    <asp:TextBox ID="Telefono3" runat="server" MaxLength="10"></asp:TextBox>
                    <ajaxToolkit:FilteredTextBoxExtender ID="Telefono3_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono3" FilterType="Numbers" />
                </td>
                <td><asp:DropDownList ID="DdlHist_Te_Tipo3" runat="server" AutoPostBack="True"></asp:DropDownList></td>
                <td><asp:TextBox ID="TxtHist_Te_Extension3" runat="server" Enabled="False"></asp:TextBox></td>
                <td><asp:TextBox ID="Correo3" runat="server"></asp:TextBox></td>
            </tr>
            <tr>
                <td><asp:Image ID="Image6" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="4" /></td>
                <td>
                    <asp:TextBox ID="Telefono4" runat="server" MaxLength="10"></asp:TextBox>
                    <ajaxToolkit:FilteredTextBoxExtender ID="Telefono4_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono4" FilterType="Numbers" />
                </td>
                <td><asp:DropDownList ID="DdlHist_Te_Tipo4" runat="server" AutoPostBack="True"></asp:DropDownList></td>
                <td><asp:TextBox ID="TxtHist_Te_Extension4" runat="server" Enabled="False"></asp:TextBox></td>
                <td><asp:TextBox ID="Correo4" runat="server"></asp:TextBox></td>
            </tr>
            <tr>
                <td><asp:Image ID="Image7" runat="server" ImageUrl="~/Images/telefono.png" AlternateText="5" /></td>
                <td>
                    <asp:TextBox ID="Telefono5" runat="server" MaxLength="10"></asp:TextBox>
                    <ajaxToolkit:FilteredTextBoxExtender ID="Telefono5_FilteredTextBoxExtender" runat="server" TargetControlID="Telefono5" FilterType="Numbers" />
                </td>
                <td><asp:DropDownList ID="DdlHist_Te_Tipo5" runat="server" AutoPostBack="True"></asp:DropDownList></td>
                <td><asp:TextBox ID="TxtHist_Te_Extension5" runat="server" Enabled="False"></asp:TextBox></td>
                <td><asp:TextBox ID="Correo5" runat="server"></asp:TextBox></td>
            </tr>
        </table>
    </asp:Panel>

    <asp:Panel ID="PnlRS" runat="server" Visible="False">
        <%-- cell 0 = template, cells 1..10 = the 10 columns of Telefonos(...,0) --%>
        <asp:GridView ID="GvRSTelefonos" runat="server" AutoGenerateColumns="True" ShowHeader="True">
            <Columns>
                <asp:TemplateField HeaderText="Restricción De Telefonos">
                    <ItemTemplate>
                        <asp:CheckBox ID="CbxRS" runat="server" />
                        <asp:Label ID="LblTelefono" runat="server" Text='<%# Eval("TELEFONO") %>'></asp:Label>
                        <asp:DropDownList ID="DdlEscenario" runat="server">
                            <asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True"></asp:ListItem>
                            <asp:ListItem Text="Escenario 1" Value="Escenario 1"></asp:ListItem>
                            <asp:ListItem Text="Escenario 2" Value="Escenario 2"></asp:ListItem>
                        </asp:DropDownList>
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
        <%-- cell 0 = template, cell 1 = the e-mail column of Telefonos(...,5) --%>
        <asp:GridView ID="GvRSCoreos" runat="server" AutoGenerateColumns="True" ShowHeader="True">
            <Columns>
                <asp:TemplateField HeaderText="Restricción De Correos">
                    <ItemTemplate>
                        <asp:CheckBox ID="CbxRS" runat="server" />
                        <asp:Label ID="LblCorreo" runat="server" Text='<%# Eval("CORREO") %>'></asp:Label>
                        <asp:DropDownList ID="DdlEscenario" runat="server">
                            <asp:ListItem Text="Seleccione" Value="Seleccione" Selected="True"></asp:ListItem>
                            <asp:ListItem Text="Escenario 1" Value="Escenario 1"></asp:ListItem>
                            <asp:ListItem Text="Escenario 2" Value="Escenario 2"></asp:ListItem>
                        </asp:DropDownList>
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </asp:Panel>

    <asp:Label ID="LblTelefonosError" runat="server" Text="" ForeColor="Red"></asp:Label>
    <br />
    <asp:Button ID="BtnAceptarTelefonos" runat="server" Text="Aceptar" />
    <asp:Button ID="BtnCancelarTelefonos" runat="server" Text="Cancelar" />
</asp:Panel>
<ajaxToolkit:ModalPopupExtender ID="MpuTelefonos" runat="server" TargetControlID="BtnModalTelefonos" PopupControlID="PnlModalTelefonos" CancelControlID="BtnCancelarTelefonos_Hiden" BackgroundCssClass="modalBackground" DropShadow="True" />

<%-- ===================== Popup: dictamen authorisation ===================== --%>
<asp:Button ID="BtnModalAceptar" runat="server" Text="Autorizar" style="display:none" />
<asp:Panel ID="PnlModalAceptar" runat="server" style="border:1px solid #000; background-color:#fff; padding:10px">
    <asp:Label ID="LblAceptarA" runat="server" Text=""></asp:Label>
    <br />
    <asp:Label ID="LblAceptarA0" runat="server" Text=""></asp:Label>
    <table>
        <tr>
            <td><asp:Label ID="LblUsuarioA" runat="server" Text="Usuario:"></asp:Label></td>
            <td><asp:TextBox ID="TxtUsuarioA" runat="server"></asp:TextBox></td>
        </tr>
        <tr>
            <td><asp:Label ID="LblContrasenaA" runat="server" Text="Contraseña:"></asp:Label></td>
            <td><asp:TextBox ID="TxtContrasenaA" runat="server" TextMode="Password"></asp:TextBox></td>
        </tr>
    </table>
    <asp:Label ID="LblErrorA" runat="server" Text="" ForeColor="Red"></asp:Label>
    <br />
    <asp:Button ID="BtnAceptarAceptar" runat="server" Text="Aceptar" />
    <asp:Button ID="BtnCancelarAceptar" runat="server" Text="Cancelar" />
</asp:Panel>
<ajaxToolkit:ModalPopupExtender ID="MpuAceptar" runat="server" TargetControlID="BtnModalAceptar" PopupControlID="PnlModalAceptar" BackgroundCssClass="modalBackground" DropShadow="True" />
