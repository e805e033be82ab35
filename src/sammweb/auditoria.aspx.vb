#Region "Directivas"
Imports samm_logica.Miscelanea
Imports samcore
Imports capadatos.samm_datos
Imports controles
Imports samm_logica

Imports samm_web.web
Imports samm_logica.Aplicacion

Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Data
#End Region

Partial Class forms_general_auditoria
    Inherits FormularioASPX
    Implements System.Web.SessionState.IRequiresSessionState

    'Declaracion variables sesion
    Private m_i_sesion As ISesionUsuario = FabricaSesionUsuario.obtenerSesion("")

    ''' <summary>
    ''' Lets the user browse audit records of additions, edits and deletions made to the catalog
    ''' tables, or list the active user sessions, and from there restore a record, close another
    ''' user's session or purge stored sessions. Init registers client scripts and Load fills the
    ''' selectors on the first request only. The Aceptar button, grid paging, restore and
    ''' close-session actions all end in s_consultar. s_consultar either builds a filter with
    ''' f_str_filtro, runs f_dtt_Consultar and binds grd_resultados, or loads gri_sesionActiva.
    ''' Every step reads the selector positions on each postback: drd_tablas (last item means all
    ''' tables), rdb_tipoOperacion (0 additions, 1 edits, 2 deletions, 3 all) and rdb_tipoBusqueda
    ''' (0 sessions, 1 audit results).
    ''' </summary>
    Protected Sub Page_Init1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Scripts are registered only on the first request, and each URL carries the value of
        ' f_str_version() as its query string, so the URL changes whenever that value changes.
        If Not IsPostBack Then
            System.Web.UI.ScriptManager.RegisterClientScriptInclude(Page, GetType(Page), "Equipo", "../../js/Equipo/Equipo.js?" & f_str_version())
            System.Web.UI.ScriptManager.RegisterClientScriptInclude(Page, GetType(Page), "arbol", "../../js/interfaz/arbol.js?" & f_str_version())
            System.Web.UI.ScriptManager.RegisterClientScriptInclude(Page, GetType(Page), "reporte", "../../js/reporte/reporte.js?" & f_str_version())
            System.Web.UI.ScriptManager.RegisterClientScriptInclude(Page, GetType(Page), "controlslider", "../../js/slider/controlslider.js?" & f_str_version())
        End If
        ' Sits outside the IsPostBack test, so the inherited popup member is pointed at this
        ' page's popupInterno control on every request, postbacks included.
        popup = popupInterno
    End Sub

    Protected Sub Page_Load1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Lists and labels are built only on the first request; postbacks do not rebuild them, so
        ' the user's selections there are kept between requests.
        If (Not IsPostBack) Then

            Dim li_tipoBusqueda As ListItem
            ' The table list gets a "texto" column for display, filled with the localized page
            ' title whose key is "forms_" plus the table name with dots turned into underscores,
            ' e.g. "seg.usuario" looks up "forms_seg_usuario".
            Dim dtt_tabla As DataTable = tablas.f_dtt_tablas(TriState.UseDefault)
            dtt_tabla.Columns.Add("texto")
            For Each dtr_fila As DataRow In dtt_tabla.Rows
                dtr_fila("texto") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & dtr_fila("tabla").ToString().Replace(".", "_"))
            Next

            drd_tablas.DataSource = dtt_tabla
            drd_tablas.DataValueField = "tabla"
            drd_tablas.DataTextField = "texto"
            drd_tablas.DataBind()
            ' "Todas" is appended after binding, so it is the last item; f_dtt_Consultar and the
            ' export URL detect "all tables" by comparing SelectedIndex with Items.Count - 1, so
            ' no item may be added after it.
            drd_tablas.Items.Add("Todas")
            drd_tablas.SelectedIndex = drd_tablas.Items.Count - 1
            lbk_exportar.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas", "exportar")
            ' llena el combo tipo de OPeracion
            rdb_tipoOperacion.Items.Add(f_str_textoDesdeArchivoRecurso("res_controles", "adicion"))
            rdb_tipoOperacion.Items.Add(f_str_textoDesdeArchivoRecurso("res_controles", "edicion"))
            rdb_tipoOperacion.Items.Add(f_str_textoDesdeArchivoRecurso("res_controles", "eliminacion"))
            rdb_tipoOperacion.Items.Add(f_str_textoDesdeArchivoRecurso("res_controles", "todos"))
            ' The insertion order fixes what each index means everywhere else on the page: 0
            ' additions, 1 edits, 2 deletions, 3 all. Additions are the default.
            rdb_tipoOperacion.SelectedIndex = 0
            lbl_usuario.Text = f_str_textoDesdeArchivoRecurso("res_metadata", "seg_usuario_catalogo_equipo_id_usuario")
            Label1.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas", "tablas")
            lblFecha.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "fechaInicial")
            lblfechaFin.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "fechaFinal")
            Label2.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas", "tipoOperacion")
            lbl_descripcion.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "fechaInicial")
            Label4.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas", "ver")
            lbl_res_bus.Text = f_str_textoDesdeArchivoRecurso("res_controles", "resultados")
            Label3.Text = f_str_textoDesdeArchivoRecurso("res_controles", "sesionesActivas")

            lbl_descripcion.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas", "descripcion")
            ' The export link stays hidden until a search returns rows.
            txt_descripcion.Visible = True
            lbk_exportar.Visible = False


            ' Each search-type item's value equals its index (0 active sessions, 1 search
            ' results). The value travels as "au" in the export URL, and search results is the
            ' preselected option.
            li_tipoBusqueda = New ListItem(f_str_textoDesdeArchivoRecurso("res_controles", "sesionesActivas"), 0)
            li_tipoBusqueda.Selected = False
            rdb_tipoBusqueda.Items.Add(li_tipoBusqueda)

            li_tipoBusqueda = New ListItem(f_str_textoDesdeArchivoRecurso("res_controles", "resBusqueda"), 1)
            li_tipoBusqueda.Selected = True
            rdb_tipoBusqueda.Items.Add(li_tipoBusqueda)
            ' The record count from m_i_sesion is computed only here, so the label keeps this
            ' value across postbacks, including after lnk_depurar_Click purges sessions.
            lbl_numeroSesiones.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas", "numeroderegistros") & " " & m_i_sesion.f_int_obtenerCantidadRegistros()
            lnk_depurar.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas", "gestionarSesiones")

        End If

    End Sub

    ''' <summary>
    ''' Retorna el filtro que se aplicara al select.
    ''' </summary>
    Function f_str_filtro() As String

        Dim lstr_filtro As String

        ' Both date bounds are inclusive and are formatted for the database by
        ' Idae.f_str_fechaBD_hora. The same string is passed as the where condition to
        ' Auditoria.f_dtt_obtenerResultados and embedded in the export URL, so the grid and the
        ' export use the same criteria.
        lstr_filtro = "fechac >= " & capadatos.samm_datos.Idae.f_str_fechaBD_hora(fec_desde.FechaSeleccionada) & " "
        lstr_filtro &= " and fechac <= " & capadatos.samm_datos.Idae.f_str_fechaBD_hora(fec_hasta.FechaSeleccionada) & ""

        ' A zero value means no user was chosen, so the user condition is added only for a real
        ' id; with user 7 the result ends in " and idusuario = 7".
        If bus_usuario.ValorSeleccionado <> 0 Then
            lstr_filtro &= " and idusuario = " & bus_usuario.ValorSeleccionado
        End If
        Return lstr_filtro

    End Function

    ''' <summary>
    ''' Returns the audit rows for the chosen operation type, either across every audited table or
    ''' for the single selected one. Each row is labelled with a localized table title in "tabla", a
    ''' localized operation text in "tipoOperacion" and the raw table name in "tablaconsulta".
    ''' s_consultar and the restore command rely on these columns.
    ''' </summary>
    Public Function f_dtt_Consultar(ByVal p_str_filtro As String) As DataTable

        Dim lstr_listaComas As String
        Dim lstr_tabla As String

        ' The "tabla" column of the table list is flattened into a comma-separated string and
        ' split back into names in the loop below.
        lstr_listaComas = f_str_campoToComas(tablas.f_dtt_tablas(TriState.UseDefault), "tabla")
        Dim tabla_resultados As DataTable = Nothing
        Dim tabla_resultados_todas As DataTable
        Dim lstr_tabla_consulta As String = ""
        tabla_resultados_todas = New DataTable
        ' The all-tables mode is recognised by the selection of the trailing "Todas" item.
        If drd_tablas.SelectedIndex = drd_tablas.Items.Count - 1 Then

            ' Typed columns are declared first so the merged rows keep these types. Merge with its
            ' default settings adds any further columns of the merged tables, such as tabla,
            ' tipoOperacion and tablaconsulta.
            tabla_resultados = New DataTable
            tabla_resultados.Columns.Add("id_tabla", GetType(Integer))
            tabla_resultados.Columns.Add("id_usuario_modifico", GetType(Integer))
            tabla_resultados.Columns.Add("id_usuario_creo", GetType(Integer))
            tabla_resultados.Columns.Add("fechaModificacion", System.Type.GetType("System.DateTime"))
            tabla_resultados.Columns.Add("fechaCreacion", System.Type.GetType("System.DateTime"))
            tabla_resultados.Columns.Add("active", GetType(Boolean))
            tabla_resultados.Columns.Add("campoPrincipal", GetType(String))
            tabla_resultados.Columns.Add("usuarioCreo", GetType(String))
            tabla_resultados.Columns.Add("usuarioModifico", GetType(String))


            For Each lstr_tabla In lstr_listaComas.Split(",")


                Dim tablaTemporal As DataTable = Nothing
                Dim lstr_where As String = p_str_filtro
                Dim tabla As String = lstr_tabla
                tabla = "[" & lstr_tabla & "]"

                ' The radio index is passed as the operation code (0, 1 or 2) to
                ' f_dtt_obtenerResultados, together with the description text as an extra
                ' criterion. Each returned row is then labelled with the matching localized
                ' operation.
                Select Case rdb_tipoOperacion.SelectedIndex
                    Case 0

                        tablaTemporal = samm_logica.Auditoria.f_dtt_obtenerResultados(lstr_where, lstr_tabla, 0, txt_descripcion.Text)

                        For Each dtr_filaFiltroMac As DataRow In tablaTemporal.Rows
                            ' The title key is built as in Page_Load1, e.g. "inv.equipo" becomes
                            ' "forms_inv_equipo".
                            dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & lstr_tabla.Replace(".", "_"))
                            dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "adicion")
                            dtr_filaFiltroMac("tablaconsulta") = lstr_tabla
                        Next

                    Case 1
                        tablaTemporal = samm_logica.Auditoria.f_dtt_obtenerResultados(lstr_where, lstr_tabla, 1, txt_descripcion.Text)

                        For Each dtr_filaFiltroMac As DataRow In tablaTemporal.Rows
                            dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & lstr_tabla.Replace(".", "_"))
                            dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "edicion")
                            dtr_filaFiltroMac("tablaconsulta") = lstr_tabla
                        Next
                    Case 2
                        tablaTemporal = samm_logica.Auditoria.f_dtt_obtenerResultados(lstr_where, lstr_tabla, 2, txt_descripcion.Text)

                        For Each dtr_filaFiltroMac As DataRow In tablaTemporal.Rows
                            dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & lstr_tabla.Replace(".", "_"))
                            dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "eliminacion")
                            dtr_filaFiltroMac("tablaconsulta") = lstr_tabla
                        Next
                    ' The "all" option queries additions, edits and deletions for the current
                    ' table and merges the three into tabla_resultados_todas. This keeps the
                    ' additions text for creation rows, which s_consultar later uses to choose
                    ' between creation and modification fields.
                    Case 3
                        tablaTemporal = samm_logica.Auditoria.f_dtt_obtenerResultados(lstr_where, lstr_tabla, 0, txt_descripcion.Text)
                        For Each dtr_filaFiltroMac As DataRow In tablaTemporal.Rows
                            dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & lstr_tabla.Replace(".", "_"))
                            dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "adicion")
                            dtr_filaFiltroMac("tablaconsulta") = lstr_tabla
                        Next

                        tabla_resultados_todas.Merge(tablaTemporal)

                        tablaTemporal = samm_logica.Auditoria.f_dtt_obtenerResultados(lstr_where, lstr_tabla, 1, txt_descripcion.Text)
                        For Each dtr_filaFiltroMac As DataRow In tablaTemporal.Rows
                            dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & lstr_tabla.Replace(".", "_"))
                            dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "edicion")
                            dtr_filaFiltroMac("tablaconsulta") = lstr_tabla
                        Next

                        tabla_resultados_todas.Merge(tablaTemporal)

                        tablaTemporal = samm_logica.Auditoria.f_dtt_obtenerResultados(lstr_where, lstr_tabla, 2, txt_descripcion.Text)
                        For Each dtr_filaFiltroMac As DataRow In tablaTemporal.Rows
                            dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & lstr_tabla.Replace(".", "_"))
                            dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "eliminacion")
                            dtr_filaFiltroMac("tablaconsulta") = lstr_tabla
                        Next

                        tabla_resultados_todas.Merge(tablaTemporal)

                        ' The limit is checked only after a whole table has been merged, so the
                        ' result can pass 100 rows. For example, with 90 rows accumulated and a
                        ' table adding 30, 120 rows are returned and the remaining tables are
                        ' never queried.
                        If tabla_resultados_todas.Rows.Count > 100 Then
                            Return tabla_resultados_todas
                        End If
                End Select
                ' For single-operation modes this caps the work: rows keep being merged while
                ' fewer than 100 have been collected, and the first check that finds 100 or more
                ' returns at once. For example, 95 rows plus 40 gives 135, and the next table
                ' returns those 135. In mode 3 this also merges the deletion rows here, but the
                ' caller receives tabla_resultados_todas.
                If tabla_resultados.Rows.Count < 100 Then
                    tabla_resultados.Merge(tablaTemporal)
                Else
                    Return tabla_resultados
                End If
            Next

            ' When no early return happened, mode 3 hands back the three-way merge built across
            ' all tables.
            If rdb_tipoOperacion.SelectedIndex = 3 Then
                Return tabla_resultados_todas
            End If

            Return tabla_resultados

        Else

            Dim filtro_tabla As String

            filtro_tabla = "[" & drd_tablas.SelectedValue & "]"
            ' Single-table mode uses the raw name stored as the item value, labels rows the same
            ' way as the all-tables loop and applies no row limit.
            Select Case rdb_tipoOperacion.SelectedIndex
                Case 0
                    tabla_resultados = samm_logica.Auditoria.f_dtt_obtenerResultados(p_str_filtro, drd_tablas.SelectedValue, 0, txt_descripcion.Text)
                    For Each dtr_filaFiltroMac As DataRow In tabla_resultados.Rows
                        dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & drd_tablas.SelectedValue.Replace(".", "_"))
                        dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "adicion")
                        dtr_filaFiltroMac("tablaconsulta") = drd_tablas.SelectedValue
                    Next
                Case 1
                    tabla_resultados = samm_logica.Auditoria.f_dtt_obtenerResultados(p_str_filtro, drd_tablas.SelectedValue, 1, txt_descripcion.Text)
                    For Each dtr_filaFiltroMac As DataRow In tabla_resultados.Rows
                        dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & drd_tablas.SelectedValue.Replace(".", "_"))
                        dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "edicion")
                        dtr_filaFiltroMac("tablaconsulta") = drd_tablas.SelectedValue
                    Next
                Case 2
                    tabla_resultados = samm_logica.Auditoria.f_dtt_obtenerResultados(p_str_filtro, drd_tablas.SelectedValue, 2, txt_descripcion.Text)
                    For Each dtr_filaFiltroMac As DataRow In tabla_resultados.Rows
                        dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & drd_tablas.SelectedValue.Replace(".", "_"))
                        dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "eliminacion")
                        dtr_filaFiltroMac("tablaconsulta") = drd_tablas.SelectedValue
                    Next
                ' Three lookups (codes 0, 1, 2) are merged into a new table, whose columns come
                ' from the first merged result.
                Case 3

                    Dim tabla_resultados_general As New DataTable
                    tabla_resultados = samm_logica.Auditoria.f_dtt_obtenerResultados(p_str_filtro, drd_tablas.SelectedValue, 0, txt_descripcion.Text)
                    For Each dtr_filaFiltroMac As DataRow In tabla_resultados.Rows
                        dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & drd_tablas.SelectedValue.Replace(".", "_"))
                        dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "adicion")
                        dtr_filaFiltroMac("tablaconsulta") = drd_tablas.SelectedValue
                    Next
                    tabla_resultados_general.Merge(tabla_resultados)
                    tabla_resultados = samm_logica.Auditoria.f_dtt_obtenerResultados(p_str_filtro, drd_tablas.SelectedValue, 1, txt_descripcion.Text)
                    For Each dtr_filaFiltroMac As DataRow In tabla_resultados.Rows
                        dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & drd_tablas.SelectedValue.Replace(".", "_"))
                        dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "edicion")
                        dtr_filaFiltroMac("tablaconsulta") = drd_tablas.SelectedValue
                    Next
                    tabla_resultados_general.Merge(tabla_resultados)
                    tabla_resultados = samm_logica.Auditoria.f_dtt_obtenerResultados(p_str_filtro, drd_tablas.SelectedValue, 2, txt_descripcion.Text)
                    For Each dtr_filaFiltroMac As DataRow In tabla_resultados.Rows
                        dtr_filaFiltroMac("tabla") = f_str_textoDesdeArchivoRecurso("res_tituloPagina", "forms_" & drd_tablas.SelectedValue.Replace(".", "_"))
                        dtr_filaFiltroMac("tipoOperacion") = f_str_textoDesdeArchivoRecurso("res_controles", "eliminacion")
                        dtr_filaFiltroMac("tablaconsulta") = drd_tablas.SelectedValue
                    Next
                    tabla_resultados_general.Merge(tabla_resultados)
                    Return tabla_resultados_general
            End Select

            ' Indices 0 to 2 return the one labelled lookup.
            Return tabla_resultados

        End If

    End Function


    ''' <summary>
    ''' Da respuesta al evento "Restaurar". Conduce el proceso de restauracion desde este componente.
    ''' </summary>
    ''' <param name="p_int_id">Identificador del elemento a restaurar</param>
    ''' <remarks>Es invocado por el evento "Click" del boton imagen para restauracion.</remarks>
    Private Sub s_restaurar(ByVal p_int_id As Integer, ByVal p_str_tabla As String)

        Dim lstr_textoMensaje As String

        ' Aplicacion.f_str_restaurar receives the record id, its table, the current company,
        ' license and user. An empty string is read as success; any other text is the message to
        ' show.
        lstr_textoMensaje = samm_logica.Aplicacion.f_str_restaurar(p_int_id, p_str_tabla, f_str_empresaActual(), f_str_licencia(True), f_int_usuarioActual())

        If lstr_textoMensaje = "" Then
            ' guadado satisfactoriamente
            s_consultar()
            ' On success the query is rerun first and the message label is then cleared and
            ' hidden. grd_resultados_RowCommand runs s_consultar again after this returns.
            lbl_mensaje.Visible = False
            lbl_mensaje.Text = ""

        Else
            lbl_mensaje.Text = lstr_textoMensaje
            lbl_mensaje.Visible = True
        End If

    End Sub


    ''' <summary>
    ''' Evento que se gatilla al presionar el boton Aceptar para proceder con filtro
    ''' </summary>
    Protected Sub bti_aceptar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles bti_aceptar.Click

        ' Runs the search with the current values of every selector.
        s_consultar()

    End Sub


    ''' <summary>
    ''' Método que desencadena la busqueda de los datos según los parametros ingresados.
    ''' </summary>
    Private Sub s_consultar()

        'oculta las columnas de seccion de auditoria y sesion
        td_ses.Visible = False
        ' Both result panels and the session grid start hidden; only the section matching the
        ' search type is shown again below.
        td_res.Visible = False
        gri_sesionActiva.Visible = False
        ' Index 1 is the audit-results path; index 0, the sessions path, is handled further down.
        If rdb_tipoBusqueda.SelectedIndex = 1 Then
            Dim tabla_resultados As DataTable

            tabla_resultados = f_dtt_Consultar(f_str_filtro)


            ' Two columns give every row one date and one user. Additions take the creation
            ' fields, while edits and deletions take the modification fields.
            tabla_resultados.Columns.Add("fechaMovimiento", GetType(Date))
            tabla_resultados.Columns.Add("usuario")
            Select Case rdb_tipoOperacion.SelectedIndex

                Case 0
                    For Each dtr_fila As DataRow In tabla_resultados.Rows
                        dtr_fila.Item("fechaMovimiento") = dtr_fila.Item("fechaCreacion")
                        dtr_fila.Item("usuario") = dtr_fila.Item("usuarioCreo")
                    Next
                Case 1, 2

                    For Each dtr_fila As DataRow In tabla_resultados.Rows
                        dtr_fila.Item("fechaMovimiento") = dtr_fila.Item("fechaModificacion")
                        dtr_fila.Item("usuario") = dtr_fila.Item("usuarioModifico")
                    Next

                Case 3
                    For Each dtr_fila As DataRow In tabla_resultados.Rows
                        ' In mode 3 the choice is made per row by comparing the localized label
                        ' set in f_dtt_Consultar. A row labelled with the edit or deletion text
                        ' gets fechaModificacion and usuarioModifico; an additions row gets
                        ' fechaCreacion and usuarioCreo.
                        If dtr_fila.Item("tipoOperacion") <> f_str_textoDesdeArchivoRecurso("res_controles", "adicion") Then
                            dtr_fila.Item("fechaMovimiento") = dtr_fila.Item("fechaModificacion")
                            dtr_fila.Item("usuario") = dtr_fila.Item("usuarioModifico")
                        Else
                            dtr_fila.Item("fechaMovimiento") = CDate(dtr_fila.Item("fechaCreacion"))
                            dtr_fila.Item("usuario") = dtr_fila.Item("usuarioCreo")

                        End If

                    Next
            End Select

            ''muestra la tabla de resultados
            td_res.Visible = True
            ' The record id is copied into an untyped "id" column, and id_tabla is then renamed
            ' "identificador", so the grid data carries the same value under both names.
            tabla_resultados.Columns.Add("id")
            For Each dtr_fila As DataRow In tabla_resultados.Rows
                dtr_fila.Item("id") = dtr_fila.Item("id_tabla")
            Next

            tabla_resultados.Columns("id_tabla").ColumnName = "identificador"
            Dim dtv_dataView As DataView
            dtv_dataView = New DataView(tabla_resultados)
            ' Rows are ordered by the unified date, oldest first.
            dtv_dataView.Sort = "fechaMovimiento"

            ' In deletions mode only rows with identificador greater than zero are kept; for
            ' example, a row whose id is 0 is dropped from the view.
            If rdb_tipoOperacion.SelectedIndex = 2 Then
                dtv_dataView.RowFilter = "identificador>0"
            End If

            Dim obj_columna As DataControlField = Nothing

            ' BoundField headers are looked up in res_nombreColumna. When the text found contains
            ' "nombreColumna.", only the part after the first dot is shown, e.g.
            ' "nombreColumna.Fecha" becomes "Fecha".
            For Each obj_columna In grd_resultados.Columns
                If obj_columna.GetType().ToString() = "System.Web.UI.WebControls.BoundField" Then
                    Dim compara As String = ""
                    compara = f_str_textoDesdeArchivoRecurso("res_nombreColumna", obj_columna.HeaderText)
                    If compara.Contains("nombreColumna.") Then
                        obj_columna.HeaderText = f_str_textoDesdeArchivoRecurso("res_nombreColumna", obj_columna.HeaderText).Split(".")(1)
                    Else
                        obj_columna.HeaderText = f_str_textoDesdeArchivoRecurso("res_nombreColumna", obj_columna.HeaderText)
                    End If

                End If

            Next
            ' pagina la grilla
            grd_resultados.PageSize = 10
            ' The grid is bound to a new table on each query rather than a data source control, so
            ' paging works by setting the page index and querying again in
            ' grd_resultados_PageIndexChanging.
            grd_resultados.AllowPaging = True

            grd_resultados.DataSource = dtv_dataView.ToTable
            grd_resultados.DataBind()

            ' pone la direccion del onclick del exportar
            If dtv_dataView.ToTable.Rows.Count > 0 Then
                ' The export link opens exportarDatos.aspx in a new window and returns false so no
                ' postback occurs. desc is sent only when a description was typed, URL-encoded
                ' with apostrophes turned into %27 so they cannot close the JavaScript string. au
                ' is the search type, op the operation index, and tbl is "T" for all tables or the
                ' table name. f is the filter with its quote sequences replaced by placeholder
                ' tokens.
                lbk_exportar.Visible = True
                lbk_exportar.OnClientClick = "javascript: window.open('../../forms/general/exportarDatos.aspx?" & IIf(Not txt_descripcion.Text = "", "desc=" & HttpUtility.UrlEncode(txt_descripcion.Text).Replace("'", "%27") & "&", "") & "au=" & rdb_tipoBusqueda.SelectedValue & "&" & _
                                             "op=" & rdb_tipoOperacion.SelectedIndex & "&tbl=" & IIf(drd_tablas.SelectedIndex = drd_tablas.Items.Count - 1, "T", drd_tablas.SelectedValue) & "&" & _
                                             "f=" & f_str_filtro().Replace("'%", "alt_491").Replace("%'", "alt_492").Replace("'", "alt_39") & "','_blank');return false;"
            Else
                lbk_exportar.Visible = False
            End If
            Dim dgr_recorridoFila As GridViewRow

            ' Each visible row's restore button gets a client-side confirmation; declining returns
            ' false, which cancels the postback that would reach grd_resultados_RowCommand.
            For Each dgr_recorridoFila In grd_resultados.Rows


                Dim btiRestaurar As ImageButton = CType(dgr_recorridoFila.FindControl("img_restaurar"), ImageButton)

                btiRestaurar.Attributes("onclick") = "javascript:if(!confirm('" & f_str_textoDesdeArchivoRecurso("res_mensajes", "deseaContinuar") & "')){return false;};"
            Next
            grd_resultados.Visible = True

        End If
        ' SESIONES
        If rdb_tipoBusqueda.SelectedIndex = 0 Then
            'muestra la tabla de sesion
            td_ses.Visible = True
            ''oculta las columnas de seccion de auditoria  y resultados de busqueda
            grd_resultados.Visible = False
            ' The sessions view swaps the audit grid for the session grid.
            gri_sesionActiva.Visible = True


            ' A default export URL (au=0, tbl=S, f=0) is set first and is replaced just below when
            ' the session list has rows.
            lbk_exportar.OnClientClick = "javascript: window.open('../../forms/general/exportarDatos.aspx?" & "au=" & "0&tbl=S&f=0 " & "','_blank');return false;"

            Dim dtt_resultados As DataTable
            dtt_resultados = samm_logica.Auditoria.f_dttsesionesActivas()

            gri_sesionActiva.DataSource = dtt_resultados
            gri_sesionActiva.DataBind()
            ' pone la direccion del onclick del exportar
            If dtt_resultados.Rows.Count > 0 Then
                lbk_exportar.Visible = True
                ' With rows present the URL is rebuilt from the current selectors in the same
                ' format as the audit export; au is then the sessions value, 0.
                lbk_exportar.OnClientClick = "javascript: window.open('../../forms/general/exportarDatos.aspx?" & "au=" & rdb_tipoBusqueda.SelectedValue & "&" & _
                                             "op=" & rdb_tipoOperacion.SelectedIndex & "&tbl=" & IIf(drd_tablas.SelectedIndex = drd_tablas.Items.Count - 1, "T", drd_tablas.SelectedValue) & "&" & _
                                             "f=" & f_str_filtro().Replace("'%", "alt_491").Replace("%'", "alt_492").Replace("'", "alt_39") & "','_blank');return false;"
            Else
                lbk_exportar.Visible = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' The date pickers are optional when listing active sessions, which do not use dates, and
    ''' required again for audit searches.
    ''' </summary>
    Protected Sub rdb_tipoBusqueda_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_tipoBusqueda.SelectedIndexChanged

        If rdb_tipoBusqueda.SelectedIndex = 0 Then
            fec_desde.a_bln_obligatorio = False
            fec_hasta.a_bln_obligatorio = False
        Else
            fec_desde.a_bln_obligatorio = True
            fec_hasta.a_bln_obligatorio = True
        End If


    End Sub

    ''' <summary>
    ''' Each close-session button stores its row index so the click handler can find the
    ''' lbl_id_sesion label of that row in gri_sesionActiva.
    ''' </summary>
    Protected Sub gri_sesionActiva_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gri_sesionActiva.RowDataBound

        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim btiCerrarSesion As controles.BotonImagen = CType(e.Row.FindControl("bti_cerrarSesion"), controles.BotonImagen)

            btiCerrarSesion.CommandArgument = e.Row.RowIndex()
        End If
    End Sub

    ''' <summary>
    ''' Closes the session shown in the clicked row, but only when a database record exists for the
    ''' caller's own ASP.NET session and its id differs from that row's id, so users cannot end
    ''' their own session here. For example, if the caller's id is 12, clicking a row showing 15
    ''' closes 15 and refreshes, while a row showing 12 does nothing.
    ''' </summary>
    Protected Sub bti_bti_cerrarSesion_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)

        Dim miBoton As BotonImagen = CType(sender, BotonImagen)

        Dim ldtt_sesiones As DataTable
        Dim identificacion As Integer
        Dim mi_sesionactiva As String
        ' identificado 
        identificacion = miBoton.CommandArgument
        mi_sesionactiva = Session.SessionID
        ' The caller's session record is found by matching the sesion column to Session.SessionID,
        ' and its "id" is compared with the row label below.
        ldtt_sesiones = seg_sesion.f_dttseg_sesiones("sesion='" & mi_sesionactiva & "'", "", "id", f_str_empresaActual("seg_sesion"))
        If ldtt_sesiones.Rows.Count > 0 AndAlso CType(gri_sesionActiva.Rows(identificacion).FindControl("lbl_id_sesion"), Label).Text <> ldtt_sesiones.Rows(0).Item("id") Then
            s_cerrarSesionBD(CType(gri_sesionActiva.Rows(identificacion).FindControl("lbl_id_sesion"), Label).Text)
            s_consultar()
        End If

    End Sub

    'se captura el evento cuando una pagina es cambiada
    Protected Sub grd_resultados_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles grd_resultados.PageIndexChanging

        ' The grid keeps no data between requests, so after the page index is set the whole query
        ' runs again to fill the new page.
        grd_resultados.PageIndex = e.NewPageIndex

        s_consultar()

    End Sub

    'Procesamiento de los eventos de botones agregados manualmente.
    Protected Sub grd_resultados_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grd_resultados.RowCommand
        ' "Restaurar". Accion disparada al presionar el boton imagen restaurar
        If e.CommandName <> "Page" Then
            ' The command argument has the form "id|table", e.g. "25|seg.usuario" restores id 25
            ' of seg.usuario; the first part is converted implicitly to the Integer parameter. Any
            ' command other than paging is treated as a restore, and the grid is refreshed
            ' afterwards.
            s_restaurar(e.CommandArgument.ToString().Split("|")(0), e.CommandArgument.ToString().Split("|")(1))
            s_consultar()
        End If

    End Sub

    Protected Sub lnk_depurar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnk_depurar.Click
        lbl_mensaje.Text = String.Empty
        ' Any exception from the purge is caught and its message shown in lbl_mensaje instead of
        ' propagating; on success the localized confirmation is shown.
        Try
            m_i_sesion.s_depurarSesiones()
            lbl_mensaje.Text = f_str_textoDesdeArchivoRecurso("res_mensajes", "depuracionExitosa")
            lbl_mensaje.Visible = True
        Catch ex As Exception
            lbl_mensaje.Text = ex.Message
            lbl_mensaje.Visible = True
        End Try
    End Sub
End Class
