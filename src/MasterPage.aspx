<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="MasterPage.aspx.vb" Inherits="Principal" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Cobranza</title>
    <script type="text/javascript">
        // The dialer's call data would be cleared here; this program has no dialer.
        function limpiarApi() { }
    </script>
</head>
<body>
    <form id="FrmMasterPage" runat="server">
        <ajaxToolkit:ToolkitScriptManager ID="TKSMMaster" runat="server" />
        <table>
            <tr>
                <td>Usuario: <asp:Label ID="LblCat_Lo_Nombre" runat="server" /> (<asp:Label ID="LblCat_Lo_Usuario" runat="server" />)</td>
                <td><asp:HyperLink ID="LnkAdminSesion" runat="server" NavigateUrl="AdminSesion.aspx" Text="Sesiones" /></td>
                <td><asp:LinkButton ID="BtnSalir" runat="server" Text="Cerrar sesión" /></td>
            </tr>
        </table>
        <p>
            Crédito: <asp:TextBox ID="TxtCredito" runat="server" />
            <asp:Button ID="BtnBuscar" runat="server" Text="Buscar" />
            Negociación:
            <asp:DropDownList ID="DdlControl" runat="server" AutoPostBack="True">
                <asp:ListItem Value="" Text="(ninguna)" />
                <asp:ListItem Value="Negociaciones.ascx" Text="Telefónica" />
                <asp:ListItem Value="NegociacionesEpecialesV2.ascx" Text="Especial" />
                <asp:ListItem Value="NegociacionesVisitas.ascx" Text="Visita" />
            </asp:DropDownList>
            <asp:Label ID="LblMensaje" runat="server" ForeColor="Red" />
        </p>
        <p>Crédito cargado: <asp:Label ID="LblCredito" runat="server" /> <asp:Label ID="LblNombre" runat="server" /></p>
        <asp:PlaceHolder ID="PhInformacion" runat="server" />
        <asp:PlaceHolder ID="PhNegociacion" runat="server" />
    </form>
</body>
</html>
