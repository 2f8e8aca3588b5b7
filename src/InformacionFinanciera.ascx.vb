''' <summary>
''' A user control that shows the financial and account-attribute data of the credit held in
''' session, beside the balances recorded for that credit's assignment. On each request Page_Init
''' copies the session user's CAT_LO_USUARIO into a label, and Page_Load then uses that label for
''' the licence check, so Init must run first. Once the check passes and the user's CAT_LO_MGESTION
''' is non-zero, the first non-postback load calls Llenar. Llenar copies the session Credito into
''' the text boxes and then calls Llenar_Saldos_Asignacion for the assignment figures. Other errors
''' in Page_Load are mailed through SendMail.
''' </summary>
Public Class InformacionFinanciera
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' If no Usuario is in session, the label is left untouched, and Page_Load's licence check
        ' and error mail receive whatever text it already holds.
        If Not Session.Item("Usuario") Is Nothing Then
            Dim Usuario As USUARIO = Session.Item("Usuario")
            LblCat_Lo_Usuario.Text = Usuario.CAT_LO_USUARIO
        End If
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Response.Redirect ends the response by raising ThreadAbortException, which is caught on
        ' its own and ignored so ordinary redirects are not mailed as errors; any other exception
        ' is reported with the user label.
        Try
            ' Only a result of exactly 1 lets the page go on; any other result ends the session
            ' below.
            If Funciones.ValidaLicencias(300, LblCat_Lo_Usuario.Text, "", "", 1) = 1 Then
                ' Val yields 0 for an empty or non-numeric string, so "" or "N" sends the user to
                ' LogIn.aspx, while "1" goes on.
                If Val(DirectCast(Session.Item("Usuario"), USUARIO).CAT_LO_MGESTION) = 0 Then
                    Response.Redirect("LogIn.aspx")
                Else
                    ' Because the boxes are filled only on the first request, postbacks keep what
                    ' the text boxes posted back rather than re-reading the session credit.
                    If Not IsPostBack Then
                        Llenar()
                    End If
                End If
            Else
                ' The session is cleared and abandoned before the redirect, so no user or credit
                ' data carries over into ExpiroSesion.aspx.
                Session.Clear()
                Session.Abandon()
                Response.Redirect("ExpiroSesion.aspx")
            End If
        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            SendMail("Page_Load", ex, , , LblCat_Lo_Usuario.Text)
        End Try
    End Sub
    Public Sub Llenar()
        Dim Credito As Credito = Session.Item("Credito")

        ' In VB a Nothing string compares equal to "", so a credit with an empty or missing key
        ' leaves every box unfilled, including the assignment ones.
        If Credito.PR_MC_CREDITO <> "" Then
            ' Amount fields go through Funciones.to_money, while day, date, month, count and
            ' attribute fields such as PR_CF_DIACORTE or the PR_CA_ values are assigned as they
            ' stand.
            TxtPR_CF_COMISIONES.Text = Funciones.to_money(Credito.PR_CF_COMISIONES)
            TxtPR_CF_COMPRASDISP.Text = Funciones.to_money(Credito.PR_CF_COMPRASDISP)
            TxtPR_CF_DIACORTE.Text = Credito.PR_CF_DIACORTE
            TxtPR_CF_FECHAULTPAG.Text = Credito.PR_CF_FECHAULTPAG
            TxtPR_CF_FECHAWRITEOFF.Text = Credito.PR_CF_FECHAWRITEOFF
            TxtPR_CF_GASTOSADMINISTRA.Text = Funciones.to_money(Credito.PR_CF_GASTOSADMINISTRA)
            TxtPR_CF_GASTOSCBZ.Text = Funciones.to_money(Credito.PR_CF_GASTOSCBZ)
            TxtPR_CF_GASTOSLIQUIDA.Text = Funciones.to_money(Credito.PR_CF_GASTOSLIQUIDA)
            TxtPR_CF_IMPUESTOSIVA.Text = Funciones.to_money(Credito.PR_CF_IMPUESTOSIVA)
            TxtPR_CF_INTERESESORDINARIOS.Text = Funciones.to_money(Credito.PR_CF_INTERESESORDINARIOS)
            TxtPR_CF_INTERESGASTOSCOB.Text = Funciones.to_money(Credito.PR_CF_INTERESGASTOSCOB)
            TxtPR_CF_INTERESMORATORSTASA.Text = Funciones.to_money(Credito.PR_CF_INTERESMORATORSTASA)
            TxtPR_CF_INTERESMORATOTARDIO.Text = Funciones.to_money(Credito.PR_CF_INTERESMORATOTARDIO)
            TxtPR_CF_IVAINTERESORDINARIO.Text = Funciones.to_money(Credito.PR_CF_IVAINTERESORDINARIO)
            TxtPR_CF_IVAINTERMORATORIO.Text = Funciones.to_money(Credito.PR_CF_IVAINTERMORATORIO)
            TxtPR_CF_IVALIQUIDACION.Text = Funciones.to_money(Credito.PR_CF_IVALIQUIDACION)
            TxtPR_CF_MESLIBRO.Text = Credito.PR_CF_MESLIBRO
            TxtPR_CF_MESVENCIDO.Text = Credito.PR_CF_MESVENCIDO
            TxtPR_CF_MINIMOPAGAR.Text = Credito.PR_CF_MINIMOPAGAR
            TxtPR_CF_NUMCLIENTE.Text = Credito.PR_CF_NUMCLIENTE
            TxtPR_CF_SALDOACTUAL.Text = Funciones.to_money(Credito.PR_CF_SALDOACTUAL)
            TxtPR_CF_SALDOVENCIDO.Text = Funciones.to_money(Credito.PR_CF_SALDOVENCIDO)
            TxtPR_CF_SEGURO.Text = Credito.PR_CF_SEGURO
            TxtPR_CF_SOBREGIRO.Text = Credito.PR_CF_SOBREGIRO
            TxtPR_CF_TARIFANUALESIVA.Text = Funciones.to_money(Credito.PR_CF_TARIFANUALESIVA)
            TxtPR_CF_TARIFAXSOBREGIRO.Text = Funciones.to_money(Credito.PR_CF_TARIFAXSOBREGIRO)
            TxtPR_CA_ACT.Text = Credito.PR_CA_ACT
            TxtPR_CA_AGENCIA.Text = Credito.PR_CA_AGENCIA
            TxtPR_CA_BANDERAPROM.Text = Credito.PR_CA_BANDERAPROM
            TxtPR_CA_CALIFRIESGOOUOU.Text = Credito.PR_CA_CALIFRIESGOOUOU
            TxtPR_CA_COLLINDICATOR.Text = Credito.PR_CA_COLLINDICATOR
            TxtPR_CA_DIASWO.Text = Credito.PR_CA_DIASWO
            TxtPR_CA_EDOFUNCIONAL.Text = Credito.PR_CA_EDOFUNCIONAL
            TxtPR_CA_FECHACAMBIOSTAT.Text = Credito.PR_CA_FECHACAMBIOSTAT
            TxtPR_CA_IDACUERDO.Text = Credito.PR_CA_IDACUERDO
            TxtPR_CA_LABEL4.Text = Credito.PR_CA_LABEL4
            TxtPR_CA_LOCACION.Text = Credito.PR_CA_LOCACION
            TxtPR_CA_MARCACAMPESPSEGM.Text = Credito.PR_CA_MARCACAMPESPSEGM
            TxtPR_CA_MATRIZSECOUOU.Text = Credito.PR_CA_MATRIZSECOUOU
            TxtPR_CA_ONUSOFFUS.Text = Credito.PR_CA_ONUSOFFUS
            TxtPR_CA_PORTAFOLIO.Text = Credito.PR_CA_PORTAFOLIO
            TxtPR_CA_PROMROTAS.Text = Credito.PR_CA_PROMROTAS
            TxtPR_CA_QUALITYCOLLID.Text = Credito.PR_CA_QUALITYCOLLID
            TxtPR_CA_RECOMENDOUOU.Text = Credito.PR_CA_RECOMENDOUOU
            TxtPR_CA_RECOMENINFERIDA.Text = Credito.PR_CA_RECOMENINFERIDA
            TxtPR_CA_SEGMENTO.Text = Credito.PR_CA_SEGMENTO
            TxtPR_CA_SITUACIONCTA.Text = Credito.PR_CA_SITUACIONCTA
            TxtPR_CA_STATUSNEGO.Text = Credito.PR_CA_STATUSNEGO
            TxtPR_CA_STATUSPROM.Text = Credito.PR_CA_STATUSPROM
            TxtPR_CA_SUBACT.Text = Credito.PR_CA_SUBACT
            TxtPR_CA_TASAOUOUPAYPLA.Text = Credito.PR_CA_TASAOUOUPAYPLA
            TxtPR_CA_TASAOUOUSETTLE.Text = Credito.PR_CA_TASAOUOUSETTLE
            TxtPR_CA_TIMEZONE.Text = Credito.PR_CA_TIMEZONE


            ' The assignment figures are looked up by the same credit key just checked, and they
            ' fill the _ASG boxes that sit beside the current amounts.
            Llenar_Saldos_Asignacion(Credito.PR_MC_CREDITO)

        End If

    End Sub

    Public Sub Llenar_Saldos_Asignacion(ByVal Credito As String)
        Try

            ' Only the first row of the first table is read below. If no row comes back, the first
            ' access throws and the catch leaves every _ASG box as it was. A failure at a later
            ' column keeps the boxes already filled.
            Dim ELEMENTOSDS As DataSet = Class_Hist_Asignacion.LlenarElementosHist_Asig(Credito, 1)
            Dim ELEMENTOSDV As DataView = ELEMENTOSDS.Tables("ELEMENTOS").DefaultView

            TxtPR_CF_COMPRASDISP_ASG.Text = Funciones.to_money(ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_COMPRASDISP"))
            TxtPR_CF_SALDOACTUAL_ASG.Text = Funciones.to_money(ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_SALDOACTUAL"))
            TxtPR_CF_SALDOVENCIDO_ASG.Text = Funciones.to_money(ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_SALDOVENCIDO"))


            TxtPR_CF_COMISIONES_ASG.Text = Funciones.to_money(ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_COMISIONES"))
            TxtPR_CF_GASTOSCBZ_ASG.Text = Funciones.to_money(ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_GASTOSCBZ"))
            TxtPR_CF_INTERESESORDINARIOS_ASG.Text = Funciones.to_money(ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_INTERESESORDINARIOS"))
            TxtPR_CF_IVAINTERESORDINARIO_ASG.Text = Funciones.to_money(ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_IVAINTERESORDINARIO"))
            TxtPR_CF_INTERESMORATORSTASA_ASG.Text = Funciones.to_money(ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_INTERESMORATORSTASA"))
            TxtPR_CF_IVAINTERMORATORIO_ASG.Text = Funciones.to_money(ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_IVAINTERMORATORIO"))
            TxtPR_CF_INTERESMORATOTARDIO_ASG.Text = Funciones.to_money(ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_INTERESMORATOTARDIO"))
            ' HIST_AS_ONUSOFFUS is the one value here copied without to_money, matching how
            ' PR_CA_ONUSOFFUS is shown in Llenar.
            TxtPR_CA_ONUSOFFUS_ASG.Text = ELEMENTOSDS.Tables(0).Rows(0)("HIST_AS_ONUSOFFUS")
        Catch Ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Every report names InformacionFinanciera.aspx as its source. Page_Load supplies only the
    ''' event name, the exception and the user label, so Cuenta and Captura go out empty.
    ''' </summary>
    Private Sub SendMail(ByRef evento As String, ByVal ex As Exception, Optional ByVal Cuenta As String = "", Optional ByVal Captura As String = "", Optional ByVal usr As String = "")
        Funciones.EnviarCorreo("InformacionFinanciera.aspx", evento, ex, Cuenta, Captura, usr)
    End Sub

End Class
