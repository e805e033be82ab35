''' <summary>The signature page (forms/general/firma.aspx) and the report page (forms/rep/exportarReporte.aspx).</summary>
<Collection("sitio")>
Public Class Firma

    ''' <summary>
    ''' Shared fixture of the "sitio" collection; its database persists between tests.
    ''' </summary>
    Private ReadOnly m_sit As Sitio

    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    ''' <summary>
    ''' The same table and query that the quotation page puts in its sign link for record 201.
    ''' </summary>
    Private Const c_str_firma As String = "forms/general/firma.aspx?tbl=doc_documento_cotizacion&qry=r=11|id=201|acep=1"

    <Fact>
    Public Sub Firmar_guardaLaFirmaDelRegistroYElReporteLaMuestra()
        Dim l_nav As New Navegador(m_sit)
        l_nav.Ingresar("admin", "admin")
        Dim l_str_pagina As String = l_nav.Obtener(c_str_firma).Texto
        ' The fields are posted under their full names, without suffix lookup. The drawing arrives
        ' as a data URL in a hidden field.
        Dim l_res As Respuesta = l_nav.Postback(c_str_firma, l_str_pagina, "Firma1$btn_aceptar=Aceptar", "Firma1$hdd_firma=data:image/png;base64,iVBORw0KGgo=")
        Assert.Contains("Los datos se guardaron.", l_res.Texto)
        Assert.Equal("data:image/png;base64,iVBORw0KGgo=",
                     m_sit.Valor("select firma from gen_firma where tabla='doc_documento_cotizacion' and id_registro=201 and id_reporte=11 and id_usuario_creo=1"))
        Assert.Contains("src=""data:image/png;base64,iVBORw0KGgo=""", l_nav.Obtener(c_str_firma).Texto)
        ' The report for the same record and report number shows the saved signature.
        Assert.Contains("src=""data:image/png;base64,iVBORw0KGgo=""", l_nav.Obtener("forms/rep/exportarReporte.aspx?r=11&id=201&acep=1").Texto)
    End Sub

    <Fact>
    Public Sub Firmar_sinFirma_seRechazaYNoGuarda()
        Dim l_nav As New Navegador(m_sit)
        l_nav.Ingresar("tecnico", "tecnico")
        Dim l_str_ruta As String = "forms/general/firma.aspx?tbl=doc_documento_cotizacion&qry=r=11|id=2|acep=1"
        ' Only the accept button is posted; there is no hidden field holding a drawing.
        Dim l_res As Respuesta = l_nav.Postback(l_str_ruta, l_nav.Obtener(l_str_ruta).Texto, "Firma1$btn_aceptar=Aceptar")
        Assert.Contains("Dibuje la firma antes de aceptar.", l_res.Texto)
        ' The rejection must leave no row for record 2.
        Assert.Equal(0L, CLng(m_sit.Valor("select count(*) from gen_firma where id_registro=2")))
    End Sub

    <Fact>
    Public Sub Reporte_muestraLosDatosDelRegistroYSeExportaEnPdf()
        Dim l_nav As New Navegador(m_sit)
        l_nav.Ingresar("admin", "admin")
        ' The expected name is read from the view, so the test follows the data instead of a fixed
        ' string.
        Dim l_str_documento As String = CStr(m_sit.Valor("select documento from view_doc_documento_cotizacion where id=201"))
        Dim l_str As String = l_nav.Obtener("forms/rep/exportarReporte.aspx?r=11&id=201").Texto
        Assert.Contains("<h2>Cotizaci&#243;n</h2>", l_str)
        Assert.Contains("<div>documento: " & l_str_documento & "</div>", l_str)
        Assert.Contains("<td>Mano de obra</td>", l_str)
        Dim l_res As Respuesta = l_nav.Obtener("forms/rep/exportarReporte.aspx?r=11&id=201&acep=1&t=doc_documento_salida&key=rfi&exportPDF=1")
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(l_res.Bytes, 0, 4))
        ' The text is drawn with the PDF Tj operator, so finding it as ASCII requires an
        ' uncompressed content stream.
        Assert.Contains("(documento: " & l_str_documento & ") Tj", Text.Encoding.ASCII.GetString(l_res.Bytes))
    End Sub

    <Fact>
    Public Sub ReportePdf_ponePaginasQueMuestranTodasSusLineas()
        Dim l_res As Respuesta = m_sit.f_nav_ingresado("admin").Obtener("forms/rep/exportarReporte.aspx?r=11&id=201&exportPDF=1")
        ' Code page 28591 (ISO-8859-1) maps each byte to one character, so the PDF text can be
        ' searched byte for byte.
        Dim l_str As String = Text.Encoding.GetEncoding(28591).GetString(l_res.Bytes)
        ' Each match is one text block. Group 1 is the leading (TL), group 2 is the starting y of
        ' Td, and group 3 holds the lines that end in "Tj T*".
        Dim l_col As MatchCollection = Regex.Matches(l_str, "(\d+) TL \d+ (\d+) Td\n((?:.*Tj T\*\n)*)")
        Assert.True(l_col.Count > 1)
        For Each l_mat As Match In l_col
            ' The last line's y is the start minus the leading times (lines - 1), and it must fall
            ' between 40 and 842. For example, start 800, leading 14 and 30 lines give 800 - 14*29
            ' = 394.
            Assert.InRange(CInt(l_mat.Groups(2).Value) - CInt(l_mat.Groups(1).Value) * (Regex.Matches(l_mat.Groups(3).Value, "Tj T\*").Count - 1), 40, 842)
        Next
        Assert.Contains("| Mano de obra |", l_str)
    End Sub

    <Fact>
    Public Sub Reporte_desconocido_daElMensajeDelControl()
        Dim l_nav As New Navegador(m_sit)
        l_nav.Ingresar("admin", "admin")
        ' An unknown report number, 99, produces the control's message instead of a report.
        Assert.Contains("El reporte no existe.", l_nav.Obtener("forms/rep/exportarReporte.aspx?r=99&id=1").Texto)
    End Sub

End Class
