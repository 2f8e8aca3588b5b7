' Builds one free-text comment for a collection-management record from this control's form fields,
' the caller's text and the session's Credito. V_Bandera picks the template. Flag 1 branches on
' the first four characters of the outcome code in DdlResultado_Gestion. Flag 2 builds an
' "IA"/"DDV" prefix. Flags 3 and 4 build restricted-phone comments from V_Telefono and
' V_Escenario. Several paths leave the local unassigned, so callers can get Nothing back and must
' handle it.
Imports System.Web.UI.WebControls

Partial Public Class NegociacionesVisitas
    Inherits System.Web.UI.UserControl

    'Page Process
    Public Function GenerarComentario(ByVal V_Bandera As String, ByVal V_Comentario As String, ByVal V_Telefono As String, _
                                         ByVal V_Escenario As String) As String
        ' Stays Nothing until a branch assigns it, and Nothing is what gets returned for any case
        ' that skips assignment.
        Dim L_Comentario As String
        ' Read on every call. It is only dereferenced in the GOIA branch and in flag 2, so a
        ' missing session entry throws a NullReferenceException only on those paths.
        Dim L_Credito As Credito = CType(Session("Credito"), Credito)
        Dim L_NombreTitular As String
        Dim L_Ciudad As String
        Dim L_FechaDefuncion As String
        ' V_Bandera is a String compared with numbers, so VB converts it to a number first. "1"
        ' and "1.0" both match, and a non-numeric string throws InvalidCastException. Any value
        ' other than 1 to 4 returns Nothing.
        If V_Bandera = 1 Then
            ' Every ElseIf repeats Substring(0, 4), so the selected value must be at least four
            ' characters long or ArgumentOutOfRangeException is thrown. Only the prefix matters,
            ' so "DIACxyz" takes the DIAC branch.
            If DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIAC" Then
                ' The pieces are joined with single spaces, so a blank field still leaves its
                ' separator. With every field empty and V_Comentario "x", the result is "     x"
                ' (five spaces).
                L_Comentario = " " + Funciones.NVL_VB(TxtFechaDI.Text) + " " + Funciones.NVL_VB(TxtMontoDI.Text) + " " + Funciones.NVL_VB(TxtPlazoDI.Text) _
                            + " " + Funciones.NVL_VB(TxtMedioDI.Text) + " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFA" Then
                ' These three fragments are only assigned when their textbox is non-empty.
                ' Otherwise they stay Nothing, which VB concatenation treats as an empty string,
                ' so the piece simply drops out.
                If Not TxtFechaD.Text = "" Then
                    L_FechaDefuncion = " Fecha de defuncion " & TxtFechaD.Text & " "
                End If
                If Not TxtCiudad.Text = "" Then
                    L_Ciudad = " Ciudad de defuncion " & TxtCiudad.Text & " "
                End If
                If Not TxtActaD.Text = "" Then
                    L_NombreTitular = " Acta de defuncion " & TxtActaD.Text & " "
                End If
                ' Worked case: TxtNombre "N", parentesco "P", only TxtFechaD "01/02" filled,
                ' V_Comentario "x". That yields " N P  Fecha de defuncion 01/02 x", with a double
                ' space because the fragment starts with its own space.
                L_Comentario = " " + TxtNombre.Text + " " + DdlParentesco.SelectedValue _
                + " " + L_FechaDefuncion + L_Ciudad + L_NombreTitular + V_Comentario

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIFR" Then
                ' The exact text "Con Folio" is the only value that adds TxtNumeroFDI. Any other
                ' folio selection takes the Else branch.
                If DdlFolioDI.SelectedValue = "Con Folio" Then
                    L_Comentario = " " + Funciones.NVL_VB(DdlFolioDI.SelectedValue) + " " + Funciones.NVL_VB(TxtNumeroFDI.Text) _
                    + " " + Funciones.NVL_VB(DDlTipoDI.SelectedValue) + " " + Funciones.NVL_VB(TxtMontoDI.Text) _
                    + " " + Funciones.NVL_VB(TxtFechaDI.Text) + " " + V_Comentario
                Else
                    ' The Else branch has no folio number, and three spaces take the place of the
                    ' " number " slot. This keeps the later fields in the same relative position.
                    L_Comentario = " " + Funciones.NVL_VB(DdlFolioDI.SelectedValue) + "   " + Funciones.NVL_VB(DDlTipoDI.SelectedValue) _
                       + " " + Funciones.NVL_VB(TxtMontoDI.Text) + " " + Funciones.NVL_VB(TxtFechaDI.Text) + " " + V_Comentario
                End If

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DIIL" Then
                ' Here the escenario is compared by SelectedValue "1", unlike GTHU, INRS, GOSA and
                ' INHU, which compare DdlEscenario.Text with "Escenario 1" or "Escenario 2".
                ' Neither DIIL variant includes V_Comentario.
                If DdlEscenario.SelectedValue = "1" Then
                    L_Comentario = "Ilocalizable al agotar acciones minimas requeridas en todas las herramientas"
                Else
                    L_Comentario = "Se dictamina como Ilocalizable la cuenta al recibir documento oficial expedido por (Nombre de la dependencia) el estatus es " + DdlMotivoIl.SelectedValue
                End If


            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "DILQ" Then
                L_Comentario = " " + Funciones.NVL_VB(TxtAgenciaDI.Text) _
                    + " " + Funciones.NVL_VB(TxtFechaDI.Text) + " " + Funciones.NVL_VB(TxtMontoDI.Text) _
                    + " " + Funciones.NVL_VB(TxtMedioDI.Text) + " " + V_Comentario

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTAM" Then
                ' ListItem.ToString returns the item's display text, so GTAM, GTBZ, GTPA and INPA
                ' record the label shown to the user rather than the code. GTAM and GTBZ also
                ' ignore V_Comentario.
                L_Comentario = " " & DdlResultado_Gestion.SelectedItem.ToString
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTBZ" Then
                L_Comentario = " " & DdlResultado_Gestion.SelectedItem.ToString
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTCO" Then
                L_Comentario = " Interlocutor Colgo"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDE" Then
                L_Comentario = " Desempleo " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDL" Then
                L_Comentario = " GT Desastre natural " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDT" Then
                L_Comentario = " Gastos inesperados " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTHU" Then
                ' ListControl.Text returns the selected value, so the dropdown's values must be
                ' exactly "Escenario 1" or "Escenario 2". Any other selection leaves the comment
                ' Nothing. The same holds for INRS, GOSA and INHU.
                If DdlEscenario.Text = "Escenario 1" Then
                    L_Comentario = " Cliente Colgo"
                ElseIf DdlEscenario.Text = "Escenario 2" Then
                    L_Comentario = " Cliente no proporciona causa de no pago y no acepta negociar por el momento"
                End If
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTIS" Then
                L_Comentario = " Sobre endeudado " + V_Comentario

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTNC" Then
                ' GTNC and GTNM take their whole comment from the escenario's display text and
                ' drop V_Comentario.
                L_Comentario = " " & DdlEscenario.SelectedItem.ToString
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTNM" Then
                L_Comentario = " " & DdlEscenario.SelectedItem.ToString
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTNP" Then
                L_Comentario = " GT negativa de pago " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPA" Then
                L_Comentario = " " & DdlResultado_Gestion.SelectedItem.ToString & " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPE" Then
                ' GTPE and INPE use four PV fields in the order monto, fecha, medio, sec. GTPV
                ' omits TxtMedioPV, and INPV uses no fields at all.
                L_Comentario = " PE " & TxtMontoPV.Text & " " & TxtFechaPV.Text & " " & TxtMedioPV.Text & " " & TxtSecPV.Text + " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPV" Then
                L_Comentario = " GT PV " & TxtMontoPV.Text & " " & TxtFechaPV.Text & " " & TxtSecPV.Text + " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTRC" Then
                L_Comentario = " GT Reparadora de Credito " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTRD" Then
                L_Comentario = " GT RD " + TxtNombre.Text + " " + DdlParentesco.SelectedValue + " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTRS" Then
                ' GTRS embeds the escenario's SelectedValue, not its text. Compare INAM and INCT
                ' below, which use that value as the whole prefix.
                L_Comentario = " GT Telefono Restringido " + DdlEscenario.SelectedValue + " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTT1" Then
                ' The CARGO codes GTT1 and INT1 return fixed text with no V_Comentario.
                L_Comentario = " GT CARGO "
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTTE" Then
                L_Comentario = " Telefono Equivocado " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTVP" Then
                L_Comentario = " Mensaje virtual "
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTZD" Then
                L_Comentario = " GT Disminucion de ingresos " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTFP" Then
                ' GTFP yields a fixed sentence and discards V_Comentario.
                L_Comentario = "No se gestiona la cuenta corresponde a Zona de Desastre natural declarada por el banco"

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INAM" Then
                ' INAM and INCT build identical strings: the escenario value, a space, then
                ' V_Comentario.
                L_Comentario = " " + DdlEscenario.SelectedValue + " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDE" Then
                L_Comentario = " IN Desempleo " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDT" Then
                L_Comentario = " IN Gastos inesperados " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INIS" Then
                L_Comentario = " IN Sobre endeudado " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INND" Then
                L_Comentario = " IN " + TxtNombre.Text + " " + DdlParentesco.SelectedValue _
                + " no cumple filtros de confidencialidad " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INNP" Then
                L_Comentario = " IN  negativa de pago " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPA" Then
                L_Comentario = " " & DdlResultado_Gestion.SelectedItem.ToString & " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPE" Then
                L_Comentario = " IN PE " & TxtMontoPV.Text & " " & TxtFechaPV.Text & " " & TxtMedioPV.Text & " " & TxtSecPV.Text + " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPV" Then
                L_Comentario = " IN PV " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INRC" Then
                L_Comentario = " IN Reparadora de Credito " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INRD" Then
                L_Comentario = " IN RD " + TxtNombre.Text + " " + DdlParentesco.SelectedValue + " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INRS" Then
                If DdlEscenario.Text = "Escenario 1" Then
                    L_Comentario = " IN Telefono Restringido Cliente solicita restriccion " & V_Comentario
                ElseIf DdlEscenario.Text = "Escenario 2" Then
                    L_Comentario = " IN Telefono Restringido Interlocutor solicita restriccion " & V_Comentario
                End If
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INT1" Then
                L_Comentario = " IN CARGO "
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INZD" Then
                L_Comentario = " IN Disminucion de ingresos " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INCT" Then
                L_Comentario = " " + DdlEscenario.SelectedValue + " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INCM" Then
                L_Comentario = " IN Cliente se comunica por Email recibido " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INNF" Then
                L_Comentario = " IN Cliente se comunica por Notificacion a Terceros " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INWI" Then
                L_Comentario = " IN Cliente se comunica por SMS recibido " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDL" Then
                L_Comentario = " IN Desastre natural " + V_Comentario

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOBI" Then
                L_Comentario = " Busqueda de informacion " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOCE" Then
                ' GOCE, GOEC and GOEI contribute only leading spaces, so the stored comment is
                ' effectively V_Comentario.
                L_Comentario = "   " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOEC" Then
                L_Comentario = "  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOEL" Then
                ' GOEL starts directly with the email dropdown value and has no leading space,
                ' unlike most other branches.
                L_Comentario = DdlCorreoGO.SelectedValue.ToString + " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOIA" Then
                ' This is the same rule as flag 2 when an additional-information item is chosen. A
                ' PR_CD_VALIDACION of exactly "Hoy" adds the "DDV " prefix.
                If L_Credito.PR_CD_VALIDACION = "Hoy" Then
                    L_Comentario = "DDV IA " + V_Comentario
                Else
                    L_Comentario = "IA " + V_Comentario
                End If


            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOSA" Then
                ' GOSA scenario 2 appends TxtNombreNS. Scenario 1 is fixed text, and neither
                ' variant includes V_Comentario.
                If DdlEscenario.Text = "Escenario 1" Then
                    L_Comentario = "RU Cese de Gestion"
                ElseIf DdlEscenario.Text = "Escenario 2" Then
                    L_Comentario = "Cese de Gestion a solicitud del banco " & TxtNombreNS.Text
                End If
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOSM" Then
                L_Comentario = " GO Envio SMS"
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOTG" Then
                ' TxtFechaNS serves GOTG here and every GD-prefixed code below, placed between the
                ' label and V_Comentario.
                L_Comentario = "GO Envio Telegrama Con Vigencia al " & TxtFechaNS.Text
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GOEI" Then
                L_Comentario = "  " + V_Comentario

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "NSMN" Then
                L_Comentario = " " & V_Comentario

            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INAD" Then
                ' The codes below come in IN/GT/GD triplets per reason. IN and GT add two spaces
                ' before V_Comentario. GD adds TxtFechaNS, so for example GDDM with date "10/05"
                ' and "x" gives " GD Desempleo mayor 10/05 x".
                L_Comentario = " IN No le aceptaron en el diferimiento  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTAD" Then
                L_Comentario = " No le aceptaron en el diferimiento  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDAD" Then
                L_Comentario = " GD No le aceptaron en el diferimiento " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INPC" Then
                L_Comentario = " IN No se ajusta a las necesidades económicas  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTPC" Then
                L_Comentario = " No se ajusta a las necesidades económicas  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDPC" Then
                L_Comentario = " GD No se ajusta a las necesidades económicas " & TxtFechaNS.Text & " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INID" Then
                L_Comentario = " IN Incertidumbre laboral  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTID" Then
                L_Comentario = " Incertidumbre laboral  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDID" Then
                L_Comentario = " GD Incertidumbre laboral " & TxtFechaNS.Text & " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDM" Then
                L_Comentario = " IN Desempleo mayor  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDM" Then
                L_Comentario = " Desempleo mayor  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDM" Then
                L_Comentario = " GD Desempleo mayor " & TxtFechaNS.Text & " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDR" Then
                L_Comentario = " IN Desempleo reciente  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDR" Then
                L_Comentario = " Desempleo reciente  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDR" Then
                L_Comentario = " GD Desempleo reciente " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INDS" Then
                L_Comentario = " IN Disminución de sueldo  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTDS" Then
                L_Comentario = " Disminución de sueldo  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDDS" Then
                L_Comentario = " GD Disminución de sueldo " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INAT" Then
                L_Comentario = " IN Gastos con Terceros  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTAT" Then
                L_Comentario = " Gastos con Terceros  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDAT" Then
                L_Comentario = " GD Gastos con Terceros " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INNQ" Then
                L_Comentario = " IN Negocio cerrado  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTNQ" Then
                L_Comentario = " Negocio cerrado  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDNQ" Then
                L_Comentario = " GD Negocio cerrado " & TxtFechaNS.Text & " " & V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INBN" Then
                L_Comentario = " IN Disminucion en su negocio  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GTBN" Then
                L_Comentario = " GT Disminucion en su negocio  " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "GDBN" Then
                L_Comentario = " GD Disminucion en su negocio " & TxtFechaNS.Text & " " + V_Comentario
            ElseIf DdlResultado_Gestion.SelectedValue.Substring(0, 4) = "INHU" Then

                ' Unlike GTHU, INHU's texts carry no leading space.
                If DdlEscenario.Text = "Escenario 1" Then
                    L_Comentario = "Cliente Colgo"
                ElseIf DdlEscenario.Text = "Escenario 2" Then
                    L_Comentario = "Cliente no proporciona causa de no pago y no acepta negociar por el momento"
                End If
            Else
                ' Any four-character prefix not listed above falls through to the caller's comment
                ' unchanged.
                L_Comentario = V_Comentario
            End If
        ElseIf V_Bandera = 2 Then

            ' The literal "Seleccione" is treated as "nothing chosen". A real choice always yields
            ' "IA " or "DDV IA " plus V_Comentario.
            If DdlInformacion_Adicional.SelectedValue <> "Seleccione" Then
                If L_Credito.PR_CD_VALIDACION = "Hoy" Then
                    L_Comentario = "DDV IA " + V_Comentario
                Else
                    L_Comentario = "IA " + V_Comentario
                End If

            Else
                ' With nothing chosen, only "DDV " is produced when the credit validates "Hoy",
                ' and V_Comentario is dropped. Otherwise the result is Nothing.
                If L_Credito.PR_CD_VALIDACION = "Hoy" Then
                    L_Comentario = "DDV "
                End If
            End If
        ElseIf V_Bandera = 3 Then
            ' Flag 3 puts the phone first and ends with fixed text about demographic-data
            ' validation. V_Comentario is ignored, and if DdlRS is on "Seleccione" the result is
            ' Nothing.
            If DdlRS.SelectedValue <> "Seleccione" Then
                L_Comentario = V_Telefono + " GD Telefono Restringido " & V_Escenario & " Titular solicita restriccion del telefono por validacion de datos demograficos"
            End If

        ElseIf V_Bandera = 4 Then
            ' Flag 4 uses the same prefix as flag 3 but ends with V_Comentario. For example, phone
            ' "555", escenario "E2" and comment "x" give "555 GD Telefono Restringido E2 x".
            If DdlRS.SelectedValue <> "Seleccione" Then
                L_Comentario = V_Telefono + " GD Telefono Restringido " & V_Escenario & " " & V_Comentario
            End If
        End If
        ' Callers get Nothing for flag values outside 1 to 4, for unmatched escenario texts, and
        ' for the unselected DdlRS and flag-2 cases above.
        Return L_Comentario
    End Function
End Class
