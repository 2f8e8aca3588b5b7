' Checks the visit-negotiation capture form and sends the phone and address validity choices it
' holds on to Class_MasterPage.Telefonos. ValidaEstructura walks one ordered chain of rules keyed
' on the first four characters of the selected management result and on the negotiation type. It
' returns the message of the first rule that fails, or "0" when none does. ValidarDatos turns the
' phone grid's DdlTEL_VALIDO dropdowns and the address dropdown DdlPR_CD_DOM_VALIDO into a numeric
' status code, returned as a string. GuardarDatosValidados reads those same dropdowns, so the
' codes from ValidarDatos describe exactly the selections it sends.
Imports System.Data.OracleClient
Imports System.Web.UI.WebControls

Partial Public Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Returns a single message, never a list. Any exception inside the Try becomes one generic
    ''' message, for example a result value shorter than four characters, which makes Substring(0,
    ''' 4) throw.
    ''' </summary>
    Public Function ValidaEstructura(ByVal V_Codigo As String) As String
        Dim FechaV As Date
        Dim CadenaErrores As String

        ' This line sits outside the Try, so DdlTiposNegociaciones must have a selected item here
        ' or the exception leaves the method. The match is on the item's text, not its value.
        If DdlTiposNegociaciones.SelectedItem.ToString() = "Pago Parcial" Then
            Try
                ' TxtFechaPV is read as six characters: day in positions 0-1, month in 2-3 and a
                ' two-digit year in 4-5, which gets a "20" prefix. CDate parses the joined string
                ' using the current culture. If parsing or Substring fails, FechaV keeps Date's
                ' default minimum value.
                FechaV = CDate(Me.TxtFechaPV.Text.Substring(0, 2) + "/" + Me.TxtFechaPV.Text.Substring(2, 2) + "/" + "20" + Me.TxtFechaPV.Text.Substring(4, 2))
            Catch ex As Exception
            End Try
        End If

        Try
            ' The first true branch wins, so the order of the ElseIf branches sets which message
            ' the user sees. And does not short-circuit, so both sides of every condition are
            ' evaluated.
            If Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "DIIL" And Me.DdlEscenario.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Escenario"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "DIIL" And Me.DdlEscenario.SelectedValue = "2" And Me.DdlMotivoIl.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Motivo"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTRS" And Me.DdlEscenario.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Escenario"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INRS" And Me.DdlEscenario.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Escenario"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "PRN1" Then
                ' PRN1 returns "0" whatever else is on the form. Because it comes before the "Pago
                ' Parcial" checks, those date and amount rules are skipped for it.
                CadenaErrores = "0"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTHU" And Me.DdlEscenario.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Escenario"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTNC" And Me.DdlEscenario.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Resultado De No Contacto Por Ejecutivo"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTNM" And Me.DdlEscenario.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Resultado De No Contacto Maquina Por Ejecutivo"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INAM" And Me.DdlEscenario.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Motivo"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INND" And Me.DdlParentesco.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Parentesco"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INND" And Me.TxtNombre.Text = "" Then
                CadenaErrores = "Capture El Nombre De " + Me.DdlParentesco.SelectedValue
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTRD" And Me.DdlParentesco.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Parentesco"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTRD" And Me.TxtNombre.Text = "" Then
                CadenaErrores = "Capture El Nombre De " + Me.DdlParentesco.SelectedValue
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INRD" And Me.DdlParentesco.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Parentesco"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INRD" And Me.TxtNombre.Text = "" Then
                CadenaErrores = "Capture El Nombre De " + Me.DdlParentesco.SelectedValue
            ElseIf Me.DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INCT" And Me.DdlEscenario.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Motivo"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPV" And Me.TxtMontoPV.Text = "" Then
                CadenaErrores = "Capture El Monto"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPV" And Me.TxtFechaPV.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPV" And Me.TxtSecPV.Text = "" Then
                CadenaErrores = "Capture El Número De Pago"
            ElseIf Me.DdlTiposNegociaciones.SelectedItem.ToString() = "Pago Parcial" And Me.TxtMontoPV.Text = "" Then
                CadenaErrores = "Capture El Monto"
            ElseIf Me.DdlTiposNegociaciones.SelectedItem.ToString() = "Pago Parcial" And Me.TxtFechaPV.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlTiposNegociaciones.SelectedItem.ToString() = "Pago Parcial" And FechaV > Now.AddDays(10) Then
                CadenaErrores = "La Fecha De Pago No Puede Ser Mayor A " + Now.AddDays(10).ToShortDateString.Substring(0, 10)
            ElseIf Me.DdlTiposNegociaciones.SelectedItem.ToString() = "Pago Parcial" And FechaV < Today Then
                CadenaErrores = "La Fecha De Pago No Puede Ser Menor A " + Now.ToShortDateString.Substring(0, 10)
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPP" And Me.TxtMontoPV.Text = "" Then
                CadenaErrores = "Capture El Monto"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPE" And Me.TxtMontoPV.Text = "" Then
                CadenaErrores = "Capture El Monto"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPE" And Me.TxtFechaPV.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPE" And Me.TxtMedioPV.Text = "" Then
                CadenaErrores = "Capture El Medio De Pago"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPE" And Me.TxtSecPV.Text = "" Then
                CadenaErrores = "Capture El Número De Autorización"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPE" And Me.TxtMontoPV.Text = "" Then
                CadenaErrores = "Capture El Monto"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPE" And Me.TxtFechaPV.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPE" And Me.TxtMedioPV.Text = "" Then
                CadenaErrores = "Capture El Medio De Pago"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPE" And Me.TxtSecPV.Text = "" Then
                CadenaErrores = "Capture El Número De Autorización"
            ElseIf Me.DdlResultado_Gestion.SelectedValue = "NSMN" And Me.TxtNombreNS.Text = "" Then
                CadenaErrores = "Capture EL Nombre Del Interlocutor/Nombre Del Cliente"
            ElseIf Me.DdlResultado_Gestion.SelectedValue = "NSMN" And Me.TxtFechaNS.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue = "NSMN" And Me.TxtMontoNS.Text = "" Then
                CadenaErrores = "Capture El Monto"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOTG" And Me.TxtNombreNS.Text = "" Then
                CadenaErrores = "Capture El Dato A Reestringir"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOSA" And Me.DdlEscenario.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Escenario"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOEL" And Me.DdlCorreoGO.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione Un Correo"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFA" And Me.TxtNombre.Text = "" Then
                CadenaErrores = "Capture El Nombre Del Interlocutor"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFA" And Me.DdlParentesco.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Parentesco"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFA" And Me.TxtFechaD.Text = "" Then
                CadenaErrores = "Seleccione La Fecha De Defunción"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFR" And Me.DdlFolioDI.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione Si Es Con Folio O Sin Folio"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDAD" And Me.TxtFechaNS.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDPC" And Me.TxtFechaNS.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDID" And Me.TxtFechaNS.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDM" And Me.TxtFechaNS.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDR" And Me.TxtFechaNS.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDS" And Me.TxtFechaNS.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDAT" And Me.TxtFechaNS.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDNQ" And Me.TxtFechaNS.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDBN" And Me.TxtFechaNS.Text = "" Then
                CadenaErrores = "Seleccione La Fecha"
            ElseIf Me.DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INHU" And Me.DdlEscenario.SelectedValue = "Seleccione" Then
                CadenaErrores = "Seleccione El Escenario"
            Else
                CadenaErrores = "0"
            End If
        Catch ex As Exception
            CadenaErrores = "Capture O Seleccione Todas Las Opciones Que Se Requieren En Captura De Gestión"
        End Try
        Return CadenaErrores

    End Function
    ''' <summary>
    ''' The string parameter and the string locals are compared and assigned as numbers through
    ''' implicit conversion. V_Obligatorio must therefore be numeric text. The returned value is the
    ''' text of 1, 2, 3 or 8.
    ''' </summary>
    Public Function ValidarDatos(ByVal V_Obligatorio As String) As String
        Dim VObligatorio As String
        Dim validas As String
        Dim Invalidas As String
        Dim ProasaTels As String
        Dim ProasaDir As String
        Dim DdlValida As DropDownList
        Dim FilasTelefonos As GridViewRow

        ' In mode 0 the whole grid is scanned. validas marks at least one phone with a choice, and
        ' Invalidas marks at least one phone left at "Seleccione".
        If V_Obligatorio = 0 Then

            validas = "0"
            Invalidas = "0"
            ProasaDir = "0"

            For Each FilasTelefonos In GvCalTelefonos.Rows
                ' Every grid row must contain a DdlTEL_VALIDO dropdown. Otherwise FindControl
                ' returns Nothing and reading SelectedValue throws.
                DdlValida = CType(FilasTelefonos.FindControl("DdlTEL_VALIDO"), DropDownList)
                If DdlValida.SelectedValue <> "Seleccione" Then
                    validas = 1
                Else
                    Invalidas = 1
                End If
            Next
            If Me.DdlPR_CD_DOM_VALIDO.SelectedValue = "Seleccione" Then
                ProasaDir = 1
            End If


            ' Example: two phones, one chosen and one left at "Seleccione", give 1 whatever the
            ' address shows. If every phone is chosen and the address is not, the result is 2.
            If validas = 1 And Invalidas = 1 Then
                VObligatorio = 1
            ElseIf validas = 1 And ProasaDir = 1 Then
                VObligatorio = 2
            ElseIf validas = 1 And Invalidas = 1 And ProasaDir = 1 Then
                VObligatorio = 2
            ElseIf validas = 0 And Invalidas = 1 And ProasaDir = 1 Then
                ' A result of 3 needs no phone chosen, at least one left unchosen, and the address
                ' unchosen.
                VObligatorio = 3
            Else
                ' An empty grid sets neither flag, so it always reaches 8, even when the address
                ' is unchosen. The same holds when all phones are unchosen but the address is
                ' chosen.
                VObligatorio = 8
            End If
        Else
            ProasaTels = "0"
            validas = "0"
            ProasaDir = "0"

            ' In any non-zero mode, validas means the opposite: it flags the first phone still at
            ' "Seleccione", and the loop stops there.
            For Each FilasTelefonos In GvCalTelefonos.Rows
                DdlValida = CType(FilasTelefonos.FindControl("DdlTEL_VALIDO"), DropDownList)
                If DdlValida.SelectedValue = "Seleccione" Then
                    validas = 1
                    Exit For
                End If
            Next
            If Me.DdlPR_CD_DOM_VALIDO.SelectedValue = "Seleccione" Then
                ProasaDir = 1
            End If
            ' Phones take priority. 1 means some phone is unchosen, 2 means all phones are chosen
            ' but the address is not, and 8 means everything is chosen.
            If validas = 1 Then
                VObligatorio = 1
            ElseIf ProasaDir = 1 Then
                VObligatorio = 2
            Else
                VObligatorio = 8
            End If
        End If
        Return VObligatorio
    End Function
    ''' <summary>
    ''' Session must hold "Credito" and "USUARIO" objects. If either is missing, CType yields
    ''' Nothing and reading its properties throws.
    ''' </summary>
    Public Sub GuardarDatosValidados()
        Dim ObjCredito As Credito = CType(Session("Credito"), Credito)
        Dim ObjUsuario As USUARIO = CType(Session.Item("USUARIO"), USUARIO)
        Dim DdlValidaTels As DropDownList
        Dim FilasTelefonos As GridViewRow
        ' One call is made per grid row, in row order, passing the dropdown selection as-is, even
        ' "Seleccione". Cells 8 and 1 are read by position, so reordering the grid's columns
        ' changes what is sent.
        For Each FilasTelefonos In GvCalTelefonos.Rows
            DdlValidaTels = CType(FilasTelefonos.FindControl("DdlTEL_VALIDO"), DropDownList)
            Class_MasterPage.Telefonos(Me.LblPR_MC_CREDITO.Text, FilasTelefonos.Cells(8).Text, ObjUsuario.CAT_LO_USUARIO, DdlValidaTels.SelectedValue, FilasTelefonos.Cells(1).Text, 3, "GD", "")
        Next
        ' The address is sent last, as one call with an empty second argument. The credit's
        ' street, city and colonia are joined with "|", so values A, B and C become "A|B|C".
        Class_MasterPage.Telefonos(Me.LblPR_MC_CREDITO.Text, "", ObjUsuario.CAT_LO_USUARIO, Me.DdlPR_CD_DOM_VALIDO.SelectedValue, ObjCredito.PR_CD_CALLEYNUM & "|" & ObjCredito.PR_CD_CIUDAD & "|" & ObjCredito.PR_CD_COLONIA, 4, "GD", GenerarComentario(2, "", "", ""))
    End Sub
End Class
