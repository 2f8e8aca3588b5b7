<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Log in, the main screen and the session administration, driven over HTTP.
Public Class InicioTests

    <Fact>
    Public Sub Entrar_con_usuario_y_contrasena_abre_la_pantalla_principal()
        ' A successful login ends on the main screen and records exactly one sessions row for the
        ' user.
        Dim N As Navegador = Navegador.Entrar("agente1")
        Assert.EndsWith("/MasterPage.aspx", N.Url)
        Assert.Equal("LAURA AGENTE", N.Texto("LblCat_Lo_Nombre"))
        Assert.Equal(1L, Bd.Valor("SELECT count(*) FROM sesiones WHERE usuario = 'agente1'"))
    End Sub

    <Fact>
    Public Sub Entrar_con_datos_malos_o_vacios_muestra_un_mensaje()
        Dim N As New Navegador
        N.Abrir("Login.aspx")
        ' Login.aspx was requested, but the final address ends in LogIn.aspx, so the suffix check
        ' uses that spelling.
        Assert.EndsWith("/LogIn.aspx", N.Url)
        N.Enviar("TxtUsuario", "agente1", "TxtContrasena", "otra", "BtnEntrar", "Entrar")
        Assert.EndsWith("/LogIn.aspx", N.Url)
        Assert.Equal("Usuario O Contraseña Incorrectos", N.Texto("LblMensaje"))
        ' Empty user and password get their own message, distinct from the one for wrong
        ' credentials.
        N.Enviar("TxtUsuario", "", "TxtContrasena", "", "BtnEntrar", "Entrar")
        Assert.Equal("Capture Usuario Y Contraseña", N.Texto("LblMensaje"))
    End Sub

    <Fact>
    Public Sub Entrar_pasada_la_cuenta_de_licencias_se_rechaza()
        ' agente1's session must exist before the limit drops to 1, so that it already uses the
        ' only licence.
        Navegador.Entrar("agente1")
        Bd.Valor("UPDATE licencias SET numero = 1")
        Try
            ' Other users' sessions are cleared so that only agente1's counts toward the limit.
            Bd.Valor("DELETE FROM sesiones WHERE usuario <> 'agente1'")
            Dim N As Navegador = Navegador.Entrar("supervisor1")
            Assert.EndsWith("/LogIn.aspx", N.Url)
            Assert.Equal("No Hay Licencias Disponibles, Intente Más Tarde", N.Texto("LblMensaje"))
        Finally
            ' The licence count is restored even when an assertion fails, because later tests log
            ' in several users.
            Bd.Valor("UPDATE licencias SET numero = 10")
        End Try
    End Sub

    <Fact>
    Public Sub Cargar_un_credito_lo_muestra_y_uno_desconocido_da_mensaje()
        Dim N As Navegador = Navegador.ConCredito("agente1", "1000000002")
        Assert.Equal("1000000002", N.Texto("LblCredito"))
        Assert.Equal("MARIA LOPEZ HERNANDEZ", N.Texto("LblNombre"))
        N.Enviar("TxtCredito", "999", "BtnBuscar", "Buscar")
        Assert.Equal("El Crédito 999 No Existe", N.Texto("LblMensaje"))
    End Sub

    <Fact>
    Public Sub Sesiones_lista_a_los_conectados_y_desconecta_a_uno()
        Dim Agente As Navegador = Navegador.Entrar("agente1")
        Dim Admin As Navegador = Navegador.Entrar("admin1")
        Admin.Abrir("AdminSesion.aspx")
        ' Each grid row's controls carry a generated ctl segment and an index suffix. Both are
        ' taken from agente1's label to build the name of that row's disconnect image button.
        Dim Celda = Text.RegularExpressions.Regex.Match(Admin.Html, "id=""GvUsuarios_(ctl\d+)_LblUsuario(\d)"">agente1<")
        Dim Nombre As String = "GvUsuarios$" & Celda.Groups(1).Value & "$ImgDesconectar" & Celda.Groups(2).Value
        ' For a name ending in .x, Enviar also sends the matching .y, which is how an image-button
        ' click is posted.
        Admin.Enviar(Nombre & ".x", "1")
        Assert.Equal("Usuario Desconectado", Admin.Texto("LblMsj"))
        Assert.DoesNotContain(">agente1<", Admin.Html)
        ' The disconnected agent's next request lands on the expired-session page.
        Agente.Abrir("MasterPage.aspx")
        Assert.EndsWith("/ExpiroSesion.aspx", Agente.Url)
    End Sub

    <Fact>
    Public Sub Sesiones_regresar_y_cerrar_sesion()
        Dim Admin As Navegador = Navegador.Entrar("admin1")
        Admin.Abrir("AdminSesion.aspx")
        Admin.Enviar("BtnRegresar", "Regresar")
        Assert.EndsWith("/MasterPage.aspx", Admin.Url)
        Admin.Abrir("AdminSesion.aspx")
        ' A postback with SESION as the event target logs the user out and deletes their sessions
        ' row.
        Admin.Enviar("__EVENTTARGET", "SESION", "__EVENTARGUMENT", "")
        Assert.EndsWith("/LogIn.aspx", Admin.Url)
        Assert.Equal(0L, Bd.Valor("SELECT count(*) FROM sesiones WHERE usuario = 'admin1'"))
    End Sub

    <Fact>
    Public Sub Sesiones_sin_permiso_lleva_a_sesion_expirada()
        Navegador.Entrar("admin1")
        Dim N As Navegador = Navegador.Entrar("agente1")
        ' With redirects unfollowed, Html is the redirect's own body, which must not hold the
        ' session list. When followed, the redirect ends on the expired-session page.
        N.Seguir = False
        N.Abrir("AdminSesion.aspx")
        Assert.DoesNotContain("admin1", N.Html)
        N.Seguir = True
        N.Abrir("AdminSesion.aspx")
        Assert.EndsWith("/ExpiroSesion.aspx", N.Url)
    End Sub

    <Fact>
    Public Sub Un_error_de_la_pagina_deja_su_correo_en_la_carpeta_de_Web_config()
        ' The mail folder is resolved two levels above the test binaries, under src/Correo. The
        ' count is taken first so files left by earlier runs do not matter.
        Dim Carpeta As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "src", "Correo")
        IO.Directory.CreateDirectory(Carpeta)
        Dim Antes As Integer = IO.Directory.GetFiles(Carpeta, "*.eml").Length
        ' An expired session is sent back without an error mail.
        Dim N As New Navegador
        N.Abrir("AdminSesion.aspx")
        Assert.Equal(Antes, IO.Directory.GetFiles(Carpeta, "*.eml").Length)
        ' The last visit of the credit holds a colour by its name, not in hex.
        Bd.Valor("INSERT INTO visitas (credito, colorf) VALUES ('1000000001', 'Azul')")
        Try
            N = Navegador.ConCredito("agente1", "1000000001")
            N.Cambiar("DdlControl", "NegociacionesVisitas.ascx")
            ' The negotiation control's list is named with the generated prefix found before its
            ' BtnModalMsj. Choosing a type posts back, which fills the visit and raises the mailed
            ' error.
            N.Cambiar(Text.RegularExpressions.Regex.Match(N.Html, "name=""([^""]*)BtnModalMsj""").Groups(1).Value & "DdlTiposNegociaciones", "PP")
        Finally
            ' The row is removed in Finally so the colour name never reaches other tests of this
            ' credit, even when the page fails.
            Bd.Valor("DELETE FROM visitas WHERE credito = '1000000001'")
        End Try
        Dim Correos As String() = IO.Directory.GetFiles(Carpeta, "*.eml")
        Assert.Equal(Antes + 1, Correos.Length)
        ' Exactly one more file is expected, so the newest file by write time is the mail for this
        ' error, which must carry the colour prefixed with #.
        Dim Correo As String = IO.File.ReadAllText(Correos.OrderBy(Function(f) IO.File.GetLastWriteTimeUtc(f)).Last)
        Assert.Contains("Subject: Error en Negociaciones.aspx - LlenarVisita", Correo)
        Assert.Contains("#Azul", Correo)
    End Sub

    <Fact>
    Public Sub Mantener_sesion_responde_Hola_con_sesion_abierta_y_Bye_sin_ella()
        Dim N As Navegador = Navegador.Entrar("admin1")
        ' KeepActiveSession is a page method posted with a JSON body. It answers Hola while the
        ' named user has an open session and Bye otherwise.
        N.Pedir("AdminSesion.aspx/KeepActiveSession", "{""Usuario"":""admin1""}", "application/json; charset=utf-8")
        Assert.Contains("""Hola""", N.Html)
        N.Pedir("AdminSesion.aspx/KeepActiveSession", "{""Usuario"":""nadie""}", "application/json; charset=utf-8")
        Assert.Contains("""Bye""", N.Html)
    End Sub

    <Fact>
    Public Sub Cerrar_sesion_en_la_pantalla_principal_cierra_la_licencia()
        Dim N As Navegador = Navegador.Entrar("supervisor1")
        ' Logging out from the main screen deletes the user's sessions row, and the main screen
        ' then sends the browser back to log in.
        N.Enviar("__EVENTTARGET", "BtnSalir", "__EVENTARGUMENT", "")
        Assert.EndsWith("/LogIn.aspx", N.Url)
        Assert.Equal(0L, Bd.Valor("SELECT count(*) FROM sesiones WHERE usuario = 'supervisor1'"))
        N.Abrir("MasterPage.aspx")
        Assert.EndsWith("/LogIn.aspx", N.Url)
    End Sub
End Class
