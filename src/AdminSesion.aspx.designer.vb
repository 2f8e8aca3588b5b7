Partial Public Class AdminSesion

    '''<summary>
    '''Control TKSMMaster.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TKSMMaster As Global.AjaxControlToolkit.ToolkitScriptManager

    '''<summary>
    '''Control ImgLogo_Cl.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgLogo_Cl As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control ImgLogo_Ca.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ImgLogo_Ca As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Control LblCat_Lo_Usuario1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCat_Lo_Usuario1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblCat_Lo_Usuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCat_Lo_Usuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblCat_Lo_Nombre1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCat_Lo_Nombre1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblCat_Lo_Nombre.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCat_Lo_Nombre As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblCAT_PE_PERFIL1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCAT_PE_PERFIL1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblCAT_PE_PERFIL.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCAT_PE_PERFIL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblCat_Lo_Productos1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCat_Lo_Productos1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LblCat_Lo_Productos.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblCat_Lo_Productos As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control SESION.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents SESION As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''Control GvUsuarios.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents GvUsuarios As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Control BtnRegresar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnRegresar As Global.System.Web.UI.WebControls.Button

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
    '''Control BtnModalSession.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnModalSession As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control LblSession.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LblSession As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control BtnCancelarSession.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnCancelarSession As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control PnlModalSession.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PnlModalSession As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control MpuSession.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents MpuSession As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''Control FrmMasterPage.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents FrmMasterPage As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Propiedad Profile disponible en la clase parcial.
    '''</summary>
    '''<remarks>
    '''Generado automáticamente
    '''</remarks>
    Protected Shadows ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile,Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Propiedad ApplicationInstance disponible en la clase parcial.
    '''</summary>
    '''<remarks>
    '''Generado automáticamente
    '''</remarks>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance,Global.ASP.global_asax)
        End Get
    End Property
End Class
