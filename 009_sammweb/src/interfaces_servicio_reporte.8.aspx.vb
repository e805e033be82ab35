Option Explicit On
Imports xi = System.Web.UI.WebControls
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports sc = capadatos.samm_datos
Imports samm_logica
Partial Class interfaces_servicio_reporte
    Inherits FormularioASPX

    Private Property a_bol_esproveedor As Boolean
    Private Property a_dtt_actividades As DataTable
    Private Property a_dtt_catalogoSug As DataTable
    Private Property a_int_cantidadReg As Integer
    ''' <summary>
    ''' (Recurso Humano) Rellena los campos de los catálogos sugeridos 
    ''' </summary>
    ''' <param name="p_bol_estado">Por defecto está en false y se consultan los catálogos del tipo seleccionado; 
    ''' en caso contrario solo se muestran los catálogos agregados. </param>
    ''' <remarks>
    ''' [s_ejecutaScriptControl]            configura auto completar en los campos de catálogo sugerido
    ''' [drp_tipoCatalogo.SelectedIndex]    Asigna a un catálogo según el Tipo de catálogo 
    ''' </remarks>
    Public Sub s_ejecutaCatalogos(Optional ByVal p_bol_estado As Boolean = False)
        ' True skips the catalog query and only rebinds the suggestion grid from
        ' a_dtt_catalogoSug, which is how the checkbox handler refreshes it.
        If Not p_bol_estado Then
            If drp_tipoCatalogo.SelectedIndex > 0 Then
                ' The list position in drp_tipoCatalogo is used as the catalog type id, so the
                ' order of its items must match those ids. Both kinds of quote are stripped from
                ' names before they reach the list or the autocomplete script.
                Dim l_dtt_catalogos As DataTable = sc.cat_catalogo.f_dttcat_catalogos("id_subtipoCatalogo in (select id from cat_subtipoCatalogo where id_tipoCatalogo = " & drp_tipoCatalogo.SelectedIndex & " and active = 1)", "", "id,replace(replace([catalogo],'""'," & "''" & "),'''','') as catalogo", f_str_empresaActual)

                If l_dtt_catalogos.Rows.Count > 0 Then
                    ' Up to a_int_cantidadReg rows are shown as checkboxes, and more switch to the
                    ' autocomplete field. With a limit of 50, 50 rows give checkboxes and 51 give
                    ' autocomplete. If the limit stays 0, any result goes to autocomplete.
                    If l_dtt_catalogos.Rows.Count <= a_int_cantidadReg Then
                        inicializarCatalogo(l_dtt_catalogos)
                    Else
                        cbl_catalogos.Visible = False
                        l_dtt_catalogos.TableName = "cat_catalogo"
                        s_ejecutaScriptControl("txt_listaCatalogos", l_dtt_catalogos, "cat_catalogo", "hCatalogo", "id", "catalogo")
                        grd_catalogosSug.DataSource = a_dtt_catalogoSug
                        grd_catalogosSug.DataBind()
                    End If
                    msg_errorSug.Visible = False
                Else
                    cbl_catalogos.Visible = False
                End If
                lbl_cantidadCatalogo.Visible = True
                ' The count is shown even when zero rows come back.
                lbl_cantidadCatalogo.InnerText = f_str_textoDesdeArchivoRecurso("res_mensajes", "numeroCatalogos") & ": " & l_dtt_catalogos.Rows.Count
            Else
                cbl_catalogos.Visible = False
            End If
        Else
            'PROCESAR CATALOGOS AGREGADOS
            If drp_tipoCatalogo.SelectedIndex > 0 Then
                grd_catalogosSug.DataSource = a_dtt_catalogoSug
                grd_catalogosSug.DataBind()
                msg_errorSug.Visible = False
            Else
                msg_errorSug.Visible = True
                msg_errorSug.InnerHtml = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "seleccioneTipoCatalogo") & "</li>"
            End If
        End If
    End Sub
    ''' <summary>
    ''' (Recurso Humano) Verficar que los registros se han seleccionado todos los datos 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' [f_str_textoDesdeArchivoRecurso]        Recoge el texto que se desea viusalizar de la ruta [res_mensajes]
    ''' </remarks>
    Public Function validarSugeridos() As String
        Dim l_str_mensaje As String = ""
        ' Checks run in order: document, then catalog type, then the autocomplete text. Only the
        ' first failure is reported, and an empty string means valid.
        If drp_documento.SelectedIndex <= 0 Then
            l_str_mensaje = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "seleccioneDocumento") & "</li>"
            ' The autocomplete text is cleared whenever no document is chosen.
            txt_listaCatalogos.Value = ""
        Else
            If drp_tipoCatalogo.SelectedIndex <= 0 Then
                l_str_mensaje = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "seleccioneTipoCatalogo") & "</li>"
            Else
                ' Text left in txt_listaCatalogos makes validation fail with the
                ' seleccioneCatalogo message.
                If txt_listaCatalogos.Value <> "" Then
                    l_str_mensaje = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "seleccioneCatalogo") & "</li>"
                End If

            End If
        End If
        Return l_str_mensaje
    End Function
    ''' <summary>
    ''' (Recurso Humano) Elimina los catalogos de los campos de catálogos 
    ''' </summary>
    ''' <remarks>
    ''' [FindByValue]               Busca el valor de la fila 
    ''' [a_dtt_catalogoSug.Select]   Ejecuta los valores asignados por el usuario 
    ''' </remarks>
    Protected Sub grd_catalogosSug_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles grd_catalogosSug.RowCommand
        If e.CommandName = "eliminar" Then
            ' Unticking the matching checkbox keeps the next SelectedIndexChanged from adding the
            ' removed row back, since that handler adds every ticked item.
            If Not cbl_catalogos.DataSource Is Nothing Then
                cbl_catalogos.Items.FindByValue(e.CommandArgument).Selected = False
            End If
            ' This assumes exactly one row per id, which the add loop keeps by checking before
            ' each insert.
            a_dtt_catalogoSug.Rows.Remove(a_dtt_catalogoSug.Select("id='" & e.CommandArgument & "'")(0))
            grd_catalogosSug.DataSource = a_dtt_catalogoSug
            grd_catalogosSug.DataBind()
        End If
    End Sub
    ''' <summary>
    ''' (Recurso Humano) Agrega o quita de los catálogos sugeridos los catálogos marcados
    ''' </summary>
    ''' <remarks>
    ''' [validarSugeridos()]    Valida que los datos se ingresen correctamente
    ''' </remarks>
    Protected Sub cbl_catalogos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbl_catalogos.SelectedIndexChanged
        If validarSugeridos() = "" Then
            ' The table is created on the first valid change. cantidad is the only typed column
            ' and the rest hold strings.
            If a_dtt_catalogoSug Is Nothing Then
                a_dtt_catalogoSug = New DataTable
                a_dtt_catalogoSug.Columns.Add("tipoDocumento")
                a_dtt_catalogoSug.Columns.Add("nombreDocumento")
                a_dtt_catalogoSug.Columns.Add("catalogo")
                a_dtt_catalogoSug.Columns.Add("id")
                a_dtt_catalogoSug.Columns.Add("cantidad", GetType(Integer))
            End If

            For Each lit_item As System.Web.UI.WebControls.ListItem In cbl_catalogos.Items
                If lit_item.Selected Then
                    Dim u_dr_rows() As DataRow
                    ' Rows are keyed by catalog id alone. A catalog already suggested under one
                    ' document is not added again under another, and unticking removes it whatever
                    ' its document.
                    u_dr_rows = a_dtt_catalogoSug.Select("id='" & lit_item.Value & "'")
                    If u_dr_rows.Length = 0 Then
                        a_dtt_catalogoSug.Rows.Add(a_dtt_catalogoSug.NewRow)
                        a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("tipoDocumento") = drp_documento.SelectedValue
                        ' SelectedValue must be an integer. A value with no enu_tipoDocumento
                        ' member shows as its number in the name column.
                        a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("nombreDocumento") = CType(CInt(drp_documento.SelectedValue), enu_tipoDocumento).ToString.ToUpper
                        a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("catalogo") = lit_item.Text
                        a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("id") = lit_item.Value
                        ' Each new suggestion starts with a quantity of 1.
                        a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("cantidad") = 1
                    End If
                Else
                    Dim u_dr_rows() As DataRow
                    u_dr_rows = a_dtt_catalogoSug.Select("id='" & lit_item.Value & "'")
                    If u_dr_rows.Length > 0 Then
                        a_dtt_catalogoSug.Rows.Remove(a_dtt_catalogoSug.Select("id='" & lit_item.Value & "'")(0))
                    End If
                End If
            Next
            msg_errorSug.Visible = False
            s_ejecutaCatalogos(True)
        Else
            ' On failed validation every tick is cleared, so the list does not show catalogs that
            ' were never added to a_dtt_catalogoSug.
            For Each l_lit_item As System.Web.UI.WebControls.ListItem In cbl_catalogos.Items
                If l_lit_item.Selected Then
                    l_lit_item.Selected = False
                End If
            Next
            msg_errorSug.Visible = True
            ' Validation runs again here only to fetch the message text.
            msg_errorSug.InnerHtml = validarSugeridos()
        End If
    End Sub
    ''' <summary>
    ''' (Recurso Humano) Obtener los trabajees o tareas del recurso humano
    ''' </summary>
    ''' <param name="a_bol_checks">Indica si se marcan las actividades programadas</param>
    ''' <remarks>
    ''' [DataTable.Select]          Selecciona el registro de la programación asignada 
    ''' [f_dttort_programaciones]   Obtener los registro la programaciones ejecutadas
    ''' </remarks>
    Private Sub f_dtt_obtenerProgramadas(Optional ByVal a_bol_checks As Boolean = False)
        Dim dt_datos As DataTable = Nothing
        Dim l_int_prog As Integer = 0
        ' A missing or non-numeric Prog leaves 0.
        Integer.TryParse(Request.QueryString("Prog"), l_int_prog)
        ' The filter closes with ")" and leaves "(id" open, so it only forms valid SQL inside the
        ' parentheses the data layer puts around it. This turns the WHERE into a GROUP BY over
        ' activity, name, duration and id. Rows match the programación itself or any row whose
        ' id_programacion points to it.
        dt_datos = sc.ort_programacion.f_dttort_programaciones("id=" & l_int_prog _
                                                                           & " or id_programacion=" & l_int_prog _
                                                                           & " )group by ([id_catalogo.actividad])," _
                                                                           & "([cat_catalogo.actividad_catalogo.actividad]), " _
                                                                           & " (duracion),(id ", "", _
                                                                           " distinct [id_catalogo.actividad] as 'id_catalogo' ,duracion,id, [cat_catalogo.actividad_catalogo.actividad] as 'item', 0 as cantidadPlaneado ", f_str_empresaActual)

        If dt_datos.Rows.Count > 0 Then

            For Each dr_row As DataRow In dt_datos.Rows
                ' Activities are only marked when a_bol_checks is True. Otherwise the query runs
                ' and nothing on the page changes.
                If a_bol_checks Then

                    Dim l_dtt_actividades As DataTable = sc.cat_catalogo.f_dttcat_catalogos("id=" & dr_row("id_catalogo"), "", "catalogo, codigoInventario", f_str_empresaActual)
                    If l_dtt_actividades.Rows.Count > 0 Then
                        If a_dtt_actividades Is Nothing Then
                            a_dtt_actividades = New DataTable
                            a_dtt_actividades.Columns.Add("actividad")
                            a_dtt_actividades.Columns.Add("id")
                            a_dtt_actividades.Columns.Add("duracion", GetType(Double))
                            a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
                        End If
                        ' l_int_indice follows the position of dr_row1, so it always reads the
                        ' same row as dr_row1.
                        Dim l_int_indice As Integer = 0
                        For Each dr_row1 As DataRow In l_dtt_actividades.Rows
                            For Each lit_item As ListItem In cbl_actividades.Items
                                ' Checkbox values are codigoInventario codes, not catalog ids.
                                If lit_item.Value = dr_row1("codigoInventario") Then
                                    lit_item.Selected = True
                                    Dim u_dr_rows() As DataRow
                                    u_dr_rows = a_dtt_actividades.Select("id='" & lit_item.Value & "'")
                                    If u_dr_rows.Length = 0 Then
                                        a_dtt_actividades.Rows.Add(a_dtt_actividades.NewRow)
                                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("actividad") = l_dtt_actividades.Rows(l_int_indice).Item("catalogo")
                                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("id") = l_dtt_actividades.Rows(l_int_indice).Item("codigoInventario")
                                        ' New activities start with duration 1 and start
                                        ' 1900-01-01. Rows already present keep their values.
                                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("duracion") = 1
                                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("inicio") = New DateTime(1900, 1, 1)
                                    End If
                                End If
                            Next
                            l_int_indice = l_int_indice + 1
                        Next
                        ' These steps run once for each programmed activity found in the catalog,
                        ' rebinding the grid each time.
                        ActualizaCheckItems()
                        s_ajustarTiempos("actualizar")
                        grd_tiempos.DataSource = a_dtt_actividades
                        grd_tiempos.DataBind()
                    End If

                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' (Actualizar precarga) Actualiza los tiempos de la sección ejecutar en tiempo real 
    ''' </summary>
    Protected Sub imb_actualizarBTN_Click(sender As Object, e As ImageClickEventArgs) Handles imb_actualizarBTN.Click
        s_ajustarTiempos("actualizar")
    End Sub

    Protected Sub cbl_falla_CheckedChanged(sender As Object, e As EventArgs)
        Dim cbl_falla_causa As CheckBoxList
        Dim cbl_falla_efecto As CheckBoxList
        Dim lbl_falla_causa As Label
        Dim lbl_falla_efecto As Label
        'obtener registro del GridView grd_fallas
        Dim chb As CheckBox = sender
        ' The checkbox must sit directly in a grid cell, with the chain CheckBox, cell,
        ' GridViewRow. Wrapping it in another container breaks this cast.
        Dim grdr_registro As GridViewRow = CType(CType(sender, CheckBox).Parent.Parent, GridViewRow)
        cbl_falla_causa = CType(CType(grd_falla.Rows(grdr_registro.RowIndex).FindControl("cbl_falla_causa"), Global.System.Web.UI.WebControls.CheckBoxList), Global.System.Web.UI.WebControls.CheckBoxList)
        cbl_falla_efecto = CType(CType(grd_falla.Rows(grdr_registro.RowIndex).FindControl("cbl_falla_efecto"), Global.System.Web.UI.WebControls.CheckBoxList), Global.System.Web.UI.WebControls.CheckBoxList)
        lbl_falla_causa = CType(CType(grd_falla.Rows(grdr_registro.RowIndex).FindControl("lbl_falla_causas"), Global.System.Web.UI.WebControls.Label), Global.System.Web.UI.WebControls.Label)
        lbl_falla_efecto = CType(CType(grd_falla.Rows(grdr_registro.RowIndex).FindControl("lbl_falla_efectos"), Global.System.Web.UI.WebControls.Label), Global.System.Web.UI.WebControls.Label)

        If chb.Checked Then
            Dim l_dtt_analisisFallas As DataTable
            ' The checkbox's TabIndex carries the id of the failure for this row, so the grid
            ' markup must set it to that id.
            Dim l_int_idFallaSeleccionada As Integer = chb.TabIndex
            Dim l_int_idCatEquipo As Integer = 0
            ' An empty or non-numeric equipment id becomes 0.
            Integer.TryParse(hd_idCatEquipo.Value, l_int_idCatEquipo)
            l_dtt_analisisFallas = sc.equ_analisisFalla.f_dttequ_analisisFallas("[id_catalogo.equipo] = " & l_int_idCatEquipo & " and " & "id_falla = " & l_int_idFallaSeleccionada, "", "id, equ_falla_falla falla, id_falla_causa, equ_falla_causa_falla, id_falla_efecto, equ_falla_efecto_falla", "")
            cbl_falla_causa.Visible = True
            ' Causes and effects come from the same analysis rows. A zero id means that row has no
            ' cause or no effect, so it is left out of that list.
            cbl_falla_causa.DataSource = New Data.DataView(l_dtt_analisisFallas, "id_falla_causa <> 0", "", DataViewRowState.CurrentRows)
            cbl_falla_causa.DataTextField = "equ_falla_causa_falla"
            cbl_falla_causa.DataValueField = "id_falla_causa"
            cbl_falla_causa.DataBind()
            cbl_falla_efecto.Visible = True
            cbl_falla_efecto.DataSource = New Data.DataView(l_dtt_analisisFallas, "id_falla_efecto <> 0", "", DataViewRowState.CurrentRows)
            cbl_falla_efecto.DataTextField = "equ_falla_efecto_falla"
            cbl_falla_efecto.DataValueField = "id_falla_efecto"
            cbl_falla_efecto.DataBind()
            lbl_falla_causa.Visible = True
            lbl_falla_causa.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "fallaCausas")
            lbl_falla_efecto.Visible = True
            lbl_falla_efecto.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "fallaEfectos")

        Else
            cbl_falla_causa.Visible = False
            cbl_falla_efecto.Visible = False
            lbl_falla_causa.Visible = False
            lbl_falla_efecto.Visible = False
        End If
    End Sub
    Protected Sub chb_grupo_CheckedChanged(sender As Object, e As EventArgs) Handles chb_grupo.CheckedChanged
        Dim dropDown As String()
        Dim padre As String
        Dim nombreCookie = ""
        ' This call both refills drp_tecnicos and returns the value saved as the preference.
        nombreCookie = seleccionarGrupoUsuario()
        Dim rutaPagina As String = HttpContext.Current.Request.Url.AbsolutePath
        ' se requiere de el arreglo nombre [nombrePagina] = Ruta de la pagina que se consulta {"Default.Desktop.aspx"}
        Dim nombrePagina = rutaPagina.Split("/")
        ' Obtiene el elemento de la posición [nombrePagina.Length -1 ] del arreglo  {Default.Desktop.aspx}	String
        Dim nombrePaginaEnvio As String = nombrePagina(nombrePagina.Length - 1)
        ' se requiere obtener la profundidad de los punto (.) de la pagina se requiere obtener {Default},{Desktop},{aspx}
        dropDown = nombrePaginaEnvio.Split(".")
        ' The key is the enum name, an underscore, and the page file name up to its first dot. For
        ' example, "/x/interfaces_servicio_reporte.aspx" gives
        ' "tecnicosReporteActvidad_interfaces_servicio_reporte".
        padre = enu_preferencias.tecnicosReporteActvidad.ToString() & "_" & dropDown(0)
        s_guardarPreferencia(padre, nombreCookie)
        ' The session copy of preferences is dropped after saving, so readers must cope with
        ' Nothing.
        Me.Page.Session("preferencias") = Nothing
    End Sub
    Public Function seleccionarGrupoUsuario() As String
        Dim str_dependencia As String = ""
        Dim l_dtt_usuarios As DataTable
        If chb_grupo.Checked Then
            ' The returned value is "True," or "False," with a trailing comma.
            str_dependencia = chb_grupo.Checked.ToString & ","
            Dim l_obj_usuario As New sc.seg_usuario(f_int_usuarioActual(), f_str_empresaActual)
            l_dtt_usuarios = sc.seg_usuario.f_dttseg_usuarios(" id_grupo =" & l_obj_usuario.a_int_id_grupo, "", "", f_str_empresaActual)

            ' When the user's group has no users, the list falls back to every enabled technician.
            If l_dtt_usuarios.Rows.Count > 0 Then
                Dim u_str_criterio As String = "habilitado=1 and seg_cargo_estecnico=1"
                ' Provider users only see technicians who are contacts of their own third party.
                If a_bol_esproveedor Then
                    u_str_criterio &= " and id in (select distinct id_usuario from view_ter_contacto where id_tercero=" & f_int_proveedorAutenticado() & ")"
                End If
                u_str_criterio &= " and id in (" & Miscelanea.f_str_campoToComas(l_dtt_usuarios, "id", ",") & ")"
                ' The item value is "usuario|id", so both the login and the id travel with the
                ' selection, while the text shows the name.
                Dim l_dtt_tecnicos As DataTable = sc.seg_usuario.f_dttseg_usuarios(u_str_criterio, "", "  usuario+'|'+ cast(id as varchar(max)) as usuario,id,nombre", "")
                drp_tecnicos.DataSource = l_dtt_tecnicos
                drp_tecnicos.DataTextField = "nombre"
                drp_tecnicos.DataValueField = "usuario"
                drp_tecnicos.DataBind()
                ' The prompt is inserted after DataBind so it stays at index 0 with value "0".
                drp_tecnicos.Items.Insert(0, New ListItem("-Seleccione-", "0"))

            Else
                Dim l_transporte_Criterio As String = "habilitado=1 and seg_cargo_estecnico=1"
                If a_bol_esproveedor Then
                    l_transporte_Criterio &= " and id in (select distinct id_usuario from view_ter_contacto where id_tercero=" & f_int_proveedorAutenticado() & ")"
                End If

                Dim l_dtt_tecnico As DataTable = sc.seg_usuario.f_dttseg_usuarios(l_transporte_Criterio, "", "  usuario+'|'+ cast(id as varchar(max)) as usuario,id,nombre", "")
                drp_tecnicos.DataSource = l_dtt_tecnico
                drp_tecnicos.DataTextField = "nombre"
                drp_tecnicos.DataValueField = "usuario"
                drp_tecnicos.DataBind()
                drp_tecnicos.Items.Insert(0, New ListItem("-Seleccione-", "0"))
            End If
        Else
            Dim l_transporte_Criterio As String = "habilitado=1 and seg_cargo_estecnico=1"
            If a_bol_esproveedor Then
                l_transporte_Criterio &= " and id in (select distinct id_usuario from view_ter_contacto where id_tercero=" & f_int_proveedorAutenticado() & ")"
            End If
            Dim l_dtt_tecnico As DataTable = sc.seg_usuario.f_dttseg_usuarios(l_transporte_Criterio, "", "  usuario+'|'+ cast(id as varchar(max)) as usuario,id,nombre", "")
            drp_tecnicos.DataSource = l_dtt_tecnico
            drp_tecnicos.DataTextField = "nombre"
            drp_tecnicos.DataValueField = "usuario"
            drp_tecnicos.DataBind()
            drp_tecnicos.Items.Insert(0, New ListItem("-Seleccione-", "0"))
            str_dependencia = chb_grupo.Checked.ToString & ","
        End If
        Return str_dependencia
    End Function
    Protected Sub chb_seleccionar(sender As Object, e As EventArgs)

    End Sub
End Class
