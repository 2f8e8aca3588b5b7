Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

    '''<summary>
    '''Control PR_CD_NOMBRE.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PR_CD_NOMBRE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PR_MC_EXPEDIENTE.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PR_MC_EXPEDIENTE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control VI_FECHA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VI_FECHA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PR_CD_CALLEYNUM.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PR_CD_CALLEYNUM As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PR_CD_COLONIA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PR_CD_COLONIA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PR_CD_CIUDAD.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PR_CD_CIUDAD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PR_CD_CP.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PR_CD_CP As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PR_CA_TIPOTARJETA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PR_CA_TIPOTARJETA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PR_CF_COMPRASDISP.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PR_CF_COMPRASDISP As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PR_CF_SALDOACTUAL.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PR_CF_SALDOACTUAL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control vi_intereses.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents vi_intereses As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control vi_comisiones.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents vi_comisiones As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PR_CA_ONUSOFFUS_REAL.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PR_CA_ONUSOFFUS_REAL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CAT_BP_PORTAFOLIO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CAT_BP_PORTAFOLIO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CAT_BP_PRODUCTO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CAT_BP_PRODUCTO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblTiposNegociaciones.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblTiposNegociaciones As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlTiposNegociaciones.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlTiposNegociaciones As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LblDescuentoMaximo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblDescuentoMaximo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblDescuentoMaximo0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblDescuentoMaximo0 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblSimboloDesc.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblSimboloDesc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblNumPagos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblNumPagos As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblNumPagos0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblNumPagos0 As Global.System.Web.UI.WebControls.Label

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
    '''Control LblPr_Mc_SubProd.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPr_Mc_SubProd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPr_Mc_SubProd.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPr_Mc_SubProd As Global.System.Web.UI.WebControls.TextBox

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
    '''Control LblPR_MC_CREDITO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_MC_CREDITO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblPR_MC_PRODUCTO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_MC_PRODUCTO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblPR_CA_AGENCIA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CA_AGENCIA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblPR_MC_CODIGO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_MC_CODIGO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PnlDetalle.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlDetalle As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblFechaMax.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaMax As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblEtiquetaNego.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblEtiquetaNego As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtDescuentoCapturado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtDescuentoCapturado As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblMinSaldoNego.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMinSaldoNego As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblSaldoNegociado1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblSaldoNegociado1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control Img1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control RblTipo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RblTipo As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''Control Img2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblSaldoNegociado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblSaldoNegociado As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtSaldoNegociado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtSaldoNegociado As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control FtbTxtSaldoNegociado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents FtbTxtSaldoNegociado As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control LblMinSaldoNego0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMinSaldoNego0 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblPagoInicialU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPagoInicialU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPagoInicialU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPagoInicialU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtPagoInicialU_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPagoInicialU_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control LblFechaPagoInicialU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaPagoInicialU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaPagoInicialU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaPagoInicialU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtFechaPagoInicialU_CalendarExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaPagoInicialU_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control ImgFechaPagoInicialU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFechaPagoInicialU As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblMontoPagosU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMontoPagosU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtMontoPagosU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoPagosU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtMontoPagosU_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoPagosU_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control Img3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img3 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblFechaPagoU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaPagoU As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaPagoU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaPagoU As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtFechaPagoU_CalendarExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaPagoU_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control ImgFechaPagoU.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFechaPagoU As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Img4.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img4 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control PnlPagoUnico.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlPagoUnico As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control Img5.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img5 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblInicial90.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblInicial90 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtInicial90.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtInicial90 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtInicial90_FilteredTextBoxExtender0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtInicial90_FilteredTextBoxExtender0 As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control LblFechaInicial90.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaInicial90 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaInicial90.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaInicial90 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CETxtFechaInicial90.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CETxtFechaInicial90 As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control ImgFechaInicial90.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFechaInicial90 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Img6.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img6 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblPago190.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPago190 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPago190.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPago190 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control FTBTxtPago190.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents FTBTxtPago190 As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control LblFecha190.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFecha190 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFecha190.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFecha190 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CETxtFecha190.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CETxtFecha190 As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control ImgFecha190.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFecha190 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Img7.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img7 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblPago290.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPago290 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPago290.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPago290 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control FTBLblPago290.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents FTBLblPago290 As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control LblFecha290.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFecha290 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFecha290.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFecha290 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CETxtFecha290.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CETxtFecha290 As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control ImgFecha290.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFecha290 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Img8.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img8 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblPago390.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPago390 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPago390.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPago390 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control FTBTxtPago390.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents FTBTxtPago390 As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control LblFecha390.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFecha390 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFecha390.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFecha390 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CETxtFecha390.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CETxtFecha390 As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control ImgFecha390.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFecha390 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control PnlPago90.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlPago90 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblCat_Ne_Num_Pagos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCat_Ne_Num_Pagos As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlCat_Ne_Num_Pagos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlCat_Ne_Num_Pagos As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control Image1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblInicialPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblInicialPay As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtInicialPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtInicialPay As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control FTBTxtInicialPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents FTBTxtInicialPay As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control Image2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Image2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblFechaInicialPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaInicialPay As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaInicialPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaInicialPay As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CETxtFechaInicialPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CETxtFechaInicialPay As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control Img9.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img9 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control ImgFechaInicialPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFechaInicialPay As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblMontoMenPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMontoMenPay As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtMontoMenPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoMenPay As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control FTBTxtMontoMenPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents FTBTxtMontoMenPay As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control Img10.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img10 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblFechaMenPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaMenPay As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaMenPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaMenPay As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CETxtFechaMenPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CETxtFechaMenPay As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control Img11.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img11 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control ImgFechaMenPay.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFechaMenPay As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblSaldoReal.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblSaldoReal As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PnlCalendario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlCalendario As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control PnlParametros.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlParametros As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control BtnVisualizar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnVisualizar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnCancelarVis.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnCancelarVis As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control LblCalendario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCalendario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control GvCalendario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents GvCalendario As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Control PnlFechas.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlFechas As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblEnviarDdv.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblEnviarDdv As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlEnviarDdv.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlEnviarDdv As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LblAccion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblAccion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control RblHist_Ge_Inoutbound.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RblHist_Ge_Inoutbound As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LblMotivo_Contacto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMotivo_Contacto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlMotivo_Contacto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlMotivo_Contacto As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LblResultado_Gestion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblResultado_Gestion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlResultado_Gestion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlResultado_Gestion As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control DdlEscenario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlEscenario As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LblCorreoGO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCorreoGO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlCorreoGO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlCorreoGO As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control PnlGO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlGO As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblFechaNS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaNS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblMontoNS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMontoNS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblNombreNS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblNombreNS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaNS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaNS As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control ImgFechaNS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFechaNS As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control TxtFechaNS_CalendarExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaNS_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control TxtMontoNS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoNS As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtMontoNS_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoNS_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control TxtNombreNS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtNombreNS As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control PnlNS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlNS As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblFechaPV.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaPV As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblMontoPV.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMontoPV As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblMedioPV.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMedioPV As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblSecPV.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblSecPV As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaPV.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaPV As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control ImgFechaPV.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFechaPV As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control TxtFechaPV_CalendarExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaPV_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control TxtMontoPV.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoPV As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtMontoPV_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoPV_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control TxtMedioPV.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMedioPV As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtSecPV.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtSecPV As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtSecPV_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtSecPV_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control PnlPV.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlPV As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblMotivoIl.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMotivoIl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlMotivoIl.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlMotivoIl As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control PnlIl.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlIl As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblParentesco.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblParentesco As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblNombre.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblNombre As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlParentesco.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlParentesco As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control TxtNombre.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtNombre As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblFechaD.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblCiudad.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCiudad As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaD.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaD As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtFechaD_CalendarExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaD_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control ImgFechaD.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFechaD As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control TxtCiudad.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtCiudad As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblActaD.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblActaD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtActaD.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtActaD As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control PnlParentesco.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlParentesco As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblFolioDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFolioDI As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblNumeroFDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblNumeroFDI As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblTipoDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblTipoDI As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlFolioDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlFolioDI As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control TxtNumeroFDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtNumeroFDI As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control DDlTipoDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DDlTipoDI As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LblFechaDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaDI As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblMontoDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMontoDI As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblPlazoDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPlazoDI As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaDI As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control ImgFechaDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFechaDI As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control FechaDI_CalendarExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents FechaDI_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control TxtMontoDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoDI As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtMontoDI_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoDI_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control TxtPlazoDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPlazoDI As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblMedioDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMedioDI As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblAgenciaDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblAgenciaDI As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtMedioDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMedioDI As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtAgenciaDI.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtAgenciaDI As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control PnlACLQ.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlACLQ As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblInformacion_Adicional.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblInformacion_Adicional As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlInformacion_Adicional.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlInformacion_Adicional As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control ImgVerIA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgVerIA As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Control LblRS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblRS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlRS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlRS As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control ImgVerRS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgVerRS As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Control LblHist_Ge_Telefono.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblHist_Ge_Telefono As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtHist_Ge_Telefono.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Ge_Telefono As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control FtbTxtHist_Ge_Telefono.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents FtbTxtHist_Ge_Telefono As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control LblCampo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCampo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblTipoCampo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblTipoCampo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblPR_CD_DOM_VALIDO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPR_CD_DOM_VALIDO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlPR_CD_DOM_VALIDO.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlPR_CD_DOM_VALIDO As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control TxtHist_Ge_Comentario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Ge_Comentario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Hist_Vi_ComentarioFTB.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Hist_Vi_ComentarioFTB As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control TxtEscenario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtEscenario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control PnlColores.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlColores As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblHist_Pr_SupervisorAuto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblHist_Pr_SupervisorAuto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtHist_Pr_SupervisorAuto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Pr_SupervisorAuto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblContrasenaAuto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblContrasenaAuto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtContrasenaAuto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtContrasenaAuto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control GvCalTelefonos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents GvCalTelefonos As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Control UpnlTelefonos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents UpnlTelefonos As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''Control BtnGuardar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnGuardar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control PnlGEstion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlGEstion As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control PnlConfiguracion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlConfiguracion As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control PnlNeGociacion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlNeGociacion As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control PnlEstatus.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlEstatus As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblPromesa.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPromesa As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblHist_Pr_Supervisor.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblHist_Pr_Supervisor As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtHist_Pr_Supervisor.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Pr_Supervisor As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblContrasena.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblContrasena As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtContrasena.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtContrasena As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblHist_Pr_Motivo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblHist_Pr_Motivo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtHist_Pr_Motivo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Pr_Motivo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtHist_Pr_Motivo_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Pr_Motivo_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control BtnAceptarPromesa.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnAceptarPromesa As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control GvCalendarioVig.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents GvCalendarioVig As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Control PnlNegoVigente.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlNegoVigente As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control BtnModalMsj.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnModalMsj As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control LblMsj.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMsj As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control BtnCancelarMsj.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnCancelarMsj As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control PnlModalMsj.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlModalMsj As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control MpuMensajes.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents MpuMensajes As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''Control BtnModalTelefonos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnModalTelefonos As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnCancelarTelefonos_Hiden.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnCancelarTelefonos_Hiden As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control LblTituloTelefonos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblTituloTelefonos As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control Image3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Image3 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Telefono1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Telefono1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Ftbe_Telefono1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Ftbe_Telefono1 As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control DdlHist_Te_Tipo1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlHist_Te_Tipo1 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control TxtHist_Te_Extension1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Te_Extension1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Correo1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Correo1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Image4.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Image4 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Telefono2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Telefono2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Telefono2_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Telefono2_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control DdlHist_Te_Tipo2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlHist_Te_Tipo2 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control TxtHist_Te_Extension2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Te_Extension2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Correo2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Correo2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Image5.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Image5 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Telefono3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Telefono3 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Telefono3_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Telefono3_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control DdlHist_Te_Tipo3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlHist_Te_Tipo3 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control TxtHist_Te_Extension3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Te_Extension3 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Correo3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Correo3 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Image6.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Image6 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Telefono4.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Telefono4 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Telefono4_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Telefono4_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control DdlHist_Te_Tipo4.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlHist_Te_Tipo4 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control TxtHist_Te_Extension4.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Te_Extension4 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Correo4.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Correo4 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Image7.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Image7 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Telefono5.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Telefono5 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Telefono5_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Telefono5_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control DdlHist_Te_Tipo5.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlHist_Te_Tipo5 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control TxtHist_Te_Extension5.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtHist_Te_Extension5 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Correo5.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Correo5 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control PnlIA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlIA As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control GvRSTelefonos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents GvRSTelefonos As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Control GvRSCoreos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents GvRSCoreos As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Control PnlRS.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlRS As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LblTelefonosError.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblTelefonosError As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control BtnAceptarTelefonos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnAceptarTelefonos As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnCancelarTelefonos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnCancelarTelefonos As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control PnlModalTelefonos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlModalTelefonos As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control MpuTelefonos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents MpuTelefonos As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''Control BtnModalAceptar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnModalAceptar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control LblAceptarA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblAceptarA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblAceptarA0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblAceptarA0 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblUsuarioA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblUsuarioA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtUsuarioA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtUsuarioA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblContrasenaA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblContrasenaA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtContrasenaA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtContrasenaA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LblErrorA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblErrorA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control BtnAceptarAceptar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnAceptarAceptar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnCancelarAceptar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnCancelarAceptar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control PnlModalAceptar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlModalAceptar As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control MpuAceptar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents MpuAceptar As Global.AjaxControlToolkit.ModalPopupExtender
End Class
