' Builds the comment string for a contact record from a numeric flag, the selected result code,
' and the current state of this user control's form fields and session. GenerarComentario reads
' its text boxes, drop-down lists and Session values directly rather than receiving them as
' arguments, so its output depends on what those controls hold when it is called. Flag 1 picks a
' template from the first four characters of the result code in DdlResultado_Gestion, and most of
' those templates start with TxtHist_Ge_Telefono passed through ReparaTelefono. Flags 3 to 7 use
' the phone and scenario supplied by the caller instead. Any path that assigns nothing returns
' Nothing.
Imports ClsNegociaciones
Imports cn_Negociaciones
Imports Funciones
Imports Cn_Datos

Partial Class Negociaciones
    Inherits System.Web.UI.UserControl

#Region "Funciones"

    ''' <summary>
    ''' V_Bandera is a String compared with integer literals, so VB's loose typing converts it to a
    ''' number: "1" compares equal to 1, and a non-numeric value raises a conversion error. Any flag
    ''' outside 1 to 7 falls through every branch and returns Nothing. V_Telefono and V_Escenario
    ''' are read only by flags 3 to 7. V_Comentario is appended by most templates but dropped by
    ''' several fixed-text ones.
    ''' </summary>
    Public Function GenerarComentario(ByVal V_Bandera As String, ByVal V_Comentario As String, ByVal V_Telefono As String, ByVal V_Escenario As String) As String
        Dim Cred As Credito = Session("Credito")
        ' A String local starts as Nothing. That is what the caller receives from any branch that
        ' assigns nothing, such as the GOEL code or an escenario value that none of the Escenario
        ' tests match.
        Dim comentario As String
        ' Only the DIFA branch fills these three. Each stays Nothing when its text box is empty,
        ' and concatenating Nothing with & gives an empty string, so a missing death detail simply
        ' drops out of the comment.
        Dim FechaDefuncion, CiudadDefuncion, ActaDefuncion As String

        ' Each ElseIf below recomputes SelectedValue.Substring(0, 4), so only the first four
        ' characters decide the branch: a value such as "GTPV01" takes the GTPV branch. The first
        ' matching test wins. A selected value shorter than four characters makes Substring throw
        ' before any branch runs.
        If V_Bandera = 1 Then

            ' DIAC joins the phone, date, amount, term, medium and free comment with single
            ' spaces. NVL_VB wraps the four DI boxes but not V_Comentario. DILQ further down
            ' reuses the same boxes, putting TxtAgenciaDI where the date comes first here.
            If DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIAC" Then
                'reparar digitos del telefono de captura libre
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & NVL_VB(TxtFechaDI.Text) & " " & NVL_VB(TxtMontoDI.Text) & " " & NVL_VB(TxtPlazoDI.Text) & " " & NVL_VB(TxtMedioDI.Text) & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFA" Then
                If TxtFechaD.Text <> "" Then
                    FechaDefuncion = " Fecha de defuncion " & TxtFechaD.Text & " "
                End If
                If TxtCiudad.Text <> "" Then
                    CiudadDefuncion = " Ciudad de defuncion " & TxtCiudad.Text & " "
                End If
                If TxtActaD.Text <> "" Then
                    ActaDefuncion = " Acta de defuncion " & TxtActaD.Text & " "
                End If
                ' Worked example: with TxtFechaD empty, TxtCiudad "Leon" and TxtActaD "123", the
                ' text after the parentesco value is "  Ciudad de defuncion Leon  Acta de
                ' defuncion 123 " followed by V_Comentario. Each optional piece carries its own
                ' leading and trailing spaces, so neighbouring pieces leave doubled spaces.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & TxtNombre.Text & " " & DdlParentesco.SelectedValue & " " & FechaDefuncion & CiudadDefuncion & ActaDefuncion & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFR" Then
                ' TxtNumeroFDI is read only when the folio list's value is exactly "Con Folio".
                ' Any other selection takes the second template, which puts three spaces where the
                ' number would go. Both templates keep the order: folio choice, type, amount,
                ' date, comment.
                If DdlFolioDI.SelectedValue = "Con Folio" Then
                    'reparar digitos del telefono de captura libre
                    comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & NVL_VB(DdlFolioDI.SelectedValue) & " " & NVL_VB(TxtNumeroFDI.Text) & " " & NVL_VB(DDlTipoDI.SelectedValue) & " " & NVL_VB(TxtMontoDI.Text) & " " & NVL_VB(TxtFechaDI.Text) & " " & V_Comentario
                Else
                    comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & NVL_VB(DdlFolioDI.SelectedValue) & "   " & NVL_VB(DDlTipoDI.SelectedValue) & " " & NVL_VB(TxtMontoDI.Text) & " " & NVL_VB(TxtFechaDI.Text) & " " & V_Comentario
                End If
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIIL" Then
                ' This branch compares SelectedValue with "1", while GTHU, INRS, INHU and GOSA
                ' compare DdlEscenario.Text with "Escenario 1". For a DropDownList, Text returns
                ' the selected value, so the list must carry values matching the test that each
                ' code uses. Neither DIIL text includes the phone or V_Comentario.
                If DdlEscenario.SelectedValue = "1" Then
                    comentario = "Ilocalizable al agotar acciones minimas requeridas en todas las herramientas"
                Else
                    ' Every selection other than "1", including an untouched default, takes this
                    ' sentence. The value of DdlMotivoIl is appended at the end.
                    comentario = "Se dictamina como Ilocalizable la cuenta al recibir documento oficial expedido por (Nombre de la dependencia) el estatus es " & DdlMotivoIl.SelectedValue
                End If
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DILQ" Then
                'reparar digitos del telefono de captura libre
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & NVL_VB(TxtAgenciaDI.Text) & " " & NVL_VB(TxtFechaDI.Text) & " " & NVL_VB(TxtMontoDI.Text) & " " & NVL_VB(TxtMedioDI.Text) & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTAM" Then
                ' ListItem.ToString returns the item's display text. So GTAM stores the phone plus
                ' the visible label of the chosen result and ignores V_Comentario.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & DdlResultado_Gestion.SelectedItem.ToString
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTBZ" Then
                ' GTBZ uses the same phone-plus-label template as GTAM, again without
                ' V_Comentario.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & DdlResultado_Gestion.SelectedItem.ToString
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTCO" Then
                ' GTCO stores only the phone and a fixed phrase; V_Comentario is not appended.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Interlocutor Colgo"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDE" Then
                ' From here most codes share one shape: phone, a fixed phrase, then V_Comentario.
                ' The phrase usually repeats the code's GT or IN prefix, but some phrases omit it
                ' (GTDE, GTDT, GTIS, GTTE) and GODN writes "OG".
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Desempleo " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDL" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Desastre natural " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GODN" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " OG Dictaminación no procede " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTTA" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Tercero encargado acepta pago " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTTN" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Tercero encargado NO acepta pago " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INTA" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Tercero encargado acepta pago " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INTN" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Tercero encargado no acepta pago " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDT" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Gastos inesperados " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTHU" Then
                ' Only "Escenario 1" and "Escenario 2" are handled; any other value leaves the
                ' comment Nothing. Neither text appends V_Comentario. INHU further down produces
                ' these same two texts.
                If DdlEscenario.Text = "Escenario 1" Then
                    comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Cliente Colgo"
                ElseIf DdlEscenario.Text = "Escenario 2" Then
                    comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Cliente no proporciona causa de no pago y no acepta negociar por el momento"
                End If
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTIS" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Sobre endeudado " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTNC" Then
                ' GTNC takes its label from the escenario list, not the result list, and does not
                ' append V_Comentario.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & DdlEscenario.SelectedItem.ToString
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTNP" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT negativa de pago " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPA" Then
                ' GTPA uses the result list's display label followed by the free comment. INPA
                ' builds the identical string.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & DdlResultado_Gestion.SelectedItem.ToString & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPE" Then
                ' GTPE and INPE read TxtMontoPV, TxtFechaPV, TxtMedioPV and TxtSecPV in that
                ' order. GTPV in the next branch skips TxtMedioPV. The PV boxes are concatenated
                ' directly, without the NVL_VB wrapping used for the DI boxes.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " PE " & TxtMontoPV.Text & " " & TxtFechaPV.Text & " " & TxtMedioPV.Text & " " & TxtSecPV.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPV" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT PV " & TxtMontoPV.Text & " " & TxtFechaPV.Text & " " & TxtSecPV.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTRC" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Reparadora de Credito " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTRD" Then
                ' GTRD, INRD and INND reuse TxtNombre and DdlParentesco, the same pair that DIFA
                ' reads.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT RD " & TxtNombre.Text & " " & DdlParentesco.SelectedValue & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTRS" Then
                ' The escenario value is embedded in the middle of the fixed sentence, and
                ' V_Comentario goes at the end.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Telefono Restringido " & DdlEscenario.SelectedValue & " interlocutor solicita restriccion del telefono por validacion de datos demograficos " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTT1" Then
                ' GTT1 and INT1 store only the phone and a fixed label ending in a space, without
                ' the free comment.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT CARGO "
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTTE" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Telefono Equivocado " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTVP" Then
                ' GTVP stores the phone and a fixed phrase only.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Mensaje virtual "
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTZD" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Disminucion de ingresos " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTFP" Then
                ' GTFP is a fixed sentence with neither the phone nor V_Comentario.
                comentario = "No se gestiona la cuenta corresponde a Zona de Desastre natural declarada por el banco"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INAM" Then 'Con un amigo 
                ' INAM and INCT build the same string: phone, escenario value, then the free
                ' comment.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & DdlEscenario.SelectedValue & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDE" Then 'Desempleo
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Desempleo " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDT" Then 'Gastos inesperados
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Gastos inesperados " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INIS" Then 'Sobre endeudado
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Sobre endeudado " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INND" Then 'Terceros no restringidos
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN " & TxtNombre.Text & " " & DdlParentesco.SelectedValue & " no cumple filtros de confidencialidad " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INNP" Then 'Negativa de pago
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN  negativa de pago " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPA" Then 'vs Patron asalariado
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & DdlResultado_Gestion.SelectedItem.ToString & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPE" Then 'pendiente
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN PE " & TxtMontoPV.Text & " " & TxtFechaPV.Text & " " & TxtMedioPV.Text & " " & TxtSecPV.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPV" Then 'pago virtual
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN PV " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INRC" Then 'Reparadora de credito
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Reparadora de Credito " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INRD" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN RD " & TxtNombre.Text & " " & DdlParentesco.SelectedValue & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INRS" Then 'Telefono restringido
                ' As with GTHU, only the two named escenarios assign a comment. Scenario 1
                ' attributes the restriction request to the client and scenario 2 to the
                ' interlocutor.
                If DdlEscenario.Text = "Escenario 1" Then
                    comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Telefono Restringido Cliente solicita restriccion " & V_Comentario
                ElseIf DdlEscenario.Text = "Escenario 2" Then
                    comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Telefono Restringido Interlocutor solicita restriccion " & V_Comentario
                End If
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INT1" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN CARGO "
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INZD" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Disminucion de ingresos " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INCT" Then 'Conocidos y terceros
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " " & DdlEscenario.SelectedValue & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INCM" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Cliente se comunica por Email recibido " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INNF" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Cliente se comunica por Notificacion a Terceros " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INWI" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Cliente se comunica por SMS recibido " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDL" Then 'Desastre natural
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Desastre natural " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOBI" Then 'Gestiones Obligatorias
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Busqueda de informacion " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOCE" Then
                ' GOCE, GOEC and GOEI differ only in the spaces between the phone and
                ' V_Comentario: three for GOCE, two for the other two.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & "   " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOEC" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & "  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOEL" Then
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOIA" Then
                ' Session("ValidarDatos") is an Object compared loosely with 8. A missing key
                ' gives Nothing, which compares as 0, so the plain "IA " prefix is used. Flag 2
                ' repeats this same prefix rule.
                If Session("ValidarDatos") = 8 Then
                    comentario = "DDV IA " & V_Comentario
                Else
                    comentario = "IA " & V_Comentario
                End If
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOSA" Then
                ' Neither GOSA text carries the phone. Scenario 2 appends TxtNombreNS; any other
                ' escenario returns Nothing.
                If DdlEscenario.Text = "Escenario 1" Then
                    comentario = "RU Cese de Gestion"
                ElseIf DdlEscenario.Text = "Escenario 2" Then
                    comentario = "Cese de Gestion a solicitud del banco " & TxtNombreNS.Text
                End If

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOSM" Then    'GO Envio SMS
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GO Envio SMS"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOTG" Then    'GO Envio Telegrama
                ' GOTG omits the phone and V_Comentario, and appends only the date from
                ' TxtFechaNS.
                comentario = "GO Envio Telegrama Con Vigencia al " & TxtFechaNS.Text
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOEI" Then    'GO Envio Info Telegrama
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & "  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "NSMN" Then    'No se muestran numeros 
                ' NSMN has no phone. It joins TxtMontoNS and TxtFechaNS with two spaces, then adds
                ' the free comment.
                comentario = TxtMontoNS.Text & "  " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTMN" Then    'GT En tramite de Excepcion 
                ' GTMN and INMN share one phrase; the IN variant adds an extra trailing space.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " En tramite de Excepcion " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INMN" Then    'IN En tramite de Excepcion 
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " En tramite de Excepcion  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTG1" Then    'GT Enfermedad COVID19 
                ' The GTG and ING codes pair by digit (GTG1 with ING1, and so on) and differ only
                ' in the GT or IN label inside the phrase.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Enfermedad COVID19  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTG2" Then    'GT Contingencia con menor ingreso
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Contingencia con menor ingreso  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTG3" Then    'GT Contingencia negativa de pago
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Contingencia negativa de pago  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTG4" Then    'GT Contingencia disminución económica 
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Contingencia disminución económica  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "ING1" Then    'IN Enfermedad COVID19 
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Enfermedad COVID19  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "ING2" Then    'IN Contingencia con menor ingreso
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Contingencia con menor ingreso  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "ING3" Then    'IN Contingencia negativa de pago
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Contingencia negativa de pago  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "ING4" Then    'IN Contingencia disminución económica 
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Contingencia disminución económica  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INAD" Then    'IN No le aceptaron en el diferimiento
                ' From here, many causes come in IN, GT and GD triples. The IN and GT forms carry
                ' the phone, and a GT phrase sometimes lacks its GT label, as GTAD does.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN No le aceptaron en el diferimiento  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTAD" Then    'GT No le aceptaron en el diferimiento
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " No le aceptaron en el diferimiento  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDAD" Then    'GD No le aceptaron en el diferimiento
                ' GD-prefixed codes never include the phone. Each starts with a space and puts
                ' TxtFechaNS between the phrase and V_Comentario. GDDM alone leaves the "GD" label
                ' out of its phrase.
                comentario = " GD No le aceptaron en el diferimiento " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPC" Then    'IN No se ajusta a las necesidades económicas 
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN No se ajusta a las necesidades económicas  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPC" Then    'No se ajusta a las necesidades económicas
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " No se ajusta a las necesidades económicas  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDPC" Then    'GD No se ajusta a las necesidades económicas
                comentario = " GD No se ajusta a las necesidades económicas " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INID" Then    'IN Incertidumbre laboral 
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Incertidumbre laboral  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTID" Then    'Incertidumbre laboral 
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Incertidumbre laboral  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDID" Then    'Incertidumbre laboral 
                comentario = " GD Incertidumbre laboral " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDM" Then    'IN Desempleo mayor 
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Desempleo mayor  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDM" Then    ' Desempleo mayor 
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Desempleo mayor  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDM" Then    ' Desempleo 
                comentario = " Desempleo mayor " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDR" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Desempleo reciente  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDR" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Desempleo reciente  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDR" Then
                comentario = " GD Desempleo reciente " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDS" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Disminución de sueldo  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDS" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Disminución de sueldo  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDS" Then
                comentario = " GD Disminución de sueldo " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INAT" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Gastos con Terceros  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTAT" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Gastos con Terceros  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDAT" Then
                comentario = " GD Gastos con Terceros " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INNQ" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Negocio cerrado  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTNQ" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Negocio cerrado  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDNQ" Then
                comentario = " GD Negocio cerrado " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INBN" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Disminucion en su negocio  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTBN" Then
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " GT Disminucion en su negocio  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDBN" Then
                comentario = " GD Disminucion en su negocio " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INHU" Then
                ' INHU yields exactly the GTHU texts, including the Nothing result for any
                ' escenario other than the two named ones.
                If DdlEscenario.Text = "Escenario 1" Then
                    comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Cliente Colgo"
                ElseIf DdlEscenario.Text = "Escenario 2" Then
                    comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Cliente no proporciona causa de no pago y no acepta negociar por el momento"
                End If
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTSC" Then    'Cliente No Proporciona Causa de No Pago y acepta negociación 
                ' GTSC and INSC differ only in the "IN" label; both append the free comment.
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " Cliente No Proporciona Causa de No Pago y acepta negociación  " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INSC" Then    'IN Cliente No Proporciona Causa de No Pago y acepta negociación 
                comentario = ReparaTelefono(TxtHist_Ge_Telefono.Text) & " IN Cliente No Proporciona Causa de No Pago y acepta negociación  " & V_Comentario
            Else
                ' An unrecognised four-character code returns the caller's comment unchanged, with
                ' no phone prefix.
                comentario = V_Comentario
            End If

        ElseIf V_Bandera = 2 Then 'InformacionAdicional

            ' Flag 2 keys on whether an additional-information option was chosen. When one is, the
            ' result is the "DDV IA " or "IA " prefix plus the free comment, using the same
            ' ValidarDatos test as GOIA.
            If DdlInformacion_Adicional.SelectedValue <> "Seleccione" Then
                If Session("ValidarDatos") = 8 Then
                    comentario = "DDV IA " & V_Comentario
                Else
                    comentario = "IA " & V_Comentario
                End If
            Else
                ' With no additional information chosen, only "DDV " is produced and V_Comentario
                ' is dropped. Without ValidarDatos equal to 8, the result is Nothing.
                If Session("ValidarDatos") = 8 Then
                    comentario = "DDV "
                End If
            End If

        ElseIf V_Bandera = 3 Then 'Telefono Restringido
            ' Flags 3, 4 and 5 build text only when DdlRS holds a choice other than "Seleccione";
            ' otherwise they return Nothing. They take the phone and scenario from the arguments,
            ' not from TxtHist_Ge_Telefono, and insert the RblHist_Ge_Inoutbound selected value
            ' after the phone.
            If DdlRS.SelectedValue <> "Seleccione" Then
                comentario = V_Telefono & " " & RblHist_Ge_Inoutbound.SelectedValue & " Telefono Restringido " & V_Escenario & " Titular solicita restriccion del telefono por validacion de datos demograficos"
            End If

        ElseIf V_Bandera = 4 Then 'Telefono Restringido Mensajes

            If DdlRS.SelectedValue <> "Seleccione" Then
                ' Flag 4 uses the flag 3 layout but ends with V_Comentario instead of the fixed
                ' demographic-validation sentence.
                comentario = V_Telefono & " " & RblHist_Ge_Inoutbound.SelectedValue & " Telefono Restringido " & V_Escenario & " " & V_Comentario
            End If
        ElseIf V_Bandera = 5 Then 'Correo Restringido(Solicita no mensajes por correo)

            If DdlRS.SelectedValue <> "Seleccione" Then
                ' Flag 5 labels the restriction "Correo Restringido" and ends with a short fixed
                ' phrase; V_Comentario is not used.
                comentario = V_Telefono & " " & RblHist_Ge_Inoutbound.SelectedValue & " Correo Restringido " & V_Escenario & " titular solicita restriccion"
            End If
        ElseIf V_Bandera = 6 Then 'Email restringido(no permite mensajes)
            ' Flag 6 has no DdlRS check and writes a literal " IN " where flags 3 to 5 and 7 use
            ' the radio list's value.
            comentario = V_Telefono & " IN  Email Restringido " & V_Escenario & " " & V_Comentario
        ElseIf V_Bandera = 7 Then
            ' Flag 7 yields exactly the flag 3 text but without the DdlRS check, so it produces a
            ' comment even while DdlRS still shows "Seleccione".
            comentario = V_Telefono & " " & RblHist_Ge_Inoutbound.SelectedValue & " Telefono Restringido " & V_Escenario & " Titular solicita restriccion del telefono por validacion de datos demograficos"
        End If
        ' Returns whatever the chosen branch assigned. Any path without an assignment hands back
        ' Nothing rather than an empty string.
        Return comentario
    End Function

#End Region

End Class
