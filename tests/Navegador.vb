Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

' Drives the running site as a browser does: keeps the cookies, follows redirects and posts a
' page's form back with every field it holds (hidden fields, boxes, selected options, ticked boxes).
Public Class Navegador
    Public Shared ReadOnly Sitio As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    Public ReadOnly Cookies As New CookieContainer
    Public Html As String = ""
    Public Url As String = ""
    ' False leaves a redirect unfollowed, so that Html is the body of the redirect itself.
    Public Seguir As Boolean = True

    Public Function Abrir(ByVal Pagina As String) As String
        Return Pedir(Pagina, Nothing, Nothing)
    End Function

    ' Posts the current form; Campos gives pairs of name and value that replace or add fields.
    ' A name ending in ".x" stands for an image button: its .x and .y are both sent.
    Public Function Enviar(ByVal ParamArray Campos() As String) As String
        Dim Datos As List(Of KeyValuePair(Of String, String)) = Formulario()
        For i As Integer = 0 To Campos.Length - 1 Step 2
            Dim Nombre As String = Campos(i)
            Datos.RemoveAll(Function(k) k.Key = Nombre)
            If Campos(i + 1) IsNot Nothing Then Datos.Add(New KeyValuePair(Of String, String)(Nombre, Campos(i + 1)))
            If Nombre.EndsWith(".x") Then Datos.Add(New KeyValuePair(Of String, String)(Nombre.Substring(0, Nombre.Length - 2) & ".y", "1"))
        Next
        Dim Cuerpo As String = String.Join("&", Datos.Select(Function(k) Uri.EscapeDataString(k.Key) & "=" & Uri.EscapeDataString(k.Value)))
        Dim Accion As String = Regex.Match(Html, "<form[^>]*action=""([^""]*)""").Groups(1).Value
        Return Pedir(New Uri(New Uri(Url), WebUtility.HtmlDecode(Accion)).ToString, Cuerpo, "application/x-www-form-urlencoded")
    End Function

    ' Posts the form as a change of an AutoPostBack list or box.
    Public Function Cambiar(ByVal Control As String, ByVal Valor As String, ByVal ParamArray Otros() As String) As String
        Dim Campos As New List(Of String)(Otros)
        Campos.AddRange({Control, Valor, "__EVENTTARGET", Control, "__EVENTARGUMENT", ""})
        Return Enviar(Campos.ToArray)
    End Function

    Public Function Pedir(ByVal Pagina As String, ByVal Cuerpo As String, ByVal Tipo As String) As String
        Dim Req As HttpWebRequest = WebRequest.Create(New Uri(New Uri(Sitio), Pagina))
        Req.CookieContainer = Cookies
        Req.AllowAutoRedirect = Seguir
        If Cuerpo IsNot Nothing Then
            Req.Method = "POST"
            Req.ContentType = Tipo
            Dim Bytes() As Byte = Encoding.UTF8.GetBytes(Cuerpo)
            Using S As Stream = Req.GetRequestStream()
                S.Write(Bytes, 0, Bytes.Length)
            End Using
        End If
        Dim Resp As HttpWebResponse
        Try
            Resp = Req.GetResponse()
        Catch ex As WebException When ex.Response IsNot Nothing
            Resp = ex.Response
        End Try
        Using Resp
            Url = Resp.ResponseUri.ToString
            Using Lector As New StreamReader(Resp.GetResponseStream(), Encoding.UTF8)
                Html = Lector.ReadToEnd
            End Using
        End Using
        Return Html
    End Function

    Public Function Formulario() As List(Of KeyValuePair(Of String, String))
        Dim Datos As New List(Of KeyValuePair(Of String, String))
        For Each M As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim Tipo As String = Atributo(M.Value, "type").ToLower
            Dim Nombre As String = Atributo(M.Value, "name")
            If Nombre = "" OrElse Tipo = "submit" OrElse Tipo = "image" OrElse Tipo = "button" OrElse M.Value.Contains("disabled=""disabled""") Then Continue For
            If (Tipo = "checkbox" Or Tipo = "radio") AndAlso Not M.Value.Contains("checked=""checked""") Then Continue For
            Dim Valor As String = Atributo(M.Value, "value")
            If Tipo = "checkbox" And Valor = "" Then Valor = "on"
            Datos.Add(New KeyValuePair(Of String, String)(Nombre, Valor))
        Next
        For Each M As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim Nombre As String = Atributo(M.Groups(1).Value, "name")
            If Nombre = "" OrElse M.Groups(1).Value.Contains("disabled=""disabled""") Then Continue For
            Dim Opciones As MatchCollection = Regex.Matches(M.Groups(2).Value, "<option\b[^>]*>", RegexOptions.IgnoreCase)
            If Opciones.Count = 0 Then Continue For
            Dim Elegida As Match = If(Opciones.Cast(Of Match).FirstOrDefault(Function(o) o.Value.Contains("selected=""selected""")), Opciones(0))
            Datos.Add(New KeyValuePair(Of String, String)(Nombre, Atributo(Elegida.Value, "value")))
        Next
        For Each M As Match In Regex.Matches(Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim Nombre As String = Atributo(M.Groups(1).Value, "name")
            If Nombre <> "" Then Datos.Add(New KeyValuePair(Of String, String)(Nombre, WebUtility.HtmlDecode(M.Groups(2).Value.TrimStart(vbCr, vbLf))))
        Next
        Return Datos
    End Function

    Private Shared Function Atributo(ByVal Etiqueta As String, ByVal Nombre As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(Etiqueta, "\b" & Nombre & "=""([^""]*)""", RegexOptions.IgnoreCase).Groups(1).Value)
    End Function

    ' The text of the element with that id (a label's span, a box's value), or Nothing when absent.
    Public Function Texto(ByVal Id As String) As String
        Dim M As Match = Regex.Match(Html, "<(\w+)\b[^>]*\bid=""" & Regex.Escape(Id) & """[^>]*>", RegexOptions.IgnoreCase)
        If Not M.Success Then Return Nothing
        If M.Groups(1).Value.ToLower = "input" Then Return Atributo(M.Value, "value")
        If M.Groups(1).Value.ToLower = "select" Then
            Dim Resto As String = Html.Substring(M.Index)
            Dim Sel As Match = Regex.Match(Resto.Substring(0, Resto.IndexOf("</select>")), "<option selected=""selected"" value=""[^""]*"">([^<]*)<")
            Return WebUtility.HtmlDecode(Sel.Groups(1).Value)
        End If
        Dim Cierre As Integer = Html.IndexOf("</" & M.Groups(1).Value, M.Index + M.Length, StringComparison.OrdinalIgnoreCase)
        Return WebUtility.HtmlDecode(Regex.Replace(Html.Substring(M.Index + M.Length, Cierre - M.Index - M.Length), "<[^>]+>", "")).Trim
    End Function

    ' The box or list with that id is rendered disabled.
    Public Function Deshabilitado(ByVal Id As String) As Boolean
        Return Regex.Match(Html, "<(input|select)\b[^>]*\bid=""" & Id & """[^>]*>").Value.Contains("disabled=""disabled""")
    End Function

    ' A new browser logged in as that demo user (the password equals the login).
    Public Shared Function Entrar(ByVal Usuario As String) As Navegador
        Dim N As New Navegador
        N.Abrir("LogIn.aspx")
        N.Enviar("TxtUsuario", Usuario, "TxtContrasena", Usuario, "BtnEntrar", "Entrar")
        Return N
    End Function

    ' Logs in and loads that credit on the main screen.
    Public Shared Function ConCredito(ByVal Usuario As String, ByVal Credito As String) As Navegador
        Dim N As Navegador = Entrar(Usuario)
        N.Enviar("TxtCredito", Credito, "BtnBuscar", "Buscar")
        Return N
    End Function
End Class

' Reads and writes the demo database that the site uses.
Public Module Bd
    Public ReadOnly Cadena As String = If(Environment.GetEnvironmentVariable("DB_CONEXION"), "Host=127.0.0.1;Database=cobranza;Username=cobranza;Password=cobranza")

    Public Function Valor(ByVal Sql As String, ByVal ParamArray Valores() As Object) As Object
        Using Con As New Npgsql.NpgsqlConnection(Cadena)
            Con.Open()
            Using Cmd As New Npgsql.NpgsqlCommand(Sql, Con)
                For i As Integer = 0 To Valores.Length - 1
                    Cmd.Parameters.AddWithValue("p" & (i + 1), Valores(i))
                Next
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
