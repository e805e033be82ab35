Imports System.Data
Imports samm_logica
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports capadatos

Partial Public Class interfaces_servicio_reporte
    Inherits FormularioASPX
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub cbl_actividades_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbl_actividades.SelectedIndexChanged
        If (a_dtt_actividades Is Nothing) Then
            a_dtt_actividades = New Data.DataTable()
            a_dtt_actividades.Columns.Add("actividad")
            a_dtt_actividades.Columns.Add("id")
            a_dtt_actividades.Columns.Add("idactividad")
            a_dtt_actividades.Columns.Add("duracion", GetType(Double))
            a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
        End If
        For Each it_item As ListItem In cbl_actividades.Items
            If it_item.Selected Then
                cbl_selecTodo.Checked = 1
                ' Values are appended only when str_selectedItem already exists. If it is Nothing,
                ' it stays Nothing.
                If Not str_selectedItem Is Nothing Then
                    If Not str_selectedItem.Contains(it_item.Value) Then
                        str_selectedItem &= it_item.Value & "||"
                    End If
                End If
                If it_item.Enabled Then
                    ' Looking up the id first keeps a single row per activity across repeated
                    ' postbacks.
                    Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                    If dr_drow.Length = 0 Then
                        a_dtt_actividades.Rows.Add(a_dtt_actividades.NewRow())
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("actividad") = it_item.Text
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("id") = it_item.Value
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("duracion") = 1
                        ' New activities start with duration 1 and start 1900-01-01.
                        ' s_ajustarTiempos("actualizar") runs after every add or remove.
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("inicio") = New Date(1900, 1, 1, 0, 0, 0, 0)
                        s_ajustarTiempos("actualizar")
                    End If
                Else
                    it_item.Selected = False
                End If
            Else
                Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                cbl_selecTodo.Checked = 0
                If dr_drow.Length > 0 Then
                    a_dtt_actividades.Rows.Remove(a_dtt_actividades.Select("id='" & it_item.Value & "'")(0))
                    s_ajustarTiempos("actualizar")
                End If
            End If
        Next
        ' CInt turns a missing idot into 0, which skips the script. A non-numeric idot throws.
        If CInt(Me.Request.QueryString("idot")) > 0 Then
            Me.s_ejecutaScriptCheck(a_dtt_tiempos)
        End If
        ' This final pass decides the "select all" box: it ends checked only if every entry is
        ' selected. Disabled header entries are always deselected, so any header keeps it
        ' unchecked.
        For Each it_item As ListItem In cbl_actividades.Items
            If it_item.Selected Then
                cbl_selecTodo.Checked = 1
            Else
                cbl_selecTodo.Checked = 0
                Exit For
            End If
        Next
    End Sub

    Protected Sub cbl_seleccionTodo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbl_selecTodo.CheckedChanged
        If (a_dtt_actividades Is Nothing) Then
            a_dtt_actividades = New Data.DataTable()
            a_dtt_actividades.Columns.Add("actividad")
            a_dtt_actividades.Columns.Add("id")
            a_dtt_actividades.Columns.Add("idactividad")
            a_dtt_actividades.Columns.Add("duracion", GetType(Double))
            a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
        End If

        If cbl_selecTodo.Checked Then
            For Each it_item As ListItem In cbl_actividades.Items
                it_item.Selected = 1
                If Not str_selectedItem Is Nothing Then
                    If Not str_selectedItem.Contains(it_item.Value) Then
                        str_selectedItem &= it_item.Value & "||"
                    End If
                End If
                If it_item.Enabled Then
                    Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                    If dr_drow.Length = 0 Then
                        a_dtt_actividades.Rows.Add(a_dtt_actividades.NewRow())
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("actividad") = it_item.Text
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("id") = it_item.Value
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("duracion") = 1
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("inicio") = New Date(1900, 1, 1, 0, 0, 0, 0)
                        s_ajustarTiempos("actualizar")
                    End If
                Else
                    ' Disabled entries are category headers and are never selected or added to the
                    ' table.
                    it_item.Selected = False
                End If
            Next
            If CInt(Me.Request.QueryString("idot")) > 0 Then
                Me.s_ejecutaScriptCheck(a_dtt_tiempos)
            End If
        Else
            For Each it_item As ListItem In cbl_actividades.Items
                it_item.Selected = 0
                Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                If dr_drow.Length > 0 Then
                    a_dtt_actividades.Rows.Remove(a_dtt_actividades.Select("id='" & it_item.Value & "'")(0))
                    s_ajustarTiempos("actualizar")
                End If
            Next
            If CInt(Me.Request.QueryString("idot")) > 0 Then
                Me.s_ejecutaScriptCheck(a_dtt_tiempos)
            End If
        End If

    End Sub

    Protected Sub cbl_actividadesTodas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbl_actividadesTodas.SelectedIndexChanged

        If (a_dtt_actividades Is Nothing) Then
            a_dtt_actividades = New Data.DataTable()
            a_dtt_actividades.Columns.Add("actividad")
            a_dtt_actividades.Columns.Add("id")
            a_dtt_actividades.Columns.Add("idactividad")
            a_dtt_actividades.Columns.Add("duracion", GetType(Double))
            a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
        End If

        For Each it_item As ListItem In cbl_actividadesTodas.Items
            If it_item.Selected Then
                If Not str_selectedItem Is Nothing Then
                    ' Adds the item id to str_selectedItem only when it is not already in
                    ' str_selectedAllItem.
                    If Not str_selectedAllItem.Contains(it_item.Value) Then
                        str_selectedItem &= it_item.Value & "||"
                    End If
                End If
                Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                If dr_drow.Length = 0 Then
                    a_dtt_actividades.Rows.Add(a_dtt_actividades.NewRow())
                    a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("actividad") = it_item.Text
                    a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("id") = it_item.Value
                    a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("duracion") = 1
                    a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("inicio") = New Date(1900, 1, 1, 0, 0, 0, 0)
                    s_ajustarTiempos("actualizar")
                End If
            Else
                Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                If dr_drow.Length > 0 Then
                    a_dtt_actividades.Rows.Remove(a_dtt_actividades.Select("id='" & it_item.Value & "'")(0))
                    s_ajustarTiempos("actualizar")
                End If
            End If
        Next

        If CInt(Me.Request.QueryString("idot")) > 0 Then
            Me.s_ejecutaScriptCheck(a_dtt_tiempos)
        End If

    End Sub

    ''' <summary>
    ''' Re-applies selections from a_dtt_actividades to whichever list is visible. It only sets
    ''' Selected and never clears existing selections.
    ''' </summary>
    Public Sub ActualizaCheckItems()
        If Not a_dtt_actividades Is Nothing Then
            If cbl_actividades.Visible AndAlso a_dtt_actividades.Rows.Count > 0 Then
                For Each dr_dataRow As Data.DataRow In a_dtt_actividades.Rows
                    For Each it_items As ListItem In cbl_actividades.Items
                        ' Compares the row id with the item value through late binding.
                        If dr_dataRow("id") = it_items.Value Then
                            it_items.Selected = 1
                        End If
                    Next
                Next
            End If

            If cbl_actividadesTodas.Visible AndAlso a_dtt_actividades.Rows.Count > 0 Then
                For Each dr_dataRow As Data.DataRow In a_dtt_actividades.Rows
                    For Each it_items As ListItem In cbl_actividadesTodas.Items
                        If dr_dataRow("id") = it_items.Value Then
                            it_items.Selected = 1
                        End If
                    Next
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' The placeholder is inserted only when active catalog types exist. Otherwise the list is left
    ''' unbound.
    ''' </summary>
    Public Sub s_cargar_tipo_catalogo()
        Dim dtt_dataTable As Data.DataTable
        dtt_dataTable = samm_datos.cat_tipoCatalogo.f_dttcat_tipoCatalogos("active = 1", "", "id,tipoCatalogo", f_str_empresaActual())
        If dtt_dataTable.Rows.Count > 0 Then
            drp_tipoCatalogo.DataSource = dtt_dataTable
            drp_tipoCatalogo.DataTextField = "tipoCatalogo"
            drp_tipoCatalogo.DataValueField = "id"
            drp_tipoCatalogo.DataBind()
            drp_tipoCatalogo.Items.Insert(0, "-- Seleccione --")
        End If
    End Sub

    Public Sub s_cargar_datos_modelo()
        drp_modelos.Items.Clear()
        Dim i As Integer
        Dim otDoc = New samm_datos.doc_documento_ot(Me.Request.QueryString("idot"), 1)
        Dim a_dtt_componentes = samm_logica.Equipo.f_dtt_componentesEquipos(otDoc.a_int_id_equipo, 0, "id,equipo,[cat_catalogo.equipo_catalogo.equipo] as catalogo,[id_catalogo.equipo] as id_catalogo")
        For Each a_dtr_componente As Data.DataRow In a_dtt_componentes.Rows
            ' The loop prefixes ".." once for each level above 0. A component with nivel 2 shows
            ' as "....name".
            For i = 0 To a_dtr_componente("nivel")
                If i > 0 Then
                    a_dtr_componente("catalogo") = ".." & a_dtr_componente("catalogo")
                End If
            Next
        Next
        Dim a_int_indice As Integer = 0
        For Each a_dtr_componente As Data.DataRow In a_dtt_componentes.Rows

            ' The first component is inserted at 0, and then the placeholder is inserted at 0
            ' ahead of it. The index jumps to 2, so later components follow the first one.
            If a_int_indice = 0 Then
                drp_modelos.Items.Insert(a_int_indice, New ListItem(a_dtr_componente("catalogo"), a_dtr_componente("id_catalogo")))
                drp_modelos.Items.Insert(a_int_indice, New ListItem("-- Seleccione --", a_int_indice))
                a_int_indice += 1
            Else
                drp_modelos.Items.Insert(a_int_indice, New ListItem(a_dtr_componente("catalogo"), a_dtr_componente("id_catalogo")))
            End If
            a_int_indice += 1
        Next
        If otDoc.a_int_id_equipo > 0 Then
            lbl_modelos.Visible = False
            drp_modelos.Visible = False
            ' The equipment row must exist, because Rows(0) on an empty result throws. Its catalog
            ' id must also be one of the drp_modelos values for SelectedValue to take it.
            Dim idModelo As Integer = samm_datos.equ_equipo.f_dttequ_equipos("id=" & otDoc.a_int_id_equipo, "", "[id_catalogo.equipo]", f_str_empresaActual()).Rows(0).Item(0)
            drp_modelos.SelectedValue = idModelo
        Else
            lbl_modelos.Visible = True
            drp_modelos.Visible = True
        End If
    End Sub

    'CARGAR LISTADO DE DOCUMENTOS
    Public Sub s_cargar_datos_documentos()
        ' The sugeridoReporteDinamico row for module ots must exist. Its valor is placed inside an
        ' IN list, so it must be a comma-separated list of ids, such as "3,5".
        Dim dtt_configuracion = samm_datos.gen_config.f_dttgen_configes("config = 'sugeridoReporteDinamico' AND modulo = 'ots' ", "", "valor", f_str_empresaActual())

        Dim dtt_documento = samm_datos.doc_tipoDocumento.f_dttdoc_tipoDocumentos("active = 1 AND id in (" & dtt_configuracion.Rows(0)("valor") & ") ", "", "id,tipoDocumento", f_str_empresaActual())
        If dtt_documento.Rows.Count > 0 Then
            drp_documento.DataSource = dtt_documento
            drp_documento.DataTextField = "tipoDocumento"
            drp_documento.DataValueField = "id"
            drp_documento.DataBind()
            drp_documento.Items.Insert(0, "-- Seleccione --")
        End If
    End Sub

    ''' <summary>
    ''' Inserts one pending item for each suggested catalog row, linked to the work order and to
    ''' p_idReporte. Insert messages are concatenated, and an empty string means no message was
    ''' returned.
    ''' </summary>
    Public Function s_agregarSugeridos(ByVal p_idReporte As Integer) As String
        Dim a_str_resultado As String = ""
        If grd_catalogosSug.Rows.Count > 0 Then
            Dim a_doc_documento As New samm_datos.doc_pendienteDocumento(f_int_usuarioActual())
            Dim a_int_cantidad As Integer
            ' One object is reused for every insert, and its fields are overwritten on each pass.
            With a_doc_documento
                Dim indice As Integer = 0
                For Each drwCatalogo As Data.DataRow In a_dtt_catalogoSug.Rows
                    ' Grid rows are matched to a_dtt_catalogoSug rows by position, so the grid
                    ' must be bound to that table in the same order. A blank or non-numeric
                    ' quantity throws when converted to Integer, and a decimal entry is rounded
                    ' before it is stored.
                    a_int_cantidad = CType(grd_catalogosSug.Rows(indice).FindControl("txt_cantidad"), TextBox).Text
                    .a_int_id_documento = Me.Request.QueryString("idot")
                    .a_int_id_tipoDocumento = drwCatalogo("tipoDocumento")
                    .a_int_id_catalogo = drwCatalogo("id")
                    .a_int_id_reporteTecnico = p_idReporte
                    .a_dbl_cantidad = a_int_cantidad
                    a_str_resultado &= .f_strInsertar(f_str_licencia(True), f_str_empresaActual("doc_pendienteDocumento"), Nothing)
                    ' Once any message has been collected, each later row appends another "<br
                    ' />".
                    If a_str_resultado <> "" Then
                        a_str_resultado &= "<br />"
                    End If
                    indice += 1
                Next
            End With
        End If
        Return a_str_resultado
    End Function

    ''' <summary>
    ''' a_arr_txtDefecto is indexed by the radio position, so its order must match the rbl_defecto
    ''' items. The same rule applies to the two handlers below.
    ''' </summary>
    Protected Sub rbl_defecto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbl_defecto.SelectedIndexChanged
        Me.txt_trabajos.Text = ""
        Me.txt_trabajos.Text = Me.a_arr_txtDefecto(Me.rbl_defecto.SelectedIndex)
    End Sub

    Protected Sub rbl_defectoCom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbl_defectoCom.SelectedIndexChanged
        Me.txt_compromisos.Text = ""
        Me.txt_compromisos.Text = Me.a_arr_txtDefectoCom(Me.rbl_defectoCom.SelectedIndex)
    End Sub

    Protected Sub rbl_defectoRec_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbl_defectoRec.SelectedIndexChanged
        Me.txt_recomendaciones.Text = ""
        Me.txt_recomendaciones.Text = Me.a_arr_txtDefectoRec(Me.rbl_defectoRec.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Returns the work order items whose catalog subtype is an activity subtype, together with
    ''' every ancestor needed to show them as a tree.
    ''' </summary>
    Private Function f_dtt_crearDatatableEstructuraActividadesenItem() As Data.DataTable
        Dim a_dtt_datoscatalogo As New Data.DataTable
        Dim a_dtr_row As Data.DataRow

        '1. CARGAMOS DATOS DE LAS ACTIVIDADES
        Dim a_stt_subtipos As String
        a_stt_subtipos = samm_logica.Miscelanea.f_str_campoToComas(samm_datos.cat_subtipoCatalogo.f_dttcat_subtipoCatalogos("id_tipoCatalogo=" & 3, "", "id", f_str_empresaActual("cat_subtipoCatalogo")), "id", ",")

        '2. CARGAMOS DATOS DEL ITEMS
        'Uso una tabla temporal por tema de performance. La idea es no consultar tantas veces la base de datos por información que vamos a necesitar.
        Dim a_dtt_datosItem As Data.DataTable
        Dim a_int_clase As New ArrayList
        Dim itemSubtipoActividad() As String
        itemSubtipoActividad = a_stt_subtipos.Split(",")

        Dim a_int_idot As Integer
        ' TryParse leaves a_int_idot at 0 when idot is missing or not numeric, so the item query
        ' then matches id_documento=0.
        Integer.TryParse(Me.Request.QueryString("idot"), a_int_idot)

        'Cargamos los datos del item. Incluimos todos los items que correspondan a actividades
        a_dtt_datosItem = capadatos.samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("id>0 and id_documento=" & a_int_idot, "", "id,itemdocumento as item,id_itemDocumento_superior as id_superior,id_catalogo,cantidadEjecutado,cantidadPlaneado,cat_catalogo_id_subtipocatalogo as id_subtipoCatalogo,esUrgente", f_str_empresaActual("doc_itemdocumento"))

        a_dtt_datoscatalogo.Columns.Add("item", GetType(String))
        a_dtt_datoscatalogo.Columns.Add("id", GetType(Integer))
        a_dtt_datoscatalogo.Columns.Add("id_superior", GetType(Integer))
        a_dtt_datoscatalogo.Columns.Add("id_catalogo", GetType(Integer))
        a_dtt_datoscatalogo.Columns.Add("cantidadEjecutado", GetType(Double))
        a_dtt_datoscatalogo.Columns.Add("cantidadPlaneado", GetType(Double))
        a_dtt_datoscatalogo.Columns.Add("esUrgente", GetType(Double))

        For Each itemActividades As DataRow In a_dtt_datosItem.Rows
            ' Subtype ids are compared as strings, because itemSubtipoActividad comes from
            ' splitting a comma list.
            If itemActividades("id_catalogo") > 0 And Not Array.IndexOf(itemSubtipoActividad, itemActividades("id_subtipocatalogo").ToString) = -1 Then
                a_dtr_row = a_dtt_datoscatalogo.NewRow
                a_dtr_row("item") = itemActividades("item")
                a_dtr_row("id") = itemActividades("id")
                a_dtr_row("id_superior") = itemActividades("id_superior")
                a_dtr_row("id_catalogo") = itemActividades("id_catalogo")
                a_dtr_row("cantidadEjecutado") = itemActividades("cantidadEjecutado")
                a_dtr_row("cantidadPlaneado") = itemActividades("cantidadPlaneado")
                a_dtr_row("esUrgente") = itemActividades("esUrgente")
                a_dtt_datoscatalogo.Rows.Add(a_dtr_row)
                a_int_clase.Add(itemActividades("id"))

                ' This walks up the parent chain until it reaches an id already in a_int_clase or
                ' a parent id of 0 or less. Each ancestor is added once, after its child. For
                ' example, item 40 with parent 25, whose parent is 10, whose parent is 0, yields
                ' rows 40, 25, 10. A later sibling under 25 stops at once.
                While Not a_int_clase.Contains(itemActividades("id_superior")) And itemActividades("id_superior") > 0
                    Dim doc_itemDocumento = New capadatos.samm_datos.doc_itemDocumento(itemActividades("id_superior"), -1)
                    a_dtr_row = a_dtt_datoscatalogo.NewRow
                    a_dtr_row("item") = doc_itemDocumento.a_str_itemDocumento
                    a_dtr_row("id") = doc_itemDocumento.a_int_id
                    a_dtr_row("id_superior") = doc_itemDocumento.a_int_id_itemDocumento_superior
                    a_dtr_row("id_catalogo") = doc_itemDocumento.a_int_id_catalogo
                    a_dtr_row("cantidadEjecutado") = doc_itemDocumento.a_dbl_cantidadEjecutado
                    a_dtr_row("cantidadPlaneado") = doc_itemDocumento.a_dbl_cantidadPlaneado
                    a_dtr_row("esUrgente") = doc_itemDocumento.a_bol_esUrgente
                    a_dtt_datoscatalogo.Rows.Add(a_dtr_row)
                    a_int_clase.Add(doc_itemDocumento.a_int_id)
                    ' Overwriting id_superior on the local source row is what moves the loop one
                    ' level up. Without it the same parent would be fetched again.
                    itemActividades("id_superior") = doc_itemDocumento.a_int_id_itemDocumento_superior
                End While

            End If

        Next
        f_dtt_crearDatatableEstructuraActividadesenItem = a_dtt_datoscatalogo

    End Function


    Protected Sub drp_tipoCatalogo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drp_tipoCatalogo.SelectedIndexChanged
        ' Index 0 is the "-- Seleccione --" entry inserted when the list was loaded.
        If drp_tipoCatalogo.SelectedIndex > 0 Then
            lbl_catalogo.Visible = True
            Me.txt_sugeridos.Visible = True
            Me.txt_listaCatalogos.Visible = True
            s_ejecutaCatalogos(False)
        Else
            Me.lbl_cantidadCatalogo.Visible = False
            lbl_catalogo.Visible = False
            Me.txt_sugeridos.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sends the activities table to the client autocomplete, clears txt_actividades, then adds one
    ''' header row per category and marks matching list entries as headers.
    ''' </summary>
    Private Sub s_ejecutaScriptCheck(Optional ByVal a_dtt_tiemposCheck As System.Data.DataTable = Nothing)
        Me.s_ejecutaScriptControl("txt_actividades", a_dtt_tiemposCheck, "actividadesReporteUnificado", "hActividad", "codigoInventario", "textoDescripcion")
        Me.txt_actividades.Text = ""
        ' Category rows are built only when the times table carries a categoria column and has
        ' rows.
        If a_dtt_tiempos.Columns.Contains("categoria") Then
            If a_dtt_tiempos.Rows.Count <> 0 Then
                Dim view = New DataView(a_dtt_tiemposCheck, "", "", DataViewRowState.CurrentRows)
                For Each categoria As DataRow In view.ToTable(True, {"categoria"}).Rows
                    Dim itCodigo = a_dtt_tiempos.NewRow
                    itCodigo("categoria") = categoria("categoria")
                    itCodigo("textoDescripcion") = categoria("categoria")
                    itCodigo("codigoInventario") = categoria("categoria")
                    a_dtt_tiempos.Rows.Add(itCodigo)
                Next
                ' Re-sorting by categoria then idCatalogo keeps each category row grouped with the
                ' items of that category. The view above still returns the same distinct
                ' categories, because the added rows repeat existing values.
                a_dtt_tiempos = New DataView(a_dtt_tiempos, "", "categoria, idCatalogo", DataViewRowState.CurrentRows).ToTable
                For Each categoria As DataRow In view.ToTable(True, {"categoria"}).Rows
                    Dim liOpt = New ListItem
                    liOpt.Value = categoria("categoria")
                    liOpt.Text = categoria("categoria")
                    ' ListItem equality compares both Value and Text, so only list entries whose
                    ' text equals their value match a category name. They are disabled and styled
                    ' as headers, and the selection handlers then clear and skip disabled entries.
                    If cbl_actividades.Items.Contains(liOpt) Then
                        cbl_actividades.Items.FindByValue(liOpt.Text).Enabled = False
                        cbl_actividades.Items.FindByValue(liOpt.Text).Attributes.Add("style", "font-weight: bold; color:#28679d; font-size:12px;")
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub s_ejecutaScriptControl(ByVal a_str_control As String, ByVal a_dtt_tiemposCheck As System.Data.DataTable, ByVal a_str_tabla As String, ByVal a_str_hControl As String, ByVal a_str_valor As String, ByVal a_str_descripcion As String)
        Dim serDT As String = New Serializar().Serialize(a_dtt_tiemposCheck)
        ' Both callers register under the same type and key. Only the first registration in a
        ' request is emitted, so a later call in the same postback adds no script. The serialized
        ' table is placed inside single-quoted JavaScript arguments.
        System.Web.UI.ScriptManager.RegisterStartupScript(Me.Page, Me.Page.GetType(), "autocompletar control", "autocompletarControl('" & a_str_control & "','" & serDT & "','" & a_str_tabla & "','" & a_str_hControl & "','" & a_str_valor & "','" & a_str_descripcion & "');", True)
    End Sub

    Public Sub s_ejecutaPost()
        If drp_tipoCatalogo.SelectedIndex > 0 Then
            ' Quotes are removed from catalogo because the result is serialized into the
            ' single-quoted script call.
            Dim dataTable = samm_datos.cat_catalogo.f_dttcat_catalogos("id_subtipoCatalogo in (select id from cat_subtipoCatalogo where id_tipoCatalogo = " & drp_tipoCatalogo.SelectedIndex & " and active = 1)", "", "id,replace(replace([catalogo],'""',''),'''','') +  ' - ' + codigoInventario as catalogo", f_str_empresaActual())
            dataTable.TableName = "cat_catalogo"
            s_ejecutaScriptControl("txt_listaCatalogos", dataTable, "cat_catalogo", "hCatalogo", "id", "catalogo")
        End If
    End Sub

    ''' <summary>
    ''' The table must have catalogo and id columns. Binding hides the times message and the
    ''' suggestions panel.
    ''' </summary>
    Public Sub inicializarCatalogo(ByVal a_dtt_catalogos As DataTable)
        cbl_catalogos.Visible = True
        lbl_tiemposMsg.Visible = False
        cbl_catalogos.DataSource = a_dtt_catalogos
        cbl_catalogos.DataTextField = "catalogo"
        cbl_catalogos.DataValueField = "id"
        cbl_catalogos.DataBind()
        Me.txt_sugeridos.Visible = False
    End Sub
End Class
