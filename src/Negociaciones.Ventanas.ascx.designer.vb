Option Strict On
Option Explicit On


Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl
    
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
End Class
