Option Strict On
Option Explicit On


Partial Public Class InformacionFinanciera

    '''<summary>
    '''LblCat_Lo_Usuario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblCat_Lo_Usuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblPR_CF_SALDOACTUAL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_SALDOACTUAL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_SALDOACTUAL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_SALDOACTUAL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_SALDOVENCIDO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_SALDOVENCIDO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_SALDOVENCIDO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_SALDOVENCIDO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_COMPRASDISP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_COMPRASDISP As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_COMPRASDISP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_COMPRASDISP As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_MINIMOPAGAR control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_MINIMOPAGAR As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_MINIMOPAGAR control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_MINIMOPAGAR As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_COMISIONES control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_COMISIONES As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_COMISIONES control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_COMISIONES As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_GASTOSCBZ control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_GASTOSCBZ As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_GASTOSCBZ control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_GASTOSCBZ As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_GASTOSLIQUIDA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_GASTOSLIQUIDA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_GASTOSLIQUIDA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_GASTOSLIQUIDA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_GASTOSADMINISTRA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_GASTOSADMINISTRA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_GASTOSADMINISTRA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_GASTOSADMINISTRA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_INTERESESORDINARIOS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_INTERESESORDINARIOS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_INTERESESORDINARIOS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_INTERESESORDINARIOS As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_INTERESGASTOSCOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_INTERESGASTOSCOB As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_INTERESGASTOSCOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_INTERESGASTOSCOB As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_INTERESMORATORSTASA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_INTERESMORATORSTASA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_INTERESMORATORSTASA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_INTERESMORATORSTASA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_INTERESMORATOTARDIO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_INTERESMORATOTARDIO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_INTERESMORATOTARDIO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_INTERESMORATOTARDIO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_IVAINTERESORDINARIO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_IVAINTERESORDINARIO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_IVAINTERESORDINARIO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_IVAINTERESORDINARIO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_IVAINTERMORATORIO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_IVAINTERMORATORIO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_IVAINTERMORATORIO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_IVAINTERMORATORIO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_IVALIQUIDACION control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_IVALIQUIDACION As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_IVALIQUIDACION control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_IVALIQUIDACION As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_MESLIBRO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_MESLIBRO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_MESLIBRO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_MESLIBRO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_MESVENCIDO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_MESVENCIDO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_MESVENCIDO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_MESVENCIDO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_DIACORTE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_DIACORTE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_DIACORTE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_DIACORTE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_FECHAULTPAG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_FECHAULTPAG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_FECHAULTPAG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_FECHAULTPAG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_FECHAWRITEOFF control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_FECHAWRITEOFF As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_FECHAWRITEOFF control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_FECHAWRITEOFF As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_IMPUESTOSIVA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_IMPUESTOSIVA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_IMPUESTOSIVA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_IMPUESTOSIVA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_SEGURO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_SEGURO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_SEGURO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_SEGURO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_SOBREGIRO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_SOBREGIRO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_SOBREGIRO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_SOBREGIRO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_TARIFANUALESIVA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_TARIFANUALESIVA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_TARIFANUALESIVA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_TARIFANUALESIVA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_TARIFAXSOBREGIRO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_TARIFAXSOBREGIRO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_TARIFAXSOBREGIRO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_TARIFAXSOBREGIRO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_NUMCLIENTE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_NUMCLIENTE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_NUMCLIENTE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_NUMCLIENTE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_ONUSOFFUS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_ONUSOFFUS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_ONUSOFFUS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_ONUSOFFUS As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_SEGMENTO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_SEGMENTO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_SEGMENTO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_SEGMENTO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_DIASWO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_DIASWO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_DIASWO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_DIASWO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_PORTAFOLIO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_PORTAFOLIO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_PORTAFOLIO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_PORTAFOLIO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_RECOMENDOUOU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_RECOMENDOUOU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_RECOMENDOUOU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_RECOMENDOUOU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_RECOMENINFERIDA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_RECOMENINFERIDA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_RECOMENINFERIDA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_RECOMENINFERIDA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_AGENCIA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_AGENCIA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_AGENCIA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_AGENCIA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_TIMEZONE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_TIMEZONE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_TIMEZONE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_TIMEZONE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_SUBACT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_SUBACT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_SUBACT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_SUBACT As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_ACT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_ACT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_ACT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_ACT As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_STATUSNEGO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_STATUSNEGO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_STATUSNEGO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_STATUSNEGO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_STATUSPROM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_STATUSPROM As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_STATUSPROM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_STATUSPROM As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_SITUACIONCTA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_SITUACIONCTA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_SITUACIONCTA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_SITUACIONCTA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_PROMROTAS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_PROMROTAS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_PROMROTAS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_PROMROTAS As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_BANDERAPROM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_BANDERAPROM As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_BANDERAPROM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_BANDERAPROM As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_IDACUERDO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_IDACUERDO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_IDACUERDO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_IDACUERDO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_FECHACAMBIOSTAT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_FECHACAMBIOSTAT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_FECHACAMBIOSTAT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_FECHACAMBIOSTAT As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_TASAOUOUPAYPLA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_TASAOUOUPAYPLA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_TASAOUOUPAYPLA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_TASAOUOUPAYPLA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_TASAOUOUSETTLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_TASAOUOUSETTLE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_TASAOUOUSETTLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_TASAOUOUSETTLE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_MARCACAMPESPSEGM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_MARCACAMPESPSEGM As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_MARCACAMPESPSEGM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_MARCACAMPESPSEGM As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_EDOFUNCIONAL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_EDOFUNCIONAL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_EDOFUNCIONAL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_EDOFUNCIONAL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_QUALITYCOLLID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_QUALITYCOLLID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_QUALITYCOLLID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_QUALITYCOLLID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_MATRIZSECOUOU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_MATRIZSECOUOU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_MATRIZSECOUOU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_MATRIZSECOUOU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_COLLINDICATOR control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_COLLINDICATOR As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_COLLINDICATOR control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_COLLINDICATOR As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_LOCACION control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_LOCACION As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_LOCACION control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_LOCACION As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_CALIFRIESGOOUOU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_CALIFRIESGOOUOU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_CALIFRIESGOOUOU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_CALIFRIESGOOUOU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_LABEL4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_LABEL4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_LABEL4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_LABEL4 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_COMPRASDISP_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_COMPRASDISP_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_COMPRASDISP_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_COMPRASDISP_ASG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_SALDOACTUAL_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_SALDOACTUAL_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_SALDOACTUAL_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_SALDOACTUAL_ASG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_SALDOVENCIDO_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_SALDOVENCIDO_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_SALDOVENCIDO_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_SALDOVENCIDO_ASG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_COMISIONES_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_COMISIONES_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_COMISIONES_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_COMISIONES_ASG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_GASTOSCBZ_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_GASTOSCBZ_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_GASTOSCBZ_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_GASTOSCBZ_ASG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_INTERESESORDINARIOS_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_INTERESESORDINARIOS_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_INTERESESORDINARIOS_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_INTERESESORDINARIOS_ASG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_IVAINTERESORDINARIO_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_IVAINTERESORDINARIO_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_IVAINTERESORDINARIO_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_IVAINTERESORDINARIO_ASG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_INTERESMORATORSTASA_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_INTERESMORATORSTASA_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_INTERESMORATORSTASA_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_INTERESMORATORSTASA_ASG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_IVAINTERMORATORIO_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_IVAINTERMORATORIO_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_IVAINTERMORATORIO_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_IVAINTERMORATORIO_ASG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CF_INTERESMORATOTARDIO_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CF_INTERESMORATOTARDIO_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CF_INTERESMORATOTARDIO_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CF_INTERESMORATOTARDIO_ASG As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblPR_CA_ONUSOFFUS_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_ONUSOFFUS_ASG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPR_CA_ONUSOFFUS_ASG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPR_CA_ONUSOFFUS_ASG As Global.System.Web.UI.WebControls.TextBox

End Class
