<%@ Page Language="C#" AutoEventWireup="false" %>
<!DOCTYPE html>
<html>
<head><title>Sesión terminada</title></head>
<body>
    <h2>Su sesión ha terminado</h2>
    <p>La sesión se cerró o expiró. <a href="LogIn.aspx">Ingresar de nuevo</a></p>
</body>
</html>
