' Checks the management capture form of this user control and saves the phone and address ratings.
' ValidaEstructura reads the first four characters of the selected management result and returns
' "0" when nothing required is missing, or else a Spanish message naming the first missing field.
' ValidarDatos reads the rating dropdown in each row of GvCalTelefonos and the address rating
' dropdown, and turns them into a numeric code returned as a string. GuardarDatosValidados sends
' each phone row and the address through Class_MasterPage.Telefonos, using the credit and user
' objects held in session. All three methods work only from the current state of the page
' controls.
Imports System.Web.UI.WebControls
Imports System.Web.UI


Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl


#Region "Validaciones"

    ''' <summary>
    ''' The branches are tested top to bottom and the first match returns, so the order decides
    ''' which message wins. And (not AndAlso) evaluates both operands every time. Any exception
    ''' inside the Try returns the generic message. For example, a result value shorter than four
    ''' characters makes Substring throw, and a Nothing SelectedItem or SelectedValue throws too.
    ''' </summary>
    Public Function ValidaEstructura(V_Codigo As String) As String

        ' VL_Fecha stays at the Date default (year 1) when the negotiation type is not "Pago
        ' Parcial" or when parsing fails.
        Dim VL_Fecha As Date
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then
            Try
                ' TxtFechaPV is read as six digits, day, month and two-digit year. "150324"
                ' becomes "15/03/2024", which CDate then parses using the current culture's day
                ' and month order. Text shorter than six characters, or a date that cannot be
                ' parsed, is swallowed here and leaves VL_Fecha at its default.
                VL_Fecha = CDate(TxtFechaPV.Text.Substring(0, 2) & "/" & TxtFechaPV.Text.Substring(2, 2) & "/" & "20" & TxtFechaPV.Text.Substring(4, 2))
            Catch ex As Exception

            End Try
        End If
        Try
            If DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "DIIL" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Escenario"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "DIIL" And DdlEscenario.SelectedValue = "2" And DdlMotivoIl.SelectedValue = "Seleccione" Then
                Return "Seleccione El Motivo"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTRS" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Escenario"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INRS" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Escenario"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "PRN1" Then
                Return "0"
            ElseIf (DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTHU") And (DdlEscenario.SelectedValue = "Seleccione") Then
                Return "Seleccione El Escenario"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTNC" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Resultado De No Contacto Por Ejecutivo"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTNM" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Resultado De No Contacto Maquina Por Ejecutivo"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INAM" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Motivo"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INND" And DdlParentesco.SelectedValue = "Seleccione" Then
                Return "Seleccione El Parentesco"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INND" And TxtNombre.Text = "" Then
                Return "Capture El Nombre De " & DdlParentesco.SelectedValue
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTRD" And DdlParentesco.SelectedValue = "Seleccione" Then
                Return "Seleccione El Parentesco"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "GTRD" And TxtNombre.Text = "" Then
                Return "Capture El Nombre De " & DdlParentesco.SelectedValue
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INRD" And DdlParentesco.SelectedValue = "Seleccione" Then
                Return "Seleccione El Parentesco"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INRD" And TxtNombre.Text = "" Then
                Return "Capture El Nombre De " & DdlParentesco.SelectedValue
            ElseIf DdlResultado_Gestion.SelectedValue.ToString().Substring(0, 4) = "INCT" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Motivo"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPV" And TxtMontoPV.Text = "" Then
                Return "Capture El Monto"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPV" And TxtFechaPV.Text = "" Then
                Return "Seleccione La Fecha"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPV" And TxtSecPV.Text = "" Then
                Return "Capture El Número De Pago"

            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" And TxtMontoPV.Text = "" Then
                Return "Capture El Monto"
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" And TxtFechaPV.Text = "" Then
                Return "Seleccione La Fecha"

            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" And VL_Fecha > Now.AddDays(10) Then
                ' Substring(0, 10) throws if the culture's short date is shorter than ten
                ' characters. That exception ends in the generic message from the Catch.
                Return "La Fecha De Pago No Puede Ser Mayor A " & Now.AddDays(10).ToShortDateString.Substring(0, 10)

            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" And VL_Fecha < Today Then
                ' The lower bound is Today (midnight), so today's date is accepted.
                Return "La Fecha De Pago No Puede Ser Menor A " & Now.ToShortDateString.Substring(0, 10)

                '----- GTPE y INPE

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPE" And TxtMontoPV.Text = "" Then
                Return "Capture El Monto"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPE" And TxtFechaPV.Text = "" Then
                Return "Seleccione La Fecha"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPE" And TxtMedioPV.Text = "" Then
                Return "Capture El Medio De Pago"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPE" And TxtSecPV.Text = "" Then
                Return "Capture El Número De Autorización"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPE" And TxtMontoPV.Text = "" Then
                Return "Capture El Monto"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPE" And TxtFechaPV.Text = "" Then
                Return "Seleccione La Fecha"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPE" And TxtMedioPV.Text = "" Then
                Return "Capture El Medio De Pago"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPE" And TxtSecPV.Text = "" Then
                Return "Capture El Número De Autorización"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "NSMN" And TxtFechaNS.Text = "" Then
                Return "Seleccione La Fecha"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "NSMN" And TxtMontoNS.Text = "" Then
                Return "Capture El Monto"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOTG" And TxtNombreNS.Text = "" Then
                Return "Capture El Dato A Reestringir"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOSA" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Escenario"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOEL" And DdlCorreoGO.SelectedValue = "Seleccione" Then
                Return "Seleccione Un Correo"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFA" And TxtNombre.Text = "" Then
                Return "Capture El Nombre Del Interlocutor"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFA" And DdlParentesco.SelectedValue = "Seleccione" Then
                Return "Seleccione El Parentesco"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFA" And TxtFechaD.Text = "" Then
                Return "Seleccione La Fecha De Defunción"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFR" And DdlFolioDI.SelectedValue = "Seleccione" Then
                Return "Seleccione Si Es Con Folio O Sin Folio"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDAD" And TxtFechaNS.Text = "" Then
                Return "Seleccione La Fecha"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDPC" And TxtFechaNS.Text = "" Then
                Return "Seleccione La Fecha"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDID" And TxtFechaNS.Text = "" Then
                Return "Seleccione La Fecha"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDM" And TxtFechaNS.Text = "" Then
                Return "Seleccione La Fecha"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDR" And TxtFechaNS.Text = "" Then
                Return "Seleccione La Fecha"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDS" And TxtFechaNS.Text = "" Then
                Return "Seleccione La Fecha"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDAT" And TxtFechaNS.Text = "" Then
                Return "Seleccione La Fecha"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDNQ" And TxtFechaNS.Text = "" Then
                Return "Seleccione La Fecha"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDBN" And TxtFechaNS.Text = "" Then
                Return "Seleccione La Fecha"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INHU" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Escenario"
            End If

            ' Reached when no branch matched, meaning nothing required is missing.
            Return "0"


        Catch ex As Exception
            ' Also returned for any runtime error in the chain, not only for a missing field.
            Return "Capture O Seleccione Todas Las Opciones Que Se Requieren En Captura De Gestión"
        End Try

    End Function

    ''' <summary>
    ''' V_Obligatorio is compared with the number 0, so VB converts the string to a number.
    ''' Non-numeric text throws, and nothing here catches it. The VL_ flags are strings that get 1
    ''' assigned and compared by implicit conversion.
    ''' </summary>
    Public Function ValidarDatos(V_Obligatorio As String) As String
        Dim VL_Domicilio As String

        'DIRECCION
        Dim VL_DOMDV As String

        'telefonos
        Dim VL_TELVS As String
        Dim VL_TELDV As String

        ' The non-mandatory mode returns a code that distinguishes mixed, partial and missing
        ' ratings.
        If V_Obligatorio = 0 Then
            'Opcion que si podemos continuar sin completar todos los datos anteriores 

            'telefonos
            VL_TELVS = "0"
            VL_TELDV = "0"

            'DIRECCION
            VL_DOMDV = "0"


            ' After this loop VL_TELVS is 1 if any row has a rating, and VL_TELDV is 1 if any row
            ' is still "Seleccione". An empty grid leaves both at 0.
            For Each row As GridViewRow In GvCalTelefonos.Rows
                Dim DdlTEL_VALIDO As DropDownList = CType(row.FindControl("DdlTEL_VALIDO"), DropDownList)

                'TELEFONOS
                If DdlTEL_VALIDO.SelectedValue <> "Seleccione" Then
                    VL_TELVS = 1
                Else
                    VL_TELDV = 1
                End If

            Next

            'DIRECCIONES
            If DdlPR_CD_DOM_VALIDO.SelectedValue = "Seleccione" Then
                VL_DOMDV = 1
            End If


            ' A trace of the codes. Two rows, one rated and one unrated, give 1. All rows rated
            ' with the address unrated give 2. At least one row with none rated and the address
            ' unrated give 3. Every other mix gives 8, including an empty grid, or all rows rated
            ' with the address rated.
            If VL_TELVS = 1 And VL_TELDV = 1 Then
                VL_Domicilio = 1
            ElseIf VL_TELVS = 1 And VL_DOMDV = 1 Then
                VL_Domicilio = 2
            ElseIf VL_TELVS = 1 And VL_TELDV = 1 And VL_DOMDV = 1 Then
                VL_Domicilio = 2
            ElseIf VL_TELVS = 0 And VL_TELDV = 1 And VL_DOMDV = 1 Then
                VL_Domicilio = 3
            Else
                VL_Domicilio = 8
            End If

            ' The numeric code goes back to the caller as a string.
            Return VL_Domicilio
        Else
            'Opcion que si es obligatorio completar todos los datos anteriores

            'telefonos
            VL_TELVS = "0"
            VL_TELDV = "0"

            'DIRECCION
            VL_DOMDV = "0"


            ' The mandatory mode stops at the first unrated row, because one is enough to set the
            ' flag.
            For Each row As GridViewRow In GvCalTelefonos.Rows
                Dim DdlTEL_VALIDO As DropDownList = CType(row.FindControl("DdlTEL_VALIDO"), DropDownList)

                'TELEFONOS
                If DdlTEL_VALIDO.SelectedValue = "Seleccione" Then
                    VL_TELDV = 1
                    Exit For
                End If

            Next

            'DIRECCIONES
            If DdlPR_CD_DOM_VALIDO.SelectedValue = "Seleccione" Then
                VL_DOMDV = 1
            End If


            ' Unrated phones take precedence over the address. Here 8 means every phone row and
            ' the address have a rating.
            If VL_TELDV = 1 Then
                Return 1
            ElseIf VL_DOMDV = 1 Then
                Return 2
            Else
                Return 8
            End If
        End If


    End Function
#End Region


#Region "Guardar Datos Validados"
    Public Sub GuardarDatosValidados()

        ' Both objects come straight from session. If "USUARIO" is absent, DatUsuario is Nothing
        ' and the first call below throws. DatCredito is used only for the address.
        Dim DatCredito As Credito = Session("Credito")
        Dim DatUsuario As USUARIO = Session("USUARIO")

        ' Every row is sent whatever its rating. Cells 8 and 1 are fixed column positions, so
        ' reordering the grid columns changes what is saved. Cell text is the rendered value,
        ' which is "&nbsp;" for an empty bound cell.
        For Each row As GridViewRow In GvCalTelefonos.Rows
            ' FindControl returns Nothing when a row has no DdlTEL_VALIDO, and reading
            ' SelectedValue then throws. Phone rows pass 3 and an empty comment. The address call
            ' after the loop passes 4, an empty phone number, the street, city and neighborhood
            ' joined with "|", and the text from GenerarComentario("2", "", "", ""), while both
            ' use the same credit, user and inbound/outbound selection.
            Dim DdlTEL_VALIDO As DropDownList = CType(row.FindControl("DdlTEL_VALIDO"), DropDownList)

            'TELEFONOS
            Call Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, row.Cells(8).Text, DatUsuario.CAT_LO_USUARIO, DdlTEL_VALIDO.SelectedValue, row.Cells(1).Text, 3, RblHist_Ge_Inoutbound.SelectedValue, "")
        Next

        'DIRECCIONES
        Call Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, "", DatUsuario.CAT_LO_USUARIO, DdlPR_CD_DOM_VALIDO.SelectedValue, DatCredito.PR_CD_CALLEYNUM & "|" & DatCredito.PR_CD_CIUDAD & "|" & DatCredito.PR_CD_COLONIA, 4, RblHist_Ge_Inoutbound.SelectedValue, GenerarComentario("2", "", "", ""))

    End Sub
#End Region

End Class
