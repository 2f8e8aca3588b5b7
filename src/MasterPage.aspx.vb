' The main screen: loads a credit by its number into Session("Credito") and Session("Aplicacion"),
' then hosts the information controls and the negotiation control the agent picks.
Partial Public Class Principal
    Inherits System.Web.UI.Page

    Protected WithEvents TKSMMaster As AjaxControlToolkit.ToolkitScriptManager
    Protected WithEvents LblCat_Lo_Nombre As Label
    Protected WithEvents LblCat_Lo_Usuario As Label
    Protected WithEvents BtnSalir As LinkButton
    Protected WithEvents TxtCredito As TextBox
    Protected WithEvents BtnBuscar As Button
    Protected WithEvents DdlControl As DropDownList
    Protected WithEvents LblMensaje As Label
    Protected WithEvents LblCredito As Label
    Protected WithEvents LblNombre As Label
    Protected WithEvents PhInformacion As PlaceHolder
    Protected WithEvents PhNegociacion As PlaceHolder

    ' The controls that show the loaded credit.
    Private ReadOnly Informacion() As String = {"InformacionGeneral.ascx", "InformacionFinanciera.ascx"}

    ''' <summary>
    ''' Dynamic controls are added in Init, before view state and postback events are processed, so
    ''' the hosted controls keep their state and their events fire on postback.
    ''' </summary>
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init
        Dim U As USUARIO = Session("USUARIO")
        If U Is Nothing Then
            ' This overload ends the response, so none of the lines below run for a visitor
            ' without a session user.
            Response.Redirect("LogIn.aspx")
        End If
        ' The licence call is repeated on every request to this page. Any result but 1 wipes the
        ' session before leaving for ExpiroSesion.aspx.
        If ValidaLicencias(300, U.CAT_LO_USUARIO, "", "", 1) <> 1 Then
            Session.Clear()
            Session.Abandon()
            Response.Redirect("ExpiroSesion.aspx")
        End If
        LblCat_Lo_Nombre.Text = U.CAT_LO_NOMBRE
        LblCat_Lo_Usuario.Text = U.CAT_LO_USUARIO
        Dim Cred As Credito = Session("Credito")
        If Cred IsNot Nothing Then
            LblCredito.Text = Cred.PR_MC_CREDITO
            LblNombre.Text = Cred.PR_CD_NOMBRE
            ' The information controls are added only when a credit is loaded, so before the first
            ' search both placeholders stay empty.
            For Each Control As String In Informacion
                PhInformacion.Controls.Add(LoadControl(Control))
            Next
            ' Session("Control") holds the path chosen in DdlControl. A missing entry compares
            ' equal to "" in VB, so nothing is loaded until one is picked.
            If Session("Control") <> "" Then PhNegociacion.Controls.Add(LoadControl(Session("Control")))
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            DdlControl.SelectedValue = If(Session("Control"), "")
            ' Session("Mensajes") carries a message across a redirect. It is cleared after being
            ' shown, so it appears only once.
            If Session("Mensajes") <> "" Then
                LblMensaje.Text = Session("Mensajes")
                Session("Mensajes") = ""
            End If
        End If
    End Sub

    Protected Sub BtnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnBuscar.Click
        ' The LEFT JOIN keeps a credit with no aplicacion row, leaving accion and nopago as
        ' DBNull, which the lines below turn into "". If several rows match, only the first is
        ' used.
        Dim Dst As DataSet = Consulta("SELECT c.*, a.accion, a.nopago FROM creditos c LEFT JOIN aplicacion a ON a.credito = c.pr_mc_credito WHERE c.pr_mc_credito = @p1", "CREDITO", TxtCredito.Text.Trim)
        If Dst.Tables(0).Rows.Count = 0 Then
            LblMensaje.Text = "El Crédito " & TxtCredito.Text.Trim & " No Existe"
            Exit Sub
        End If
        Dim Fila As DataRow = Dst.Tables(0).Rows(0)
        Session("Credito") = Credito.Desde(Fila)
        Dim App As New Aplicacion
        App.ACCION = If(IsDBNull(Fila("accion")), "", Fila("accion"))
        App.NOPAGO = If(IsDBNull(Fila("nopago")), "", Fila("nopago"))
        Session("Aplicacion") = App
        ' A fresh request lets the hosted controls fill for the new credit.
        Response.Redirect("MasterPage.aspx", False)
    End Sub

    Protected Sub DdlControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DdlControl.SelectedIndexChanged
        ' The choice is kept in Session and the page is reloaded, because Page_Init of the next
        ' request is what adds the chosen control.
        Session("Control") = DdlControl.SelectedValue
        Response.Redirect("MasterPage.aspx", False)
    End Sub

    ' Mono indents a multi-line box's text after its new line, and a browser drops only the new line:
    ' without indentation the text comes back as it was typed.
    Protected Overrides Function CreateHtmlTextWriter(ByVal tw As IO.TextWriter) As HtmlTextWriter
        Return New HtmlTextWriter(tw, "")
    End Function

    Protected Sub BtnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSalir.Click
        ' The session user must still be present here, and the user name comes from the label that
        ' Page_Init filled. The session is cleared only after this call.
        ValidaLicencias(CType(Session("USUARIO"), USUARIO).Licencias, LblCat_Lo_Usuario.Text, "", Date.Now, 4)
        Session.Clear()
        Session.Abandon()
        Response.Redirect("LogIn.aspx", False)
    End Sub

End Class
