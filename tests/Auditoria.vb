''' <summary>The audit page forms/general/auditoria.aspx: audit trail search, restore, sessions.</summary>
<Collection("sitio")>
Public Class Auditoria

    ''' <summary>
    ''' Relative path that every Obtener and Postback of this class targets.
    ''' </summary>
    Private Const c_str_pagina As String = "forms/general/auditoria.aspx"
    ''' <summary>
    ''' Prefix of the content placeholder's control names: each posted field is this plus the
    ''' control's own id, e.g. c_str_cph &amp; "drd_tablas" gives "ctl00$cph_general$drd_tablas".
    ''' </summary>
    Private Const c_str_cph As String = "ctl00$cph_general$"
    ''' <summary>
    ''' Site given through the "sitio" collection; the tests read and change its database through
    ''' Consultar and Valor.
    ''' </summary>
    Private ReadOnly m_sit As Sitio

    ''' <summary>
    ''' xUnit passes the collection's shared fixture to this constructor.
    ''' </summary>
    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    ''' <summary>Signs in as admin, opens the page and searches: the answer to bti_aceptar.</summary>
    Private Function f_res_buscar(ByVal p_nav As Navegador, ByVal p_str_tabla As String, ByVal p_str_operacion As String, ByVal p_str_desde As String,
                                  ByVal p_str_hasta As String, Optional ByVal p_str_descripcion As String = "") As Respuesta
        ' Fetches the page and posts from its text, then sends the search fields;
        ' rdb_tipoBusqueda=1 asks for audit records, where f_str_sesiones posts 0, and the
        ' ".x"/".y" pair is how an image button's click is posted.
        Return p_nav.Postback(c_str_pagina, p_nav.Obtener(c_str_pagina).Texto, c_str_cph & "drd_tablas=" & p_str_tabla, c_str_cph & "rdb_tipoOperacion=" & p_str_operacion,
                              c_str_cph & "rdb_tipoBusqueda=1", c_str_cph & "fec_desde$txt_fecha=" & p_str_desde, c_str_cph & "fec_hasta$txt_fecha=" & p_str_hasta,
                              c_str_cph & "txt_descripcion=" & p_str_descripcion, c_str_cph & "bti_aceptar.x=1", c_str_cph & "bti_aceptar.y=1")
    End Function

    <Fact>
    Public Sub Busqueda_muestraElRegistroQueOtroTrabajoAcabaDeCrear()
        ' The audit row checked below expects this user's name, "Administrador del sistema".
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Adding a help question through the help page is the work whose creation must then show
        ' up in the audit trail of gui_ayuda.
        l_nav.Postback("ayuda/indice/ayuda.aspx", l_nav.Obtener("ayuda/indice/ayuda.aspx").Texto, c_str_cph & "txt_ayuda=Pregunta auditada",
                       c_str_cph & "btn_agregarPregunta.x=1", c_str_cph & "btn_agregarPregunta.y=1")
        ' Additions to gui_ayuda over a wide date span, narrowed by "auditada", which the new
        ' question contains.
        Dim l_str As String = f_res_buscar(l_nav, "gui_ayuda", "Adiciones", "01/01/2020", "31/12/2099", "auditada").Texto
        ' Cells in order: user, table label "Ayuda", operation, description.
        Assert.Matches(">Administrador del sistema</td><td>Ayuda</td><td>Adiciones</td><td>Pregunta auditada</td>", l_str)
        ' The export link repeats the filters in its query string (here op=0 for the "Adiciones"
        ' search); "&amp;" because the link is HTML-encoded in the markup.
        Assert.Contains("exportarDatos.aspx?desc=auditada&amp;au=1&amp;op=0&amp;tbl=gui_ayuda&amp;f=fechac", l_str)
    End Sub

    <Theory>
    <InlineData("Adiciones", "Adiciones</td><td>Supervisor de planta|Adiciones</td><td>Auxiliar de bodega", "Ediciones<|Eliminaciones<")>
    <InlineData("Ediciones", "Ediciones</td><td>Supervisor de planta", "Adiciones<|Eliminaciones<|Auxiliar de bodega<")>
    <InlineData("Eliminaciones", "Eliminaciones</td><td>Auxiliar de bodega", "Adiciones<|Ediciones<|Supervisor de planta<")>
    <InlineData("Todos", "Adiciones</td><td>Supervisor de planta|Ediciones</td><td>Supervisor de planta|Eliminaciones</td><td>Auxiliar de bodega", "")>
    Public Sub Busqueda_laOperacionFiltraAdicionesEdicionesOEliminaciones(ByVal p_str_operacion As String, ByVal p_str_estan As String, ByVal p_str_noEstan As String)
        ' The fixed date window must hold the seeded audit records named in the InlineData.
        Dim l_str As String = f_res_buscar(m_sit.f_nav_ingresado("admin"), "Todas", p_str_operacion, "01/03/2026", "30/11/2026").Texto
        ' Cuts the page from the results grid on, so the labels of the operation options earlier
        ' in the page can't satisfy or break the checks; without "grd_resultados" IndexOf gives -1
        ' and Substring throws.
        l_str = l_str.Substring(l_str.IndexOf("grd_resultados"))
        For Each l_str_fila As String In p_str_estan.Split("|"c)
            Assert.Contains(l_str_fila, l_str)
        Next
        For Each l_str_fila As String In p_str_noEstan.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
            ' The trailing "<" pins a value to a cell's end, so "Ediciones<" doesn't match inside
            ' longer text.
            Assert.DoesNotContain(l_str_fila, l_str)
        Next
    End Sub

    <Fact>
    Public Sub Busqueda_conRangoDeFechasAlReves_daElMensajeDeLaPagina()
        ' "Desde" later than "hasta": the page must answer with its own no-results message, not an
        ' error.
        Dim l_str As String = f_res_buscar(m_sit.f_nav_ingresado("admin"), "Todas", "Todos", "30/11/2026", "01/03/2026").Texto
        Assert.Contains("No hay registros que cumplan la búsqueda.", l_str)
        ' No img_restaurar control means the grid rendered no rows.
        Assert.DoesNotContain("img_restaurar", l_str)
    End Sub

    ''' <summary>Searches the deletions of p_str_tabla since 2026 and restores the row that ends with p_str_fila (main column and id): the answer.</summary>
    Private Function f_str_restaurar(ByVal p_nav As Navegador, ByVal p_str_tabla As String, ByVal p_str_fila As String) As String
        ' The restore button's name is read from this answer, so the search must come first.
        Dim l_str As String = f_res_buscar(p_nav, p_str_tabla, "Eliminaciones", "01/01/2026", "31/12/2099").Texto
        ' The image input right after the cell that ends with p_str_fila is that row's button;
        ' Group 1 is its full name, or "" when the row isn't listed.
        Dim l_str_boton As String = Regex.Match(l_str, p_str_fila & "</td><td>\s*<input type=""image"" name=""([^""]+)""").Groups(1).Value
        ' Reposts the same search fields plus the click, using the results page as the form, so
        ' the click refers to the grid just read.
        Return p_nav.Postback(c_str_pagina, l_str, c_str_cph & "drd_tablas=" & p_str_tabla, c_str_cph & "rdb_tipoOperacion=Eliminaciones", c_str_cph & "rdb_tipoBusqueda=1",
                              c_str_cph & "fec_desde$txt_fecha=01/01/2026", c_str_cph & "fec_hasta$txt_fecha=31/12/2099", l_str_boton & ".x=1", l_str_boton & ".y=1").Texto
    End Function

    <Fact>
    Public Sub Restaurar_reactivaElRegistroYLoQuitaDeLasEliminaciones()
        ' Seeded with active=0 and a modification by user 2, so the search lists it among the
        ' deletions; id 91 keeps it apart from other roles.
        m_sit.Consultar("insert into seg_rol (id, rol, fechaCreacion, id_usuario_creo, fechaModificacion, id_usuario_modifico, active, id_empresa) " &
                        "values (91, 'Rol retirado', '2026-06-01 00:00:00', 1, '2026-06-02 00:00:00', 2, 0, 1)")
        Assert.DoesNotContain("Rol retirado", f_str_restaurar(m_sit.f_nav_ingresado("admin"), "seg_rol", "<td>Rol retirado</td><td>91"))
        ' "active+0" makes the flag numeric, so it reads back as a Long.
        Dim l_dtt As DataTable = m_sit.Consultar("select active+0 as active, id_usuario_modifico from seg_rol where id=91")
        Assert.Equal(1L, CLng(l_dtt.Rows(0)("active")))
        ' The restore records the restoring admin (user 1) as last modifier, replacing user 2.
        Assert.Equal(1L, CLng(l_dtt.Rows(0)("id_usuario_modifico")))
    End Sub

    <Fact>
    Public Sub Documentos_laEdicionDeUnGastoSeVeConSuTitulo_yElDocumentoBorradoSeRestaura()
        Const c_str_gasto As String = "forms/doc/doc_documento_gasto.aspx?id=101"
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Only the save button is posted, with the page's own values; this must still be audited
        ' as an edit.
        l_nav.Postback(c_str_gasto, l_nav.Obtener(c_str_gasto).Texto, c_str_cph & "doc_documento_gasto$btn_guardar=Guardar")
        ' Document edits show the table label "Documentos", a description of number and title,
        ' then the id.
        Assert.Contains(">Administrador del sistema</td><td>Documentos</td><td>Ediciones</td><td>GAS-0001 Repuestos compresor</td><td>101</td>",
                        f_res_buscar(l_nav, "Todas", "Ediciones", "01/01/2026", "31/12/2099", "GAS-0001").Texto)
        ' Inserted inactive with a modifier, so it is listed as a deleted document.
        m_sit.Consultar("insert into doc_documento (id, documento, fechaModificacion, id_usuario_modifico, active, id_empresa) values (191, 'Documento retirado', '2026-06-02 00:00:00', 2, 0, 1)")
        ' The answer is ignored; the check is the database flag.
        f_str_restaurar(l_nav, "doc_documento", "<td>Documento retirado</td><td>191")
        Assert.Equal(1L, CLng(m_sit.Valor("select active+0 from doc_documento where id=191")))
    End Sub

    ''' <summary>Shows the active sessions: the answer to bti_aceptar with rdb_tipoBusqueda = 0.</summary>
    Private Function f_str_sesiones(ByVal p_nav As Navegador, ByVal p_str_html As String, ByVal ParamArray p_arr_campos() As String) As String
        ' rdb_tipoBusqueda=0 switches the page to active sessions; callers append the accept click
        ' or a close button's ".x"/".y" pair after the fixed fields.
        Return p_nav.Postback(c_str_pagina, p_str_html, {c_str_cph & "drd_tablas=Todas", c_str_cph & "rdb_tipoOperacion=Adiciones", c_str_cph & "rdb_tipoBusqueda=0"}.Concat(p_arr_campos).ToArray()).Texto
    End Function

    ''' <summary>The name of the close button of the session record p_int_id in the sessions grid.</summary>
    Private Shared Function f_str_botonCerrar(ByVal p_str_html As String, ByVal p_int_id As Long) As String
        ' Singleline lets ".*?" cross lines and the lazy match stops at the first close button
        ' after the id, that row's own; "</span>" right after the id keeps 12 from matching 120;
        ' "" when the id isn't listed.
        Return Regex.Match(p_str_html, "lbl_id_sesion_\d+"">" & p_int_id & "</span>.*?name=""([^""]+bti_cerrarSesion)""", RegexOptions.Singleline).Groups(1).Value
    End Function

    <Fact>
    Public Sub SesionesActivas_listaLasSesionesAbiertasYCuentaLosRegistros()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = l_nav.Obtener(c_str_pagina).Texto
        ' Counts every row of seg_sesion, open or closed, and the first GET must already show it.
        Assert.Contains("Número de registros de sesión: " & CLng(m_sit.Valor("select count(*) from seg_sesion")), l_str)
        l_str = f_str_sesiones(l_nav, l_str, c_str_cph & "bti_aceptar.x=1", c_str_cph & "bti_aceptar.y=1")
        Assert.Contains("<td>supervisor</td><td>Supervisor de planta</td>", l_str)
        ' The auxiliar user must not be listed among the open sessions.
        Assert.DoesNotContain("<td>auxiliar</td>", l_str)
    End Sub

    <Fact>
    Public Sub CerrarSesion_deOtroUsuarioLoMandaAIngresar_laPropiaNoSeCierra()
        ' A browser of its own, so the technician's session stays apart from the admin's.
        Dim l_nav_tecnico As New Navegador(m_sit)
        l_nav_tecnico.Ingresar("tecnico", "tecnico")
        ' Newest active session of user 2, the one "tecnico" just opened.
        Dim l_int_tecnico As Long = CLng(m_sit.Valor("select max(id) from seg_sesion where id_usuario=2 and active=1"))
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' User 1 is the signed-in admin.
        Dim l_int_propia As Long = CLng(m_sit.Valor("select max(id) from seg_sesion where id_usuario=1 and active=1"))
        Dim l_str As String = f_str_sesiones(l_nav, l_nav.Obtener(c_str_pagina).Texto, c_str_cph & "bti_aceptar.x=1", c_str_cph & "bti_aceptar.y=1")
        Dim l_str_propia As String = f_str_botonCerrar(l_str, l_int_propia)
        ' The admin tries to close their own session.
        l_str = f_str_sesiones(l_nav, l_str, l_str_propia & ".x=1", l_str_propia & ".y=1")
        ' It stays active.
        Assert.Equal(1L, CLng(m_sit.Valor("select active+0 from seg_sesion where id=" & l_int_propia)))
        ' The name is read from the latest answer, since the grid was rendered again.
        Dim l_str_otra As String = f_str_botonCerrar(l_str, l_int_tecnico)
        l_str = f_str_sesiones(l_nav, l_str, l_str_otra & ".x=1", l_str_otra & ".y=1")
        Assert.Equal(0L, CLng(m_sit.Valor("select active+0 from seg_sesion where id=" & l_int_tecnico)))
        ' A closed session is no longer listed.
        Assert.Equal("", f_str_botonCerrar(l_str, l_int_tecnico))
        ' The technician's next request ends on the sign-in page.
        Assert.Equal("/default.aspx", l_nav_tecnico.Obtener(c_str_pagina).RutaUbicacion)
        ' The admin's own session still works.
        Assert.Equal(200, l_nav.Obtener(c_str_pagina).Codigo)
    End Sub

    <Fact>
    Public Sub Depurar_borraLasSesionesCerradasYLoDice()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Precondition: closed sessions must exist, or the purge proves nothing.
        Assert.NotEqual(0L, CLng(m_sit.Valor("select count(*) from seg_sesion where active=0")))
        ' Kept to check the purge leaves open sessions alone.
        Dim l_lng_abiertas As Long = CLng(m_sit.Valor("select count(*) from seg_sesion where active=1"))
        ' A link button posts through __EVENTTARGET instead of a button field.
        Dim l_str As String = l_nav.Postback(c_str_pagina, l_nav.Obtener(c_str_pagina).Texto, "__EVENTTARGET=" & c_str_cph & "lnk_depurar").Texto
        Assert.Contains("Las sesiones cerradas se depuraron.", l_str)
        Assert.Equal(0L, CLng(m_sit.Valor("select count(*) from seg_sesion where active=0")))
        Assert.Equal(l_lng_abiertas, CLng(m_sit.Valor("select count(*) from seg_sesion where active=1")))
    End Sub

End Class
