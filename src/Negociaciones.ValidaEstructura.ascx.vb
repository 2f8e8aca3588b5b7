' Validates and saves a captured collection-management record from this control's form.
' ValidaEstructura picks the required fields from the first four characters of the selected
' management result and from the negotiation type, and returns "0" or a message naming the first
' missing field. ValidarDatos checks whether each phone in GvCalTelefonos and the address were
' given a validity choice and returns a numeric status code. GuardarDatosValidados sends those
' same grid and address selections, with the credit and user taken from the session, through
' Class_MasterPage.Telefonos. All three read the control's live form state, so they must run after
' the posted values are loaded.
Imports System.Web.UI.WebControls

Partial Public Class Negociaciones
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Returns "0" when the form passes, otherwise the message of the first branch whose condition
    ''' holds, so the branch order decides which message the user sees.
    ''' </summary>
    Public Function ValidaEstructura(ByVal V_Codigo As String) As String

        Dim Fecha_max As Date

        ' This comparison is outside the Try, so if the dropdown has no selected item the
        ' NullReferenceException reaches the caller instead of the generic message.
        If DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" Then

            Try
                ' Reads TxtFechaPV as six digits: day, month, then a two-digit year placed in the
                ' 2000s. CDate follows the current culture, so "dd/MM" ordering is assumed. Text
                ' shorter than six characters or an impossible date is swallowed and leaves
                ' Fecha_max unchanged.
                Fecha_max = CDate((TxtFechaPV.Text.Substring(0, 2) + "/" + TxtFechaPV.Text.Substring(2, 2) + "/20" + TxtFechaPV.Text.Substring(4, 2)))

            Catch ex As Exception

            End Try

        End If

        Try

            ' VB's And does not short-circuit, so both sides of each test always run. A result
            ' value shorter than four characters makes Substring throw in the first branch, and
            ' the Catch returns the generic message. For "DIIL", the scenario must be chosen
            ' first, and scenario "2" also needs a reason.
            If DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "DIIL" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Escenario"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "DIIL" And (DdlEscenario.SelectedValue = "2" And DdlMotivoIl.SelectedValue = "Seleccione") Then
                Return "Seleccione El Motivo"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "GTRS" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Escenario"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "INRS" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Escenario"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "PRN1" Then
                ' "PRN1" is accepted at once, so none of the later "Pago Parcial" date checks
                ' apply to it.
                Return "0"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "GTHU" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Escenario"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "GTNC" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Resultado De No Contacto Por Ejecutivo"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "GTNM" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Resultado De No Contacto Maquina Por Ejecutivo"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "INAM" And DdlEscenario.SelectedValue = "Seleccione" Then
                Return "Seleccione El Motivo"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "INND" And DdlParentesco.SelectedValue = "Seleccione" Then
                Return "Seleccione El Parentesco"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "INND" And TxtNombre.Text = "" Then
                Return "Capture El Nombre De " + DdlParentesco.SelectedValue
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "GTRD" And DdlParentesco.SelectedValue = "Seleccione" Then
                Return "Seleccione El Parentesco"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "GTRD" And TxtNombre.Text = "" Then
                Return "Capture El Nombre De " + DdlParentesco.SelectedValue
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "INRD" And DdlParentesco.SelectedValue = "Seleccione" Then
                Return "Seleccione El Parentesco"
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "INRD" And TxtNombre.Text = "" Then
                Return "Capture El Nombre De " + DdlParentesco.SelectedValue
            ElseIf DdlResultado_Gestion.SelectedValue.ToString.Substring(0, 4) = "INCT" And DdlEscenario.SelectedValue = "Seleccione" Then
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
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" And Fecha_max > Now.AddDays(10) Then
                Return "La Fecha De Pago No Puede Ser Mayor A " + Now.AddDays(10).ToShortDateString.Substring(0, 10)
            ElseIf DdlTiposNegociaciones.SelectedItem.ToString = "Pago Parcial" And Fecha_max < Today Then
                Return "La Fecha De Pago No Puede Ser Menor A " + Now.ToShortDateString.Substring(0, 10)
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
            Else
                Return "0"
            End If
        Catch ex As Exception
            ' Any exception in the checks above, including a short result value, ends here.
            Return "Capture O Seleccione Todas Las Opciones Que Se Requieren En Captura De Gestión"
        End Try

    End Function
    ''' <summary>
    ''' The V_Obligatorio = 0 test converts the string to a number, so non-numeric input throws an
    ''' exception that this method does not catch. The codes 1, 2, 3 and 8 are returned as strings.
    ''' </summary>
    Public Function ValidarDatos(ByVal V_Obligatorio As String) As String

        Dim resultado As String
        If V_Obligatorio = 0 Then
            Dim V_DdlTEL_VALIDO As DropDownList
            'Sin Embargo; Cambia cuando quiera tipificar el resultado "Carrier de Celular"
            Dim V_TEL_VALIDO_SN_CUMPLE As String
            Dim V_TEL_VALIDO_MENOS_DOS_PUEDEN As String
            Dim V_DdlPR_CD_DOM_VALIDO As String


            ' The flags are strings, but VB turns the integer 1 assigned below into "1" and
            ' converts them back when they are compared with 1.
            V_TEL_VALIDO_SN_CUMPLE = "0"
            V_TEL_VALIDO_MENOS_DOS_PUEDEN = "0"
            V_DdlPR_CD_DOM_VALIDO = "0"

            ' SN_CUMPLE marks that at least one phone has a validity choice. MENOS_DOS_PUEDEN
            ' marks that at least one phone still shows "Seleccione". A row without a
            ' DdlTEL_VALIDO control makes the loop throw.
            For Each renglon_TELEFONOS As GridViewRow In Me.GvCalTelefonos.Rows
                V_DdlTEL_VALIDO = CType(renglon_TELEFONOS.FindControl("DdlTEL_VALIDO"), DropDownList)
                If V_DdlTEL_VALIDO.SelectedValue <> "Seleccione" Then
                    V_TEL_VALIDO_SN_CUMPLE = 1
                Else
                    V_TEL_VALIDO_MENOS_DOS_PUEDEN = 1
                End If
            Next

            If DdlPR_CD_DOM_VALIDO.SelectedValue = "Seleccione" Then
                V_DdlPR_CD_DOM_VALIDO = 1
            End If

            ' Example: three phones, two chosen and one left at "Seleccione", sets both flags and
            ' gives 1. If all phones are chosen and the address is not, the result is 2. If no
            ' phone is chosen and the address is not, the result is 3. An empty grid leaves both
            ' phone flags at 0, so it gives 8, as do all-chosen phones with a chosen address.
            If V_TEL_VALIDO_SN_CUMPLE = 1 And V_TEL_VALIDO_MENOS_DOS_PUEDEN = 1 Then
                resultado = 1
            ElseIf V_TEL_VALIDO_SN_CUMPLE = 1 And V_DdlPR_CD_DOM_VALIDO = 1 Then
                resultado = 2
            ElseIf V_TEL_VALIDO_SN_CUMPLE = 1 And V_TEL_VALIDO_MENOS_DOS_PUEDEN = 1 And V_DdlPR_CD_DOM_VALIDO = 1 Then
                resultado = 2
            ElseIf V_TEL_VALIDO_SN_CUMPLE = 0 And V_TEL_VALIDO_MENOS_DOS_PUEDEN = 1 And V_DdlPR_CD_DOM_VALIDO = 1 Then
                resultado = 3
            Else
                ' 8 is the code used when none of the combinations above apply.
                resultado = 8
            End If

        Else
            Dim V_DdlTEL_VALIDO As DropDownList
            Dim V_TEL_VALIDO_SN_CUMPLE As String
            Dim V_TEL_VALIDO_MENOS_DOS_PUEDEN As String
            Dim V_DdlPR_CD_DOM_VALIDO As String

            '=================================================================================================
            'ESTAS VARIABLES SE UTILIZAN CUANDO EN EL RESULTADO DE GESTIÓN EL EJECUTIVO ELIGE LOS SIGUIENTES 
            'RESULTADOS DE GESTIÓN "Familiar Encuentra" y "Empresa Corrobora"
            'Y SE TIENEN QUE VALIDAR SÓLO LOS TELEFONOS QUE SE TIPIFICARON RADIC CLAVE
            '=================================================================================================
            V_TEL_VALIDO_SN_CUMPLE = "0"
            V_TEL_VALIDO_MENOS_DOS_PUEDEN = "0"
            V_DdlPR_CD_DOM_VALIDO = "0"


            ' Only whether any phone is still at "Seleccione" matters here, so the loop stops at
            ' the first one.
            For Each renglon_TELEFONOS As GridViewRow In Me.GvCalTelefonos.Rows
                V_DdlTEL_VALIDO = CType(renglon_TELEFONOS.FindControl("DdlTEL_VALIDO"), DropDownList)
                If V_DdlTEL_VALIDO.SelectedValue = "Seleccione" Then
                    V_TEL_VALIDO_MENOS_DOS_PUEDEN = 1
                    Exit For
                End If
            Next

            If DdlPR_CD_DOM_VALIDO.SelectedValue = "Seleccione" Then
                V_DdlPR_CD_DOM_VALIDO = 1
            End If

            ' Unlike the branch above, a missing phone choice always gives 1 regardless of the
            ' address. This branch never returns 3.
            If V_TEL_VALIDO_MENOS_DOS_PUEDEN = 1 Then
                resultado = 1
            ElseIf V_DdlPR_CD_DOM_VALIDO = 1 Then
                resultado = 2
            Else
                resultado = 8
            End If

        End If


        Return resultado

    End Function
    ''' <summary>
    ''' Each grid phone is saved with its chosen validity, then the address once. A missing session
    ''' entry leaves LvarUsuario as Nothing and fails on CAT_LO_USUARIO; a session value of another
    ''' type makes DirectCast throw.
    ''' </summary>
    Public Sub GuardarDatosValidados()
        Dim LvarCredito As Credito
        Dim LvarUsuario As USUARIO
        LvarCredito = DirectCast(Session("Credito"), Credito)
        LvarUsuario = DirectCast(Session("USUARIO"), USUARIO)
        Dim V_DdlTEL_VALIDO As DropDownList

        For Each renglon_TELEFONOS As GridViewRow In Me.GvCalTelefonos.Rows

            V_DdlTEL_VALIDO = DirectCast(renglon_TELEFONOS.FindControl("DdlTEL_VALIDO"), DropDownList)
            ' Cells(8) and Cells(1) are read by position, so reordering the grid's columns changes
            ' what is sent. Each phone call passes type 3, the inbound/outbound choice and an
            ' empty comment.
            Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, _
                                       renglon_TELEFONOS.Cells(8).Text, _
                                       LvarUsuario.CAT_LO_USUARIO, _
                                       V_DdlTEL_VALIDO.SelectedValue, _
                                       renglon_TELEFONOS.Cells(1).Text, _
                                       3, _
                                       RblHist_Ge_Inoutbound.SelectedValue, _
                                       "")
        Next

        ' The address is sent once with an empty second argument and type 4. Its
        ' street-and-number, city and neighborhood are joined with "|". Only this call carries a
        ' comment, built by GenerarComentario(2, "", "", "").
        Class_MasterPage.Telefonos(LblPR_MC_CREDITO.Text, _
                                   "", _
                                   LvarUsuario.CAT_LO_USUARIO, _
                                   DdlPR_CD_DOM_VALIDO.SelectedValue, _
                                   LvarCredito.PR_CD_CALLEYNUM + "|" + LvarCredito.PR_CD_CIUDAD + "|" + LvarCredito.PR_CD_COLONIA, _
                                   4, _
                                   RblHist_Ge_Inoutbound.SelectedValue, _
                                   GenerarComentario(2, "", "", ""))

    End Sub
End Class
