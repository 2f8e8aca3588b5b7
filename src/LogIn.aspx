<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="LogIn.aspx.vb" Inherits="LogIn" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Ingreso</title></head>
<body>
    <form id="FrmLogIn" runat="server">
        <h2>Sistema de cobranza</h2>
        <table>
            <tr><td>Usuario</td><td><asp:TextBox ID="TxtUsuario" runat="server" /></td></tr>
            <tr><td>Contraseña</td><td><asp:TextBox ID="TxtContrasena" runat="server" TextMode="Password" /></td></tr>
        </table>
        <asp:Button ID="BtnEntrar" runat="server" Text="Entrar" />
        <p><asp:Label ID="LblMensaje" runat="server" ForeColor="Red" /></p>
    </form>
</body>
</html>
