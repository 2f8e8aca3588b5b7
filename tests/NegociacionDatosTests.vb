Imports System.Globalization
Imports System.IO

' Rules of the negotiation data layer, called directly against the demo database.
' Credit 1000000003 (withdrawn, so no screen negotiates on it) is used only here.
Public Class NegociacionDatosTests

    ''' <summary>
    ''' A date relative to today in dd/MM/yyyy, the format the negotiation layer takes and returns.
    ''' </summary>
    Private Shared Function Dia(ByVal Dias As Integer) As String
        Return Date.Today.AddDays(Dias).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Saves one installment on credit 1000000003 with fixed plan fields. Only the amount, date,
    ''' installment number and last flag vary, and the second call passes 1 as that flag.
    ''' </summary>
    Private Shared Sub GuardarPago(ByVal Monto As String, ByVal Fecha As String, ByVal Numero As String, ByVal Ultimo As String)
        Class_Negociaciones.GuardarNego("1000000003", "Front End", Monto, Fecha, "agente1", "Negociacion", Numero, "Telefonica", "AG01", "PR", "NEGOCIACIÓN", "N1", "",
                                        "5512345678 OUT S 3000", "", "5512345678", "0", "CB01", Ultimo, "", "PFN25", "", "MONTHLY", "5000", "3000", "", "", "2", "", "", "2")
    End Sub

    <Fact>
    Public Sub Promesa_vigente_tras_guardar_y_cero_tras_cancelar()
        ' Payments are deleted before promises. VariosQ in mode 7 then answers 0,0, meaning no
        ' current promise.
        Bd.Valor("DELETE FROM promesa_pagos WHERE credito = '1000000003'")
        Bd.Valor("DELETE FROM promesas WHERE credito = '1000000003'")
        Assert.Equal("0,0", Class_CapturaVisitas.VariosQ("1000000003", "agente1", 7))

        GuardarPago("1500", Dia(3), "1", "0")
        GuardarPago("1500", Dia(33), "2", "1")
        ' With two installments saved, VariosQ reports the first one as its amount with two
        ' decimals and its date.
        Assert.Equal("1500.00," & Dia(3), Class_CapturaVisitas.VariosQ("1000000003", "agente1", 7))
        Dim Calendario As DataTable = Class_Negociaciones.LlenarElementosNego("1000000003", "", "", 6).Tables(0)
        Assert.Equal(2, Calendario.Rows.Count)
        Assert.Equal(Dia(33), Calendario.Rows(1)("Fecha"))
        Assert.Equal("$1,500.00", Calendario.Rows(1)("Monto"))

        ' The PDF is written under Salida beside the test binaries and named after the credit.
        ' Only its %PDF header is checked.
        Class_GenPDF.GenerarPDFTC(0, "1000000003", "agente1", "CLASICA", "Pago A 90 Dias", "")
        Dim Pdf As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Salida", "1000000003.pdf")
        Assert.StartsWith("%PDF", File.ReadAllText(Pdf).Substring(0, 4))

        ' The reason and the credit travel in one string, with the credit after the last comma.
        ' The commas inside the reason stay in the stored motive.
        Class_MasterPage.CancelarPP("no puede pagar, cambio de trabajo,1000000003", "supervisor1", 9)
        Assert.Equal("0,0", Class_CapturaVisitas.VariosQ("1000000003", "agente1", 7))
        Assert.Equal("no puede pagar, cambio de trabajo|supervisor1",
                     Bd.Valor("SELECT motivo_cancelacion || '|' || supervisor_cancela FROM promesas WHERE credito = '1000000003'"))
    End Sub

    <Fact>
    Public Sub Fechas_del_calendario_cuentan_meses_desde_el_segundo_pago()
        ' The second argument is the second payment's date. Installment 2 falls one month after it
        ' and installment 4 three months after, with a month-end day clamped to the shorter month.
        Assert.Equal("28/02/2026", Class_Negociaciones.LlenarElementosNego("05/01/2026", "31/01/2026", 2, 1).Tables("ELEMENTOS").Rows(0)("Fecha"))
        Assert.Equal("30/04/2026", Class_Negociaciones.LlenarElementosNego("05/01/2026", "31/01/2026", 4, 1).Tables("ELEMENTOS").Rows(0)("Fecha"))
    End Sub

    <Fact>
    Public Sub Permiso_de_cancelar_y_de_dictamen_solo_con_contrasena_y_facultad()
        ' Both modes grant permission only when the password matches and the user holds the
        ' faculty. A wrong password or an agent gives 0.
        For Each Modo As Integer In {5, 7}
            Assert.Equal(0, Class_Negociaciones.LlenarElementosNego("supervisor1", "otra", "", Modo).Tables("ELEMENTOS").Rows(0)("Permiso"))
            Assert.Equal(0, Class_Negociaciones.LlenarElementosNego("agente1", "agente1", "", Modo).Tables("ELEMENTOS").Rows(0)("Permiso"))
            Assert.Equal(1, Class_Negociaciones.LlenarElementosNego("supervisor1", "supervisor1", "", Modo).Tables("ELEMENTOS").Rows(0)("Permiso"))
        Next
    End Sub

    <Fact>
    Public Sub Autorizar_negociacion_distingue_contrasena_mala_y_falta_de_permiso()
        ' A wrong password is reported as INCORRECTO. A correct password without permission gives
        ' something other than 1.
        Assert.Equal("INCORRECTO", Class_CapturaVisitas.VariosQ("otra", "supervisor1", 11))
        Assert.Equal("1", Class_CapturaVisitas.VariosQ("supervisor1", "supervisor1", 11))
        Assert.NotEqual("1", Class_CapturaVisitas.VariosQ("agente1", "agente1", 11))
    End Sub

    <Fact>
    Public Sub Etiqueta_por_tipo_producto_y_descuento_o_no_existe()
        ' A combination of term, type and the other two arguments that has no tag yields the text
        ' No existe etiqueta instead of a tag.
        Assert.Equal("PFU60", Class_Negociaciones.Etiquetar("60", "Pago Unico", "Front End", "CLASICA"))
        Assert.Equal("No existe etiqueta", Class_Negociaciones.Etiquetar("60", "Pago Unico", "Otro", "CLASICA"))
        Assert.Equal("No existe etiqueta", Class_Negociaciones.Etiquetar("30", "Plan De Pagos Sin Quita De Capital", "Front End", "CLASICA"))
    End Sub

End Class
