<%@ Control Language="C#" AutoEventWireup="false" CodeBehind="InformacionFinanciera.ascx.vb" Inherits="InformacionFinanciera" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<div>
<b>Informacion financiera</b> - Usuario: <asp:Label ID="LblCat_Lo_Usuario" runat="server" />
<table>
<tr><td><asp:Label ID="LblPR_CF_SALDOACTUAL" runat="server" Text="Saldo actual" /></td><td><asp:TextBox ID="TxtPR_CF_SALDOACTUAL" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_SALDOVENCIDO" runat="server" Text="Saldo vencido" /></td><td><asp:TextBox ID="TxtPR_CF_SALDOVENCIDO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_COMPRASDISP" runat="server" Text="Disponible de compras" /></td><td><asp:TextBox ID="TxtPR_CF_COMPRASDISP" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_MINIMOPAGAR" runat="server" Text="Minimo a pagar" /></td><td><asp:TextBox ID="TxtPR_CF_MINIMOPAGAR" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_COMISIONES" runat="server" Text="Comisiones" /></td><td><asp:TextBox ID="TxtPR_CF_COMISIONES" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_GASTOSCBZ" runat="server" Text="Gastos de cobranza" /></td><td><asp:TextBox ID="TxtPR_CF_GASTOSCBZ" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_GASTOSLIQUIDA" runat="server" Text="Gastos de liquidacion" /></td><td><asp:TextBox ID="TxtPR_CF_GASTOSLIQUIDA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_GASTOSADMINISTRA" runat="server" Text="Gastos de administracion" /></td><td><asp:TextBox ID="TxtPR_CF_GASTOSADMINISTRA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_INTERESESORDINARIOS" runat="server" Text="Intereses ordinarios" /></td><td><asp:TextBox ID="TxtPR_CF_INTERESESORDINARIOS" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_INTERESGASTOSCOB" runat="server" Text="Interes gastos de cobranza" /></td><td><asp:TextBox ID="TxtPR_CF_INTERESGASTOSCOB" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_INTERESMORATORSTASA" runat="server" Text="Interes moratorio s/tasa" /></td><td><asp:TextBox ID="TxtPR_CF_INTERESMORATORSTASA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_INTERESMORATOTARDIO" runat="server" Text="Interes moratorio tardio" /></td><td><asp:TextBox ID="TxtPR_CF_INTERESMORATOTARDIO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_IVAINTERESORDINARIO" runat="server" Text="IVA interes ordinario" /></td><td><asp:TextBox ID="TxtPR_CF_IVAINTERESORDINARIO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_IVAINTERMORATORIO" runat="server" Text="IVA interes moratorio" /></td><td><asp:TextBox ID="TxtPR_CF_IVAINTERMORATORIO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_IVALIQUIDACION" runat="server" Text="IVA liquidacion" /></td><td><asp:TextBox ID="TxtPR_CF_IVALIQUIDACION" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_MESLIBRO" runat="server" Text="Mes libro" /></td><td><asp:TextBox ID="TxtPR_CF_MESLIBRO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_MESVENCIDO" runat="server" Text="Meses vencidos" /></td><td><asp:TextBox ID="TxtPR_CF_MESVENCIDO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_DIACORTE" runat="server" Text="Dia de corte" /></td><td><asp:TextBox ID="TxtPR_CF_DIACORTE" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_FECHAULTPAG" runat="server" Text="Fecha ultimo pago" /></td><td><asp:TextBox ID="TxtPR_CF_FECHAULTPAG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_FECHAWRITEOFF" runat="server" Text="Fecha write off" /></td><td><asp:TextBox ID="TxtPR_CF_FECHAWRITEOFF" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_IMPUESTOSIVA" runat="server" Text="Impuestos IVA" /></td><td><asp:TextBox ID="TxtPR_CF_IMPUESTOSIVA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_SEGURO" runat="server" Text="Seguro" /></td><td><asp:TextBox ID="TxtPR_CF_SEGURO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_SOBREGIRO" runat="server" Text="Sobregiro" /></td><td><asp:TextBox ID="TxtPR_CF_SOBREGIRO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_TARIFANUALESIVA" runat="server" Text="Tarifa anual e IVA" /></td><td><asp:TextBox ID="TxtPR_CF_TARIFANUALESIVA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_TARIFAXSOBREGIRO" runat="server" Text="Tarifa por sobregiro" /></td><td><asp:TextBox ID="TxtPR_CF_TARIFAXSOBREGIRO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_NUMCLIENTE" runat="server" Text="Numero de cliente" /></td><td><asp:TextBox ID="TxtPR_CF_NUMCLIENTE" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_ONUSOFFUS" runat="server" Text="On us / Off us" /></td><td><asp:TextBox ID="TxtPR_CA_ONUSOFFUS" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_SEGMENTO" runat="server" Text="Segmento" /></td><td><asp:TextBox ID="TxtPR_CA_SEGMENTO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_DIASWO" runat="server" Text="Dias WO" /></td><td><asp:TextBox ID="TxtPR_CA_DIASWO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_PORTAFOLIO" runat="server" Text="Portafolio" /></td><td><asp:TextBox ID="TxtPR_CA_PORTAFOLIO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_RECOMENDOUOU" runat="server" Text="Recomendacion OUOU" /></td><td><asp:TextBox ID="TxtPR_CA_RECOMENDOUOU" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_RECOMENINFERIDA" runat="server" Text="Recomendacion inferida" /></td><td><asp:TextBox ID="TxtPR_CA_RECOMENINFERIDA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_AGENCIA" runat="server" Text="Agencia" /></td><td><asp:TextBox ID="TxtPR_CA_AGENCIA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_TIMEZONE" runat="server" Text="Zona horaria" /></td><td><asp:TextBox ID="TxtPR_CA_TIMEZONE" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_SUBACT" runat="server" Text="Subactividad" /></td><td><asp:TextBox ID="TxtPR_CA_SUBACT" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_ACT" runat="server" Text="Actividad" /></td><td><asp:TextBox ID="TxtPR_CA_ACT" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_STATUSNEGO" runat="server" Text="Estatus negociacion" /></td><td><asp:TextBox ID="TxtPR_CA_STATUSNEGO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_STATUSPROM" runat="server" Text="Estatus promesa" /></td><td><asp:TextBox ID="TxtPR_CA_STATUSPROM" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_SITUACIONCTA" runat="server" Text="Situacion de la cuenta" /></td><td><asp:TextBox ID="TxtPR_CA_SITUACIONCTA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_PROMROTAS" runat="server" Text="Promesas rotas" /></td><td><asp:TextBox ID="TxtPR_CA_PROMROTAS" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_BANDERAPROM" runat="server" Text="Bandera promesa" /></td><td><asp:TextBox ID="TxtPR_CA_BANDERAPROM" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_IDACUERDO" runat="server" Text="Id acuerdo" /></td><td><asp:TextBox ID="TxtPR_CA_IDACUERDO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_FECHACAMBIOSTAT" runat="server" Text="Fecha cambio estatus" /></td><td><asp:TextBox ID="TxtPR_CA_FECHACAMBIOSTAT" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_TASAOUOUPAYPLA" runat="server" Text="Tasa OUOU pay plan" /></td><td><asp:TextBox ID="TxtPR_CA_TASAOUOUPAYPLA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_TASAOUOUSETTLE" runat="server" Text="Tasa OUOU settlement" /></td><td><asp:TextBox ID="TxtPR_CA_TASAOUOUSETTLE" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_MARCACAMPESPSEGM" runat="server" Text="Marca camp. esp. segm." /></td><td><asp:TextBox ID="TxtPR_CA_MARCACAMPESPSEGM" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_EDOFUNCIONAL" runat="server" Text="Estado funcional" /></td><td><asp:TextBox ID="TxtPR_CA_EDOFUNCIONAL" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_QUALITYCOLLID" runat="server" Text="Quality coll. id" /></td><td><asp:TextBox ID="TxtPR_CA_QUALITYCOLLID" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_MATRIZSECOUOU" runat="server" Text="Matriz sec. OUOU" /></td><td><asp:TextBox ID="TxtPR_CA_MATRIZSECOUOU" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_COLLINDICATOR" runat="server" Text="Coll. indicator" /></td><td><asp:TextBox ID="TxtPR_CA_COLLINDICATOR" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_LOCACION" runat="server" Text="Locacion" /></td><td><asp:TextBox ID="TxtPR_CA_LOCACION" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_CALIFRIESGOOUOU" runat="server" Text="Calif. riesgo OUOU" /></td><td><asp:TextBox ID="TxtPR_CA_CALIFRIESGOOUOU" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_LABEL4" runat="server" Text="Label 4" /></td><td><asp:TextBox ID="TxtPR_CA_LABEL4" runat="server" ReadOnly="True" /></td></tr>
<tr><td colspan="2"><b>Saldos a la asignacion</b></td></tr>
<tr><td><asp:Label ID="LblPR_CF_COMPRASDISP_ASG" runat="server" Text="Disponible de compras" /></td><td><asp:TextBox ID="TxtPR_CF_COMPRASDISP_ASG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_SALDOACTUAL_ASG" runat="server" Text="Saldo actual" /></td><td><asp:TextBox ID="TxtPR_CF_SALDOACTUAL_ASG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_SALDOVENCIDO_ASG" runat="server" Text="Saldo vencido" /></td><td><asp:TextBox ID="TxtPR_CF_SALDOVENCIDO_ASG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_COMISIONES_ASG" runat="server" Text="Comisiones" /></td><td><asp:TextBox ID="TxtPR_CF_COMISIONES_ASG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_GASTOSCBZ_ASG" runat="server" Text="Gastos de cobranza" /></td><td><asp:TextBox ID="TxtPR_CF_GASTOSCBZ_ASG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_INTERESESORDINARIOS_ASG" runat="server" Text="Intereses ordinarios" /></td><td><asp:TextBox ID="TxtPR_CF_INTERESESORDINARIOS_ASG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_IVAINTERESORDINARIO_ASG" runat="server" Text="IVA interes ordinario" /></td><td><asp:TextBox ID="TxtPR_CF_IVAINTERESORDINARIO_ASG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_INTERESMORATORSTASA_ASG" runat="server" Text="Interes moratorio s/tasa" /></td><td><asp:TextBox ID="TxtPR_CF_INTERESMORATORSTASA_ASG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_IVAINTERMORATORIO_ASG" runat="server" Text="IVA interes moratorio" /></td><td><asp:TextBox ID="TxtPR_CF_IVAINTERMORATORIO_ASG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_INTERESMORATOTARDIO_ASG" runat="server" Text="Interes moratorio tardio" /></td><td><asp:TextBox ID="TxtPR_CF_INTERESMORATOTARDIO_ASG" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_ONUSOFFUS_ASG" runat="server" Text="On us / Off us" /></td><td><asp:TextBox ID="TxtPR_CA_ONUSOFFUS_ASG" runat="server" ReadOnly="True" /></td></tr>
</table>
</div>
