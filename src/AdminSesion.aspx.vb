Imports System.Web.Services
Imports System.Data
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class AdminSesion
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Page method callable from client script with session state on. It asks
    ''' Class_Sesion.LlenarElementos in mode 3 about the given user and returns "Hola" when the
    ''' "Cuantas" value of the first row is anything but "0", and "Bye" when it is "0".
    ''' </summary>
    <WebMethod(enableSession:=True)>
    Public Shared Function KeepActiveSession(ByVal Usuario As String) As String
        Dim Dst As DataSet
        Dim Resultado As String
        Dst = Class_Sesion.LlenarElementos(Usuario, "", "", "", 3, "", "", "")

        ' If the first table comes back with no rows, Rows(0) throws and the exception reaches the
        ' calling script, because this method has no handler.
        If Dst.Tables(0).Rows(0).Item("Cuantas") <> "0" Then
            Resultado = "Hola"
        Else
            Resultado = "Bye"
        End If
        Return Resultado


    End Function

    ''' <summary>
    ''' Checks run in order. If ValidaLicencias in mode 1 does not return 1, the session is dropped
    ''' and the user goes to ExpiroSesion.aspx. Otherwise a CAT_LO_MGESTION value of 0 sends the
    ''' user to LogIn.aspx. Only past both checks is the grid filled, and only on the first request.
    ''' Any exception is mailed rather than shown.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' LblCat_Lo_Usuario already holds the user name here because Page_PreInit runs before
            ' Load and fills it.
            If ValidaLicencias(300, LblCat_Lo_Usuario.Text, "", "", 1) = 1 Then
                If Val(CType(Session("Usuario"), USUARIO).CAT_LO_MGESTION) = 0 Then
                    ' Redirect with False does not end the request. The code after it is skipped
                    ' only because it sits in the Else branch.
                    Response.Redirect("LogIn.aspx", False)
                Else
                    Session("Vive") = True
                    If Not IsPostBack Then
                        ' The key "USUARIO" reaches the same object as "Usuario", because session
                        ' keys are case-insensitive.
                        If CType(Session("USUARIO"), USUARIO).CAT_LO_MSESSION = 0 Then
                            Session.Clear()
                            Session.Abandon()
                            Response.Redirect("ExpiroSesion.aspx", False)
                            ' Without Exit Sub, execution would go on after the non-ending
                            ' redirect and call LlenarGv for an abandoned session.
                            Exit Sub
                        End If
                        LlenarGv()
                    End If

                End If
            Else
                Session.Clear()
                Session.Abandon()
                Response.Redirect("ExpiroSesion.aspx", False)
            End If
        Catch ex As Exception
            SendMail("Page_Load", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Every report names this page to EnviarCorreo. evento tells which handler failed.
    ''' </summary>
    Private Sub SendMail(ByRef evento As String, ByVal ex As Exception, Optional ByVal Cuenta As String = "", Optional ByVal Captura As String = "", Optional ByVal usr As String = "")
        EnviarCorreo("AdminSesion.aspx", evento, ex, Cuenta, Captura, usr)
    End Sub


    ''' <summary>
    ''' The row is found through the parent's naming container. The label is chosen by the character
    ''' at index 14 of the button ID, so a "3" there reads LblUsuario3. That user is passed to
    ''' ValidaLicencias in mode 4 with the current time, and the grid is rebuilt to show the change.
    ''' </summary>
    Protected Sub ImgDesconectar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        If Session("USUARIO") Is Nothing OrElse CType(Session("USUARIO"), USUARIO).CAT_LO_MSESSION = 0 Then Exit Sub
        Dim ImgDesconectar As ImageButton = CType(sender, ImageButton)
        Dim Row As GridViewRow
        Dim Lblusuario As Label
        Row = TryCast(CType(sender, Control).Parent.NamingContainer, GridViewRow)
        Lblusuario = Row.FindControl("LblUsuario" + ImgDesconectar.ID.ToString.Substring(14, 1))
        ValidaLicencias(CType(Session("USUARIO"), USUARIO).Licencias, Lblusuario.Text, "", Date.Now, 4)
        LlenarGv()
        LblMsj.Text = "Usuario Desconectado"
        MpuMensajes.Show()
    End Sub
    ''' <summary>
    ''' Turns the flat list from mode 7 into grid rows of five slots, with Usuario, Hora, Ip and
    ''' Otro columns suffixed 0 to 4. contador is the slot index. After slot 4 is written, a new row
    ''' is appended and contador goes back to 0. Seven records give a first row that is full and a
    ''' second row with slots 0 and 1. Exactly five records leave a blank trailing row.
    ''' </summary>
    Public Sub LlenarGv()
        Dim cerrar As Int32
        Dim contador As Int32 = 0

        Dim dttabla As New DataTable
        dttabla.Columns.Add("Usuario0")
        dttabla.Columns.Add("Usuario1")
        dttabla.Columns.Add("Usuario2")
        dttabla.Columns.Add("Usuario3")
        dttabla.Columns.Add("Usuario4")
        dttabla.Columns.Add("Hora0")
        dttabla.Columns.Add("Hora1")
        dttabla.Columns.Add("Hora2")
        dttabla.Columns.Add("Hora3")
        dttabla.Columns.Add("Hora4")
        dttabla.Columns.Add("Ip0")
        dttabla.Columns.Add("Ip1")
        dttabla.Columns.Add("Ip2")
        dttabla.Columns.Add("Ip3")
        dttabla.Columns.Add("Ip4")
        dttabla.Columns.Add("Otro0")
        dttabla.Columns.Add("Otro1")
        dttabla.Columns.Add("Otro2")
        dttabla.Columns.Add("Otro3")
        dttabla.Columns.Add("Otro4")

        cerrar = 0
        Dim drow As DataRow
        drow = dttabla.NewRow
        ' Adds the first row up front, so the loop always has a last row to write into, even with
        ' zero records.
        dttabla.Rows.Add()
        Dim Dst As DataSet = Class_Sesion.LlenarElementos("", "", "", "", 7, "", "", "")
        Dim Dv As DataView = Dst.Tables(0).DefaultView

        ' The loop counts through the view but reads the table rows by the same index. The two
        ' line up only while the view has no sort or filter.
        For i As Integer = 0 To Dv.Count - 1

            If contador = 4 Then
                dttabla.Rows(dttabla.Rows.Count - 1)("Usuario" & CStr(contador)) = Dst.Tables(0).Rows(i).Item("usuario")
                dttabla.Rows(dttabla.Rows.Count - 1)("Ip" & CStr(contador)) = Dst.Tables(0).Rows(i).Item("ip")
                dttabla.Rows(dttabla.Rows.Count - 1)("Hora" & CStr(contador)) = Dst.Tables(0).Rows(i).Item("hora")
                dttabla.Rows(dttabla.Rows.Count - 1)("Otro" & CStr(contador)) = Dst.Tables(0).Rows(i).Item("productos")
                dttabla.Rows.Add()
                contador = 0
            Else
                dttabla.Rows(dttabla.Rows.Count - 1)("Usuario" & CStr(contador)) = Dst.Tables(0).Rows(i).Item("usuario")
                dttabla.Rows(dttabla.Rows.Count - 1)("Ip" & CStr(contador)) = Dst.Tables(0).Rows(i).Item("ip")
                dttabla.Rows(dttabla.Rows.Count - 1)("Hora" & CStr(contador)) = Dst.Tables(0).Rows(i).Item("hora")
                dttabla.Rows(dttabla.Rows.Count - 1)("Otro" & CStr(contador)) = Dst.Tables(0).Rows(i).Item("productos")
                contador = contador + 1
            End If
        Next i
        GvUsuarios.DataSource = dttabla
        GvUsuarios.DataBind()
        ' The first five header cells are hidden.
        GvUsuarios.HeaderRow.Cells(0).Visible = False
        GvUsuarios.HeaderRow.Cells(1).Visible = False
        GvUsuarios.HeaderRow.Cells(2).Visible = False
        GvUsuarios.HeaderRow.Cells(3).Visible = False
        GvUsuarios.HeaderRow.Cells(4).Visible = False
        ' A cell is hidden wherever its user label is empty, so unused slots and a blank trailing
        ' row don't show.
        For Each row As GridViewRow In GvUsuarios.Rows
            Dim LblUsuario0 As Label = CType(row.FindControl("LblUsuario0"), Label)
            Dim LblUsuario1 As Label = CType(row.FindControl("LblUsuario1"), Label)
            Dim LblUsuario2 As Label = CType(row.FindControl("LblUsuario2"), Label)
            Dim LblUsuario3 As Label = CType(row.FindControl("LblUsuario3"), Label)
            Dim LblUsuario4 As Label = CType(row.FindControl("LblUsuario4"), Label)
            If LblUsuario0.Text = "" Then
                row.Cells(0).Visible = False
            End If
            If LblUsuario1.Text = "" Then
                row.Cells(1).Visible = False
            End If
            If LblUsuario2.Text = "" Then
                row.Cells(2).Visible = False
            End If
            If LblUsuario3.Text = "" Then
                row.Cells(3).Visible = False
            End If
            If LblUsuario4.Text = "" Then
                row.Cells(4).Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' The first Try only tests whether a session user exists. A failed cast or null access clears
    ''' the session and redirects to LogIn.aspx. The second Try copies user fields into the labels
    ''' that Page_Load reads.
    ''' </summary>
    Protected Sub Page_PreInit(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreInit
        Try
            Dim Usr As String = CType(Session("Usuario"), USUARIO).CAT_LO_USUARIO
        Catch ex As Exception
            Session.Clear()
            Session.Abandon()
            Response.Redirect("LogIn.aspx", False)
            Exit Sub
        End Try
        Try
            Dim U As USUARIO = CType(Session("Usuario"), USUARIO)
            LblCat_Lo_Nombre.Text = U.CAT_LO_NOMBRE
            LblCAT_PE_PERFIL.Text = U.CAT_PE_PERFIL
            LblCat_Lo_Usuario.Text = U.CAT_LO_USUARIO
            LblCat_Lo_Productos.Text = U.CAT_LO_PRODUCTOS
        Catch ex As Exception
            SendMail("Page_PreInit", ex)
        End Try

    End Sub

    Protected Sub BtnRegresar_Click(sender As Object, e As EventArgs) Handles BtnRegresar.Click
        Response.Redirect("MasterPage.aspx", False)
    End Sub

    ''' <summary>
    ''' Log out makes the same mode-4 ValidaLicencias call for the current user, then clears and
    ''' abandons the session before the redirect.
    ''' </summary>
    Protected Sub SESION_Click(sender As Object, e As EventArgs) Handles SESION.Click
        ValidaLicencias(CType(Session("USUARIO"), USUARIO).Licencias, LblCat_Lo_Usuario.Text, "", Date.Now, 4)
        Session.Clear()
        Session.Abandon()
        Response.Redirect("Login.aspx", False)
    End Sub

End Class
