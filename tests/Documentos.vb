''' <summary>The document pages forms/doc/doc_documento_gasto.aspx and doc_documento_cotizacion.aspx.</summary>
<Collection("sitio")>
Public Class Documentos

    Private Const c_str_gasto As String = "forms/doc/doc_documento_gasto.aspx"
    Private Const c_str_cotizacion As String = "forms/doc/doc_documento_cotizacion.aspx"
    Private Const c_str_grilla As String = "__EVENTTARGET=ctl00$cph_grilla$griPrincipal$gdv_grilla"
    ''' <summary>
    ''' Fixture shared by every test in the "sitio" collection, so its database persists between
    ''' tests; tests that change users or roles put them back in a Finally block.
    ''' </summary>
    Private ReadOnly m_sit As Sitio

    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    ''' <summary>The page's fields "suffix=value" under their full names; "suffix" alone is a click on that image button.</summary>
    Private Shared Function f_arr_campos(ByVal p_str_html As String, ByVal p_arr() As String) As String()
        ' Entries starting with "__" pass through unchanged as raw form fields. Any other entry is
        ' split at its first "=" only, so the value itself may contain "=". The part before it is
        ' a suffix that is resolved to a full field name taken from the page.
        Return p_arr.SelectMany(Function(c)
                                    If c.StartsWith("__") Then Return {c}
                                    Dim l_arr As String() = c.Split({"="c}, 2)
                                    ' Finds the first name attribute in the page that ends in "$"
                                    ' plus the escaped suffix. A short suffix such as btn_aceptar
                                    ' takes whichever field comes first, so a longer suffix like
                                    ' popupInterno$btn_aceptar selects one field among several.
                                    Dim l_str As String = Regex.Match(p_str_html, "name=""([^""]*\$" & Regex.Escape(l_arr(0)) & ")""").Groups(1).Value
                                    ' An absent or misspelled control fails the test here instead
                                    ' of being left out of the post without notice.
                                    Assert.NotEqual("", l_str)
                                    ' A suffix with no value is an image-button click, which is
                                    ' posted as two coordinate fields. For example, "imbNuevo"
                                    ' becomes "<full name>.x=1" and "<full name>.y=1", and
                                    ' SelectMany flattens these pairs into one array.
                                    Return If(l_arr.Length = 1, {l_str & ".x=1", l_str & ".y=1"}, {l_str & "=" & l_arr(1)})
                                End Function).ToArray()
    End Function

    ''' <summary>Posts the page back with the given fields and checks that it answered without error.</summary>
    Private Shared Function f_str_enviar(ByVal p_nav As Navegador, ByVal p_str_ruta As String, ByVal p_str_html As String, ByVal ParamArray p_arr() As String) As String
        ' Each call returns the answer's text, and the next call uses that text as its page.
        ' Chained steps therefore act on whatever the previous answer showed, such as an open
        ' popup.
        Dim l_res As Respuesta = p_nav.Postback(p_str_ruta, p_str_html, f_arr_campos(p_str_html, p_arr))
        ' Only status 200 is accepted, so a postback that answers with a redirect must call
        ' Postback directly.
        Assert.Equal(200, l_res.Codigo)
        Return l_res.Texto
    End Function

    Private Shared Function f_str_informacion(ByVal p_str_html As String) As String
        ' (?s) lets the lazy match span lines and end at the first closing div after the box. If
        ' the box is missing, the result is "" and later Matches calls fail.
        Return Regex.Match(p_str_html, "(?s)<div class=""informacion"">.*?</div>").Value
    End Function

    <Fact>
    Public Sub Listar_muestraLosDocumentosDelTipoConSuCantidad_yLaCotizacionSoloLosClientesDelAsesor()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = l_nav.Obtener(c_str_gasto).Texto
        Assert.Contains("<td>GAS-0003 Lubricantes</td>", l_str)
        ' The expense page lists only documents of its own type, so quotations must not appear.
        Assert.DoesNotContain("COT-0001", l_str)
        Assert.Matches("lbl_cantidad"">\d+ registros<", l_str)
        l_str = l_nav.Obtener(c_str_cotizacion).Texto
        ' The grid cell HTML-encodes the accented letter, while value attributes elsewhere in
        ' these tests are expected to hold it raw.
        Assert.Contains("COT-0003 Llantas cami&#243;n", l_str)
        'A salesperson (the technician, given that position) sees only the quotations of his clients and branch
        m_sit.Consultar("update seg_usuario set id_cargo=12 where id=2")
        Try
            ' The user logs in again after the update, and the page is read inside the Try so the
            ' position is restored even if the request throws.
            l_str = m_sit.f_nav_ingresado("tecnico").Obtener(c_str_cotizacion).Texto
        Finally
            m_sit.Consultar("update seg_usuario set id_cargo=1 where id=2")
        End Try
        ' The assertions run after Finally, so a failure here still leaves the database restored.
        Assert.Contains("COT-0001 Mantenimiento compresor", l_str)
        Assert.DoesNotContain("COT-0003", l_str)
        ' With its original position back, the same user sees COT-0003 again, which shows the
        ' restriction follows the position.
        Assert.Contains("COT-0003", m_sit.f_nav_ingresado("tecnico").Obtener(c_str_cotizacion).Texto)
    End Sub

    <Fact>
    Public Sub Listar_filtraPorLosParametrosDeLaDireccion()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' est takes a state id: 53 keeps GAS-0003 and leaves out GAS-0002.
        Dim l_str As String = l_nav.Obtener(c_str_gasto & "?est=53").Texto
        Assert.Contains("GAS-0003 Lubricantes", l_str)
        Assert.DoesNotContain("GAS-0002", l_str)
        l_str = l_nav.Obtener(c_str_gasto & "?es=a").Texto
        Assert.DoesNotContain("GAS-0003", l_str)
        'Closing: the closed expense documents (state CER of their own type)
        l_str = l_nav.Obtener(c_str_gasto & "?es=c").Texto
        Assert.Contains("GAS-0003 Lubricantes", l_str)
        Assert.DoesNotContain("GAS-0001", l_str)
        ' qry carries a condition; EscapeDataString keeps the ">" and the spaces intact in the
        ' query string.
        l_str = l_nav.Obtener(c_str_cotizacion & "?qry=" & Uri.EscapeDataString("valor>5000000")).Texto
        Assert.Contains("COT-0002", l_str)
        Assert.DoesNotContain("COT-0001", l_str)
    End Sub

    <Fact>
    Public Sub Abrir_llenaLaInformacionLasPestanasYLaBarraSegunElEstado()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = l_nav.Obtener(c_str_gasto & "?id=102").Texto
        ' The order in the pattern requires the state, then the number, then the document inside
        ' the information box.
        Assert.Matches("(?s)Aprobado.*No\. 102.*GAS-0002 Combustible", f_str_informacion(l_str))
        Assert.Contains("id=""ctl00_cph_general_Tabs_lnk_doc_documento_gasto""", l_str)
        Assert.Contains("value=""GAS-0002 Combustible camión""", l_str)
        'Approved: it can be closed, not approved again
        Assert.Contains("barraHerramientas$imb_cerrar", l_str)
        Assert.DoesNotContain("barraHerramientas$imb_aprobar", l_str)
        'Cotizacion: also the mobile box, and the sign link with the quotation report
        l_str = l_nav.Obtener(c_str_cotizacion & "?id=201").Texto
        ' The value is expected with a comma as the decimal separator.
        Assert.Matches("(?s)Nueva.*No\. 201.*COT-0001.*3950,5", f_str_informacion(l_str))
        Assert.Matches("(?s)<div class=""informacionMovil"">.*No\. 201", l_str)
        ' The query carried by this link is the same one the signature tests open, with report 11,
        ' record 201 and acep=1.
        Assert.Contains("popup_ventanaNuevo(&#39;doc_documento_cotizacion&#39;,&#39;firma&#39;,null,null,&#39;&amp;qry=r=11|id=201|acep=1&#39;)", l_str)
    End Sub

    <Theory>
    <InlineData(c_str_gasto, "7", "51")>
    <InlineData(c_str_cotizacion, "2", "31")>
    Public Sub Nuevo_guardaElDocumentoNuevoYLoLista(ByVal p_str_pagina As String, ByVal p_str_tipo As String, ByVal p_str_estado As String)
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' The click on imbNuevo is posted from the list page, and the form it returns is then
        ' filled in and saved.
        Dim l_str As String = f_str_enviar(l_nav, p_str_pagina, l_nav.Obtener(p_str_pagina).Texto, "imbNuevo")
        Dim l_str_documento As String = "NUEVO-" & p_str_tipo & " prueba"
        l_str = f_str_enviar(l_nav, p_str_pagina, l_str, "txt_documento=" & l_str_documento, "txt_fecha=2024-04-01", "txt_valor=12345", "btn_guardar=Guardar")
        Dim l_dtt As DataTable = m_sit.Consultar("select id, id_tipoDocumento, id_estadoTipoDocumento, valor, id_usuario_creo, cast(active as int) from doc_documento where documento='" & l_str_documento & "'")
        Assert.Equal(1, l_dtt.Rows.Count)
        ' Skip(1) drops the generated id. The remaining columns must read
        ' type|state|value|creator|active; for the expense case that is "7|51|12345|1|1", with
        ' user 1 being the admin who saved it.
        Assert.Equal(p_str_tipo & "|" & p_str_estado & "|12345|1|1", String.Join("|", l_dtt.Rows(0).ItemArray.Skip(1)))
        Assert.Contains("<td>" & l_str_documento & "</td>", l_str)
        ' After saving, the information box shows the new row's id, for example "No. " plus the id
        ' read above.
        Assert.Contains("No. " & CStr(l_dtt.Rows(0)("id")), f_str_informacion(l_str))
    End Sub

    <Fact>
    Public Sub Nuevo_trasVerUnaCotizacionVaciaSusListas()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' The quotation with id 203 is opened before New, to check that its selections are not
        ' carried into the blank form.
        Dim l_str As String = f_str_enviar(l_nav, c_str_cotizacion, l_nav.Obtener(c_str_cotizacion & "?id=203").Texto, "imbNuevo")
        f_str_enviar(l_nav, c_str_cotizacion, l_str, "txt_documento=COT-VACIA", "btn_guardar=Guardar")
        ' ifnull turns a null client or branch into 0, so "0|0" means both were saved empty.
        Assert.Equal("0|0", m_sit.Valor("select ifnull(id_tercero_cliente, 0) || '|' || ifnull(id_sucursal, 0) from doc_documento where documento = 'COT-VACIA'"))
    End Sub

    <Fact>
    Public Sub Buscar_filtraLaGrillaConLosCamposYDiceCuandoNoHayNada()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = l_nav.Obtener(c_str_gasto).Texto
        ' A partial text, "Lubri", is enough to match GAS-0003.
        l_str = f_str_enviar(l_nav, c_str_gasto, l_str, "txt_documento=Lubri", "imbBuscar")
        Assert.Contains("GAS-0003 Lubricantes", l_str)
        Assert.DoesNotContain("<td>GAS-0001", l_str)
        Assert.Contains("lbl_cantidad"">1 registros<", l_str)
        l_str = f_str_enviar(l_nav, c_str_gasto, l_str, "imbBuscar")
        l_str = f_str_enviar(l_nav, c_str_gasto, l_str, "txt_documento=no existe", "imbBuscar")
        ' A search that matches nothing shows this message in place of rows.
        Assert.Contains("No hay registros que cumplan el filtro.", l_str)
    End Sub

    <Fact>
    Public Sub Duplicar_guardaUnDocumentoNuevoConLosDatosDelElegido()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = f_str_enviar(l_nav, c_str_cotizacion, l_nav.Obtener(c_str_cotizacion & "?id=203").Texto, "imbDuplicar")
        l_str = f_str_enviar(l_nav, c_str_cotizacion, l_str, "txt_documento=COT-0003 copia", "btn_guardar=Guardar")
        ' The copy keeps the type, state, value and date of quotation 203; fecha || '' turns the
        ' date into text so it can be compared as a string.
        Assert.Equal("2|31|2400000|2024-03-07 00:00:00", String.Join("|", m_sit.Consultar(
            "select id_tipoDocumento, id_estadoTipoDocumento, valor, fecha || '' from doc_documento where documento='COT-0003 copia'").Rows(0).ItemArray))
        ' The original keeps its name, so duplicating inserts a new row rather than renaming 203.
        Assert.Equal("COT-0003 Llantas camión", m_sit.Valor("select documento from doc_documento where id=203"))
        'The rights are those of the page, also when a parameter holds a path
        Assert.DoesNotMatch("imbDuplicar""[^>]*class=""[^""]*aspNetDisabled", l_nav.Obtener(c_str_cotizacion & "?volver=forms/general/menu.aspx").Texto)
        'The technician may not duplicate
        Assert.Matches("imbDuplicar""[^>]*class=""[^""]*aspNetDisabled", m_sit.f_nav_ingresado("tecnico").Obtener(c_str_cotizacion).Texto)
    End Sub

    <Fact>
    Public Sub Aprobar_abreElCambioDeEstadoYElNuevoEstadoSeVeEnLaInformacion()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = f_str_enviar(l_nav, c_str_gasto, l_nav.Obtener(c_str_gasto & "?id=101").Texto, "imb_aprobar")
        Assert.Contains("popupInterno_lbl_titulo"">Cambiar el estado del documento<", l_str)
        'Approving offers only the approved state
        Assert.Matches("(?s)ddl_estado""[^>]*>\s*<option value=""52"">Aprobado</option>\s*</select>", l_str)
        l_str = f_str_enviar(l_nav, c_str_gasto, l_str, "ddl_estado=52", "btn_aceptar=Aceptar")
        ' Valor returns the integer as Long, so the expected value is written as 52L for the two
        ' values to be equal.
        Assert.Equal(52L, m_sit.Valor("select id_estadoTipoDocumento from doc_documento where id=101"))
        Assert.Matches("(?s)Aprobado.*No\. 101", f_str_informacion(l_str))
        ' Once approved, the document offers closing, as on the already approved document 102.
        Assert.Contains("barraHerramientas$imb_cerrar", l_str)
        'Cotizacion: the generic state change, any state of its type
        l_str = f_str_enviar(l_nav, c_str_cotizacion, l_nav.Obtener(c_str_cotizacion & "?id=202").Texto, "imb_aprobar")
        ' For a quotation, state 33 is accepted here; the check below shows its name, Cerrada.
        l_str = f_str_enviar(l_nav, c_str_cotizacion, l_str, "ddl_estado=33", "btn_aceptar=Aceptar")
        Assert.Equal(33L, m_sit.Valor("select id_estadoTipoDocumento from doc_documento where id=202"))
        Assert.Matches("(?s)Cerrada.*No\. 202", f_str_informacion(l_str))
    End Sub

    <Fact>
    Public Sub CotizacionNueva_cambiaDeEstadoConLosDeSuTipo_yCerradaQuedaBloqueada()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = f_str_enviar(l_nav, c_str_cotizacion, l_nav.Obtener(c_str_cotizacion).Texto, "imbNuevo")
        ' The inner call saves the new quotation, and the outer call clicks imb_cerrar on the
        ' saved page.
        l_str = f_str_enviar(l_nav, c_str_cotizacion, f_str_enviar(l_nav, c_str_cotizacion, l_str, "txt_documento=COT-ESTADO", "btn_guardar=Guardar"), "imb_cerrar")
        ' All four states of the quotation type are offered, in this order, with Cancelada closing
        ' the list.
        Assert.Matches("(?s)ddl_estado.*>Nueva<.*>Aprobada<.*>Cerrada<.*>Cancelada</option>\s*</select>", l_str)
        l_str = f_str_enviar(l_nav, c_str_cotizacion, l_str, "ddl_estado=32", "btn_aceptar=Aceptar")
        Assert.Equal(32L, m_sit.Valor("select id_estadoTipoDocumento from doc_documento where documento='COT-ESTADO'"))
        Assert.Matches("(?s)Aprobada.*COT-ESTADO", f_str_informacion(l_str))
        ' The form is reopened on the approved quotation and set to 33. From then on the document
        ' field is disabled and the save button is no longer rendered.
        l_str = f_str_enviar(l_nav, c_str_cotizacion, f_str_enviar(l_nav, c_str_cotizacion, l_str, "imb_cerrar"), "ddl_estado=33", "btn_aceptar=Aceptar")
        Assert.Matches("txt_documento""[^>]*disabled", l_str)
        Assert.DoesNotContain("btn_guardar", l_str)
    End Sub

    <Fact>
    Public Sub CotizacionDelAsesor_seLeListaSiEsDeSuClienteYSucursal()
        Dim l_str As String
        m_sit.Consultar("update seg_usuario set id_cargo=12 where id=2")
        Try
            Dim l_nav As Navegador = m_sit.f_nav_ingresado("tecnico")
            ' Both quotations use client 1; only the branch differs, 1 or 2.
            For Each l_str_sucursal As String In {"1", "2"}
                l_str = f_str_enviar(l_nav, c_str_cotizacion, l_nav.Obtener(c_str_cotizacion).Texto, "imbNuevo")
                f_str_enviar(l_nav, c_str_cotizacion, l_str, "txt_documento=COT-ASESOR " & l_str_sucursal, "bus_tercero_cliente$drd_lista=1", "bus_sucursal$drd_lista=" & l_str_sucursal, "btn_guardar=Guardar")
            Next
            l_str = l_nav.Obtener(c_str_cotizacion).Texto
        Finally
            m_sit.Consultar("update seg_usuario set id_cargo=1 where id=2")
        End Try
        ' group_concat gives "client-branch" pairs, so "1-1,1-2" means both saves kept the chosen
        ' client and branch.
        Assert.Equal("1-1,1-2", m_sit.Valor("select group_concat(id_tercero_cliente || '-' || id_sucursal) from doc_documento where documento like 'COT-ASESOR %'"))
        Assert.Contains("<td>COT-ASESOR 1</td>", l_str)
        ' The list, read while the user still held the salesperson position, shows only the
        ' quotation saved with branch 1.
        Assert.DoesNotContain("COT-ASESOR 2", l_str)
    End Sub

    <Fact>
    Public Sub CotizacionDelCliente_conSucursal_seFiltraEntreLasDeSuSucursal()
        'The technician as a client: contact of client 1, branch 1 (quotations 201 and 202)
        m_sit.Consultar("update seg_rol set esCliente=1 where id=2")
        Dim l_str As String
        Try
            l_str = m_sit.f_nav_ingresado("tecnico").Obtener(c_str_cotizacion & "?qry=" & Uri.EscapeDataString("valor>5000000")).Texto
        Finally
            m_sit.Consultar("update seg_rol set esCliente=0 where id=2")
        End Try
        Assert.Contains("COT-0002", l_str)
        Assert.DoesNotContain("COT-0001", l_str)
        Assert.DoesNotContain("COT-0003", l_str)
    End Sub

    <Theory>
    <InlineData(c_str_gasto, "GAS-0001")>
    <InlineData(c_str_cotizacion, "COT-0001")>
    Public Sub BusquedaAvanzada_filtraLaGrillaYMuestraElFiltro(ByVal p_str_pagina As String, ByVal p_str_documento As String)
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' imb_buscar opens the advanced search popup, which is a different button from the quick
        ' search imbBuscar.
        Dim l_str As String = f_str_enviar(l_nav, p_str_pagina, l_nav.Obtener(p_str_pagina).Texto, "imb_buscar")
        Assert.Contains("popupInterno_lbl_titulo"">Búsqueda avanzada<", l_str)
        l_str = f_str_enviar(l_nav, p_str_pagina, l_str, "txt_desde=2024-03-01", "txt_hasta=2024-03-02", "btn_aceptar=Aceptar")
        ' The popup's dates come back as a readable filter message, with the conditions joined by
        ' a comma.
        Assert.Contains("lbl_mensajeFiltro"">Fecha >= 2024-03-01, Fecha <= 2024-03-02<", l_str)
        Assert.Contains(p_str_documento, l_str)
        ' Within this two-day range each page lists exactly one document.
        Assert.Contains("lbl_cantidad"">1 registros<", l_str)
    End Sub

    <Theory>
    <InlineData(c_str_gasto)>
    <InlineData(c_str_cotizacion)>
    Public Sub Eliminar_trasConfirmarDesactivaElDocumento_yElTecnicoNoPuede(ByVal p_str_pagina As String)
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' A fresh document is created and deleted so the seeded rows the other tests rely on stay
        ' intact. The page path is part of its name, so the two Theory cases never find each
        ' other's row.
        Dim l_str As String = f_str_enviar(l_nav, p_str_pagina, l_nav.Obtener(p_str_pagina).Texto, "imbNuevo")
        l_str = f_str_enviar(l_nav, p_str_pagina, l_str, "txt_documento=BORRAR " & p_str_pagina, "btn_guardar=Guardar")
        Dim l_int_id As Long = CLng(m_sit.Valor("select id from doc_documento where documento='BORRAR " & p_str_pagina & "'"))
        Assert.DoesNotMatch("imbEliminar""[^>]*aspNetDisabled", m_sit.f_nav_ingresado("admin").Obtener(p_str_pagina & "?id=" & l_int_id).Texto)
        ' The same document, opened by the technician, shows the delete button disabled.
        Assert.Matches("imbEliminar""[^>]*aspNetDisabled", m_sit.f_nav_ingresado("tecnico").Obtener(p_str_pagina & "?id=" & l_int_id).Texto)
        ' The click is posted from the page returned by the save, which still has that document
        ' open.
        l_str = f_str_enviar(l_nav, p_str_pagina, l_str, "imbEliminar")
        Assert.Contains("<span id=""ctl00_cph_barraHerramientas_popupInterno_lbl_confirmar"">¿Desea eliminar el registro?</span>", l_str)
        ' The full suffix targets the confirmation popup's accept button rather than another field
        ' ending in btn_aceptar.
        l_str = f_str_enviar(l_nav, p_str_pagina, l_str, "popupInterno$btn_aceptar=Aceptar")
        ' Deletion only sets active to 0; the row stays in the table.
        Assert.Equal(0L, m_sit.Valor("select cast(active as int) from doc_documento where id=" & l_int_id))
        Assert.DoesNotContain("<td>BORRAR", l_str)
    End Sub

    <Fact>
    Public Sub Girar_cambiaLaDisposicionDeLaPantallaYVuelve()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = l_nav.Obtener(c_str_gasto).Texto
        Assert.Contains("class=""formulario""", l_str)
        ' Postback is called directly because the answer is a 302 redirect, which f_str_enviar
        ' would reject.
        Dim l_res As Respuesta = l_nav.Postback(c_str_gasto, l_str, f_arr_campos(l_str, {"imbGirar"}))
        Assert.Equal(302, l_res.Codigo)
        l_str = l_nav.Obtener(c_str_gasto).Texto
        Assert.Contains("class=""formularioH""", l_str)
        Assert.Contains("girarV.gif", l_str)
        l_nav.Postback(c_str_gasto, l_str, f_arr_campos(l_str, {"imbGirar"}))
        ' A second click switches the layout back. The check is made on the quotation page, so the
        ' setting applies across pages, not only to the page where it was changed.
        Assert.Contains("class=""formulario""", l_nav.Obtener(c_str_cotizacion).Texto)
    End Sub

    <Fact>
    Public Sub EnlacesDelCliente_seArmanConLaTablaYElFiltro_yLaFuncionExiste()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = l_nav.Obtener(c_str_gasto & "?qry=" & Uri.EscapeDataString("documento like '%Lub%'")).Texto
        ' The export link carries the view name and the qry filter, written in the form the page
        ' produces.
        Assert.Contains("exportarDatos.aspx?tbl=doc_documento_gasto&amp;f=documento like alt_491Lubalt_492", l_str)
        Assert.Contains("popup_ventanaNuevo(&#39;doc_documento_gasto&#39;,&#39;col&#39;);return false;", l_str)
        ' The print link is checked on the unfiltered page, so it appears without a filter.
        Assert.Contains("popup_ventanaNuevo(&#39;doc_documento_gasto&#39;,&#39;imp&#39;);return false;", l_nav.Obtener(c_str_gasto).Texto)
        Assert.Contains("/ayuda/indice/ayuda.aspx?frm=doc_documento_gasto.aspx", l_str)
        Assert.Contains("js/Interfaz/barraHerramientas.js", l_str)
        ' The script the page includes must actually define the function the links call.
        Assert.Contains("function popup_ventanaNuevo(", l_nav.Obtener("js/Interfaz/barraHerramientas.js").Texto)
    End Sub

End Class
