' Lists the hour-meter readings (trace records) of one piece of equipment in a paged grid and lets
' the user search, add, edit and delete them. s_enlazar resets the form into search mode and binds
' the grid. txtNuevoHorometro and fecFecha serve two roles: search lower bounds in search mode,
' and the reading's value and date in new or edit mode. Label1's text records which mode is
' active. The selected trace id lives in ViewState (-1 when none) so it survives postbacks, and
' row binding decides which rows get an origin icon and whether that column is shown.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports samm_logica
Imports samm_web

Partial Class controles_equ_inc_horometroEquipo
    Inherits Componente

#Region "Heredados"

    ''' <summary>
    ''' Order matters: controls are initialised and the form set to search mode, which clears the
    ''' selection, before binding. a_bol_mostrarColumna is reset to False first so that only rows
    ''' bound in this pass can switch the origin column on.
    ''' </summary>
    Public Overrides Sub s_enlazar(ByVal p_id As Integer)
        MyBase.s_enlazar(p_id)
        s_inicializarControles()
        s_controlesBuscar(True)
        btiAceptar.Enabled = True
        btnEliminar.Enabled = False
        a_bol_mostrarColumna = False
        s_deseleccionarRegistro()
        s_bindGrilla()
        ' The export page receives the table, sort order, column list and an equipment filter as
        ' query-string values, with the equipment id appended directly.
        lnk_exportar.NavigateUrl = "../../forms/general/exportarDatos.aspx?tbl=equ_trazabilidad&o=fecha_ff desc&c=equ_equipo_equipo,fecha_ff,horometro&f=id_equipo=" & a_int_idRegistro
    End Sub

#End Region

#Region "Campos"
    ''' <summary>
    ''' Holds a trace id, not a row index, despite the ViewState key. -1 means nothing is selected;
    ''' an unset entry reads as 0 via CInt(Nothing), so s_deseleccionarRegistro must have run before
    ''' -1 can be relied on.
    ''' </summary>
    Public Property a_int_idTrazaSeleccionada() As Integer
        Get
            Return CInt(ViewState("a_int_indiceSeleccionado"))
        End Get
        Set(ByVal value As Integer)
            ViewState("a_int_indiceSeleccionado") = value
        End Set
    End Property

    ''' <summary>
    ''' Accumulated across RowDataBound calls during one DataBind and read afterwards to show grid
    ''' column 6. Once True it stays True until something sets it back, which only s_enlazar does.
    ''' </summary>
    Public Property a_bol_mostrarColumna() As Boolean
        Get
            Return CBool(ViewState("a_bol_mostrarColumna"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("a_bol_mostrarColumna") = value
        End Set
    End Property
#End Region

#Region "Metodos"
    Private Sub s_inicializarControles()
        txtNuevoHorometro.Text = ""
        lblmensaje.Text = ""
        fecFecha.FechaSeleccionada = Date.MinValue

        ' Restricts the cycle selector to cycles of this equipment that have at least one active
        ' trace record.
        bus_cicloHorometro.a_str_filtros = "id_equipo=" & a_int_idRegistro & " and id in(select distinct id_ciclohorometro from equ_trazabilidad where active=1 and id_equipo=" & a_int_idRegistro & ")"
        bus_cicloHorometro.CssClass = "_bus"
        bus_cicloHorometro.s_enlazar()

        'Horómetro
        ftb_horometro.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        ' The culture's currency decimal separator is the extra valid character. Only when that
        ' separator is a comma is the pulsaNumero key handler attached as well.
        If ftb_horometro.ValidChars = "," Then
            txtNuevoHorometro.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
        End If

        ' The role's "crear" permission on equ_trazabilidad only decides whether the New button is
        ' usable.
        Dim l_sgd_seguridad As New Seguridad
        l_sgd_seguridad.s_setPermisos(CInt(web.f_str_rolActual))
        btnNuevo.Enabled = l_sgd_seguridad.f_bln_tienePermiso("equ_trazabilidad", "crear")

        lbl_horometro_busDesde.Text = Resources.res_controles.desde
        lbl_horometro_busA.Text = Resources.res_controles.a
        lbl_fecha_busDesde.Text = Resources.res_controles.desde
        lbl_fecha_busA.Text = Resources.res_controles.a
        lbl_ciclo.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "equ_ciclohorometro_ciclohorometro")
    End Sub

    ''' <summary>
    ''' One button serves three purposes. With no selection and Label1 showing the "nuevo" text, it
    ''' creates a reading. With no selection otherwise (search mode), it only rebinds using the
    ''' current filter. With a selection, it updates. An empty string from Equipo means success; any
    ''' other text is shown and the form keeps its values.
    ''' </summary>
    Protected Sub btiAceptar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btiAceptar.Click
        lblmensaje.Text = ""
        If Not Page.IsValid Then Return
        If a_int_idTrazaSeleccionada = -1 Then
            If Label1.Text = web.f_str_textoDesdeArchivoRecurso("res_controles", "nuevo") Then

                ' An empty reading is sent as 0. CDbl parses the text with the current culture, so
                ' "12,5" is accepted under a comma culture.
                lblmensaje.Text = Equipo.f_str_actualizarHorometro(a_int_idRegistro, If(txtNuevoHorometro.Text = "", 0, CDbl(txtNuevoHorometro.Text)), fecFecha.FechaSeleccionada, web.f_int_usuarioActual, enu_tipoTraza.actualizar_horometro_ofr)
                If lblmensaje.Text = "" Then
                    s_controlesBuscar(True)
                    s_bindGrilla()
                End If
            Else
                ' Search path: f_str_filtro reads the form fields, so the reading and date act as
                ' lower bounds here.
                s_bindGrilla()
            End If
        Else
            ' The selected trace's id was taken from lbl_id when its row was selected.
            ' The record's existing document id is passed along with it.
            lblmensaje.Text = Equipo.f_str_actualizarHorometro(a_int_idRegistro, a_int_idTrazaSeleccionada, If(txtNuevoHorometro.Text = "", 0, CDbl(txtNuevoHorometro.Text)), fecFecha.FechaSeleccionada, web.f_int_usuarioActual, enu_tipoTraza.actualizar_horometro_ofr, "", New capadatos.samm_datos.equ_trazabilidad(a_int_idTrazaSeleccionada, -1).a_int_id_documento)
            If lblmensaje.Text = "" Then
                s_controlesBuscar(True)
                s_bindGrilla()
            End If
        End If
    End Sub

    ''' <summary>
    ''' If a row was selected, paging drops the selection and clears all fields. Otherwise
    ''' s_controlesBuscar(False) keeps the search values so the same filter applies to the new page.
    ''' </summary>
    Protected Sub grd_horometro_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grd_horometro.PageIndexChanging
        grd_horometro.PageIndex = e.NewPageIndex
        If grd_horometro.SelectedIndex > -1 Then
            s_deseleccionarRegistro()
            s_controlesBuscar(True)
        Else
            s_controlesBuscar(False)
        End If
        s_bindGrilla()
    End Sub

    ''' <summary>
    ''' For each data row, this makes cells 2 to 4 clickable for selection and swaps the raw ids
    ''' held in the template controls for display text and links loaded by id. It also builds an
    ''' HTML summary of the row's origins. Event, report and rental origins mark the row as not new;
    ''' a document origin only adds to the summary.
    ''' </summary>
    Protected Sub grd_horometro_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grd_horometro.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim i As Integer
            Dim l_hyp_link As HyperLink
            Dim l_lbl_label As Label
            Dim l_img_eliminable As Image
            Dim l_bol_esNuevo As Boolean
            Dim l_str_mostrar As String = ""

            l_bol_esNuevo = True

            'Hacer que la fila responda al evento onclick, de forma de disparar el postback y poder seleccionarla.
            For i = 2 To 4
                ' The "Select$n" postback argument raises SelectedIndexChanging for row n, which
                ' loads that trace for editing.
                e.Row.Cells(i).Attributes("OnClick") = Page.ClientScript.GetPostBackClientHyperlink(grd_horometro, "Select$" & e.Row.RowIndex)
            Next

            Dim l_dis_evento As capadatos.samm_datos.dis_evento
            Dim l_ort_reporteTecnico As capadatos.samm_datos.ort_reporteTecnico
            Dim l_doc_documento As capadatos.samm_datos.doc_documento
            Dim l_equ_estadoEquipo As capadatos.samm_datos.equ_estadoEquipo
            Dim l_doc_documento_alquiler As capadatos.samm_datos.doc_documento_alquiler

            l_lbl_label = Nothing

            'Imprimir enlace si se generó por un evento.
            l_hyp_link = CType(e.Row.FindControl("hyp_evento"), HyperLink)
            ' Only visible links are processed; on entry their Text holds the id, parsed with
            ' CInt.
            If l_hyp_link.Visible Then
                l_dis_evento = New capadatos.samm_datos.dis_evento(CInt(l_hyp_link.Text), web.f_int_usuarioActual)
                l_hyp_link.Text = Resources.res_metadata.dis_evento_evento
                l_hyp_link.ToolTip = l_dis_evento.a_str_evento
                ' Only the hour of the configured parameter is compared. If the event starts
                ' earlier than that hour, the link opens the previous day. Example: with a
                ' parameter hour of 6, an event starting at 03:30 links to the day before its
                ' start date.
                If l_dis_evento.a_dat_fechaHoraInicio_ff.Hour < CDate(Aplicacion.f_str_parametroGeneral(enu_config.cerca_inicio_dia_evento_ots.ToString, "ots", web.f_str_empresaActual("gen_config"))).Hour Then
                    l_hyp_link.NavigateUrl = "../../forms/dis/evento.aspx?e=" & l_dis_evento.a_int_id_equipo & "&fec=" & Format(l_dis_evento.a_dat_fechaHoraInicio_ff.AddDays(-1), "dd/MM/yyyy")
                Else
                    l_hyp_link.NavigateUrl = "../../forms/dis/evento.aspx?e=" & l_dis_evento.a_int_id_equipo & "&fec=" & Format(l_dis_evento.a_dat_fechaHoraInicio_ff, "dd/MM/yyyy")
                End If
                l_str_mostrar = web.f_str_textoDesdeArchivoRecurso("res_metadata", "dis_evento_evento") & " " & Server.HtmlEncode(l_dis_evento.a_str_evento) & "<br/>"
                l_bol_esNuevo = False
            End If

            'Imprimir enlace si se generó por un parte de trabajo.
            l_hyp_link = CType(e.Row.FindControl("hyp_reporte"), HyperLink)
            If l_hyp_link.Visible Then
                l_ort_reporteTecnico = New capadatos.samm_datos.ort_reporteTecnico(CInt(l_hyp_link.Text), web.f_int_usuarioActual)
                ' The tooltip shows the report number when it has one, otherwise the description
                ' of works.
                l_hyp_link.ToolTip = IIf(l_ort_reporteTecnico.a_str_numero <> "", l_ort_reporteTecnico.a_str_numero, l_ort_reporteTecnico.a_str_trabajos)
                l_hyp_link.Text = "REP"
                l_hyp_link.NavigateUrl = "../../forms/ort/ort_reporteTecnico.aspx?rt=" & l_ort_reporteTecnico.a_int_id & "&n=4"
                l_str_mostrar &= web.f_str_textoDesdeArchivoRecurso("res_metadata", "ort_reportetecnico_reportetecnico") & " " & Server.HtmlEncode(l_ort_reporteTecnico.a_str_trabajos) & "<br/>"
                l_bol_esNuevo = False
            End If

            'Imprimir enlace si se generó directamente como documento.
            l_hyp_link = CType(e.Row.FindControl("hyp_documento"), HyperLink)
            If l_hyp_link.Visible Then
                l_doc_documento = New capadatos.samm_datos.doc_documento(CInt(l_hyp_link.Text), web.f_int_usuarioActual)
                l_hyp_link.Text = Server.HtmlEncode(l_doc_documento.a_str_prefijo & "-" & l_doc_documento.a_int_documento_numero)
                ' The target page name is built from the enu_tipoDocumento member name of the
                ' document's type id.
                l_hyp_link.NavigateUrl = "../../forms/doc/doc_documento_" & CType(l_doc_documento.a_int_id_tipodocumento, enu_tipoDocumento).ToString & ".aspx?id=" & l_doc_documento.a_int_id
                l_str_mostrar &= web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_documento_documento") & " " & Server.HtmlEncode(l_doc_documento.a_str_prefijo & "-" & l_doc_documento.a_int_documento_numero) & "<br/>"
            End If

            'Imprimir estado equipo.
            l_lbl_label = CType(e.Row.FindControl("lbl_estadoEquipo"), Label)
            If l_lbl_label.Visible Then
                l_equ_estadoEquipo = New capadatos.samm_datos.equ_estadoEquipo(CInt(l_lbl_label.Text), web.f_int_usuarioActual)
                l_lbl_label.Text = Server.HtmlEncode(l_equ_estadoEquipo.a_str_estadoEquipo)
            End If

            'Imprimir enlace si se generó por un alquiler.
            l_hyp_link = CType(e.Row.FindControl("hyp_alquiler"), HyperLink)
            If l_hyp_link.Visible Then
                l_doc_documento_alquiler = New capadatos.samm_datos.doc_documento_alquiler(CInt(l_hyp_link.Text), web.f_int_usuarioActual)
                l_hyp_link.Text = Server.HtmlEncode(l_doc_documento_alquiler.a_str_prefijo & "-" & l_doc_documento_alquiler.a_int_documento_numero)
                l_hyp_link.NavigateUrl = "../../forms/doc/doc_documento_alquiler.aspx?id=" & l_doc_documento_alquiler.a_int_id
                l_str_mostrar &= web.f_str_textoDesdeArchivoRecurso("res_metadata", "equ_alquiler_alquiler") & " " & Server.HtmlEncode(l_doc_documento_alquiler.a_str_documento_alquiler & l_doc_documento_alquiler.a_str_prefijo & "-" & l_doc_documento_alquiler.a_int_documento_numero) & "<br/>"
                l_bol_esNuevo = False
            End If

            ' The image is shown only for rows with an event, report or rental origin. Its click
            ' opens the origin summary, and its visibility is also what blocks deletion in
            ' SelectedIndexChanging.
            l_img_eliminable = CType(e.Row.FindControl("imbEliminar"), Image)
            l_img_eliminable.Visible = Not l_bol_esNuevo

            If l_img_eliminable.Visible Then
                s_crearEliminable(l_img_eliminable, l_str_mostrar)
            End If

            ' Or-ing keeps the flag True once any earlier row had an origin.
            a_bol_mostrarColumna = a_bol_mostrarColumna Or Not l_bol_esNuevo

        End If
    End Sub

    ''' <summary>
    ''' Switches the form to edit mode and loads the chosen trace from the id in lbl_id. That text
    ''' is converted implicitly to the Integer parameter.
    ''' </summary>
    Protected Sub grd_horometro_SelectedIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles grd_horometro.SelectedIndexChanging
        Dim r_gvr_fila As GridViewRow
        r_gvr_fila = grd_horometro.Rows(e.NewSelectedIndex)
        s_controlesEditar()
        s_establecerTrazaSeleccionada(CType(sender.Rows(e.NewSelectedIndex).FindControl("lbl_id"), Label).Text)

        'Escoje el estado de los botones de eliminar dependiendo de si fue seleccionado alguno que sea eliminable.
        If grd_horometro.Rows.Count > 1 Then
            btnEliminar.Enabled = btnEliminar.Enabled AndAlso Not CType(sender.Rows(e.NewSelectedIndex).FindControl("imbEliminar"), Image).Visible
        Else
            btnEliminar.Enabled = False
        End If

    End Sub

    Protected Sub btnNuevo_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnNuevo.Click
        s_controlesNuevo()
    End Sub

    ''' <summary>
    ''' Deletes using the trace id stored in ViewState and the equipment id. An empty result means
    ''' success; otherwise the message is shown and the selection is kept.
    ''' </summary>
    Protected Sub btnEliminar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnEliminar.Click
        Dim l_str_resultado As String

        l_str_resultado = Equipo.f_str_eliminarTraza(a_int_idTrazaSeleccionada, a_int_idRegistro, web.f_int_usuarioActual)
        If l_str_resultado = "" Then
            s_deseleccionarRegistro()
            s_controlesBuscar(True)
            s_bindGrilla()
        Else
            lblmensaje.Text = l_str_resultado
        End If
    End Sub

    Public Sub s_deseleccionarRegistro()
        grd_horometro.SelectedIndex = -1
        a_int_idTrazaSeleccionada = -1
    End Sub

    ''' <summary>
    ''' The filter prefix either is empty or ends in " and ", so it concatenates directly before the
    ''' fixed condition. Example: " id_cicloHorometro=5 and horometro&gt;=100 and " followed by "
    ''' id_tipoTrazabilidad not in (0,3) and id_equipo=7". Trace types 0 and 3 are always excluded.
    ''' Rows are sorted by cycle number, then date, then reading, all descending.
    ''' </summary>
    Public Sub s_bindGrilla()
        Dim l_str_filtro As String = f_str_filtro()
        ' Headers are set by column index, so reordering the grid's columns in markup requires
        ' updating these indexes and the 6 used below.
        grd_horometro.Columns(3).HeaderText = web.f_str_textoDesdeArchivoRecurso("res_campoGrilla", "equ_overhall_horometro")
        grd_horometro.Columns(4).HeaderText = web.f_str_textoDesdeArchivoRecurso("res_campoGrilla", "equ_ciclohorometro_nciclo")
        grd_horometro.Columns(5).HeaderText = web.f_str_textoDesdeArchivoRecurso("res_nombreColumna", "origen")
        With grd_horometro
            .AllowPaging = True
            .PageSize = web.f_int_numeroRegistrosGrilla
            Dim l_dtt_resultados As DataTable
            l_dtt_resultados = capadatos.samm_datos.equ_trazabilidad.f_dttequ_trazabilidades(l_str_filtro & " id_tipoTrazabilidad not in (0,3) and id_equipo=" & CStr(a_int_idRegistro), "equ_cicloHorometro_Nciclo desc, fecha_ff  desc ,horometro desc", "id, id_tipoTrazabilidad,fecha_ff as fecha, horometro,[id_documento.alquiler] as 'id_alquiler',id_prestamo,id_reportetecnico,id_evento,id_documento,equ_cicloHorometro_Nciclo as ciclo,id_estadoEquipo", web.f_str_empresaActual("equ_equipo"))
            .DataSource = l_dtt_resultados
            .DataBind()
        End With
        'Muestra esta columna si hay elementos eliminables en la grilla.
        grd_horometro.Columns(6).Visible = a_bol_mostrarColumna
    End Sub

    ''' <summary>
    ''' Prepends a close link to the summary and turns CRLF, CR and LF into "&lt;br/&gt;". CRLF is
    ''' replaced first so it yields one break, not two. Backslashes are escaped before single quotes
    ''' so the added escape is not doubled; for example "it's" becomes "it\'s". This keeps the text
    ''' valid inside the single-quoted JavaScript argument.
    ''' </summary>
    Sub s_crearEliminable(ByVal p_img_imagen As Image, ByVal p_str_mostrar As String)
        p_str_mostrar = "<a class=""lnk"" onclick=""javascript:ocultar_bocadillo();"">[X]</a><br/>" & p_str_mostrar
        p_img_imagen.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & p_str_mostrar.Replace(vbCrLf, "<br/>").Replace(vbCr, "<br/>").Replace(vbLf, "<br/>").Replace("\", "\\").Replace("'", "\'") & "')"
        p_img_imagen.CssClass = "lnk"
    End Sub

    ''' <summary>
    ''' Resets the form to search mode, clearing every field and any selection.
    ''' </summary>
    Protected Sub btnBuscar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnBuscar.Click
        s_controlesBuscar(True)
    End Sub

    ''' <summary>
    ''' In search mode, txtNuevoHorometro and fecFecha are "from" bounds, and txtHorometro_bus and
    ''' fecFecha_bus are "to" bounds. The date is not required and the reading validator is off, so
    ''' partial filters can post. Passing False keeps the entered values, as paging does. Delete is
    ''' always disabled in this mode.
    ''' </summary>
    Private Sub s_controlesBuscar(ByVal p_bol_limpiar As Boolean)
        Label1.Text = web.f_str_textoDesdeArchivoRecurso("res_controles", "buscar")
        If p_bol_limpiar Then
            txtNuevoHorometro.Text = ""
            fecFecha.FechaSeleccionada = Date.MinValue
            'Filtros de búsqueda
            txtHorometro_bus.Text = ""
            fecFecha_bus.FechaSeleccionada = Date.MinValue
            s_deseleccionarRegistro()
        End If
        btnEliminar.Enabled = False
        btiAceptar.Enabled = True
        txtNuevoHorometro.CssClass = "txt_numero_bus"
        fecFecha.CssClass = "txt_fecha_bus"
        fecFecha.CssClassHora = "txt_hora_bus"
        txtHorometro_bus.CssClass = "txt_numero_bus"
        fecFecha_bus.CssClass = "txt_fecha_bus"
        fecFecha_bus.CssClassHora = "txt_hora_bus"
        txtHorometro_bus.Visible = True
        fecFecha_bus.Visible = True
        fecFecha_bus.Visible = True
        lbl_fecha_busA.Visible = True
        lbl_fecha_busDesde.Visible = True
        lbl_horometro_busDesde.Visible = True
        lbl_horometro_busA.Visible = True
        fecFecha.a_bln_obligatorio = False
        fecFecha_bus.a_bln_obligatorio = False
        rfv_horometro.Enabled = False
        lbl_ciclo.Visible = True
        bus_cicloHorometro.Visible = True
    End Sub

    ''' <summary>
    ''' Edit and delete rights come from the role's "editar" and "eliminar" permissions.
    ''' SelectedIndexChanging may restrict delete further after this runs. The "to" search fields
    ''' are hidden, and the reading and date become required.
    ''' </summary>
    Private Sub s_controlesEditar()
        Dim l_sgd_seguridad As New Seguridad
        l_sgd_seguridad.s_setPermisos(CInt(web.f_str_rolActual))
        btnEliminar.Enabled = l_sgd_seguridad.f_bln_tienePermiso("equ_trazabilidad", "eliminar")
        btiAceptar.Enabled = l_sgd_seguridad.f_bln_tienePermiso("equ_trazabilidad", "editar")
        Label1.Text = web.f_str_textoDesdeArchivoRecurso("res_controles", "editar")
        fecFecha.a_bln_obligatorio = True
        rfv_horometro.Enabled = True
        txtNuevoHorometro.CssClass = "txt_numero"
        fecFecha.CssClass = "txt_fecha"
        fecFecha.CssClassHora = "txt_hora"
        txtHorometro_bus.Visible = False
        fecFecha_bus.Visible = False
        fecFecha_bus.Visible = False
        lbl_fecha_busA.Visible = False
        lbl_fecha_busDesde.Visible = False
        lbl_horometro_busDesde.Visible = False
        lbl_horometro_busA.Visible = False
        lbl_ciclo.Visible = False
        bus_cicloHorometro.Visible = False
    End Sub

    ''' <summary>
    ''' Stores the id in ViewState first, then loads the record to fill the reading and date fields
    ''' used by btiAceptar_Click.
    ''' </summary>
    Private Sub s_establecerTrazaSeleccionada(ByVal p_int_idTraza As Integer)
        a_int_idTrazaSeleccionada = p_int_idTraza
        Dim l_equ_trazabilidad As New capadatos.samm_datos.equ_trazabilidad(p_int_idTraza, web.f_int_usuarioActual)
        txtNuevoHorometro.Text = l_equ_trazabilidad.a_dbl_horometro
        fecFecha.FechaSeleccionada = l_equ_trazabilidad.a_dat_fecha_ff
    End Sub

    ''' <summary>
    ''' Clearing the selection to -1 and setting Label1 to the "nuevo" text are the two conditions
    ''' btiAceptar_Click checks before creating a record.
    ''' </summary>
    Private Sub s_controlesNuevo()
        Label1.Text = web.f_str_textoDesdeArchivoRecurso("res_controles", "nuevo")
        txtNuevoHorometro.Text = ""
        fecFecha.FechaSeleccionada = Date.MinValue
        s_deseleccionarRegistro()
        fecFecha.a_bln_obligatorio = True
        rfv_horometro.Enabled = True
        txtNuevoHorometro.CssClass = "txt_numero"
        fecFecha.CssClass = "txt_fecha"
        fecFecha.CssClassHora = "txt_hora"
        btnEliminar.Enabled = False
        btiAceptar.Enabled = True
        txtHorometro_bus.Visible = False
        fecFecha_bus.Visible = False
        fecFecha_bus.Visible = False
        lbl_fecha_busA.Visible = False
        lbl_fecha_busDesde.Visible = False
        lbl_horometro_busDesde.Visible = False
        lbl_horometro_busA.Visible = False
        lbl_ciclo.Visible = False
        bus_cicloHorometro.Visible = False
    End Sub

    ''' <summary>
    ''' Every condition ends with " and ", so the result is either empty or a prefix that must be
    ''' followed by another condition. Numbers are written in the invariant culture: "12,5" typed
    ''' under a comma culture becomes 12.5 in the SQL text. Dates go through
    ''' Idae.f_str_fechaBD_hora.
    ''' </summary>
    Private Function f_str_filtro() As String

        Dim l_str_sql As String = ""
        ' A selected value of 0 or less means no cycle was chosen, so no cycle condition is added.
        If bus_cicloHorometro.ValorSeleccionado > 0 Then
            l_str_sql &= " id_cicloHorometro=" + bus_cicloHorometro.ValorSeleccionado.ToString & " and "
        End If
        If txtNuevoHorometro.Text <> "" AndAlso IsNumeric(txtNuevoHorometro.Text) Then
            l_str_sql &= "horometro>=" & CDbl(txtNuevoHorometro.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " and "
        End If
        If txtHorometro_bus.Text <> "" AndAlso IsNumeric(txtHorometro_bus.Text) Then
            l_str_sql &= "horometro<=" & CDbl(txtHorometro_bus.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " and "
        End If
        If fecFecha.FechaSeleccionada <> Date.MinValue AndAlso IsDate(fecFecha.FechaSeleccionada) Then
            l_str_sql &= "fecha_ff>=" & capadatos.samm_datos.Idae.f_str_fechaBD_hora(fecFecha.FechaSeleccionada) & " and "
        End If
        If fecFecha_bus.FechaSeleccionada <> Date.MinValue AndAlso IsDate(fecFecha_bus.FechaSeleccionada) Then
            l_str_sql &= "fecha_ff<=" & capadatos.samm_datos.Idae.f_str_fechaBD_hora(fecFecha_bus.FechaSeleccionada) & " and "
        End If
        If l_str_sql <> "" Then
            f_str_filtro = l_str_sql
        Else
            f_str_filtro = ""
        End If

    End Function

    ''' <summary>
    ''' Choosing a cycle drops any selection and rebinds, so the cycle condition from f_str_filtro
    ''' takes effect immediately.
    ''' </summary>
    Protected Sub bus_cicloHorometro_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles bus_cicloHorometro.seleccionar
        s_deseleccionarRegistro()
        s_bindGrilla()
    End Sub

#End Region

End Class
