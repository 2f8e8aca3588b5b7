Option Strict On
Option Explicit On


Partial Public Class InformacionGeneral

    '''<summary>
    '''Control LblCat_Lo_Usuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCat_Lo_Usuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblPR_CD_NOMBRE.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CD_NOMBRE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CD_NOMBRE.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CD_NOMBRE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CD_CALLEYNUM.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CD_CALLEYNUM As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CD_CALLEYNUM.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CD_CALLEYNUM As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CD_COLONIA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CD_COLONIA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CD_COLONIA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CD_COLONIA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CD_CIUDAD.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CD_CIUDAD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CD_CIUDAD.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CD_CIUDAD As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CD_CP.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CD_CP As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CD_CP.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CD_CP As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CD_ESTADO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CD_ESTADO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CD_ESTADO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CD_ESTADO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CD_RFC.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CD_RFC As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CD_RFC.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CD_RFC As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CD_EMAIL.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CD_EMAIL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CD_EMAIL.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CD_EMAIL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblRegion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblRegion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtRegion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtRegion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblRollBack.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblRollBack As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtRollBack.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtRollBack As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Lblpr_cf_minimopagar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Lblpr_cf_minimopagar As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control Txtpr_cf_minimopagar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Txtpr_cf_minimopagar As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblDiasTermino.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblDiasTermino As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtDiasTermino.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtDiasTermino As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblFechaTermino.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaTermino As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaTermino.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaTermino As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CF_SALDOVENCIDO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CF_SALDOVENCIDO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CF_SALDOVENCIDO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CF_SALDOVENCIDO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CF_SALDOACTUAL.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CF_SALDOACTUAL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CF_SALDOACTUAL.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CF_SALDOACTUAL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CF_MESVENCIDO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CF_MESVENCIDO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CF_MESVENCIDO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CF_MESVENCIDO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_DIASWO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_DIASWO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_DIASWO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_DIASWO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CF_COMPRASDISP.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CF_COMPRASDISP As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CF_COMPRASDISP.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CF_COMPRASDISP As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CF_MESLIBRO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CF_MESLIBRO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CF_MESLIBRO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CF_MESLIBRO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_SEGMENTO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_SEGMENTO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_SEGMENTO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_SEGMENTO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CF_DIACORTE.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CF_DIACORTE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CF_DIACORTE.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CF_DIACORTE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CF_FECHAWRITEOFF.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CF_FECHAWRITEOFF As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CF_FECHAWRITEOFF.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CF_FECHAWRITEOFF As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_PORTAFOLIO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_PORTAFOLIO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_PORTAFOLIO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_PORTAFOLIO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_RECOMENDOUOU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_RECOMENDOUOU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_RECOMENDOUOU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_RECOMENDOUOU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_ONUSOFFUS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_ONUSOFFUS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_ONUSOFFUS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_ONUSOFFUS As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_RECOMENINFERIDA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_RECOMENINFERIDA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_RECOMENINFERIDA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_RECOMENINFERIDA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_FECHASIGNA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_FECHASIGNA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_FECHASIGNA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_FECHASIGNA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_MATRIZSECOUOU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_MATRIZSECOUOU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_MATRIZSECOUOU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_MATRIZSECOUOU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_MARCACAMPESPSEGM.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_MARCACAMPESPSEGM As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_MARCACAMPESPSEGM.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_MARCACAMPESPSEGM As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_STATUSNEGO_DESC.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_STATUSNEGO_DESC As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_STATUSNEGO_DESC.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_STATUSNEGO_DESC As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblPR_CA_FECHACAMBIOSTAT.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_FECHACAMBIOSTAT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPR_CA_FECHACAMBIOSTAT.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPR_CA_FECHACAMBIOSTAT As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Propiedad Profile.
    '''</summary>
    '''<remarks>
    '''Propiedad generada automáticamente.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Propiedad ApplicationInstance.
    '''</summary>
    '''<remarks>
    '''Propiedad generada automáticamente.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
