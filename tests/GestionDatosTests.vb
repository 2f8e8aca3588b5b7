Imports System.Web.UI.WebControls

' Rules of the capture data layer (lists, phones, e-mails, history), called directly. Rows written
' here belong to credit 9000000001, which no screen loads.
Public Class GestionDatosTests

    ''' <summary>
    ''' Every row these tests create or delete is keyed by this credit, so Limpiar removes only
    ''' their own rows.
    ''' </summary>
    Private Const Credito As String = "9000000001"

    ''' <summary>
    ''' Clears this credit's phones, e-mails and records so a test that reads its rows back starts
    ''' with none of them.
    ''' </summary>
    Private Sub Limpiar()
        Bd.Valor("DELETE FROM telefonos WHERE credito = @p1", Credito)
        Bd.Valor("DELETE FROM correos WHERE credito = @p1", Credito)
        Bd.Valor("DELETE FROM gestiones WHERE credito = @p1", Credito)
    End Sub

    <Fact>
    Public Sub Las_listas_empiezan_en_Seleccione_seleccionado_y_sus_valores_llevan_codigo_y_color()
        Dim Lista As New DropDownList
        ' A stale item is planted and selected so the test can check that filling drops the old
        ' items and moves the selection back to the first entry.
        Lista.Items.Add(New ListItem("Viejo", "GTXX,0,1"))
        Lista.Items(0).Selected = True
        Class_MasterPage.LlenarElementosMaster(Lista, "'GT'", "Front End", "AGT", "1,3", "2,3", 2)
        Assert.Equal("Seleccione", Lista.Items(0).Value)
        Assert.Equal(0, Lista.SelectedIndex)
        Assert.Null(Lista.Items.FindByValue("GTXX,0,1"))
        Assert.True(Lista.Items.Count > 40)
        For Each Elemento As ListItem In Lista.Items
            If Elemento.Value <> "Seleccione" Then
                ' Each value must split into three comma-separated fields: a four-character code
                ' first and a last field of 1, 2 or 3.
                Dim Campos() As String = Elemento.Value.Split(","c)
                Assert.Equal(3, Campos.Length)
                Assert.Equal(4, Campos(0).Length)
                Assert.Contains(Campos(2), {"1", "2", "3"})
                Assert.NotEqual("", Elemento.Text)
            End If
        Next
        Assert.Contains(Lista.Items.Cast(Of ListItem), Function(i) i.Value.StartsWith("GTPP,"))

        ' A second fill with another group must leave only codes starting with GD or GO after the
        ' Seleccione entry.
        Class_MasterPage.LlenarElementosMaster(Lista, "'GD'", "Front End", "AGT", "2,3", "4,3", "5")
        Assert.True(Lista.Items.Cast(Of ListItem).Skip(1).All(Function(i) i.Value.StartsWith("GD") Or i.Value.StartsWith("GO")))
        ' A group string without quotes yields a short list of Seleccione plus six entries, with
        ' Seleccione still selected.
        Class_MasterPage.LlenarElementosMaster(Lista, "IN", "Front End", "AGT", "1,3", "2,3", 1)
        Assert.Equal(7, Lista.Items.Count)
        Assert.Equal("Seleccione", Lista.SelectedValue)
    End Sub

    <Fact>
    Public Sub Telefonos_da_diez_columnas_en_orden_y_la_ultima_es_estatus_y_fecha()
        Dim Dst As DataSet = Class_MasterPage.Telefonos("1000000003", "", "", "", "", 0, "", "")
        Dim Tabla As DataTable = Dst.Tables(0)
        Assert.Equal("Telefonos", Tabla.TableName)
        Assert.Equal({"TELEFONO", "LIKES", "FECHALIKES", "DISLIKES", "FECHADISLIKES", "TAG", "TIPOCAMPO", "CUALLAMADA", "IMAGEN", "ESTATUS"},
                     Tabla.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        Assert.True(Tabla.Rows.Count >= 2)
        For Each Fila As DataRow In Tabla.Rows
            Dim Estatus As String = Fila("ESTATUS")
            Assert.Equal(11, Estatus.Length)
            Date.ParseExact(Estatus.Substring(1, 10), "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        Next
    End Sub

    <Fact>
    Public Sub Un_telefono_en_lista_negra_o_ya_agregado_se_reporta_y_lo_agregado_se_lista()
        Limpiar()
        ' Anything other than "0" is a report. The same number is refused under C0001 but accepted
        ' under C0002.
        Assert.NotEqual("0", Class_InformacionAdicional.ValidarTelefono("C0001", "5599999999", "", 4))
        Assert.Equal("0", Class_InformacionAdicional.ValidarTelefono("C0002", "5599999999", "", 4))
        ' Before the add, the credit's own number passes. After AgregarTelefono_IA it is reported
        ' as already present.
        Assert.Equal("0", Class_InformacionAdicional.ValidarTelefono(Credito, "5511112222", "", 3))

        Class_InformacionAdicional.AgregarTelefono_IA("", Credito, "Front End", "", "5511112222", "Oficina", "5512345678", "JUAN PEREZ", "123", "12:00", "12:00", "agente1", "AG01", "Captura", "GO", "IA 5511112222", 2)
        Class_InformacionAdicional.AgregarCorreo_IA("0", Credito, "Front End", "", "5512345678", "nuevo@example.com", "1", "agente1", "AG01", "Captura", "Personal", "GO", "IA nuevo@example.com", 3)

        Assert.NotEqual("0", Class_InformacionAdicional.ValidarTelefono(Credito, "5511112222", "", 3))
        ' Mode 0 lists phones and mode 5 lists e-mails. Each is read from its first row because
        ' Limpiar left only the rows just added.
        Dim Fila As DataRow = Class_MasterPage.Telefonos(Credito, "", "", "", "", 0, "", "").Tables("Telefonos").Rows(0)
        Assert.Equal("5511112222", Fila("TELEFONO"))
        Assert.Equal("Oficina", Fila("TIPOCAMPO"))
        ' ESTATUS is one flag character followed by a dd/MM/yyyy date, and a freshly added phone
        ' carries 1 with today's date.
        Assert.Equal("1" & Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), Fila("ESTATUS"))
        Assert.Equal("nuevo@example.com", Class_MasterPage.Telefonos(Credito, "", "", "", "", 5, "", "").Tables(0).Rows(0)("CORREO"))
        Assert.Equal("123", Bd.Valor("SELECT extension FROM telefonos WHERE credito = @p1", Credito))
    End Sub

    <Fact>
    Public Sub Una_gestion_sin_comentario_se_guarda_y_devuelve_su_id()
        Limpiar()
        ' An empty comment argument must be stored as an empty string. The returned id is used to
        ' read the row back.
        Dim Id As Object = Class_MasterPage.GuradarGestion(Credito, "Front End", "agente1", "GT", "PROMESA DE PAGO", "PP", "", Nothing, 0, "5512345678", "AG01", "", "", "A1", "0", "CB01", 2, "", "", "SEG A", "TEL_CASA", "Casa", "C0001", "", 1, "", "", "supervisor1", "supervisor1", "")
        Assert.Equal("", Bd.Valor("SELECT comentario FROM gestiones WHERE id = @p1", Id))
        ' The concatenation checks three columns in one scalar read. The credit condition keeps an
        ' id from another credit from matching.
        Assert.Equal("PROMESA DE PAGO|1|supervisor1", Bd.Valor("SELECT resultado || '|' || tipo_registro || '|' || solicitante FROM gestiones WHERE id = @p1 AND credito = @p2", Id, Credito))
    End Sub

    <Fact>
    Public Sub DDV_obligatorio_da_una_fila_tambien_sin_resultado_elegido()
        ' A placeholder code with no result chosen still returns one row whose Cuantos is 0, so
        ' Rows(0) exists. A real code gives a nonzero count.
        Assert.Equal(0, CInt(Class_MasterPage.DDVObligatorio("Sele", "", 12).Tables(0).Rows(0)("Cuantos")))
        Assert.NotEqual(0, CInt(Class_MasterPage.DDVObligatorio("GTTE", "", 12).Tables(0).Rows(0)("Cuantos")))
    End Sub

End Class
