Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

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
    '''Control LblFechaMax0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaMax0 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblEtiquetaNego0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblEtiquetaNego0 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblMinSaldoNego2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMinSaldoNego2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblCat_Ne_Num_Pagos0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCat_Ne_Num_Pagos0 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DdlCat_Ne_Num_Pagos0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DdlCat_Ne_Num_Pagos0 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control Img13.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img13 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblSaldoNegociado2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblSaldoNegociado2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control Img14.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img14 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control RblTipo0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RblTipo0 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''Control LblSaldoNegociado3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblSaldoNegociado3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtSaldoNegociado0.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtSaldoNegociado0 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtSaldoNegociado0_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtSaldoNegociado0_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control LblMinSaldoNego1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMinSaldoNego1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblPagoInicial12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblPagoInicial12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtPagoInicial12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPagoInicial12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtPagoInicial12_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtPagoInicial12_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control Image9.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Image9 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblFechaPagoInicial12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaPagoInicial12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaPagoInicial12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaPagoInicial12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtFechaPagoInicial12_CalendarExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaPagoInicial12_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''Control ImgFechaPagoInicial12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgFechaPagoInicial12 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control Img12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Img12 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblMontoPagos12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblMontoPagos12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtMontoPagos12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoPagos12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtMontoPagos12_FilteredTextBoxExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtMontoPagos12_FilteredTextBoxExtender As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control LblFechaPago12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblFechaPago12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control TxtFechaPago12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaPago12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TxtFechaPago12_CalendarExtender.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TxtFechaPago12_CalendarExtender As Global.AjaxControlToolkit.CalendarExtender
End Class
