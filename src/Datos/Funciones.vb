Imports System.Globalization
Imports System.Net.Mail
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions

Public Module Funciones

    ' Keeps the digits of a freely typed phone, the last ten of them.
    Public Function ReparaTelefono(ByVal Telefono As Object) As String
        Dim Digitos As String = Regex.Replace(If(IsDBNull(Telefono), "", CStr(Telefono)), "[^0-9]", "")
        If Digitos.Length > 10 Then Digitos = Digitos.Substring(Digitos.Length - 10)
        Return Digitos
    End Function

    ' An amount as "$1,234.50"; an empty value stays empty.
    Public Function to_money(ByVal Monto As Object) As String
        If Monto Is Nothing OrElse IsDBNull(Monto) OrElse Trim(CStr(Monto)) = "" Then Return ""
        Return String.Format(CultureInfo.InvariantCulture, "{0:$#,##0.00;-$#,##0.00}", Val(No_money(CStr(Monto))))
    End Function

    ' The plain number of an amount shown with "$" and ","; an empty amount is "0".
    <Extension()>
    Public Function No_money(ByVal Monto As String) As String
        Dim Numero As String = If(Monto, "").Replace("$", "").Replace(",", "").Trim
        Return If(Numero = "", "0", Numero)
    End Function

    ' An empty entry stands as "0" in the notes, so that their fields keep their places.
    Public Function NVL_VB(ByVal Valor As String) As String
        Return If(If(Valor, "").Trim = "", "0", Valor)
    End Function

    ' True when the address is NOT a valid e-mail.
    Public Function EmailValida(ByVal Correo As String) As Boolean
        Return Not Regex.IsMatch(If(Correo, ""), "^[\w\.\-+]+@[\w\-]+(\.[\w\-]+)+$")
    End Function

    ' The concurrent-user licence. Mode 1: 1 while the user holds an open session, else 0.
    ' Mode 2: opens the user's session (p3 = IP, p4 = products) while fewer than Licencias other
    ' users hold one; 1 when opened, 0 when every licence is taken. Mode 4: closes the user's session.
    Public Function ValidaLicencias(ByVal Licencias As Object, ByVal Usuario As String, ByVal p3 As String, ByVal p4 As Object, ByVal Modo As Integer) As Integer
        Select Case Modo
            Case 1
                Return If(CLng(Ejecuta("SELECT count(*) FROM sesiones WHERE usuario = @p1", Usuario)) > 0, 1, 0)
            Case 2
                Dim Abiertas As Long = CLng(Ejecuta("SELECT count(*) FROM sesiones WHERE usuario <> @p1", Usuario))
                If Abiertas >= Val(Licencias) Then Return 0
                Ejecuta("DELETE FROM sesiones WHERE usuario = @p1", Usuario)
                Ejecuta("INSERT INTO sesiones (usuario, ip, hora, productos) VALUES (@p1, @p2, now(), @p3)", Usuario, p3, CStr(p4))
                Return 1
            Case 4
                Ejecuta("DELETE FROM sesiones WHERE usuario = @p1", Usuario)
                Return 1
        End Select
        Return 0
    End Function

    ' Reports an error by mail to the address of Web.config's appSettings "CorreoErrores".
    ' It never fails: it is called from Catch blocks.
    Public Sub EnviarCorreo(ByVal Pagina As String, ByVal Evento As String, ByVal ex As Exception, ByVal Cuenta As String, ByVal Captura As String, ByVal Usuario As String)
        Try
            Dim Para As String = Configuration.ConfigurationManager.AppSettings("CorreoErrores")
            Using Mensaje As New MailMessage("cobranza@localhost", Para)
                Mensaje.Subject = "Error en " & Pagina & " - " & Evento
                Mensaje.Body = "Usuario: " & Usuario & vbCrLf & "Cuenta: " & Cuenta & vbCrLf & "Captura: " & Captura & vbCrLf & vbCrLf & ex.ToString
                Using Smtp As New SmtpClient
                    ' Mono's SmtpClient takes only the network settings of Web.config: its delivery
                    ' method and pickup folder, relative to the site, are read here.
                    Dim Cfg As Net.Configuration.SmtpSection = Configuration.ConfigurationManager.GetSection("system.net/mailSettings/smtp")
                    If Cfg.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory Then
                        Smtp.DeliveryMethod = Cfg.DeliveryMethod
                        Smtp.PickupDirectoryLocation = IO.Directory.CreateDirectory(IO.Path.Combine(StrRuta(), Cfg.SpecifiedPickupDirectory.PickupDirectoryLocation)).FullName
                    End If
                    Smtp.Send(Mensaje)
                End Using
            End Using
        Catch
        End Try
    End Sub

End Module
