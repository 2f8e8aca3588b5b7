' Server-side logic for the Negociaciones user control: it works out a negotiated balance or
' discount and a payment plan from figures on the page, asks for credentials in a modal popup
' before saving a record, resets a set of special fields, and sends a file for download. The list
' of payment counts, the Tipo radio list and the balance textbox each post back and recompute the
' same payment fields. LblMinSaldoNego1 is state they share: it holds the balance left after a
' discount and is the base of the plan in Descuento mode. Data is also read from
' Session("Credito") and Session("ValidarDatos").
Imports System
Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Drawing
Imports System.Web.UI.HtmlControls

Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

#Region "Funciones/Sub"
    ''' <summary>
    ''' Se deshabilitan controles especiales y se vacian 
    ''' Se usa en el control Negociaciones
    ''' </summary>
    Protected Sub LimpiarEspecial()
        ' Hides every panel, label, input and date image of the GO, kinship, ACLQ, PV and NS
        ' groups. Text already typed in these inputs is kept, and only two captions are reset
        ' below.
        PnlGO.Visible = False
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
        ' Captions are restored as well as hidden, so the labels show their default wording when
        ' made visible again.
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
        LblNombreNS.Text = "Nombre"
        ' The list is emptied and then bound again, so it holds no earlier entries beyond what the
        ' binding supplies.
        DdlParentesco.Items.Clear()
        DdlParentesco.DataBind()
    End Sub
#End Region
#Region "Evento"
#Region "InfoUsuario"
    Protected Sub BtnAceptarAceptar_Click(sender As Object, e As System.EventArgs) Handles BtnAceptarAceptar.Click
        ' The password is checked before the user name, so when both are empty the password
        ' message is shown. Calling Show again keeps the popup open with the error after the
        ' postback.
        If TxtContrasenaA.Text = "" Then
            LblErrorA.Text = "Capture Una Contraseña Valida"
            MpuAceptar.Show()
        ElseIf TxtUsuarioA.Text = "" Then
            LblErrorA.Text = "Capture Un Usuario Valido"
            MpuAceptar.Show()
        Else
            ' The typed credentials go to LlenarElementosNego with mode 7 and an empty third
            ' argument. Only the Permiso column of the first row of its ELEMENTOS table is read.
            Dim Tabla = Class_Negociaciones.LlenarElementosNego(TxtUsuarioA.Text, TxtContrasenaA.Text, "", 7)
            ' A Permiso of 0 stops the save. Any other value saves the comment together with the
            ' data in Session("ValidarDatos").
            If Tabla.Tables("ELEMENTOS").Rows(0).Item("Permiso") = 0 Then
                LblErrorA.Text = "Usuario O Contraseña Incorrectos O Usuario Sin Facultades"
                MpuAceptar.Show()
            Else
                Guardar_Gestion(TxtHist_Ge_Comentario.Text, Session("ValidarDatos"))
            End If
        End If
    End Sub

    Protected Sub BtnCancelarAceptar_Click(sender As Object, e As System.EventArgs) Handles BtnCancelarAceptar.Click
        ' Only closes the popup; nothing is saved.
        MpuAceptar.Hide()
    End Sub
#End Region
#Region "CaptNego"
    Protected Sub DdlCat_Ne_Num_Pagos0_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles DdlCat_Ne_Num_Pagos0.SelectedIndexChanged
        ' Credito is read here, but it is used only in the 12-payment branch.
        Dim CreditoVariable As Credito = Session("Credito")
        ' Choosing 12 resets the plan before the branch below may refill it: the type goes back to
        ' Seleccione, the balance is hidden and emptied, and the payment fields and the base
        ' amount are cleared.
        If DdlCat_Ne_Num_Pagos0.SelectedValue = "12" Then
            TxtSaldoNegociado0.Text = ""
            RblTipo0.SelectedValue = "Seleccione"
            RblTipo0.Enabled = True
            TxtSaldoNegociado0.Visible = False
            TxtSaldoNegociado0.Enabled = True
            TxtMontoPagos12.Text = ""
            TxtPagoInicial12.Text = ""
            LblMinSaldoNego1.Text = ""
        Else
            RblTipo0.Enabled = True
            TxtSaldoNegociado0.Enabled = True
        End If
        If Not DdlCat_Ne_Num_Pagos0.SelectedValue = "Seleccione" Then
            If Not DdlCat_Ne_Num_Pagos0.SelectedValue = 12 Then
                TxtMontoPagos12.Visible = True
                TxtPagoInicial12.Visible = True
                LblMontoPagos12.Visible = True
                LblPagoInicial12.Visible = True
                If RblTipo0.SelectedValue = "Descuento" Then
                    ' The first payment is 3% of the base, and the other 97% is spread over the
                    ' remaining payments, rounded to whole units. With Descuento the base is
                    ' LblMinSaldoNego1; otherwise it is the typed balance. Example: base 10000
                    ' with 6 payments gives 300 first and 9700 / 5 = 1940 for each later payment.
                    TxtMontoPagos12.Text = Math.Round((Val(LblMinSaldoNego1.Text) - Val(LblMinSaldoNego1.Text) * 0.03) / Val((DdlCat_Ne_Num_Pagos0.SelectedValue) - 1), 0)
                    TxtPagoInicial12.Text = Math.Round(Val(LblMinSaldoNego1.Text) * 0.03, 0)
                Else
                    TxtMontoPagos12.Text = Math.Round((Val(TxtSaldoNegociado0.Text) - Val(TxtSaldoNegociado0.Text) * 0.03) / Val(((DdlCat_Ne_Num_Pagos0.SelectedValue)) - 1), 0)
                    TxtPagoInicial12.Text = Math.Round(Val(TxtSaldoNegociado0.Text) * 0.03, 0)
                End If
            Else
                ' For 12 payments the type is forced to Saldo and the balance is fixed from the
                ' available purchases figure. Code 8ZGY keeps 30% of it and 8ZGR keeps 40%, both
                ' rounded to 2 decimals. Example: 1000 gives 300 or 400. With any other code the
                ' balance stays hidden and empty from the reset above.
                If CreditoVariable.PR_CA_ONUSOFFUS_REAL = "8ZGY" Then
                    TxtSaldoNegociado0.Text = ""
                    RblTipo0.SelectedValue = "Saldo"
                    RblTipo0.Enabled = False
                    LblMinSaldoNego1.Text = Math.Round(Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) - Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) * (30 + 40) / 100, 2)
                    TxtSaldoNegociado0.Visible = True
                    TxtSaldoNegociado0.Text = Math.Round(Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) - Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) * (30 + 40) / 100, 2)
                    TxtSaldoNegociado0.Enabled = False
                ElseIf CreditoVariable.PR_CA_ONUSOFFUS_REAL = "8ZGR" Then
                    TxtSaldoNegociado0.Text = ""
                    RblTipo0.SelectedValue = "Saldo"
                    RblTipo0.Enabled = False
                    LblMinSaldoNego1.Text = Math.Round(Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) - Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) * (30 + 30) / 100, 2)
                    TxtSaldoNegociado0.Visible = True
                    TxtSaldoNegociado0.Text = Math.Round(Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) - Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) * (30 + 30) / 100, 2)
                    TxtSaldoNegociado0.Enabled = False
                End If
                ' With 12 payments no per-payment amounts are shown.
                TxtMontoPagos12.Visible = False
                TxtPagoInicial12.Visible = False
                LblMontoPagos12.Visible = False
                LblPagoInicial12.Visible = False
            End If
        End If
    End Sub

    Protected Sub RblTipo0_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles RblTipo0.SelectedIndexChanged
        ' Any change of type discards the typed value, because under Descuento it is a percentage
        ' and under Saldo it is an amount.
        LblSaldoNegociado3.Visible = False
        TxtSaldoNegociado0.Visible = False
        TxtSaldoNegociado0.Text = ""
        If Not RblTipo0.SelectedValue = "Seleccione" Then
            Dim CreditoVariable As Credito = Session("Credito")
            LblSaldoNegociado3.Visible = True
            TxtSaldoNegociado0.Visible = True
            If RblTipo0.SelectedValue = "Descuento" Then
                LblSaldoNegociado3.Text = "Descuento"
            Else
                LblSaldoNegociado3.Text = "Saldo"
            End If
            LimpiarPorTipo(6)
        End If
    End Sub

    Protected Sub TxtSaldoNegociado0_TextChanged(sender As Object, e As System.EventArgs) Handles TxtSaldoNegociado0.TextChanged
        ' Emptied first, so it holds a value only after an accepted discount; in Saldo mode it
        ' stays empty.
        LblMinSaldoNego1.Text = ""

        If RblTipo0.SelectedValue = "Descuento" Then
            If Val(TxtSaldoNegociado0.Text) > Val(LblDescuentoMaximo0.Text) Then
                TxtSaldoNegociado0.Text = ""
                LblMsj.Text = "El Descuento No Puede Ser Mayor A " & LblDescuentoMaximo0.Text
                MpuMensajes.Show()
            Else
                ' An accepted discount is a percentage taken off the available purchases figure.
                ' Example: 1000 with 25 gives 750, which becomes the base of the payment plan
                ' below.
                LblMinSaldoNego1.Text = Math.Round(Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) - Val(Funciones.No_money(TxtPR_CF_COMPRASDISP.Text)) * Val(TxtSaldoNegociado0.Text) / 100, 2)
            End If
        Else
            ' In Saldo mode the typed amount must lie between LblMinSaldoNego and the current
            ' balance, and both ends are allowed. The label texts pass through Funciones.No_money
            ' before Val, but the typed text goes to Val directly. Val stops at the first
            ' character it cannot read.
            If Val(TxtSaldoNegociado0.Text) < Val(Funciones.No_money(LblMinSaldoNego.Text)) Then
                TxtSaldoNegociado0.Text = ""
                LblMsj.Text = "El Saldo No Puede Ser Menor A " & LblMinSaldoNego.Text
                MpuMensajes.Show()
            ElseIf Val(TxtSaldoNegociado0.Text) > Val(Funciones.No_money(TxtPR_CF_SALDOACTUAL.Text)) Then
                TxtSaldoNegociado0.Text = ""
                LblMsj.Text = "El Saldo No Puede Ser Mayor A " & TxtPR_CF_SALDOACTUAL.Text
                MpuMensajes.Show()
            End If
        End If

        ' The check on "Seleccione" keeps it from the conversion to a number, as in the handler
        ' of the list. This also runs after a rejected value has been cleared, and Val of empty
        ' text is 0, so the payments then come out as 0.
        If Not DdlCat_Ne_Num_Pagos0.SelectedValue = "Seleccione" AndAlso Not DdlCat_Ne_Num_Pagos0.SelectedValue = 12 Then
            TxtMontoPagos12.Visible = True
            TxtPagoInicial12.Visible = True
            LblMontoPagos12.Visible = True
            LblPagoInicial12.Visible = True
            If RblTipo0.SelectedValue = "Descuento" Then
                ' This is the same plan as in the list's handler: 3% for the first payment and 97%
                ' over the remaining payments.
                TxtMontoPagos12.Text = Math.Round((Val(LblMinSaldoNego1.Text) - Val(LblMinSaldoNego1.Text) * 0.03) / Val((DdlCat_Ne_Num_Pagos0.SelectedValue) - 1), 0)
                TxtPagoInicial12.Text = Math.Round(Val(LblMinSaldoNego1.Text) * 0.03, 0)
            Else
                TxtMontoPagos12.Text = Math.Round((Val(TxtSaldoNegociado0.Text) - Val(TxtSaldoNegociado0.Text) * 0.03) / Val(((DdlCat_Ne_Num_Pagos0.SelectedValue)) - 1), 0)
                TxtPagoInicial12.Text = Math.Round(Val(TxtSaldoNegociado0.Text) * 0.03, 0)
            End If
        End If
    End Sub
#End Region
#End Region

    Public Sub DescargarPDF(nombre As String, strContentType As String)
        ' The file is looked for in the Salida folder under the path from Conexiones.StrRuta. The
        ' name is appended exactly as given.
        Dim Ruta As String = Conexiones.StrRuta() & "Salida/" & nombre
        Dim Archivo As New FileInfo(Ruta)
        ' Clearing first drops any buffered page output, so only the file is sent. The attachment
        ' disposition makes the browser offer a download under the file's own name.
        Response.Clear()
        Response.AddHeader("Content-Disposition", "attachment; filename=" & Archivo.Name)
        ' FileInfo.Length reads the file on disk, so the file must exist here or this line throws.
        Response.AddHeader("Content-Length", Archivo.Length.ToString())
        Response.ContentType = "application/" & strContentType
        Response.WriteFile(Ruta)
        ' Response.End stops the page so that no markup follows the file. In ASP.NET it does this
        ' by raising a ThreadAbortException.
        Response.End()
    End Sub

End Class
