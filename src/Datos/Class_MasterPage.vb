Public Module Class_MasterPage

    ' Fills the list with the catalogue entries of one list (mode 1 reasons for contact, 2 and 5
    ' results, 3 additional information, 4 restrictions) for the key clave ("IN", "'GT'", "GOIA",
    ' "INRS" ...; quotes and commas are allowed), the product and the profile. The first item,
    ' "Seleccione", comes selected. Each value is "code,id,colour".
    Public Sub LlenarElementosMaster(ByVal lista As DropDownList, ByVal clave As String, ByVal producto As String, ByVal perfil As String, ByVal listaA As String, ByVal listaB As String, ByVal modo As Integer)
        Dim Claves() As String = clave.Replace("'", "").Replace(" ", "").Split(","c)
        Dim Dst As DataSet = Consulta("SELECT codigo || ',' || id || ',' || color AS valor, descripcion FROM cat_resultados " &
                                      "WHERE lista = @p1 AND direccion = ANY(@p2) AND (producto IS NULL OR producto = @p3) AND (perfil IS NULL OR perfil = @p4) " &
                                      "ORDER BY descripcion, id", "ELEMENTOS", If(modo = 5, 2, modo), Claves, producto, perfil)
        lista.Items.Clear()
        lista.Items.Add(New ListItem("Seleccione", "Seleccione"))
        For Each Fila As DataRow In Dst.Tables(0).Rows
            lista.Items.Add(New ListItem(Fila("descripcion"), Fila("valor")))
        Next
        lista.ClearSelection()
        lista.Items(0).Selected = True
    End Sub

    ' Gives each item of the list a value of its own: an item whose value an earlier item already
    ' holds gets leading zeros, which keep its number. A postback selects the first item with the
    ' posted value, so two plans with the same rate would otherwise come back as the first one.
    Public Sub ValoresUnicos(ByVal lista As DropDownList)
        For Each Elemento As ListItem In lista.Items
            Do While lista.Items.FindByValue(Elemento.Value) IsNot Elemento
                Elemento.Value = "0" & Elemento.Value
            Loop
        Next
    End Sub

    ' Only an "Oficina" phone takes an extension (ValidaTelefono): the extension box of the type
    ' list's row (TxtHist_Te_Extension1-5) is enabled for it, and disabled and emptied otherwise.
    Public Sub HabilitarExtension(ByVal DdlTipo As DropDownList)
        Dim TxtExt As TextBox = CType(DdlTipo.NamingContainer.FindControl("TxtHist_Te_Extension" & DdlTipo.ID.Substring(DdlTipo.ID.Length - 1)), TextBox)
        TxtExt.Enabled = (DdlTipo.SelectedValue = "Oficina")
        If Not TxtExt.Enabled Then TxtExt.Text = ""
    End Sub

    ' Colours the result items by the third field of their value (1 green, 2 red, 3 gray). Item
    ' attributes do not survive a postback, so each handler that changes the page sets them again.
    Public Sub ColorearResultados(ByVal lista As DropDownList)
        Try
            For Each Elemento As ListItem In lista.Items
                If Elemento.Value <> "Seleccione" Then
                    If Elemento.Value.Split(",")(2) = "1" Then
                        Elemento.Attributes.Add("style", "background-color:green")
                    ElseIf Elemento.Value.Split(",")(2) = "2" Then
                        Elemento.Attributes.Add("style", "background-color:red")
                    ElseIf Elemento.Value.Split(",")(2) = "3" Then
                        Elemento.Attributes.Add("style", "background-color:gray")
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ' Mode 0: the credit's phones, table "Telefonos", 10 columns in the order the grids read them.
    ' Mode 1: a rating of phone p5, p4 = "Valido" or "NoValido".
    ' Modes 3 and 4: the contact-data validation p4 of a phone (p2 its field, p5 the phone) or of the
    ' address (p5 "street|city|colony"), by user p3 in direction p7 with comment p8.
    ' Mode 5: the credit's e-mails, table "Correos" with the column CORREO.
    Public Function Telefonos(ByVal credito As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal modo As Integer, ByVal p7 As String, ByVal p8 As String) As DataSet
        Select Case modo
            Case 0
                Return Consulta("SELECT telefono AS ""TELEFONO"", likes::text AS ""LIKES"", coalesce(to_char(fecha_like, 'DD/MM/YYYY'), '') AS ""FECHALIKES"", " &
                                "dislikes::text AS ""DISLIKES"", coalesce(to_char(fecha_dislike, 'DD/MM/YYYY'), '') AS ""FECHADISLIKES"", tag AS ""TAG"", " &
                                "tipo_campo AS ""TIPOCAMPO"", campo AS ""CUALLAMADA"", imagen AS ""IMAGEN"", estatus || to_char(fecha_estatus, 'DD/MM/YYYY') AS ""ESTATUS"" " &
                                "FROM telefonos WHERE credito = @p1 ORDER BY id", "Telefonos", credito)
            Case 1
                If p4 = "Valido" Then
                    Ejecuta("UPDATE telefonos SET likes = likes + 1, fecha_like = current_date, imagen = 'Valido', fecha_estatus = current_date WHERE credito = @p1 AND telefono = @p2", credito, p5)
                Else
                    Ejecuta("UPDATE telefonos SET dislikes = dislikes + 1, fecha_dislike = current_date, imagen = 'NoValido', fecha_estatus = current_date WHERE credito = @p1 AND telefono = @p2", credito, p5)
                End If
            Case 3, 4
                Ejecuta("INSERT INTO validaciones (credito, campo, usuario, valor, dato, modo, direccion, comentario) VALUES (@p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)",
                        credito, p2, p3, p4, p5, CStr(modo), p7, p8)
            Case 5
                Return Consulta("SELECT correo AS ""CORREO"" FROM correos WHERE credito = @p1 ORDER BY id", "Correos", credito)
        End Select
        Return Nothing
    End Function

    ' Saves one contact-history row, one column per argument; returns its id. The comment p8 may
    ' be Nothing and is then stored empty.
    Public Function GuradarGestion(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal p25 As String, ByVal p26 As String, ByVal p27 As String, ByVal p28 As String, ByVal p29 As String, ByVal p30 As String) As Object
        Return Ejecuta("INSERT INTO gestiones (credito, producto, usuario, grupo, resultado, subcodigo, dato7, comentario, tipo_llamada, telefono, " &
                       "agencia, dato12, dato13, accion, nopago, codigo, dato17, dato18, dato19, segmento, campo, tipo_campo, numcliente, restringido, " &
                       "tipo_registro, id_llamada, telefono_marcado, solicitante, supervisor, dato30) VALUES (@p1, @p2, @p3, @p4, @p5, @p6, @p7, " &
                       "@p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27, " &
                       "@p28, @p29, @p30) RETURNING id",
                       p1, p2, p3, p4, p5, p6, p7, If(p8, ""), p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30)
    End Function

    ' Mode 12: Cuantos, how many results of that code oblige to validate the contact data (0 = not
    ' mandatory); always one row, also for an unknown code.
    Public Function DDVObligatorio(ByVal codigo As String, ByVal p2 As String, ByVal modo As Integer) As DataSet
        Return Consulta("SELECT count(*)::integer AS ""Cuantos"" FROM cat_resultados WHERE lista = 2 AND codigo = @p1 AND ddv", "ELEMENTOS", codigo)
    End Function

    Public Sub CancelarPP(ByVal motivo As String, ByVal supervisor As String, ByVal modo As Integer)
        ' Cancels the promise in force of a credit. motivo = the reason & "," & the credit (split
        ' at the last comma, the reason may hold commas); supervisor = who authorised it. Both are kept.
        Dim Coma As Integer = If(motivo, "").LastIndexOf(",")
        Dim Credito As String = If(motivo, "").Substring(Coma + 1)
        Dim Razon As String = If(Coma < 0, "", motivo.Substring(0, Coma))
        Ejecuta("UPDATE promesas SET estatus = 'CANCELADA', motivo_cancelacion = @p2, supervisor_cancela = @p3, fecha_cancelacion = now() WHERE credito = @p1 AND estatus = 'VIGENTE'", Credito, Razon, supervisor)
    End Sub

End Module
