''' <summary>The help index ayuda/indice/ayuda.aspx: tree, deep links, search, new questions, tabs.</summary>
<Collection("sitio")>
Public Class Ayuda

    ''' <summary>
    ''' Help index; deep links add "?frm=" and searches add "?bus=".
    ''' </summary>
    Private Const c_str_pagina As String = "ayuda/indice/ayuda.aspx"
    ''' <summary>
    ''' Prefix of the content placeholder's control names, as in the other page tests.
    ''' </summary>
    Private Const c_str_cph As String = "ctl00$cph_general$"
    Private ReadOnly m_sit As Sitio

    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    ''' <summary>The help address of the site for the page p_str (under ayuda/es-CO/).</summary>
    Private Function f_str_ayuda(ByVal p_str As String) As String
        ' Absolute help address the page writes into its links and iframe, built from the port the
        ' test site listens on.
        Return "http://127.0.0.1:" & m_sit.Puerto & "/ayuda/es-CO/" & p_str
    End Function

    <Fact>
    Public Sub Arbol_seDespliegaDosNivelesYCadaTemaAbreSuPagina()
        ' A non-admin user.
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("tecnico")
        Dim l_str As String = l_nav.Obtener(c_str_pagina).Texto
        ' At first only the top level is rendered; "Mantenimiento" links to its own anchor in
        ' mantenimiento.html.
        Assert.Contains("href=""" & f_str_ayuda("mantenimiento.html#mantenimiento") & """ target=""ifrContenido"">Mantenimiento</a>", l_str)
        ' Posts the tree's event for node path 0_1; the answer must then show that node's
        ' children.
        l_str = l_nav.Postback(c_str_pagina, l_str, "__EVENTTARGET=" & c_str_cph & "trvIndice", "__EVENTARGUMENT=ec|0_1").Texto
        Assert.Contains("href=""" & f_str_ayuda("mantenimiento.html#mto_ordenes") & """ target=""ifrContenido"">Órdenes de trabajo</a>", l_str)
        ' Path 0_1_0 opens a third level.
        l_str = l_nav.Postback(c_str_pagina, l_str, "__EVENTTARGET=" & c_str_cph & "trvIndice", "__EVENTARGUMENT=ec|0_1_0").Texto
        Assert.Contains("href=""" & f_str_ayuda("mantenimiento.html#mto_horometro") & """ target=""ifrContenido"">Horómetro del equipo</a>", l_str)
        ' A topic with no help page of its own links to noAyuda.html.
        Assert.Contains("href=""" & f_str_ayuda("noAyuda.html") & """ target=""ifrContenido"">¿Cómo cambio mi clave?</a>",
                        l_nav.Postback(c_str_pagina, l_str, "__EVENTTARGET=" & c_str_cph & "trvIndice", "__EVENTARGUMENT=ec|0_2").Texto)
        ' A navigator that never signed in gets the help page itself, and it holds the anchor the
        ' tree links to.
        Assert.Contains("id=""mto_horometro""", New Navegador(m_sit).Obtener("ayuda/es-CO/mantenimiento.html").Texto)
    End Sub

    <Theory>
    <InlineData("seg_sesiones", "seguridad.html#seg_sesiones")>
    <InlineData("mto_ordenes", "mantenimiento.html#mto_ordenes")>
    <InlineData("seguridad", "seguridad.html#seguridad")>
    <InlineData("noExiste", "inicio.html")>
    Public Sub EnlaceDirecto_abreLaPaginaDelTemaSuperiorEnSuAncla(ByVal p_str_frm As String, ByVal p_str_pagina As String)
        ' frm names a form or topic; the iframe opens the page of its top topic at that anchor,
        ' and an unknown name falls back to inicio.html; Regex.Escape because the address holds
        ' dots.
        Assert.Matches("<iframe[^>]*src=""" & Regex.Escape(f_str_ayuda(p_str_pagina)) & """", m_sit.f_nav_ingresado("tecnico").Obtener(c_str_pagina & "?frm=" & p_str_frm).Texto)
    End Sub

    <Fact>
    Public Sub BotonAyudaDeLosDocumentosYMenu_abrenElIndice()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        For Each l_str_pagina As String In {"doc_documento_gasto.aspx", "doc_documento_cotizacion.aspx"}
            ' Takes the path after the host from the help button's window.open script; "&#39;" is
            ' the encoded quote and the lazy "+?" keeps the space before it out of the group.
            Dim l_str As String = Regex.Match(l_nav.Obtener("forms/doc/" & l_str_pagina).Texto, "window.open\(&#39;http://[^/]+/([^&]+?) &#39;").Groups(1).Value
            ' The button passes the page's file name as frm.
            Assert.Equal(c_str_pagina & "?frm=" & l_str_pagina, l_str)
            ' These names aren't topics, so the index falls back to inicio.html.
            Assert.Matches("<iframe[^>]*src=""" & Regex.Escape(f_str_ayuda("inicio.html")) & """", l_nav.Obtener(l_str).Texto)
        Next
        ' The menu link is site-rooted, so the group leaves out the leading "/".
        Dim l_str_menu As String = Regex.Match(l_nav.Obtener("default.aspx").Texto, "href=""/([^""]+)"">Ayuda</a>").Groups(1).Value
        ' HtmlDecode turns encoded entities back before the request; the link must end on the
        ' index page.
        Assert.Equal("/" & c_str_pagina, l_nav.Obtener(Web.HttpUtility.HtmlDecode(l_str_menu)).RutaUbicacion)
    End Sub

    <Theory>
    <InlineData("horómetro", "mantenimiento.html#mto_horometro", "seguridad.html")>
    <InlineData("sesiones clave", "seguridad.html#seg_sesiones|seguridad.html""", "mantenimiento.html")>
    <InlineData("""orden de trabajo""", "mantenimiento.html#mto_ordenes", "documentos.html")>
    <InlineData("""trabajo orden""", "", "ayuda/es-CO/")>
    Public Sub Busqueda_porPalabrasOFraseListaLosTemasQueLaContienen(ByVal p_str_bus As String, ByVal p_str_estan As String, ByVal p_str_noEsta As String)
        ' EscapeDataString keeps quotes, spaces and accents intact in "?bus=".
        Dim l_str As String = m_sit.f_nav_ingresado("tecnico").Obtener(c_str_pagina & "?bus=" & Uri.EscapeDataString(p_str_bus)).Texto
        ' Keeps only the text from the result grid up to divPagina, so tree links elsewhere don't
        ' count; Substring takes a start and a length, hence the difference.
        l_str = l_str.Substring(l_str.IndexOf("ctl00_cph_general_grid"), l_str.IndexOf("ctl00_cph_general_divPagina") - l_str.IndexOf("ctl00_cph_general_grid"))
        ' The empty list asserts nothing, as for the reversed quoted phrase.
        For Each l_str_enlace As String In p_str_estan.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Contains("href=""" & f_str_ayuda(l_str_enlace), l_str)
        Next
        ' A quoted phrase must match its words in order, so "trabajo orden" may list no help link
        ' at all; for "sesiones clave" the expected link ending in a quote is the bare
        ' seguridad.html page.
        Assert.DoesNotContain(p_str_noEsta, l_str)
        ' With no expected link the grid area must carry the empty-result message.
        If p_str_estan = "" Then Assert.Contains("No hay registros que cumplan la búsqueda.", l_str)
    End Sub

    <Fact>
    Public Sub AgregarPregunta_quedaEnElArbolYEnGuiAyuda()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("tecnico")
        Dim l_str As String = l_nav.Postback(c_str_pagina, l_nav.Obtener(c_str_pagina).Texto, c_str_cph & "txt_ayuda=¿Dónde veo el horómetro?",
                                             c_str_cph & "btn_agregarPregunta.x=1", c_str_cph & "btn_agregarPregunta.y=1").Texto
        ' The new question is in the returned tree at once.
        Assert.Contains(">¿Dónde veo el horómetro?</a>", l_str)
        Dim l_dtt As DataTable = m_sit.Consultar("select id_ayuda, ayuda_codigo, id_usuario_creo, id_empresa, active+0 as active from gui_ayuda where ayuda='¿Dónde veo el horómetro?'")
        ' One click saves exactly one row.
        Assert.Equal(1, l_dtt.Rows.Count)
        ' In order: id_ayuda, creator (user 2, the technician), company, active flag.
        Assert.Equal({0L, 2L, 1L, 1L}, {CLng(l_dtt.Rows(0)("id_ayuda")), CLng(l_dtt.Rows(0)("id_usuario_creo")), CLng(l_dtt.Rows(0)("id_empresa")), CLng(l_dtt.Rows(0)("active"))})
        ' A fresh GET also lists it, linked to noAyuda.html since it has no page.
        Assert.Contains("href=""" & f_str_ayuda("noAyuda.html") & """ target=""ifrContenido"">¿Dónde veo el horómetro?</a>", l_nav.Obtener(c_str_pagina).Texto)
    End Sub

    <Fact>
    Public Sub Pestanas_muestranArbolBusquedaOEnlaces()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("tecnico")
        Dim l_str As String = l_nav.Obtener(c_str_pagina).Texto
        ' "display:;?" accepts both "display:" and "display:;" for the visible panel; "[\s\S]*"
        ' spans lines.
        Assert.Matches("divarbol"" style=""display:;?""[\s\S]*divbuscar"" style=""display:none;", l_str)
        ' The tab link's id ends in "|3"; choosing it shows divPagina and hides the tree and the
        ' search.
        l_str = l_nav.Postback(c_str_pagina, l_str, "__EVENTTARGET=" & c_str_cph & "tbp$lnk_noticia|3").Texto
        Assert.Matches("divarbol"" style=""display:none;""[\s\S]*divbuscar"" style=""display:none;""[\s\S]*divPagina"" style=""display:;?""", l_str)
        ' The chosen tab carries the class "activo".
        Assert.Contains("class=""lnk_tab activo"" href=""javascript:__doPostBack(&#39;ctl00$cph_general$tbp$lnk_noticia|3", l_str)
        l_str = l_nav.Postback(c_str_pagina, l_str, "__EVENTTARGET=" & c_str_cph & "lnk_versiones").Texto
        ' The versions link opens the versions page in an iframe, with a numeric version in its
        ' query string.
        Assert.Matches("<iframe[^>]*src=""http://soporte.example/posv/version.aspx\?v=[\d.]+""", l_str)
    End Sub

    <Fact>
    Public Sub BuscarOPreguntarVacio_muestraElMensajeDelValidadorYNoGuarda()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("tecnico")
        Dim l_str As String = l_nav.Obtener(c_str_pagina).Texto
        ' Compared as the raw object, so both reads must return the same type.
        Dim l_obj_cantidad As Object = m_sit.Valor("select count(*) from gui_ayuda")
        For Each l_str_campo As String In {"txt_buscar", "txt_ayuda"}
            ' Each field is posted empty together with its own button.
            Dim l_str_boton As String = c_str_cph & If(l_str_campo = "txt_buscar", "btn_buscar", "btn_agregarPregunta")
            Dim l_res As Respuesta = l_nav.Postback(c_str_pagina, l_str, c_str_cph & l_str_campo & "=", l_str_boton & ".x=1", l_str_boton & ".y=1")
            ' A failed validation still answers 200 with the page.
            Assert.Equal(200, l_res.Codigo)
            ' "\d" because the validator's numbered id isn't fixed.
            Assert.Matches("RequiredFieldValidator\d"" style=""color:Red;"">Escriba un texto.<", l_res.Texto)
        Next
        ' Neither empty post stored anything.
        Assert.Equal(l_obj_cantidad, m_sit.Valor("select count(*) from gui_ayuda"))
    End Sub

End Class
