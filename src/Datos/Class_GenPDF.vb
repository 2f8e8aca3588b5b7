Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Public Module Class_GenPDF

    ' Writes the payment agreement of the promise in force of a credit to
    ' StrRuta() & "Salida/" & credito & ".pdf" (a later agreement of the same credit replaces it):
    ' credit, client, negotiation type, subproduct, agent, total and the instalment calendar.
    ' Without a promise in force it writes nothing. It never touches the Response.
    Public Sub GenerarPDFTC(ByVal p1 As String, ByVal credito As String, ByVal usuario As String, ByVal subprod As String, ByVal tipo As String, ByVal p6 As String)
        ' Mode 6 returns the instalments of the promise in force, ordered by date, in the columns
        ' Pago, Fecha and Monto; their row count also fills "Número De Pagos" below.
        Dim Pagos As DataTable = LlenarElementosNego(credito, "", "", 6).Tables(0)
        If Pagos.Rows.Count = 0 Then Exit Sub
        Dim Cliente As Object = Ejecuta("SELECT pr_cd_nombre FROM creditos WHERE pr_mc_credito = @p1", credito)
        ' The sum comes back as plain text, and to_money reformats it below: for example,
        ' "1500.00" becomes "$1,500.00".
        Dim Total As Object = Ejecuta("SELECT sum(g.monto)::text FROM promesa_pagos g JOIN promesas p ON p.id = g.promesa WHERE p.credito = @p1 AND p.estatus = 'VIGENTE'", credito)

        Dim Carpeta As String = StrRuta() & "Salida/"
        ' CreateDirectory does nothing when the folder already exists, so only the first agreement
        ' creates Salida.
        Directory.CreateDirectory(Carpeta)
        Dim Titulo As Font = FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 14)
        Dim Negrita As Font = FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 10)
        Dim Normal As Font = FontFactory.GetFont(FontFactory.HELVETICA, 10)
        Using Archivo As New FileStream(Carpeta & credito & ".pdf", FileMode.Create, FileAccess.Write)
            Dim Doc As New Document(PageSize.LETTER, 50, 50, 50, 50)
            ' The writer is attached before Open, so everything added to Doc is written into
            ' Archivo.
            PdfWriter.GetInstance(Doc, Archivo)
            Doc.Open()
            Dim Encabezado As New Paragraph("Convenio De Pago", Titulo)
            Encabezado.Alignment = Element.ALIGN_CENTER
            Encabezado.SpacingAfter = 14
            Doc.Add(Encabezado)
            Dim Datos As New PdfPTable(2)
            Datos.WidthPercentage = 100
            ' The widths are relative, 1 to 2, so the label column takes a third of the table's
            ' width.
            Datos.SetWidths(New Single() {1, 2})
            For Each Dato As String() In {New String() {"Crédito", credito},
                                         New String() {"Cliente", If(IsDBNull(Cliente) OrElse Cliente Is Nothing, "", CStr(Cliente))},
                                         New String() {"Tipo De Negociación", tipo},
                                         New String() {"Subproducto", subprod},
                                         New String() {"Ejecutivo", usuario},
                                         New String() {"Monto Total", to_money(If(IsDBNull(Total), "", Total))},
                                         New String() {"Número De Pagos", Pagos.Rows.Count.ToString},
                                         New String() {"Fecha", Date.Now.ToString("dd/MM/yyyy HH:mm")}}
                Datos.AddCell(New PdfPCell(New Phrase(Dato(0), Negrita)))
                ' The value is Nothing when the caller passes Nothing for tipo, subprod or
                ' usuario, and it is then written as an empty cell.
                Datos.AddCell(New PdfPCell(New Phrase(If(Dato(1), ""), Normal)))
            Next
            Datos.SpacingAfter = 14
            Doc.Add(Datos)
            Doc.Add(New Paragraph("Calendario De Pagos", Negrita))
            ' A three-column table fills its cells row by row: the three headers make the first
            ' row, and each instalment adds three cells for the next row.
            Dim Calendario As New PdfPTable(3)
            Calendario.WidthPercentage = 60
            Calendario.SpacingBefore = 6
            For Each Columna As String In {"Pago", "Fecha", "Monto"}
                Calendario.AddCell(New PdfPCell(New Phrase(Columna, Negrita)))
            Next
            For Each Fila As DataRow In Pagos.Rows
                Calendario.AddCell(New PdfPCell(New Phrase(CStr(Fila("Pago")), Normal)))
                Calendario.AddCell(New PdfPCell(New Phrase(CStr(Fila("Fecha")), Normal)))
                Calendario.AddCell(New PdfPCell(New Phrase(CStr(Fila("Monto")), Normal)))
            Next
            Doc.Add(Calendario)
            ' Closing the document finishes the PDF while still inside the Using, before the
            ' stream is disposed.
            Doc.Close()
        End Using
    End Sub

End Module
