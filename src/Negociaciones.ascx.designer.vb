Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

    Public Sub New()
    End Sub

    '''<summary>
    '''PR_CD_NOMBRE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PR_CD_NOMBRE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PR_MC_EXPEDIENTE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PR_MC_EXPEDIENTE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VI_FECHA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VI_FECHA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PR_CD_CALLEYNUM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PR_CD_CALLEYNUM As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PR_CD_COLONIA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PR_CD_COLONIA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PR_CD_CIUDAD control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PR_CD_CIUDAD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PR_CD_CP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PR_CD_CP As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PR_CA_TIPOTARJETA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PR_CA_TIPOTARJETA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PR_CF_COMPRASDISP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PR_CF_COMPRASDISP As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PR_CF_SALDOACTUAL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PR_CF_SALDOACTUAL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''vi_intereses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents vi_intereses As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''vi_comisiones control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents vi_comisiones As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PR_CA_ONUSOFFUS_REAL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PR_CA_ONUSOFFUS_REAL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CAT_BP_PORTAFOLIO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CAT_BP_PORTAFOLIO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CAT_BP_PRODUCTO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CAT_BP_PRODUCTO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblTiposNegociaciones control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblTiposNegociaciones As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DdlTiposNegociaciones control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DdlTiposNegociaciones As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''LblDescuentoMaximo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblDescuentoMaximo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblDescuentoMaximo0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblDescuentoMaximo0 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblSimboloDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblSimboloDesc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblNumPagos control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblNumPagos As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblNumPagos0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblNumPagos0 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblRollBack control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblRollBack As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtRollBack control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtRollBack As Global.System.Web.UI.WebControls.TextBox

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
    '''LblPr_Mc_SubProd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPr_Mc_SubProd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPr_Mc_SubProd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPr_Mc_SubProd As Global.System.Web.UI.WebControls.TextBox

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
    '''LblPR_MC_CREDITO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_MC_CREDITO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblPR_MC_PRODUCTO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_MC_PRODUCTO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblPR_CA_AGENCIA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_CA_AGENCIA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblPR_MC_CODIGO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPR_MC_CODIGO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''PnlDetalle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PnlDetalle As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''LblFechaMax control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblFechaMax As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblEtiquetaNego control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblEtiquetaNego As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblMinSaldoNego control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblMinSaldoNego As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblSaldoNegociado1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblSaldoNegociado1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Img1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Img1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''RblTipo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RblTipo As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''Img2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Img2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''LblSaldoNegociado control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblSaldoNegociado As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtSaldoNegociado control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtSaldoNegociado As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''FtbTxtSaldoNegociado control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents FtbTxtSaldoNegociado As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''LblMinSaldoNego0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblMinSaldoNego0 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblPagoInicialU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblPagoInicialU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtPagoInicialU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPagoInicialU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TxtPagoInicialU_FilteredTextBoxExtender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtPagoInicialU_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''LblFechaPagoInicialU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblFechaPagoInicialU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtFechaPagoInicialU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtFechaPagoInicialU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TxtFechaPagoInicialU_CalendarExtender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtFechaPagoInicialU_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''ImgFechaPagoInicialU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ImgFechaPagoInicialU As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''LblMontoPagosU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblMontoPagosU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtMontoPagosU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtMontoPagosU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TxtMontoPagosU_FilteredTextBoxExtender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtMontoPagosU_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Img3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Img3 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''LblFechaPagoU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblFechaPagoU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtFechaPagoU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtFechaPagoU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TxtFechaPagoU_CalendarExtender control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtFechaPagoU_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''ImgFechaPagoU control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ImgFechaPagoU As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Img4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Img4 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''PnlPagoUnico control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PnlPagoUnico As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Img5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Img5 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''LblInicial90 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblInicial90 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TxtInicial90 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtInicial90 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TxtInicial90_FilteredTextBoxExtender0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtInicial90_FilteredTextBoxExtender0 As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''LblFechaInicial90 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblFechaInicial90 As Global.System.Web.UI.WebControls.Label

End Class
