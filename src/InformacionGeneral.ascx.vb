' Shows a read-only summary of the current credit account inside a user control, taken from
' session data. Init copies the user's code from the "Usuario" session object into a label before
' Load runs, and Load passes that label to ValidaLicencias. If that call returns 1 and the user's
' CAT_LO_MGESTION is nonzero, the first request fills the fields from the "Credito" session
' object. Any other result ends the session and redirects. Unexpected errors are forwarded through
' SendMail to EnviarCorreo.
Imports Microsoft.VisualBasic
Imports System.Web.UI.WebControls

Public Class InformacionGeneral
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Runs before Page_Load, so the label already holds the user code that the license check
    ''' reads; without a "Usuario" entry the label keeps its markup value.
    ''' </summary>
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        If Not Session("Usuario") Is Nothing Then
            Dim objusuario As USUARIO
            objusuario = Session("Usuario")
            LblCat_Lo_Usuario.Text = objusuario.CAT_LO_USUARIO
        End If
    End Sub


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' Only a return of 1 lets the page go on; any other value clears and abandons the
            ' session.
            If ValidaLicencias(300, LblCat_Lo_Usuario.Text, "", "", 1) = 1 Then
                ' Val turns non-numeric text such as "abc" into 0, which sends the user to the
                ' login page as well.
                If Val(CType(Session("Usuario"), USUARIO).CAT_LO_MGESTION) = 0 Then
                    ' This redirect ends the response by raising ThreadAbortException, which the
                    ' first Catch swallows so it is not mailed as an error.
                    Response.Redirect("LogIn.aspx")
                Else
                    ' Filling only on the first request keeps postbacks from overwriting what the
                    ' controls carry.
                    If Not IsPostBack Then
                        Llenar()
                    End If
                End If
            Else
                Session.Clear()
                Session.Abandon()
                ' Passing False skips the thread abort, so execution simply falls through to End
                ' Try.
                Response.Redirect("ExpiroSesion.aspx", False)
            End If


        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            SendMail("Page_Load", ex, TxtPR_CD_NOMBRE.Text, "", LblCat_Lo_Usuario.Text)

        End Try


    End Sub

    Sub Llenar()
        ' If the "Credito" entry is absent, objcred is Nothing and the next line throws, which
        ' Page_Load catches and mails.
        Dim objcred As Credito = Session("Credito")

        ' A credit with a blank PR_MC_CREDITO leaves every control untouched.
        If objcred.PR_MC_CREDITO <> "" Then

            Me.TxtPR_CD_CALLEYNUM.Text = objcred.PR_CD_CALLEYNUM
            Me.TxtPR_CD_CIUDAD.Text = objcred.PR_CD_CIUDAD
            Me.TxtPR_CD_COLONIA.Text = objcred.PR_CD_COLONIA
            Me.TxtPR_CD_CP.Text = objcred.PR_CD_CP
            Me.TxtPR_CD_EMAIL.Text = objcred.PR_CD_EMAIL
            Me.TxtPR_CD_ESTADO.Text = objcred.PR_CD_ESTADO
            Me.TxtPR_CD_NOMBRE.Text = objcred.PR_CD_NOMBRE
            Me.TxtPR_CD_RFC.Text = objcred.PR_CD_RFC
            Me.TxtRegion.Text = objcred.REGION
            Me.TxtPR_CA_DIASWO.Text = objcred.PR_CA_DIASWO
            Me.TxtPR_CA_MARCACAMPESPSEGM.Text = objcred.PR_CA_MARCACAMPESPSEGM
            Me.TxtPR_CA_ONUSOFFUS.Text = objcred.PR_CA_ONUSOFFUS
            Me.TxtPR_CA_PORTAFOLIO.Text = objcred.PR_CA_PORTAFOLIO
            Me.TxtPR_CA_RECOMENDOUOU.Text = objcred.PR_CA_RECOMENDOUOU
            Me.TxtPR_CA_RECOMENINFERIDA.Text = objcred.PR_CA_RECOMENINFERIDA
            Me.TxtPR_CA_SEGMENTO.Text = objcred.PR_CA_SEGMENTO
            Me.TxtPR_CA_FECHACAMBIOSTAT.Text = objcred.PR_CA_FECHACAMBIOSTAT
            Me.TxtPR_CA_STATUSNEGO_DESC.Text = objcred.PR_CA_STATUSNEGO_DESC

            ' Money amounts pass through to_money; the other values are shown as stored.
            Me.TxtPR_CF_COMPRASDISP.Text = to_money(objcred.PR_CF_COMPRASDISP)
            Me.TxtPR_CF_DIACORTE.Text = objcred.PR_CF_DIACORTE
            Me.TxtPR_CF_FECHAWRITEOFF.Text = objcred.PR_CF_FECHAWRITEOFF
            Me.TxtPR_CF_MESLIBRO.Text = objcred.PR_CF_MESLIBRO
            Me.TxtPR_CF_MESVENCIDO.Text = objcred.PR_CF_MESVENCIDO
            Me.TxtPR_CF_SALDOACTUAL.Text = to_money(objcred.PR_CF_SALDOACTUAL)
            Me.TxtPR_CF_SALDOVENCIDO.Text = to_money(objcred.PR_CF_SALDOVENCIDO)
            Me.TxtPR_CA_FECHASIGNA.Text = objcred.PR_CA_FECHASIGNA
            Me.TxtDiasTermino.Text = objcred.DIASTERMINO
            Me.TxtFechaTermino.Text = objcred.FECHATERMINO
            Me.TxtPR_CA_MATRIZSECOUOU.Text = objcred.PR_CA_MATRIZSECOUOU

            ' The roll-back and minimum-payment fields are made visible only for the "Back End"
            ' product; nothing here hides them, so their markup decides other products.
            If objcred.PR_MC_PRODUCTO = "Back End" Then
                Me.TxtRollBack.Visible = True
                Me.LblRollBack.Visible = True
                Me.TxtRollBack.Text = to_money(objcred.ROLLBACK)
                Me.Txtpr_cf_minimopagar.Visible = True
                Me.Lblpr_cf_minimopagar.Visible = True
                Me.Txtpr_cf_minimopagar.Text = to_money(objcred.PR_CF_MINIMOPAGAR)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Forwards to EnviarCorreo with this page's name fixed as the error source.
    ''' </summary>
    Private Sub SendMail(ByRef evento As String, ByVal ex As Exception, ByVal Cuenta As String, ByVal Captura As String, ByVal usr As String)
        EnviarCorreo("InformacionGeneral.aspx", evento, ex, Cuenta, Captura, usr)
    End Sub


End Class
