<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="AdminSesion.aspx.vb" Inherits="AdminSesion" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Administración de sesiones</title>
</head>
<body>
    <form id="FrmMasterPage" runat="server">
        <ajaxToolkit:ToolkitScriptManager ID="TKSMMaster" runat="server" EnablePageMethods="true" />
        <table>
            <tr>
                <td><asp:Image ID="ImgLogo_Cl" runat="server" AlternateText="Cliente" /></td>
                <td>
                    <asp:Label ID="LblCat_Lo_Usuario1" runat="server" Text="Usuario:" /> <asp:Label ID="LblCat_Lo_Usuario" runat="server" /><br />
                    <asp:Label ID="LblCat_Lo_Nombre1" runat="server" Text="Nombre:" /> <asp:Label ID="LblCat_Lo_Nombre" runat="server" /><br />
                    <asp:Label ID="LblCAT_PE_PERFIL1" runat="server" Text="Perfil:" /> <asp:Label ID="LblCAT_PE_PERFIL" runat="server" /><br />
                    <asp:Label ID="LblCat_Lo_Productos1" runat="server" Text="Productos:" /> <asp:Label ID="LblCat_Lo_Productos" runat="server" />
                </td>
                <td><asp:Image ID="ImgLogo_Ca" runat="server" AlternateText="Agencia" /></td>
                <td><asp:LinkButton ID="SESION" runat="server" Text="Cerrar sesión" /></td>
            </tr>
        </table>
        <h3>Usuarios conectados</h3>
        <asp:GridView ID="GvUsuarios" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:TemplateField><ItemTemplate>
                    <asp:Label ID="LblUsuario0" runat="server" Text='<%# Eval("Usuario0") %>' /><br /><%# Eval("Hora0") %><br /><%# Eval("Ip0") %><br /><%# Eval("Otro0") %><br />
                    <asp:ImageButton ID="ImgDesconectar0" runat="server" AlternateText="Desconectar" OnClick="ImgDesconectar_Click" />
                </ItemTemplate></asp:TemplateField>
                <asp:TemplateField><ItemTemplate>
                    <asp:Label ID="LblUsuario1" runat="server" Text='<%# Eval("Usuario1") %>' /><br /><%# Eval("Hora1") %><br /><%# Eval("Ip1") %><br /><%# Eval("Otro1") %><br />
                    <asp:ImageButton ID="ImgDesconectar1" runat="server" AlternateText="Desconectar" OnClick="ImgDesconectar_Click" />
                </ItemTemplate></asp:TemplateField>
                <asp:TemplateField><ItemTemplate>
                    <asp:Label ID="LblUsuario2" runat="server" Text='<%# Eval("Usuario2") %>' /><br /><%# Eval("Hora2") %><br /><%# Eval("Ip2") %><br /><%# Eval("Otro2") %><br />
                    <asp:ImageButton ID="ImgDesconectar2" runat="server" AlternateText="Desconectar" OnClick="ImgDesconectar_Click" />
                </ItemTemplate></asp:TemplateField>
                <asp:TemplateField><ItemTemplate>
                    <asp:Label ID="LblUsuario3" runat="server" Text='<%# Eval("Usuario3") %>' /><br /><%# Eval("Hora3") %><br /><%# Eval("Ip3") %><br /><%# Eval("Otro3") %><br />
                    <asp:ImageButton ID="ImgDesconectar3" runat="server" AlternateText="Desconectar" OnClick="ImgDesconectar_Click" />
                </ItemTemplate></asp:TemplateField>
                <asp:TemplateField><ItemTemplate>
                    <asp:Label ID="LblUsuario4" runat="server" Text='<%# Eval("Usuario4") %>' /><br /><%# Eval("Hora4") %><br /><%# Eval("Ip4") %><br /><%# Eval("Otro4") %><br />
                    <asp:ImageButton ID="ImgDesconectar4" runat="server" AlternateText="Desconectar" OnClick="ImgDesconectar_Click" />
                </ItemTemplate></asp:TemplateField>
            </Columns>
        </asp:GridView>
        <asp:Button ID="BtnRegresar" runat="server" Text="Regresar" />

        <asp:Button ID="BtnModalMsj" runat="server" Style="display: none" />
        <asp:Panel ID="PnlModalMsj" runat="server">
            <asp:Label ID="LblMsj" runat="server" />
            <asp:Button ID="BtnCancelarMsj" runat="server" Text="Aceptar" />
        </asp:Panel>
        <ajaxToolkit:ModalPopupExtender ID="MpuMensajes" runat="server" TargetControlID="BtnModalMsj" PopupControlID="PnlModalMsj" CancelControlID="BtnCancelarMsj" />

        <asp:Button ID="BtnModalSession" runat="server" Style="display: none" />
        <asp:Panel ID="PnlModalSession" runat="server">
            <asp:Label ID="LblSession" runat="server" Text="Su sesión terminó." />
            <asp:Button ID="BtnCancelarSession" runat="server" Text="Aceptar" />
        </asp:Panel>
        <ajaxToolkit:ModalPopupExtender ID="MpuSession" runat="server" TargetControlID="BtnModalSession" PopupControlID="PnlModalSession" CancelControlID="BtnCancelarSession" />
        <script type="text/javascript">
            // Asks the server each minute whether this user's session is still open.
            setInterval(function () {
                PageMethods.KeepActiveSession(document.getElementById('LblCat_Lo_Usuario').innerHTML, function (r) {
                    if (r == 'Bye') { window.location = 'ExpiroSesion.aspx'; }
                });
            }, 60000);
        </script>
    </form>
</body>
</html>
