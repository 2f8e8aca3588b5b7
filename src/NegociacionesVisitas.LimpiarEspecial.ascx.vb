' Resets the special section of the control: it hides each of its panels (GO, Parentesco, ACLQ,
' PV, NS) along with their labels, inputs and date images, empties the two dropdown lists, and
' puts two label captions back to fixed text.
Imports AjaxControlToolkit
Imports System.Data.OracleClient

Partial Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl


    ''' <summary>
    ''' Each field is hidden on its own as well as through its panel, so making a panel visible
    ''' later does not bring its fields back with it.
    ''' </summary>
    Protected Sub LimpiarEspecial()
        PnlGO.Visible = False
        ' Emptying the list before DataBind means no earlier entries remain after the call.
        DdlCorreoGO.Items.Clear()
        DdlCorreoGO.DataBind()

        PnlParentesco.Visible = False
        LblParentesco.Visible = False
        DdlParentesco.Visible = False
        LblNombre.Visible = False
        TxtNombre.Visible = False
        LblFechaD.Visible = False
        TxtFechaD.Visible = False
        ImgFechaD.Visible = False
        LblCiudad.Visible = False
        TxtCiudad.Visible = False
        LblActaD.Visible = False
        TxtActaD.Visible = False

        PnlACLQ.Visible = False
        LblMontoDI.Visible = False
        TxtMontoDI.Visible = False
        LblFechaDI.Visible = False
        TxtFechaDI.Visible = False
        ImgFechaDI.Visible = False
        LblPlazoDI.Visible = False
        TxtPlazoDI.Visible = False
        LblMedioDI.Visible = False
        TxtMedioDI.Visible = False
        LblAgenciaDI.Visible = False
        TxtAgenciaDI.Visible = False
        LblFolioDI.Visible = False
        DdlFolioDI.Visible = False
        LblNumeroFDI.Visible = False
        TxtNumeroFDI.Visible = False
        LblTipoDI.Visible = False
        DDlTipoDI.Visible = False

        PnlPV.Visible = False
        LblFechaPV.Visible = False
        TxtFechaPV.Visible = False
        ImgFechaPV.Visible = False
        LblMontoPV.Visible = False
        TxtMontoPV.Visible = False
        LblSecPV.Visible = False
        TxtSecPV.Visible = False
        ' The caption is reset as well as hidden, so the label shows this text again whenever the
        ' section is next displayed.
        LblSecPV.Text = "Secuencia De Pago"
        TxtMedioPV.Visible = False
        LblMedioPV.Visible = False

        PnlNS.Visible = False
        LblFechaNS.Visible = False
        TxtFechaNS.Visible = False
        ImgFechaNS.Visible = False
        LblMontoNS.Visible = False
        TxtMontoNS.Visible = False
        LblNombreNS.Visible = False
        TxtNombreNS.Visible = False
        ' The name label's caption is reset in the same way.
        LblNombreNS.Text = "Nombre"

        ' The relationship list is emptied and rebound like the GO email list.
        DdlParentesco.Items.Clear()
        DdlParentesco.DataBind()

    End Sub
End Class
