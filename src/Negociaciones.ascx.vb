Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' WithEvents lets methods of this class bind to the control's events through Handles clauses,
    ''' and ASP.NET fills each field with the control whose ID matches the field name.
    ''' </summary>
    Protected WithEvents TxtHist_Te_Extension5 As System.Web.UI.WebControls.TextBox

    Protected WithEvents Correo5 As System.Web.UI.WebControls.TextBox

    Protected WithEvents PnlIA As System.Web.UI.WebControls.Panel

    Protected WithEvents GvRSTelefonos As System.Web.UI.WebControls.GridView

    Protected WithEvents GvRSCoreos As System.Web.UI.WebControls.GridView

    Protected WithEvents PnlRS As System.Web.UI.WebControls.Panel

    Protected WithEvents LblTelefonosError As System.Web.UI.WebControls.Label

    Protected WithEvents BtnAceptarTelefonos As System.Web.UI.WebControls.Button

    Protected WithEvents BtnCancelarTelefonos As System.Web.UI.WebControls.Button

    Protected WithEvents PnlModalTelefonos As System.Web.UI.WebControls.Panel

    ''' <summary>
    ''' ModalPopupExtender from AjaxControlToolkit shows its target panel as a modal dialog in the
    ''' browser, and server code can open or close it with its Show and Hide methods.
    ''' </summary>
    Protected WithEvents MpuTelefonos As AjaxControlToolkit.ModalPopupExtender

    Protected WithEvents BtnModalAceptar As System.Web.UI.WebControls.Button

    Protected WithEvents LblAceptarA As System.Web.UI.WebControls.Label

    Protected WithEvents LblAceptarA0 As System.Web.UI.WebControls.Label

    Protected WithEvents LblUsuarioA As System.Web.UI.WebControls.Label

    Protected WithEvents TxtUsuarioA As System.Web.UI.WebControls.TextBox

    Protected WithEvents LblContrasenaA As System.Web.UI.WebControls.Label

    Protected WithEvents TxtContrasenaA As System.Web.UI.WebControls.TextBox

    Protected WithEvents LblErrorA As System.Web.UI.WebControls.Label

    Protected WithEvents BtnAceptarAceptar As System.Web.UI.WebControls.Button

    Protected WithEvents BtnCancelarAceptar As System.Web.UI.WebControls.Button

    Protected WithEvents PnlModalAceptar As System.Web.UI.WebControls.Panel

    ''' <summary>
    ''' This is a second extender, separate from MpuTelefonos, so server code can open or close each
    ''' one on its own.
    ''' </summary>
    Protected WithEvents MpuAceptar As AjaxControlToolkit.ModalPopupExtender

End Class
