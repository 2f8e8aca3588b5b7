' Registers the accept button for full postbacks, then calls Llenar only on a first request made
' with a session user present.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sm = ScriptManager.GetCurrent(Page)
        ' A registered control posts back the whole page, even inside an UpdatePanel, instead of
        ' doing a partial update.
        sm.RegisterPostBackControl(BtnAceptarPromesa)

        If Session("Usuario") IsNot Nothing Then
            If IsPostBack = False Then
                Llenar()
            End If
        End If

    End Sub
End Class
