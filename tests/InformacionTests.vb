Imports System.Text.RegularExpressions

' The credit's general and financial information on the main screen, driven over HTTP.
Public Class InformacionTests

    ' The text of a box of one hosted control: the page names the controls' boxes by the id the
    ' control gets (ctl02_...), so the control is found by a box only it holds.
    Private Shared Function Campo(ByVal N As Navegador, ByVal Propio As String, ByVal Id As String) As String
        ' The regex captures the generated prefix before the control's own box id. An empty prefix
        ' means the control is not rendered, and the test fails here rather than on a null later.
        Dim Prefijo As String = Regex.Match(N.Html, "id=""(\w+)_" & Propio & """").Groups(1).Value
        Assert.NotEqual("", Prefijo)
        Return N.Texto(Prefijo & "_" & Id)
    End Function

    ''' <summary>
    ''' Boxes of the general-information control, located through its name box.
    ''' </summary>
    Private Shared Function General(ByVal N As Navegador, ByVal Id As String) As String
        Return Campo(N, "TxtPR_CD_NOMBRE", Id)
    End Function

    ''' <summary>
    ''' Boxes of the financial control, located through its client-number box. Both controls hold a
    ''' TxtPR_CF_SALDOACTUAL box, so the prefix decides which one is read.
    ''' </summary>
    Private Shared Function Financiera(ByVal N As Navegador, ByVal Id As String) As String
        Return Campo(N, "TxtPR_CF_NUMCLIENTE", Id)
    End Function

    <Fact>
    Public Sub Cargar_un_credito_muestra_su_informacion_general_y_financiera()
        Dim N As Navegador = Navegador.ConCredito("agente1", "1000000001")
        Assert.Equal("JUAN PEREZ GARCIA", General(N, "TxtPR_CD_NOMBRE"))
        Assert.Equal("AV REFORMA 100", General(N, "TxtPR_CD_CALLEYNUM"))
        Assert.Equal("JUAREZ", General(N, "TxtPR_CD_COLONIA"))
        Assert.Equal("06600", General(N, "TxtPR_CD_CP"))
        Assert.Equal("SEG A", General(N, "TxtPR_CA_SEGMENTO"))
        Assert.Equal("01/11/2026", General(N, "TxtPR_CA_FECHASIGNA"))
        Assert.Equal("28/01/2027", General(N, "TxtFechaTermino"))
        Assert.Equal("$12,000.00", General(N, "TxtPR_CF_SALDOACTUAL"))
        ' Texto returns Nothing when the id is absent, so these two boxes are not rendered at all
        ' for this credit, unlike for credit 1000000002.
        Assert.Null(General(N, "TxtRollBack"))
        Assert.Null(General(N, "Txtpr_cf_minimopagar"))
        Assert.Equal("$12,000.00", Financiera(N, "TxtPR_CF_SALDOACTUAL"))
        Assert.Equal("$1,500.00", Financiera(N, "TxtPR_CF_INTERESESORDINARIOS"))
        Assert.Equal("$12.80", Financiera(N, "TxtPR_CF_IVALIQUIDACION"))
        Assert.Equal("C0001", Financiera(N, "TxtPR_CF_NUMCLIENTE"))
        Assert.Equal("15/08/2026", Financiera(N, "TxtPR_CF_FECHAULTPAG"))
        ' The _ASG boxes hold balances at assignment, kept apart from the current balances above.
        Assert.Equal("$11,250.00", Financiera(N, "TxtPR_CF_SALDOACTUAL_ASG"))
        Assert.Equal("$270.00", Financiera(N, "TxtPR_CF_INTERESMORATOTARDIO_ASG"))
        Assert.Equal("ONUS", Financiera(N, "TxtPR_CA_ONUSOFFUS_ASG"))
    End Sub

    <Fact>
    Public Sub Credito_Back_End_muestra_rollback_y_minimo_a_pagar()
        Dim N As Navegador = Navegador.ConCredito("agente1", "1000000002")
        ' For this credit the general control renders the rollback label and the two boxes that
        ' credit 1000000001 lacks.
        Assert.Equal("Roll Back", General(N, "LblRollBack"))
        Assert.Equal("$1,200.00", General(N, "TxtRollBack"))
        Assert.Equal("$2,500.00", General(N, "Txtpr_cf_minimopagar"))
    End Sub

    <Fact>
    Public Sub Credito_sin_historia_de_asignacion_deja_vacios_los_saldos_a_la_asignacion()
        Dim N As Navegador = Navegador.ConCredito("agente1", "1000000005")
        Assert.Equal("LUIS MARTINEZ RUIZ", General(N, "TxtPR_CD_NOMBRE"))
        Assert.Equal("$9,500.00", Financiera(N, "TxtPR_CF_SALDOACTUAL"))
        ' Without assignment history every _ASG box is rendered but empty, in contrast to the
        ' absent boxes of the first test.
        For Each Id As String In {"TxtPR_CF_COMPRASDISP_ASG", "TxtPR_CF_SALDOACTUAL_ASG", "TxtPR_CF_SALDOVENCIDO_ASG", "TxtPR_CF_COMISIONES_ASG",
                                  "TxtPR_CF_GASTOSCBZ_ASG", "TxtPR_CF_INTERESESORDINARIOS_ASG", "TxtPR_CF_IVAINTERESORDINARIO_ASG",
                                  "TxtPR_CF_INTERESMORATORSTASA_ASG", "TxtPR_CF_IVAINTERMORATORIO_ASG", "TxtPR_CF_INTERESMORATOTARDIO_ASG", "TxtPR_CA_ONUSOFFUS_ASG"}
            Assert.Equal("", Financiera(N, Id))
        Next
    End Sub
End Class
