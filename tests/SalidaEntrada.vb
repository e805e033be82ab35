''' <summary>
''' The outgoing (type 6) and incoming (type 5) document forms, through their host
''' forms/seg/documento.aspx?c=&lt;form&gt;&amp;e=&lt;state&gt;&amp;id=&lt;record&gt;.
''' </summary>
<Collection("sitio")>
Public Class SalidaEntrada

    ''' <summary>
    ''' Host page prefix: tests append the form name, the &amp;e= state and, when needed, &amp;id=
    ''' the record.
    ''' </summary>
    Private Const c_str_host As String = "forms/seg/documento.aspx?c="
    Private ReadOnly m_sit As Sitio

    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    ''' <summary>
    ''' Fails the test at once on any non-200 answer, so later patterns never run on an error page.
    ''' </summary>
    Private Shared Function f_str_obtener(ByVal p_nav As Navegador, ByVal p_str_ruta As String) As String
        Dim l_res As Respuesta = p_nav.Obtener(p_str_ruta)
        Assert.Equal(200, l_res.Codigo)
        Return l_res.Texto
    End Function

    ''' <summary>
    ''' Posts the page back as a browser does (its text boxes, chosen options and checked boxes) with
    ''' the given "suffix=value" fields; "suffix" alone clicks that image button, "__EVENTTARGET=suffix"
    ''' is a change of that list or box.
    ''' </summary>
    Private Shared Function f_str_enviar(ByVal p_nav As Navegador, ByVal p_str_ruta As String, ByVal p_str_html As String, ByVal ParamArray p_arr() As String) As String
        Dim l_lst As New List(Of String)
        ' Text inputs are sent with their value, checkboxes and radios only when
        ' checked="checked". The pattern needs a type attribute, so an input without one is left
        ' out.
        For Each l_mat As Match In Regex.Matches(p_str_html, "<input[^>]*type=""(text|checkbox|radio)""[^>]*>")
            Dim l_str As String = l_mat.Value
            If l_mat.Groups(1).Value <> "text" AndAlso Not l_str.Contains("checked=""checked""") Then Continue For
            ' Disabled inputs are skipped, as a browser does not submit them. This also lets
            ' read-only pages be posted without their locked fields.
            If l_str.Contains("disabled=""disabled""") Then Continue For
            l_lst.Add(Regex.Match(l_str, "name=""([^""]*)""").Groups(1).Value & "=" & Web.HttpUtility.HtmlDecode(Regex.Match(l_str, "value=""([^""]*)""").Groups(1).Value))
        Next
        ' Only selects whose tag starts with name= are matched. Each sends its selected option or
        ' else the first value found; a select with no option still adds "name=" with an empty
        ' value.
        For Each l_mat As Match In Regex.Matches(p_str_html, "(?s)<select name=""([^""]*)""[^>]*>(.*?)</select>")
            Dim l_mat_opcion As Match = Regex.Match(l_mat.Groups(2).Value, "selected=""selected"" value=""([^""]*)""")
            If Not l_mat_opcion.Success Then l_mat_opcion = Regex.Match(l_mat.Groups(2).Value, "value=""([^""]*)""")
            l_lst.Add(l_mat.Groups(1).Value & "=" & l_mat_opcion.Groups(1).Value)
        Next
        For Each l_str As String In p_arr
            ' Splits on the first '=' only, so a value may itself contain '='. A bare "imbGuardar"
            ' gives one part.
            Dim l_arr As String() = l_str.Split({"="c}, 2)
            Dim l_bln_evento As Boolean = l_arr(0) = "__EVENTTARGET"
            ' Resolves the short name to the page's full control name, e.g. txt_asunto to a name
            ' ending in $txt_asunto; for __EVENTTARGET it is the value that is resolved. The first
            ' match in the page wins.
            Dim l_str_nombre As String = Regex.Match(p_str_html, "name=""([^""]*\$" & Regex.Escape(If(l_bln_evento, l_arr(1), l_arr(0))) & ")""").Groups(1).Value
            ' An unresolved suffix fails the test rather than posting a field the page lacks.
            Assert.NotEqual("", l_str_nombre)
            If l_bln_evento Then
                l_lst.Add("__EVENTTARGET=" & l_str_nombre)
            ElseIf l_arr.Length = 1 Then
                ' A bare name is clicked as an image button by sending its .x and .y coordinates,
                ' which is how such a button is posted.
                l_lst.AddRange({l_str_nombre & ".x=1", l_str_nombre & ".y=1"})
            Else
                ' Given values are appended after the collected ones, so a field also collected
                ' from the page is sent twice, the given value last.
                l_lst.Add(l_str_nombre & "=" & l_arr(1))
            End If
        Next
        Dim l_res As Respuesta = p_nav.Postback(p_str_ruta, p_str_html, l_lst.ToArray())
        Assert.Equal(200, l_res.Codigo)
        Return l_res.Texto
    End Function

    ''' <summary>The input of the given id suffix.</summary>
    Private Shared Function f_str_campo(ByVal p_str_html As String, ByVal p_str_id As String) As String
        ' Matches an input or textarea whose id ends in "_" plus the suffix, and returns its whole
        ' opening tag, or "" when none matches.
        Return Regex.Match(p_str_html, "<(?:input|textarea)[^>]*id=""[^""]*_" & Regex.Escape(p_str_id) & """[^>]*>").Value
    End Function

    Private Shared Function f_str_valor(ByVal p_str_html As String, ByVal p_str_id As String) As String
        ' Returns the HTML-decoded value attribute of that tag. A missing attribute and an empty
        ' field both give "".
        Return Web.HttpUtility.HtmlDecode(Regex.Match(f_str_campo(p_str_html, p_str_id), "value=""([^""]*)""").Groups(1).Value)
    End Function

    ''' <summary>The values of the options of the list of the given id suffix.</summary>
    Private Shared Function f_arr_opciones(ByVal p_str_html As String, ByVal p_str_id As String) As String()
        ' Takes the options between the tags of the select whose id ends in _<suffix>_drd_lista. A
        ' missing list gives an empty array.
        Dim l_str As String = Regex.Match(p_str_html, "(?s)<select[^>]*id=""[^""]*_" & p_str_id & "_drd_lista""[^>]*>(.*?)</select>").Groups(1).Value
        ' Only numeric values are kept and "0" is dropped. The rest are sorted as strings, which
        ' matches numeric order for ids of equal length such as 601, 602, 603.
        Return Regex.Matches(l_str, "value=""(\d+)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).Where(Function(v) v <> "0").OrderBy(Function(v) v).ToArray()
    End Function

    ''' <summary>The record ids the grid lists.</summary>
    Private Shared Function f_arr_grilla(ByVal p_str_html As String) As String()
        ' Reads the cell right after each Select link, in page order. An index into this array is
        ' the row number that Select$n expects.
        Return Regex.Matches(p_str_html, "Select\$\d+&#39;\)"">Select</a></td><td>(\d+)</td>").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Theory>
    <InlineData("documento_salida", "6", "601", "REM", "61", 4)>
    <InlineData("documento_entrada", "5", "501", "ENT", "51", 8)>
    Public Sub Crear_conSubtipoPrioridadPrefijoYFechaLimite(ByVal p_str_form As String, ByVal p_str_tipo As String, ByVal p_str_subtipo As String,
                                                             ByVal p_str_prefijo As String, ByVal p_str_prioridad As String, ByVal p_int_horas As Integer)
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & p_str_form & "&e=creando"
        Dim l_str As String = f_str_obtener(l_nav, l_str_ruta)
        Assert.Contains("js/Documento/Documentos.js", l_str)
        ' Changing the subtype raises its list's event, which fills the prefix and narrows the
        ' priorities before any save.
        l_str = f_str_enviar(l_nav, l_str_ruta, l_str, "__EVENTTARGET=bus_subtipoDocumento$drd_lista", "bus_subtipoDocumento$drd_lista=" & p_str_subtipo)
        Assert.Equal(p_str_prefijo, f_str_valor(l_str, "txt_prefijo"))
        ' The expected priorities come from doc_prioridadSubtipoDocumento and are sorted the same
        ' way f_arr_opciones sorts the options.
        Assert.Equal(m_sit.Consultar("select id_prioridadDocumento from doc_prioridadSubtipoDocumento where id_subtipoDocumento = " & p_str_subtipo).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).OrderBy(Function(v) v).ToArray(), f_arr_opciones(l_str, "bus_prioridadDocumento"))
        l_str = f_str_enviar(l_nav, l_str_ruta, l_str, "__EVENTTARGET=bus_prioridadDocumento$drd_lista", "bus_prioridadDocumento$drd_lista=" & p_str_prioridad)
        Dim l_str_asunto As String = "Prueba " & p_str_form
        ' fec_fecha_fh takes its date and hour in two boxes, and the bare imbGuardar clicks save.
        l_str = f_str_enviar(l_nav, l_str_ruta, l_str, "txt_asunto=" & l_str_asunto, "txt_documento_numero=41", "txt_total=100", "txt_costo=80",
                             "txt_rentabilidad=20", "txt_trm=1", "fec_fecha_fh$txt_fecha=10/05/2024", "fec_fecha_fh$txt_hora=09:00", "imbGuardar")
        ' Appending '' turns the stored limit into text. Only the first five columns are compared
        ' exactly.
        Dim l_dtt As DataTable = m_sit.Consultar("select id_tipoDocumento, id_subtipoDocumento, prefijo, documento_numero, id_prioridadDocumento, id_estadoTipoDocumento, fechaLimite_fh || '' from doc_documento where asunto = '" & l_str_asunto & "'")
        Assert.Equal(1, l_dtt.Rows.Count)
        Assert.Equal(String.Join("|", p_str_tipo, p_str_subtipo, p_str_prefijo, "41", p_str_prioridad), String.Join("|", l_dtt.Rows(0).ItemArray.Take(5)))
        ' The limit is compared with the current time, not with the posted date, allowing 10
        ' minutes. For the outgoing form that is now plus 4 hours, so a save at 10:00 needs a
        ' limit between 13:50 and 14:10.
        Assert.True(Math.Abs((Date.Parse(CStr(l_dtt.Rows(0)(6))) - Date.Now.AddHours(p_int_horas)).TotalMinutes) < 10)
        ' After saving, the new row shows in the grid of the returned page.
        Assert.Contains("<td>" & l_str_asunto & "</td>", l_str)
    End Sub

    <Fact>
    Public Sub Crear_enEntradaGuardaSiEsPorAjuste()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & "documento_entrada&e=creando"
        Dim l_str As String = f_str_obtener(l_nav, l_str_ruta)
        Assert.Contains(">Por ajuste<", l_str)
        ' Posting rbl_esPorAjuste=1 with the amounts saves a type 5 row with esPorAjuste 1.
        f_str_enviar(l_nav, l_str_ruta, l_str, "txt_asunto=Prueba ajuste", "rbl_esPorAjuste=1", "txt_total=1", "txt_costo=1", "txt_rentabilidad=0", "txt_trm=1", "imbGuardar")
        Assert.Equal("5|1", CStr(m_sit.Valor("select id_tipoDocumento || '|' || esPorAjuste from doc_documento where asunto = 'Prueba ajuste'")))
    End Sub

    <Theory>
    <InlineData("documento_salida")>
    <InlineData("documento_entrada")>
    Public Sub Crear_sinCampoObligatorioMuestraElResumenYNoGuarda(ByVal p_str_form As String)
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & p_str_form & "&e=creando"
        ' txt_total goes with the page's own value, while cost, profitability and exchange rate
        ' are given, so total is the only required field left.
        Dim l_str As String = f_str_enviar(l_nav, l_str_ruta, f_str_obtener(l_nav, l_str_ruta), "txt_asunto=Sin total " & p_str_form, "txt_costo=1", "txt_rentabilidad=0", "txt_trm=1", "imbGuardar")
        ' The summary is cut from the validation summary's id to its first </div>. Costo must be
        ' absent from it because a cost was given.
        Dim l_str_resumen As String = Regex.Match(l_str, "(?s)id=""[^""]*_vlsFormulario"".*?</div>").Value
        Assert.Contains("Faltan campos obligatorios:", l_str_resumen)
        Assert.Contains("Total", l_str_resumen)
        Assert.DoesNotContain("Costo", l_str_resumen)
        ' Counting rows by the subject proves that nothing was written.
        Assert.Equal(0L, CLng(m_sit.Valor("select count(*) from doc_documento where asunto = 'Sin total " & p_str_form & "'")))
    End Sub

    <Theory>
    <InlineData("documento_salida", "admin", "601|602|603")>
    <InlineData("documento_salida", "tecnico", "601")>
    <InlineData("documento_entrada", "admin", "501|502")>
    <InlineData("documento_entrada", "tecnico", "501")>
    Public Sub Subtipos_soloLosDelRolSiTieneAlguno(ByVal p_str_form As String, ByVal p_str_usuario As String, ByVal p_str_subtipos As String)
        Dim l_nav As Navegador = m_sit.f_nav_ingresado(p_str_usuario)
        ' The options are read from each form's creation page, so the expected list is the one a
        ' new document offers to that user.
        Assert.Equal(p_str_subtipos, String.Join("|", f_arr_opciones(f_str_obtener(l_nav, c_str_host & p_str_form & "&e=creando"), "bus_subtipoDocumento")))
    End Sub

    <Theory>
    <InlineData("documento_salida", "612", "Correas defectuosas")>
    <InlineData("documento_entrada", "512", "Conteo físico")>
    Public Sub Ver_muestraElRegistroSinDejarEditarlo(ByVal p_str_form As String, ByVal p_str_id As String, ByVal p_str_asunto As String)
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' e=seleccionado shows the record read-only: the subject box carries its value but is
        ' disabled and has txt_formulario_blo in its tag.
        Dim l_str As String = f_str_obtener(l_nav, c_str_host & p_str_form & "&e=seleccionado&id=" & p_str_id)
        Dim l_str_asunto As String = f_str_campo(l_str, "txt_asunto")
        Assert.Equal(p_str_asunto, f_str_valor(l_str, "txt_asunto"))
        Assert.Contains("disabled=""disabled""", l_str_asunto)
        Assert.Contains("txt_formulario_blo", l_str_asunto)
    End Sub

    <Fact>
    Public Sub Grilla_laFilaElegidaAbreSuRegistro()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & "documento_salida"
        Dim l_str As String = f_str_obtener(l_nav, l_str_ruta)
        ' Selects the row of record 612 by posting the grid's Select$<row> event, with the row
        ' found through f_arr_grilla. IndexOf gives -1 if 612 is not listed.
        l_str = l_nav.Postback(l_str_ruta, l_str, "__EVENTTARGET=ctl00$cph_grilla$griPrincipal$gdv_grilla", "__EVENTARGUMENT=Select$" & Array.IndexOf(f_arr_grilla(l_str), "612")).Texto
        Assert.Equal("Correas defectuosas", f_str_valor(l_str, "txt_asunto"))
    End Sub

    <Theory>
    <InlineData("documento_salida", "611", "61", "01/04/2024", "12:00", "2024-04-01 12:00:00")>
    <InlineData("documento_entrada", "511", "51", "02/04/2024", "17:00", "2024-04-02 17:00:00")>
    Public Sub Editar_recalculaLaFechaLimiteYGuarda(ByVal p_str_form As String, ByVal p_str_id As String, ByVal p_str_prioridad As String,
                                                   ByVal p_str_fecha As String, ByVal p_str_hora As String, ByVal p_str_limite As String)
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & p_str_form & "&e=editar&id=" & p_str_id
        Dim l_str As String = f_str_obtener(l_nav, l_str_ruta)
        ' The date box of fec_fecha_fh calls recalcularFechaLimite in the page. On the server the
        ' limit is recomputed by the priority postback that follows.
        Assert.Contains("recalcularFechaLimite(", f_str_campo(l_str, "fec_fecha_fh_txt_fecha"))
        l_str = f_str_enviar(l_nav, l_str_ruta, l_str, "__EVENTTARGET=bus_prioridadDocumento$drd_lista", "bus_prioridadDocumento$drd_lista=" & p_str_prioridad)
        ' The new limit is read back from its separate date and hour boxes and joined with a
        ' space.
        Assert.Equal(p_str_fecha & " " & p_str_hora, f_str_valor(l_str, "fec_fechaLimite_fh_txt_fecha") & " " & f_str_valor(l_str, "fec_fechaLimite_fh_txt_hora"))
        l_str = f_str_enviar(l_nav, l_str_ruta, l_str, "txt_asunto=Editado " & p_str_form, "imbGuardar")
        ' The saved limit reads as yyyy-MM-dd HH:mm:ss text. The id in the same row shows the
        ' existing record was updated rather than a new one created.
        Assert.Equal(p_str_prioridad & "|" & p_str_limite & "|" & p_str_id,
                     CStr(m_sit.Valor("select id_prioridadDocumento || '|' || fechaLimite_fh || '|' || id from doc_documento where asunto = 'Editado " & p_str_form & "'")))
    End Sub

    <Theory>
    <InlineData("documento_salida", "612", "txt_total=50000&txt_total_bus=130000", "611")>
    <InlineData("documento_entrada", "511", "rbl_esPorAjuste=1&txt_solicitante=Luis", "512")>
    Public Sub Buscar_limpiaLosCamposYListaLosQueCumplen(ByVal p_str_form As String, ByVal p_str_id As String, ByVal p_str_campo As String, ByVal p_str_encontrado As String)
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & p_str_form & "&e=buscar&id=" & p_str_id
        Dim l_str As String = f_str_obtener(l_nav, l_str_ruta)
        ' e=buscar opens with the fields empty even when an id is given.
        Assert.Equal("", f_str_valor(l_str, "txt_asunto"))
        ' p_str_campo holds several name=value pairs joined by &. They are split and posted with
        ' imbGuardar, which runs the search on this page.
        l_str = f_str_enviar(l_nav, l_str_ruta, l_str, p_str_campo.Split("&"c).Concat({"imbGuardar"}).ToArray())
        Assert.Equal({p_str_encontrado}, f_arr_grilla(l_str))
    End Sub

    <Fact>
    Public Sub Buscar_porPrioridadSinFechaLimiteListaTodosLosDeEsaPrioridad()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & "documento_salida&e=buscar"
        ' Choosing priority 63 in search mode leaves the limit date empty, so the search filters
        ' on the priority alone and lists only 612.
        Dim l_str As String = f_str_enviar(l_nav, l_str_ruta, f_str_obtener(l_nav, l_str_ruta), "__EVENTTARGET=bus_prioridadDocumento$drd_lista", "bus_prioridadDocumento$drd_lista=63")
        Assert.Equal("", f_str_valor(l_str, "fec_fechaLimite_fh_txt_fecha"))
        Assert.Equal({"612"}, f_arr_grilla(f_str_enviar(l_nav, l_str_ruta, l_str, "imbGuardar")))
    End Sub

    <Fact>
    Public Sub Editar_porLaUrlFiltraLasListasComoLaGrilla()
        ' As tecnico, opening 611 for editing by URL narrows the subtype and carrier lists to one
        ' option each.
        Dim l_str As String = f_str_obtener(m_sit.f_nav_ingresado("tecnico"), c_str_host & "documento_salida&e=editar&id=611")
        Assert.Equal({"601"}, f_arr_opciones(l_str, "bus_subtipoDocumento"))
        Assert.Equal({"22"}, f_arr_opciones(l_str, "bus_tercero_transportador"))
    End Sub

    <Theory>
    <InlineData("documento_salida", "614", "6, 601, 61, 'REM', 61", "602", "DEV")>
    <InlineData("documento_entrada", "514", "5, 501, 51, 'ENT', 55", "502", "AJU")>
    Public Sub Grilla_alEditarLaFilaElegidaElSubtipoEscribeSuPrefijoYLimitaLasPrioridades(ByVal p_str_form As String, ByVal p_str_id As String, ByVal p_str_valores As String,
                                                                                          ByVal p_str_subtipo As String, ByVal p_str_prefijo As String)
        ' Inserts its own record under a fixed id and deletes it at the end, so the grid has a row
        ' whose subtype can be changed.
        m_sit.Consultar("insert into doc_documento (id, id_tipoDocumento, id_subtipoDocumento, id_prioridadDocumento, prefijo, id_estadoTipoDocumento, asunto, total, costo, rentabilidad, trm, active, id_empresa) " &
                        "values (" & p_str_id & ", " & p_str_valores & ", 'Cambia subtipo', 1, 1, 0, 1, 1, 1)")
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & p_str_form
        Dim l_str As String = f_str_obtener(l_nav, l_str_ruta)
        ' Selecting the new row from the grid opens it for editing before the subtype is changed.
        l_str = l_nav.Postback(l_str_ruta, l_str, "__EVENTTARGET=ctl00$cph_grilla$griPrincipal$gdv_grilla", "__EVENTARGUMENT=Select$" & Array.IndexOf(f_arr_grilla(l_str), p_str_id)).Texto
        l_str = f_str_enviar(l_nav, l_str_ruta, l_str, "__EVENTTARGET=bus_subtipoDocumento$drd_lista", "bus_subtipoDocumento$drd_lista=" & p_str_subtipo)
        Assert.Equal(p_str_prefijo, f_str_valor(l_str, "txt_prefijo"))
        ' l_arr(0), the first priority allowed for the new subtype, is the one posted and then
        ' expected in the saved row.
        Dim l_arr As String() = m_sit.Consultar("select id_prioridadDocumento from doc_prioridadSubtipoDocumento where id_subtipoDocumento = " & p_str_subtipo).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
        Assert.Equal(l_arr, f_arr_opciones(l_str, "bus_prioridadDocumento"))
        f_str_enviar(l_nav, l_str_ruta, l_str, "bus_prioridadDocumento$drd_lista=" & l_arr(0), "imbGuardar")
        ' The subtype, the prefix it wrote and the chosen priority are all stored on the same
        ' record.
        Assert.Equal(p_str_subtipo & "|" & p_str_prefijo & "|" & l_arr(0), CStr(m_sit.Valor("select id_subtipoDocumento || '|' || prefijo || '|' || id_prioridadDocumento from doc_documento where id = " & p_str_id)))
        m_sit.Consultar("delete from doc_documento where id = " & p_str_id)
    End Sub

    <Fact>
    Public Sub Editar_guardarSinElegirPrioridadConservaLaFechaLimite()
        ' Record 613 has priority 62 and a stored limit. Saving with nothing changed must keep
        ' that limit rather than recompute it.
        m_sit.Consultar("insert into doc_documento (id, id_tipoDocumento, id_subtipoDocumento, id_prioridadDocumento, asunto, fecha_fh, fechaLimite_fh, total, costo, rentabilidad, trm, id_estadoTipoDocumento, active, id_empresa) " &
                        "values (613, 6, 601, 62, 'Límite guardado', '2026-11-08 12:00:00', '2026-12-15 10:05:00', 1, 1, 0, 1, 61, 1, 1)")
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & "documento_salida&e=editar&id=613"
        Dim l_str As String = f_str_enviar(l_nav, l_str_ruta, f_str_obtener(l_nav, l_str_ruta), "imbGuardar")
        ' The form shows the kept limit as dd/MM/yyyy HH:mm, and the table holds it unchanged.
        Assert.Equal("15/12/2026 10:05", f_str_valor(l_str, "fec_fechaLimite_fh_txt_fecha") & " " & f_str_valor(l_str, "fec_fechaLimite_fh_txt_hora"))
        Assert.Equal("2026-12-15 10:05:00", CStr(m_sit.Valor("select fechaLimite_fh || '' from doc_documento where id = 613")))
    End Sub

    <Fact>
    Public Sub Buscar_enEntradaQuitaPorAjusteYListaTodas()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & "documento_entrada&e=buscar&id=512"
        ' Searching from record 512 with nothing set lists every active type 5 record, in id
        ' order, as the query does.
        Dim l_str As String = f_str_enviar(l_nav, l_str_ruta, f_str_obtener(l_nav, l_str_ruta), "imbGuardar")
        Assert.Equal(m_sit.Consultar("select id from doc_documento where active = 1 and id_tipoDocumento = 5 order by id").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray(), f_arr_grilla(l_str))
    End Sub

    <Fact>
    Public Sub Crear_guardaYMuestraElDocumentoOrigen()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & "documento_salida&e=creando"
        ' bus_documento$drd_lista=511 is posted without an event target, so the source document is
        ' read only on save.
        f_str_enviar(l_nav, l_str_ruta, f_str_obtener(l_nav, l_str_ruta), "txt_asunto=Con origen", "bus_documento$drd_lista=511", "txt_total=1", "txt_costo=1", "txt_rentabilidad=0", "txt_trm=1", "imbGuardar")
        Dim l_arr As String() = CStr(m_sit.Valor("select id || '|' || id_documentoFuente from doc_documento where asunto = 'Con origen'")).Split("|"c)
        Assert.Equal("511", l_arr(1))
        Dim l_str As String = f_str_obtener(l_nav, c_str_host & "documento_salida&e=seleccionado&id=" & l_arr(0))
        ' Viewing the saved record shows 511 as the selected option of the source list.
        Assert.Contains("selected=""selected"" value=""511""", Regex.Match(l_str, "(?s)_bus_documento_drd_lista"".*?</select>").Value)
    End Sub

    <Theory>
    <InlineData("documento_salida")>
    <InlineData("documento_entrada")>
    Public Sub Ayuda_poneYQuitaLaAyudaDeLosCampos(ByVal p_str_form As String)
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = c_str_host & p_str_form & "&e=buscar"
        ' Ticking chb_ayudaCampo adds a title tooltip to the fields, such as Asunto on the subject
        ' box.
        Dim l_str As String = f_str_enviar(l_nav, l_str_ruta, f_str_obtener(l_nav, l_str_ruta), "__EVENTTARGET=chb_ayudaCampo", "chb_ayudaCampo=on")
        Assert.Contains("title=""Asunto""", f_str_campo(l_str, "txt_asunto"))
        ' To untick, every checked="checked" is stripped from the HTML so f_str_enviar does not
        ' post the box; only the event target is sent.
        l_str = f_str_enviar(l_nav, l_str_ruta, l_str.Replace("checked=""checked""", ""), "__EVENTTARGET=chb_ayudaCampo")
        Assert.DoesNotContain("title=""Asunto""", f_str_campo(l_str, "txt_asunto"))
    End Sub

End Class
