<%@ Control Language="C#" AutoEventWireup="false" CodeBehind="InformacionGeneral.ascx.vb" Inherits="InformacionGeneral" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<div>
<b>Informacion general</b> - Usuario: <asp:Label ID="LblCat_Lo_Usuario" runat="server" />
<table>
<tr><td><asp:Label ID="LblPR_CD_NOMBRE" runat="server" Text="Nombre" /></td><td><asp:TextBox ID="TxtPR_CD_NOMBRE" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CD_CALLEYNUM" runat="server" Text="Calle y numero" /></td><td><asp:TextBox ID="TxtPR_CD_CALLEYNUM" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CD_COLONIA" runat="server" Text="Colonia" /></td><td><asp:TextBox ID="TxtPR_CD_COLONIA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CD_CIUDAD" runat="server" Text="Ciudad" /></td><td><asp:TextBox ID="TxtPR_CD_CIUDAD" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CD_CP" runat="server" Text="C.P." /></td><td><asp:TextBox ID="TxtPR_CD_CP" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CD_ESTADO" runat="server" Text="Estado" /></td><td><asp:TextBox ID="TxtPR_CD_ESTADO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CD_RFC" runat="server" Text="RFC" /></td><td><asp:TextBox ID="TxtPR_CD_RFC" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CD_EMAIL" runat="server" Text="E-mail" /></td><td><asp:TextBox ID="TxtPR_CD_EMAIL" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblRegion" runat="server" Text="Region" /></td><td><asp:TextBox ID="TxtRegion" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblRollBack" runat="server" Text="Roll Back" Visible="False" /></td><td><asp:TextBox ID="TxtRollBack" runat="server" ReadOnly="True" Visible="False" /></td></tr>
<tr><td><asp:Label ID="Lblpr_cf_minimopagar" runat="server" Text="Minimo a pagar" Visible="False" /></td><td><asp:TextBox ID="Txtpr_cf_minimopagar" runat="server" ReadOnly="True" Visible="False" /></td></tr>
<tr><td><asp:Label ID="LblDiasTermino" runat="server" Text="Dias para termino" /></td><td><asp:TextBox ID="TxtDiasTermino" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblFechaTermino" runat="server" Text="Fecha de termino" /></td><td><asp:TextBox ID="TxtFechaTermino" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_SALDOVENCIDO" runat="server" Text="Saldo vencido" /></td><td><asp:TextBox ID="TxtPR_CF_SALDOVENCIDO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_SALDOACTUAL" runat="server" Text="Saldo actual" /></td><td><asp:TextBox ID="TxtPR_CF_SALDOACTUAL" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_MESVENCIDO" runat="server" Text="Meses vencidos" /></td><td><asp:TextBox ID="TxtPR_CF_MESVENCIDO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_DIASWO" runat="server" Text="Dias WO" /></td><td><asp:TextBox ID="TxtPR_CA_DIASWO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_COMPRASDISP" runat="server" Text="Disponible de compras" /></td><td><asp:TextBox ID="TxtPR_CF_COMPRASDISP" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_MESLIBRO" runat="server" Text="Mes libro" /></td><td><asp:TextBox ID="TxtPR_CF_MESLIBRO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_SEGMENTO" runat="server" Text="Segmento" /></td><td><asp:TextBox ID="TxtPR_CA_SEGMENTO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_DIACORTE" runat="server" Text="Dia de corte" /></td><td><asp:TextBox ID="TxtPR_CF_DIACORTE" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CF_FECHAWRITEOFF" runat="server" Text="Fecha write off" /></td><td><asp:TextBox ID="TxtPR_CF_FECHAWRITEOFF" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_PORTAFOLIO" runat="server" Text="Portafolio" /></td><td><asp:TextBox ID="TxtPR_CA_PORTAFOLIO" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_RECOMENDOUOU" runat="server" Text="Recomendacion OUOU" /></td><td><asp:TextBox ID="TxtPR_CA_RECOMENDOUOU" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_ONUSOFFUS" runat="server" Text="On us / Off us" /></td><td><asp:TextBox ID="TxtPR_CA_ONUSOFFUS" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_RECOMENINFERIDA" runat="server" Text="Recomendacion inferida" /></td><td><asp:TextBox ID="TxtPR_CA_RECOMENINFERIDA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_FECHASIGNA" runat="server" Text="Fecha de asignacion" /></td><td><asp:TextBox ID="TxtPR_CA_FECHASIGNA" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_MATRIZSECOUOU" runat="server" Text="Matriz sec. OUOU" /></td><td><asp:TextBox ID="TxtPR_CA_MATRIZSECOUOU" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_MARCACAMPESPSEGM" runat="server" Text="Marca camp. esp. segm." /></td><td><asp:TextBox ID="TxtPR_CA_MARCACAMPESPSEGM" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_STATUSNEGO_DESC" runat="server" Text="Estatus negociacion" /></td><td><asp:TextBox ID="TxtPR_CA_STATUSNEGO_DESC" runat="server" ReadOnly="True" /></td></tr>
<tr><td><asp:Label ID="LblPR_CA_FECHACAMBIOSTAT" runat="server" Text="Fecha cambio estatus" /></td><td><asp:TextBox ID="TxtPR_CA_FECHACAMBIOSTAT" runat="server" ReadOnly="True" /></td></tr>
</table>
</div>
