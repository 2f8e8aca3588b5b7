' Builds the free-text comment string for a management record, choosing a template from a numeric
' flag that arrives as text. Flag 1 takes the first four characters of the selected management
' result and builds that code's template. It draws mostly on the control's own phone, amount,
' date, name, relationship and scenario inputs, plus the caller's comment. Flags 2 to 7 build
' shorter templates for additional information and for restricted phone or email, using the phone,
' scenario and comment the caller passes in. The form controls must already hold the user's
' selections when it is called, because they are read directly and not passed as arguments. A path
' that assigns nothing returns Nothing instead of an empty string.
Imports System.Data.OracleClient
Imports System.Web.UI

Partial Public Class NegociacionesEpecialesV2
    Inherits System.Web.UI.UserControl


    ''' <summary>
    ''' The optional arguments default to empty strings, so a template that appends V_Comentario
    ''' ends in a trailing space when no comment is given. For example, GTDE with no comment yields
    ''' the ReparaTelefono result followed by " Desempleo ".
    ''' </summary>
    Public Function GenerarComentario(ByVal V_Bandera As String, Optional ByVal V_Comentario As String = "", Optional ByVal V_Telefono As String = "", Optional ByVal V_Escenario As String = "") As String
        'Opción 1 para generar el comentario antes de registrar la Negociacion
        'Opción 2 para generar el comentario antes de enviar el correo  de notificacion
        'Opción 3 para generar el comentario antes de enviar el correo  Telefono restringido
        'Opción 4 para generar el comentario antes de enviar el correo  Telefono restringido interlocutor solicita restrince
        'Opción 5 para generar el comentario antes de enviar el correo  Correo Electronico restringido
        'Opción 6 para generar el comentario antes de enviar el correo  Correo Electronico restringido Interlocutor
        'Opción 7 para generar el comentario antes de guardar  INRS
        Dim V_comentario_retorno As String
        Dim objCredito As Credito = Session("Credito")
        ' V_Bandera is a String compared with a number, so VB converts it to a number first. "1"
        ' and "01" both select this branch, while non-numeric text throws InvalidCastException;
        ' the same holds for every ElseIf below.
        If (V_Bandera = 1) Then
            ' Only the first four characters of the selected value choose the case, so a value
            ' such as "DIACxyz" is handled as DIAC. A selected value shorter than four characters
            ' throws ArgumentOutOfRangeException before any case runs. Codes not listed fall
            ' through to Case Else.
            Select Case DdlResultado_Gestion.SelectedValue.Substring(0, 4)
                Case "DIAC"
                    ' Every typed field here goes through Funciones.NVL_VB before being joined.
                    ' The PV and NS cases further down append the raw TextBox text instead.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + Funciones.NVL_VB(TxtFechaDI.Text) + " " + Funciones.NVL_VB(TxtMontoDI.Text) + " " + Funciones.NVL_VB(TxtPlazoDI.Text) + " " + Funciones.NVL_VB(TxtMedioDI.Text) + " " + V_Comentario
                Case "DIFA"
                    ' These three parts start as Nothing, and VB string concatenation treats
                    ' Nothing as empty, so a blank TextBox drops its whole labelled part. Example:
                    ' with only the city "X" filled, the result is phone, name, relationship, then
                    ' " Ciudad de defuncion X " and the comment.
                    Dim T_ACTADEF, T_CIUDADDEF, T_FECHADEF As String
                    If TxtFechaD.Text <> "" Then
                        T_FECHADEF = " Fecha de defuncion " + TxtFechaD.Text + " "
                    End If
                    If TxtCiudad.Text <> "" Then
                        T_CIUDADDEF = " Ciudad de defuncion " + TxtCiudad.Text + " "
                    End If
                    If TxtActaD.Text <> "" Then
                        T_ACTADEF = " Acta de defuncion " + TxtActaD.Text + " "
                    End If
                    ' Each filled part begins and ends with a space. So the relationship and the
                    ' first filled part are separated by two spaces, and so are any two
                    ' consecutive filled parts.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + TxtNombre.Text + " " + DdlParentesco.SelectedValue + " " + T_FECHADEF + T_CIUDADDEF + T_ACTADEF + V_Comentario
                Case "DIFR"
                    ' Only the exact text "Con Folio" adds the folio number from TxtNumeroFDI; any
                    ' other selection takes the Else branch.
                    If DdlFolioDI.SelectedValue = "Con Folio" Then
                        V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + Funciones.NVL_VB(DdlFolioDI.SelectedValue) + " " + Funciones.NVL_VB(TxtNumeroFDI.Text) + " " + Funciones.NVL_VB(DDlTipoDI.SelectedValue) + " " + Funciones.NVL_VB(TxtMontoDI.Text) + " " + Funciones.NVL_VB(TxtFechaDI.Text) + " " + V_Comentario
                    Else
                        ' The folio number is left out and three spaces take its place; the
                        ' remaining fields keep the same order as the "Con Folio" form.
                        V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + Funciones.NVL_VB(DdlFolioDI.SelectedValue) + "   " + Funciones.NVL_VB(DDlTipoDI.SelectedValue) + " " + Funciones.NVL_VB(TxtMontoDI.Text) + " " + Funciones.NVL_VB(TxtFechaDI.Text) + " " + V_Comentario
                    End If
                Case "DIIL"
                    ' DIIL uses neither the phone nor V_Comentario in either branch. It compares
                    ' the scenario's selected value with "1", while GTHU, INRS, GOSA and INHU
                    ' compare DdlEscenario.Text with "Escenario 1" or "Escenario 2".
                    If DdlEscenario.SelectedValue = "1" Then
                        V_comentario_retorno = "Ilocalizable al agotar acciones minimas requeridas en todas las herramientas"
                    Else
                        ' The parenthesised text is a literal part of the sentence; only the
                        ' DdlMotivoIl value is inserted.
                        V_comentario_retorno = "Se dictamina como Ilocalizable la cuenta al recibir documento oficial expedido por (Nombre de la dependencia) el estatus es " + DdlMotivoIl.SelectedValue
                    End If
                Case "DILQ"
                    ' This has the same shape as DIAC, except that TxtAgenciaDI comes first and
                    ' the term field is not used.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + Funciones.NVL_VB(TxtAgenciaDI.Text) + " " + Funciones.NVL_VB(TxtFechaDI.Text) + " " + Funciones.NVL_VB(TxtMontoDI.Text) + " " + Funciones.NVL_VB(TxtMedioDI.Text) + " " + V_Comentario
                Case "GTAM"
                    ' SelectedItem.ToString returns the ListItem's display text, not the value
                    ' that drove the Select Case. So GTAM and GTBZ record the label the user saw,
                    ' and neither appends the caller's comment.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + DdlResultado_Gestion.SelectedItem.ToString
                Case "GTBZ"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + DdlResultado_Gestion.SelectedItem.ToString
                Case "GTCO"
                    ' GTCO is a fixed label after the phone and ignores V_Comentario.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Interlocutor Colgo"
                Case "GTDE"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Desempleo " + V_Comentario
                Case "GTDL"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Desastre natural " + V_Comentario
                Case "GTTA"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Tercero encargado acepta pago " + V_Comentario
                Case "GTTN"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Tercero encargado NO acepta pago " + V_Comentario
                Case "INTA"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Tercero encargado acepta pago " + V_Comentario
                Case "INTN"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Tercero encargado no acepta pago " + V_Comentario
                Case "GTDT"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Gastos inesperados " + V_Comentario
                Case "GTHU"
                    ' On a ListControl, Text returns the selected value. If that value is neither
                    ' "Escenario 1" nor "Escenario 2", nothing is assigned and the method returns
                    ' Nothing.
                    If DdlEscenario.Text = "Escenario 1" Then
                        V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " Cliente Colgo"
                    ElseIf DdlEscenario.Text = "Escenario 2" Then
                        V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " Cliente no proporciona causa de no pago y no acepta negociar por el momento"
                    End If
                Case "GTIS"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Sobre endeudado " + V_Comentario
                Case "GTNC"
                    ' GTNC records the scenario's display text, unlike INAM and INCT, which use
                    ' its value, and it appends no comment.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + DdlEscenario.SelectedItem.ToString
                Case "GTNP"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT negativa de pago " + V_Comentario
                Case "GTPA"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + DdlResultado_Gestion.SelectedItem.ToString + " " + V_Comentario

                Case "GTPE"
                    ' GTPE joins amount, date, medium and TxtSecPV as typed, with no NVL_VB. The
                    ' GTPV template below drops the medium.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " PE " + TxtMontoPV.Text + " " + TxtFechaPV.Text + " " + TxtMedioPV.Text + " " + TxtSecPV.Text + " " + V_Comentario
                Case "GTPV"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT PV " + TxtMontoPV.Text + " " + TxtFechaPV.Text + " " + TxtSecPV.Text + " " + V_Comentario
                Case "GTRC"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Reparadora de Credito " + V_Comentario
                Case "GTRD"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT RD " + TxtNombre.Text + " " + DdlParentesco.SelectedValue + " " + V_Comentario
                Case "GTRS"
                    ' The scenario value is placed in the middle of the sentence, between the
                    ' label and the fixed explanation, before the caller's comment.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Telefono Restringido " + DdlEscenario.SelectedValue + " interlocutor solicita restriccion del telefono por validacion de datos demograficos " + V_Comentario
                Case "GTT1"
                    ' GTT1 and GTVP end with a trailing space from the label and ignore
                    ' V_Comentario.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT CARGO "
                Case "GTTE"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Telefono Equivocado " + V_Comentario
                Case "GTVP"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Mensaje virtual "
                Case "GTZD"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Disminucion de ingresos " + V_Comentario
                Case "GTFP"
                    ' GTFP returns a fixed sentence and ignores every input, including the phone.
                    V_comentario_retorno = "No se gestiona la cuenta corresponde a Zona de Desastre natural declarada por el banco"
                Case "INAM"
                    ' INAM and INCT produce the same template: phone, scenario value, comment.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + DdlEscenario.SelectedValue + " " + V_Comentario
                Case "INDE"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Desempleo " + V_Comentario
                Case "INDT"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Gastos inesperados " + V_Comentario
                Case "INIS"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Sobre endeudado " + V_Comentario
                Case "INND"
                    ' The name and relationship are inserted between the "IN " tag and the fixed
                    ' confidentiality text.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN " + TxtNombre.Text + " " + DdlParentesco.SelectedValue + " no cumple filtros de confidencialidad " + V_Comentario
                Case "INNP"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN  negativa de pago " + V_Comentario
                Case "INPA"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + DdlResultado_Gestion.SelectedItem.ToString + " " + V_Comentario
                Case "INPE"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN PE " + TxtMontoPV.Text + " " + TxtFechaPV.Text + " " + TxtMedioPV.Text + " " + TxtSecPV.Text + " " + V_Comentario
                Case "INPV"
                    ' Unlike GTPV, INPV uses none of the PV TextBoxes; only the tag and the
                    ' comment follow the phone.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN PV " + V_Comentario
                Case "INRC"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Reparadora de Credito " + V_Comentario
                Case "INRD"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN RD " + TxtNombre.Text + " " + DdlParentesco.SelectedValue + " " + V_Comentario
                Case "INRS"

                    ' INRS follows the same two-scenario rule as GTHU. Any other scenario value
                    ' leaves the result as Nothing.
                    If DdlEscenario.Text = "Escenario 1" Then
                        V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Telefono Restringido " + "Cliente solicita restriccion " + V_Comentario
                    ElseIf DdlEscenario.Text = "Escenario 2" Then
                        V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Telefono Restringido " + "Interlocutor solicita restriccion " + V_Comentario
                    End If

                Case "INT1"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN CARGO "
                Case "INZD"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Disminucion de ingresos " + V_Comentario
                Case "INCT"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + DdlEscenario.SelectedValue + " " + V_Comentario
                Case "INCM"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Cliente se comunica por Email recibido " + V_Comentario
                Case "INNF"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Cliente se comunica por Notificacion a Terceros " + V_Comentario
                Case "INWI"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Cliente se comunica por SMS recibido " + V_Comentario
                Case "INDL"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Desastre natural " + V_Comentario
                Case "GOBI"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Busqueda de informacion " + V_Comentario
                Case "GOCE"
                    ' GOCE, GOEC and GOEI carry no label, only the phone and comment. GOCE uses
                    ' three separating spaces and the other two use two.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + "   " + V_Comentario
                Case "GOEC"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + "  " + V_Comentario
                Case "GOEL"
                    ' GOEL starts from the selected email in DdlCorreoGO instead of the phone.
                    V_comentario_retorno = DdlCorreoGO.SelectedValue.ToString + " " + V_Comentario
                Case "GOIA"
                    ' This is the same rule as flag 2 with a selection. The Session value is
                    ' compared late-bound with 8, so a missing entry compares as zero and takes
                    ' the Else branch.
                    If Session("ValidarDatos") = 8 Then
                        V_comentario_retorno = "DDV IA " + V_Comentario
                    Else
                        V_comentario_retorno = "IA " + V_Comentario
                    End If
                Case "GOSA"
                    If DdlEscenario.Text = "Escenario 1" Then
                        ' GOSA omits the phone. Scenario 2 appends TxtNombreNS, and any other
                        ' scenario returns Nothing.
                        V_comentario_retorno = "RU Cese de Gestion"
                    ElseIf DdlEscenario.Text = "Escenario 2" Then
                        V_comentario_retorno = "Cese de Gestion" + " a solicitud del banco " + TxtNombreNS.Text
                    End If
                Case "GOSM"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GO Envio SMS"
                Case "GOTG"
                    ' GOTG takes its date from TxtFechaNS and appends no comment.
                    V_comentario_retorno = "GO Envio Telegrama Con Vigencia al " + TxtFechaNS.Text
                Case "GOEI"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + "  " + V_Comentario
                Case "NSMN"
                    ' NSMN uses the NS amount and date with two spaces between them and no phone.
                    V_comentario_retorno = TxtMontoNS.Text + "  " + TxtFechaNS.Text + " " + V_Comentario
                Case "GTMN"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "En tramite de Excepcion " + V_Comentario
                Case "INMN"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "En tramite de Excepcion  " + V_Comentario


                Case "GTG1"
                    ' The four G codes for GT and IN have labels ending in two spaces. Together
                    ' with the joining spaces, this places a double space before the comment.
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Enfermedad COVID19  " + V_Comentario
                Case "GTG2"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Contingencia con menor ingreso  " + V_Comentario
                Case "GTG3"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Contingencia negativa de pago  " + V_Comentario
                Case "GTG4"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Contingencia disminución económica  " + V_Comentario
                Case "ING1"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Enfermedad COVID19  " + V_Comentario
                Case "ING2"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Contingencia con menor ingreso  " + V_Comentario
                Case "ING3"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Contingencia negativa de pago  " + V_Comentario
                Case "ING4"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Contingencia disminución económica  " + V_Comentario

                Case "INAD"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN No le aceptaron en el diferimiento  " + V_Comentario
                Case "GTAD"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "No le aceptaron en el diferimiento  " + V_Comentario
                Case "GDAD"
                    ' The GD codes have no phone and begin with a space. TxtFechaNS sits between
                    ' the label and the comment; GDDM below follows the same shape.
                    V_comentario_retorno = " GD No le aceptaron en el diferimiento " + TxtFechaNS.Text + " " + V_Comentario


                Case "INPC"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN No se ajusta a las necesidades económicas  " + V_Comentario
                Case "GTPC"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "No se ajusta a las necesidades económicas  " + V_Comentario
                Case "GDPC"
                    V_comentario_retorno = " GD No se ajusta a las necesidades económicas " + TxtFechaNS.Text + " " + V_Comentario

                Case "INID"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Incertidumbre laboral  " + V_Comentario
                Case "GTID"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Incertidumbre laboral  " + V_Comentario
                Case "GDID"
                    V_comentario_retorno = " GD Incertidumbre laboral " + TxtFechaNS.Text + " " + V_Comentario

                Case "INDM"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Desempleo mayor  " + V_Comentario
                Case "GTDM"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Desempleo mayor  " + V_Comentario
                Case "GDDM"
                    V_comentario_retorno = " Desempleo mayor " + TxtFechaNS.Text + " " + V_Comentario

                Case "INDR"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Desempleo reciente  " + V_Comentario
                Case "GTDR"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Desempleo reciente  " + V_Comentario
                Case "GDDR"
                    V_comentario_retorno = " GD Desempleo reciente " + TxtFechaNS.Text + " " + V_Comentario

                Case "INDS"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Disminución de sueldo  " + V_Comentario
                Case "GTDS"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Disminución de sueldo  " + V_Comentario
                Case "GDDS"
                    V_comentario_retorno = " GD Disminución de sueldo " + TxtFechaNS.Text + " " + V_Comentario

                Case "INAT"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Gastos con Terceros  " + V_Comentario
                Case "GTAT"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Gastos con Terceros  " + V_Comentario
                Case "GDAT"
                    V_comentario_retorno = " GD Gastos con Terceros " + TxtFechaNS.Text + " " + V_Comentario

                Case "INNQ"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Negocio cerrado  " + V_Comentario
                Case "GTNQ"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "Negocio cerrado  " + V_Comentario
                Case "GDNQ"
                    V_comentario_retorno = " GD Negocio cerrado " + TxtFechaNS.Text + " " + V_Comentario

                Case "INBN"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "IN Disminucion en su negocio  " + V_Comentario
                Case "GTBN"
                    V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " " + "GT Disminucion en su negocio  " + V_Comentario
                Case "GDBN"
                    V_comentario_retorno = " GD Disminucion en su negocio " + TxtFechaNS.Text + " " + V_Comentario


                ' INHU repeats the GTHU scenario rule word for word.
                Case "INHU"

                    If DdlEscenario.Text = "Escenario 1" Then
                        V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " Cliente Colgo"
                    ElseIf DdlEscenario.Text = "Escenario 2" Then
                        V_comentario_retorno = Funciones.ReparaTelefono(TxtHist_Ge_Telefono.Text) + " Cliente no proporciona causa de no pago y no acepta negociar por el momento"
                    End If

                Case Else
                    ' A code with no template returns the caller's comment unchanged, without the
                    ' phone.
                    V_comentario_retorno = V_Comentario

            End Select
        ElseIf (V_Bandera = 2) Then
            ' Flag 2 prefixes "IA ", or "DDV IA " when ValidarDatos is 8, only when an
            ' additional-information option other than "Seleccione" is chosen.
            If DdlInformacion_Adicional.SelectedValue <> "Seleccione" Then
                If Session("ValidarDatos") = 8 Then
                    V_comentario_retorno = "DDV IA " + V_Comentario
                Else
                    V_comentario_retorno = "IA " + V_Comentario
                End If
            Else
                ' With no additional information chosen, ValidarDatos 8 yields just "DDV " and
                ' drops the comment. Any other value leaves the result as Nothing.
                If Session("ValidarDatos") = 8 Then
                    V_comentario_retorno = "DDV "
                End If
            End If

        ElseIf (V_Bandera = 3) Then
            ' Flags 3, 4 and 5 assign only when DdlRS has a real selection. They use V_Telefono as
            ' passed, with no ReparaTelefono, plus the selected inbound/outbound value.
            If DdlRS.SelectedValue <> "Seleccione" Then
                ' Example: phone "T", radio value "I" and scenario "E" give "T I Telefono
                ' Restringido E Titular solicita restriccion del telefono por validacion de datos
                ' demograficos"; V_Comentario is ignored.
                V_comentario_retorno = V_Telefono + " " + RblHist_Ge_Inoutbound.SelectedValue + " " + "Telefono Restringido " + V_Escenario + " " + "Titular solicita restriccion del telefono por validacion de datos demograficos"
            End If

        ElseIf (V_Bandera = 4) Then
            If DdlRS.SelectedValue <> "Seleccione" Then
                ' The empty literal adds nothing, so the scenario is followed by a single space
                ' and then the caller's comment.
                V_comentario_retorno = V_Telefono + " " + RblHist_Ge_Inoutbound.SelectedValue + " " + "Telefono Restringido " + V_Escenario + " " + "" + V_Comentario
            End If

        ElseIf (V_Bandera = 5) Then
            If DdlRS.SelectedValue <> "Seleccione" Then
                ' Flag 5 ends with a fixed phrase and ignores V_Comentario.
                V_comentario_retorno = V_Telefono + " " + RblHist_Ge_Inoutbound.SelectedValue + " " + "Correo Restringido " + V_Escenario + " titular solicita restriccion"
            End If

        ElseIf (V_Bandera = 6) Then
            ' Flag 6 has no DdlRS guard and no inbound/outbound value, so it always assigns. The
            ' label itself holds a double space after "IN".
            V_comentario_retorno = V_Telefono + " " + "" + "IN  Email Restringido " + V_Escenario + " " + V_Comentario

        ElseIf V_Bandera = 7 Then
            ' Flag 7 produces the same text as flag 3, but without the DdlRS guard, so it always
            ' assigns.
            V_comentario_retorno = V_Telefono + " " + RblHist_Ge_Inoutbound.SelectedValue + " " + "Telefono Restringido " + V_Escenario + " " + "Titular solicita restriccion del telefono por validacion de datos demograficos"

        End If
        ' The caller receives Nothing whenever the chosen branch assigned nothing, so it should be
        ' ready for that as well as for an empty or whitespace-padded string.
        Return V_comentario_retorno
    End Function


End Class
