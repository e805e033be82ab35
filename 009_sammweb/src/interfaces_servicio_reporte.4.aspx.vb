Imports capadatos
Imports System.Web.UI.WebControls

Partial Public Class interfaces_servicio_reporte
    Inherits FormularioASPX

#Region "Atributos"

    Private Property a_dtt_tecnicos As DataTable
    Private Property a_dtt_actividades As DataTable
    Private Property a_int_id_reporte As Integer
    Private Property a_str_valoresIngre As String
    Private Property a_dtt_valoresAnte As DataTable
    Private Property a_equ_equipo As samm_datos.equ_equipo


#End Region

#Region "Metodos Privados"

    ''' <summary>
    ''' Creates a report from a scheduled visit with no work order, saves its sections, then returns
    ''' to the calendar when idProgramacion is above 0.
    ''' </summary>
    Private Sub s_crearreporteProgramacion()

        Dim v_str_validacion As String

        v_str_validacion = ""
        Dim v_int_modosCreacion As String = samm_logica.Aplicacion.f_str_parametroGeneral(samm_logica.enu_config.rep_creacion.ToString, "ots", f_str_empresaActual)

        Dim v_arr_ots As New ArrayList

        ' Reports made from the schedule are not tied to a work order, so the order id sent is 0.
        v_arr_ots.Add(0)

        Dim v_obj_listaTecnicos As New ArrayList
        ' String.Contains matches the character 2 anywhere in the setting. It does not look for a
        ' whole comma-separated entry.
        If v_int_modosCreacion.Contains(2) Then
            For Each v_dtr_tecnico As DataRow In Me.a_dtt_tecnicos.Rows
                ' The first pipe-separated part of the technician id is the value sent as the
                ' technician.
                v_obj_listaTecnicos.Add(v_dtr_tecnico.Item("id").ToString.Split("|")(0))
            Next
        Else
            ' Without mode 2 the report lists only the current user as its technician.
            v_obj_listaTecnicos.Add(New samm_datos.seg_usuario(f_int_usuarioActual, -1).a_str_usuario)
        End If

        Dim v_obj_actividades As New ArrayList

        ' After Split the match is against whole entries, so "14" does not count as mode 4 here.
        If v_int_modosCreacion.Split(",").Contains(4) Then
            If Not Me.a_dtt_actividades Is Nothing Then
                For Each v_dtr_actividad As DataRow In Me.a_dtt_actividades.Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("id").ToString)
                Next
            End If
        Else
            v_obj_actividades.Add("SAMMVF")
        End If

        ' An empty list becomes "0" so the in (...) clause built below has at least one id.
        If Me.a_str_valoresIngre = "" Then
            Me.a_str_valoresIngre = "0"
        End If

        Dim v_int_idDocumento As Integer = 0
        ' With no work order the item lookup uses document id 0.
        Dim v_dtt_valores As DataTable = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("active = 1 and id_documento = " & v_int_idDocumento & " and id_catalogo in (" & f_str_listaIds(Me.a_str_valoresIngre) & ") ", "", "", f_str_empresaActual)
        Me.a_dtt_valoresAnte = v_dtt_valores

        Dim v_obj_mobile As samcore.IDiarioTecnico = samcore.FabricaDiarioTecnico.f_obj_obtenerDiario(f_int_usuarioActual, f_str_empresaActual, f_str_licencia(True))

        ' The visible service-channel panel selects the channel variant. That variant sends an
        ' empty string where the other sends Prog, and it also passes the selected channel.
        If Me.div_canalServicio.Visible = True Then
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnicoServ(v_arr_ots, v_obj_actividades,
                                                                           v_obj_listaTecnicos,
                                                                       CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text),
                                                                       f_dbl_duracionDigitada(),
                                                                       Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, Me.txt_codigo.Text, "", Me.txt_comentario.Text, Me.hdd_oriY.Value, Me.hdd_oriX.Value, Me.drp_canalServicio.SelectedValue)
        Else
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnico(v_arr_ots, v_obj_actividades,
                                                                       v_obj_listaTecnicos,
                                                                       CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text),
                                                                       f_dbl_duracionDigitada(),
                                                                       Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, Me.txt_codigo.Text, CInt(Request.QueryString("Prog")), Me.txt_comentario.Text, Me.hdd_oriY.Value, Me.hdd_oriX.Value)
        End If

        Dim v_int_idReporTecnico As Integer = 0
        ' The service replies with text. On success the field after the first pipe is read as the
        ' new report id.
        If v_str_validacion.Contains(samcore.respuesta.entidad_creada.ToString) Then
            v_int_idReporTecnico = v_str_validacion.Split("|")(1)
            Me.a_int_id_reporte = v_str_validacion.Split("|")(1)
            ' This replaces the creation reply with the result of saving the sections, so only
            ' that result remains in v_str_validacion.
            v_str_validacion = f_str_guardarSecciones(v_int_idReporTecnico, v_arr_ots(0))

        End If


        ' Response.Redirect ends the request here, so nothing after it runs.
        If CDbl(Request.QueryString("idProgramacion")) > 0 Then

            Response.Redirect(f_str_sitioWeb() + "/forms/ort/calendario.aspx")

        End If

    End Sub

    ''' <summary>
    ''' Creates a report for the work order in idot, saving the hour meter first, and always
    ''' redirects afterwards.
    ''' </summary>
    Private Sub s_crearreporte()


        Dim v_str_validacion As String

        v_str_validacion = ""


        ' The reading is saved only when the variables panel is shown, an equipment is loaded and
        ' its catalog entry has manejaHorometro = 1.
        If (Not Me.a_equ_equipo Is Nothing And div_variables.Visible = True) Then
            If (Me.a_equ_equipo.a_int_id > 0) Then
                Dim v_dtt_catalogo As DataTable = samm_datos.cat_catalogo_equipo.f_dttcat_catalogo_equipos("id=" & Me.a_equ_equipo.a_int_id_catalogo_equipo, "", "", f_str_empresaActual)
                ' Expects the equipment's catalog row to exist. Rows(0) throws when the query
                ' returns nothing.
                Dim v_int_manejaHorometro As Integer = v_dtt_catalogo.Rows(0).Item("manejaHorometro")
                If v_int_manejaHorometro = 1 Then
                    ' The reading is stored before the report is created, so it stays even when
                    ' creation below fails.
                    samm_logica.Equipo.f_str_actualizarHorometro(Me.a_equ_equipo.a_int_id, 0, CDbl(Me.txt_horometro.Text), CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text), f_int_usuarioActual, samm_logica.enu_tipoTraza.ort, "", CInt(Request.QueryString("idot")), 0, Me.a_equ_equipo.a_int_id_estadoEquipo)
                End If
            End If
        End If


        Dim v_int_modosCreacion As String = samm_logica.Aplicacion.f_str_parametroGeneral(samm_logica.enu_config.rep_creacion.ToString, "ots", f_str_empresaActual)

        Dim v_arr_ots As New ArrayList

        v_arr_ots.Add(CInt(Request.QueryString("idot")))

        Dim v_obj_listaTecnicos As New ArrayList
        If v_int_modosCreacion.Contains(2) Then
            For Each v_dtr_tecnico As DataRow In Me.a_dtt_tecnicos.Rows
                v_obj_listaTecnicos.Add(v_dtr_tecnico.Item("id").ToString.Split("|")(0))
            Next
        Else
            v_obj_listaTecnicos.Add(New samm_datos.seg_usuario(f_int_usuarioActual, -1).a_str_usuario)
        End If

        Dim v_obj_actividades As New ArrayList

        If v_int_modosCreacion.Split(",").Contains(4) Then
            If Not Me.a_dtt_actividades Is Nothing Then
                For Each v_dtr_actividad As DataRow In Me.a_dtt_actividades.Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("id").ToString)
                Next
            End If
        Else
            v_obj_actividades.Add("SAMMVF")
        End If

        Dim v_int_idDoc As Integer = Request.QueryString("idot")
        Dim v_dtt_valores As DataTable = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("active = 1 and id_documento = " & v_int_idDoc & " and id_catalogo in (" & f_str_listaIds(Me.a_str_valoresIngre) & ") ", "", "", f_str_empresaActual)
        Me.a_dtt_valoresAnte = v_dtt_valores

        Dim v_obj_mobile As samcore.IDiarioTecnico = samcore.FabricaDiarioTecnico.f_obj_obtenerDiario(f_int_usuarioActual, f_str_empresaActual, f_str_licencia(True))

        If Me.div_canalServicio.Visible = True Then
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnicoServ(v_arr_ots, v_obj_actividades,
                                                                           v_obj_listaTecnicos,
                                                                       CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text),
                                                                       f_dbl_duracionDigitada(),
                                                                       Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, Me.txt_codigo.Text, "", Me.txt_comentario.Text, Me.hdd_oriY.Value, Me.hdd_oriX.Value, Me.drp_canalServicio.SelectedValue)
        Else
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnico(v_arr_ots, v_obj_actividades,
                                                                       v_obj_listaTecnicos,
                                                                       CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text),
                                                                       f_dbl_duracionDigitada(),
                                                                       Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, Me.txt_codigo.Text, CInt(Request.QueryString("Prog")), Me.txt_comentario.Text, Me.hdd_oriY.Value, Me.hdd_oriX.Value)
        End If

        Dim v_int_idReporTecnico As Integer = 0
        If v_str_validacion.Contains(samcore.respuesta.entidad_creada.ToString) Then
            v_int_idReporTecnico = v_str_validacion.Split("|")(1)
            Me.a_int_id_reporte = v_str_validacion.Split("|")(1)
            v_str_validacion = f_str_guardarSecciones(v_int_idReporTecnico, v_arr_ots(0))

        End If


        ' A request with type=mob returns to the mobile work order page. Any other value returns
        ' to the back-office work order document.
        If Request.QueryString("type") = "mob" Then
            Response.Redirect(f_str_sitioWeb() + "/mob/srv/OT.aspx?id=" & Request.QueryString("idot"))
        Else
            Response.Redirect(f_str_sitioWeb() + "/forms/doc/doc_documento_ot.aspx?id=" & Request.QueryString("idot"))
        End If

    End Sub

    ''' <summary>
    ''' Returns hours between two date-time strings, never below 0. When no start is given the time
    ''' message is shown and 0 is returned.
    ''' </summary>
    Private Function f_dbl_duracionactividadesDigitada(ByVal h_inicioActividad As String, ByVal h_finActividad As String) As Double

        Dim v_dbl_duracion As Double = 0
        If h_inicioActividad <> "" Or h_inicioActividad <> "" Then

            ' The implicit string-to-DateTime conversion uses the current culture and throws on
            ' text it cannot read.
            Dim v_dtt_inicio As DateTime = h_inicioActividad
            Dim v_dtt_fin As DateTime = h_finActividad
            Dim v_spn_duracion As TimeSpan = v_dtt_fin - v_dtt_inicio
            ' TotalHours keeps fractions. Example: 90 minutes gives 1.5.
            v_dbl_duracion = v_spn_duracion.TotalHours

            Me.lbl_tiemposMsg.Visible = False

            ' A finish before the start counts as zero hours.
            If v_dbl_duracion < 0 Then
                v_dbl_duracion = 0
            End If
        Else
            Me.lbl_tiemposMsg.Visible = True
            Me.lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "duracionNoCalculada")

            v_dbl_duracion = 0
        End If

        Return v_dbl_duracion
    End Function

    ''' <summary>
    ''' Returns hours from the start fields to the end fields. When both start and end dates are
    ''' empty the time message is shown and 0 is returned.
    ''' </summary>
    Private Function f_dbl_duracionDigitada() As Double

        Dim v_dbl_duracion As Double = 0
        If Me.txt_fin.Text <> "" Or Me.txt_inicio.Text <> "" Then

            Dim v_dtt_inicio As DateTime = Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text
            ' Only the text before the first space of txt_fin is kept as the date, and txt_horaFin
            ' supplies the time. Example: start 08:00 and end 10:30 on the same date give 2.5.
            Dim v_dtt_fin As DateTime = Me.txt_fin.Text.Split(" ")(0) & " " & Me.txt_horaFin.Text
            Dim v_spn_duracion As TimeSpan = v_dtt_fin - v_dtt_inicio
            ' A finish earlier than the start gives a negative number here. Only
            ' f_dbl_duracionactividadesDigitada raises negatives to 0.
            v_dbl_duracion = v_spn_duracion.TotalHours

            Me.lbl_tiemposMsg.Visible = False
        Else
            Me.lbl_tiemposMsg.Visible = True
            Me.lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "duracionNoCalculada")

            v_dbl_duracion = 0
        End If

        Return v_dbl_duracion
    End Function

    ''' <summary>
    ''' Builds "documents||earliest start|total duration" for the active schedule entries of one
    ''' report.
    ''' </summary>
    Private Function f_str_detalleReporteTecnico(ByVal p_int_id As Integer) As String

        Dim v_str_detalle As String = ""

        Dim v_dtt_programaciones As DataTable = _
        samm_datos.ort_programacion.f_dttort_programaciones("active=1 and id_reportetecnico=" & p_int_id, _
                                         "desde_fh asc ", "ort_reportetecnico_trabajos as trabajos," & _
                                         "[id_documento.ot] as ot," & _
                                                 "doc_documento_ot_prefijo+'-'+cast(doc_documento_ot_documento_numero as varchar(50)) as documento , " & _
                                        "desde_fh as inicio,  duracion", "")

        ' The row filter narrows only the document list built next. Compute works on the
        ' underlying table, so the min and sum below include rows whose ot is 0.
        v_dtt_programaciones.DefaultView.RowFilter = "ot>0"

        v_str_detalle = samm_logica.Miscelanea.f_str_campoToComas(v_dtt_programaciones.DefaultView.ToTable, "documento", ",")
        v_str_detalle += "|"
        ' The second field is always empty. Example: documents OT-1 and OT-2 give
        ' "OT-1,OT-2||<earliest inicio>|<total duracion>".
        v_str_detalle &= "|" & v_dtt_programaciones.Compute("min(inicio)", "1=1")
        v_str_detalle &= "|" & v_dtt_programaciones.Compute("sum(duracion)", "1=1")


        Return v_str_detalle

    End Function

    ''' <summary>
    ''' Returns the work order id at index 0. The new report id is added at index 1 only when
    ''' creation succeeded, so callers can tell success by the count.
    ''' </summary>
    Private Function s_crearreporte_firma() As ArrayList

        Dim v_str_validacion As String = f_str_validaciones()
        Dim v_int_idReporTecnico As Integer = 0
        Dim v_arr_ots As New ArrayList
        ' Validation messages are joined with <br/>. Only a result made of breaks and whitespace
        ' counts as passing.
        If String.IsNullOrEmpty(v_str_validacion.Replace("<br/>", "").Trim) Then

            If Not Me.a_equ_equipo Is Nothing Then
                If (Me.a_equ_equipo.a_int_id > 0) Then
                    ' A blank reading is stored as 0 so CDbl below gets a number.
                    If Me.txt_horometro.Text = "" Then
                        Me.txt_horometro.Text = 0
                    End If
                    samm_logica.Equipo.f_str_actualizarHorometro(Me.a_equ_equipo.a_int_id, 0, CDbl(Me.txt_horometro.Text), CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text), f_int_usuarioActual, samm_logica.enu_tipoTraza.ort, "", CInt(Request.QueryString("idot")), 0, Me.a_equ_equipo.a_int_id_estadoEquipo)
                End If
            End If
            Dim v_int_modosCreacion As String = samm_logica.Aplicacion.f_str_parametroGeneral(samm_logica.enu_config.rep_creacion.ToString, "ots", f_str_empresaActual)

            v_arr_ots.Add(CInt(Request.QueryString("idot")))

            Dim v_obj_listaTecnicos As New ArrayList
            If v_int_modosCreacion.Contains(2) Then
                For Each v_dtr_tecnico As DataRow In Me.a_dtt_tecnicos.Rows
                    v_obj_listaTecnicos.Add(v_dtr_tecnico.Item("id").ToString.Split("|")(0))
                Next
            Else
                v_obj_listaTecnicos.Add(New samm_datos.seg_usuario(f_int_usuarioActual, -1).a_str_usuario)
            End If

            Dim v_obj_actividades As New ArrayList

            If v_int_modosCreacion.Contains(4) Then
                For Each v_dtr_actividad As DataRow In Me.a_dtt_actividades.Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("id").ToString)
                Next
            Else
                ' Without mode 4 this path sends the codigoinventario of every SAMMVF catalog
                ' activity. The other creation paths send the literal code "SAMMVF".
                For Each v_dtr_actividad As DataRow In samm_datos.cat_catalogo_actividad.f_dttcat_catalogo_actividades("cat_catalogo_actividad_catalogo_codigo ='SAMMVF'", "", "id,cat_catalogo_actividad_codigoinventario as codigoinventario", f_str_empresaActual("cat_catalogo.actividad")).Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("codigoinventario"))
                Next
            End If
            Dim v_int_idDoc As Integer = Request.QueryString("idot")
            Dim v_dtt_valores As DataTable = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("active = 1 and id_documento = " & v_int_idDoc & " and id_catalogo in (" & f_str_listaIds(Me.a_str_valoresIngre) & ") ", "", "", f_str_empresaActual)
            Me.a_dtt_valoresAnte = v_dtt_valores

            Dim v_obj_mobile As samcore.IDiarioTecnico = samcore.FabricaDiarioTecnico.f_obj_obtenerDiario(f_int_usuarioActual, f_str_empresaActual, f_str_licencia(True))

            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnico(v_arr_ots, v_obj_actividades, v_obj_listaTecnicos, CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text), f_dbl_duracionDigitada(), Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, "", CInt(Request.QueryString("Prog")), "", Me.hdd_oriY.Value, Me.hdd_oriX.Value)
            Dim v_int_reporteTecnico As Integer = 0
            If v_str_validacion.Contains(samcore.respuesta.entidad_creada.ToString) Then
                v_int_reporteTecnico = v_str_validacion.Split("|")(1)
                v_arr_ots.Add(v_int_reporteTecnico)
                v_str_validacion = f_str_guardarSecciones(v_int_reporteTecnico, v_arr_ots(0))
            End If

        Else
            msg_Error.InnerText = v_str_validacion
        End If
        ' After a successful creation the message shown is whatever the section save returned, if
        ' anything.
        If Not String.IsNullOrEmpty(v_str_validacion) Then
            msg_Error.InnerText = v_str_validacion

        End If
        Return v_arr_ots

    End Function

    ''' <summary>
    ''' Same flow as s_crearreporte_firma, but the report is not tied to a work order. The order id,
    ''' the hour-meter trace order and the document id are all 0.
    ''' </summary>
    Private Function s_crearreporte_firmaDedesProgramacion() As ArrayList

        Dim v_str_validacion As String = f_str_validaciones()

        Dim v_int_idReporTecnico As Integer = 0
        Dim v_arr_ots As New ArrayList
        If String.IsNullOrEmpty(v_str_validacion.Replace("<br/>", "").Trim) Then

            If Not Me.a_equ_equipo Is Nothing Then
                If (Me.a_equ_equipo.a_int_id > 0) Then
                    If Me.txt_horometro.Text = "" Then
                        Me.txt_horometro.Text = 0
                    End If

                    samm_logica.Equipo.f_str_actualizarHorometro(Me.a_equ_equipo.a_int_id, 0, CDbl(Me.txt_horometro.Text), CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text), f_int_usuarioActual, samm_logica.enu_tipoTraza.ort, "", 0, 0, Me.a_equ_equipo.a_int_id_estadoEquipo)
                End If
            End If
            Dim v_int_modosCreacion As String = samm_logica.Aplicacion.f_str_parametroGeneral(samm_logica.enu_config.rep_creacion.ToString, "ots", f_str_empresaActual)

            v_arr_ots.Add(0)

            Dim v_obj_listaTecnicos As New ArrayList
            If v_int_modosCreacion.Contains(2) Then
                For Each v_dtr_tecnico As DataRow In Me.a_dtt_tecnicos.Rows
                    v_obj_listaTecnicos.Add(v_dtr_tecnico.Item("id").ToString.Split("|")(0))
                Next
            Else
                v_obj_listaTecnicos.Add(New samm_datos.seg_usuario(f_int_usuarioActual, -1).a_str_usuario)
            End If

            Dim v_obj_actividades As New ArrayList

            If v_int_modosCreacion.Contains(4) Then
                For Each v_dtr_actividad As DataRow In Me.a_dtt_actividades.Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("id").ToString)
                Next
            Else
                For Each v_dtr_actividad As DataRow In samm_datos.cat_catalogo_actividad.f_dttcat_catalogo_actividades("cat_catalogo_actividad_catalogo_codigo ='SAMMVF'", "", "id,cat_catalogo_actividad_codigoinventario as codigoinventario", f_str_empresaActual("cat_catalogo.actividad")).Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("codigoinventario"))
                Next

            End If

            Dim v_int_idDoc As Integer = 0

            If Me.a_str_valoresIngre = "" Then
                Me.a_str_valoresIngre = "0"
            End If

            Dim v_dtt_valores As DataTable = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("active = 1 and id_documento = " & v_int_idDoc & " and id_catalogo in (" & f_str_listaIds(Me.a_str_valoresIngre) & ") ", "", "", f_str_empresaActual)
            v_dtt_valores = Nothing
            Me.a_dtt_valoresAnte = v_dtt_valores

            Dim v_obj_mobile As samcore.IDiarioTecnico = samcore.FabricaDiarioTecnico.f_obj_obtenerDiario(f_int_usuarioActual, f_str_empresaActual, f_str_licencia(True))
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnico(v_arr_ots, v_obj_actividades, v_obj_listaTecnicos, CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text), f_dbl_duracionDigitada(), Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, "", CInt(Request.QueryString("Prog")), "", Me.hdd_oriY.Value, Me.hdd_oriX.Value)
            Dim v_int_reporteTecnico As Integer = 0
            If v_str_validacion.Contains(samcore.respuesta.entidad_creada.ToString) Then
                v_int_reporteTecnico = v_str_validacion.Split("|")(1)
                v_arr_ots.Add(v_int_reporteTecnico)
                v_str_validacion = f_str_guardarSecciones(v_int_reporteTecnico, v_arr_ots(0))
            End If

        Else
            msg_Error.InnerText = v_str_validacion
        End If
        If Not String.IsNullOrEmpty(v_str_validacion) Then
            msg_Error.InnerText = v_str_validacion

        End If
        Return v_arr_ots

    End Function

    ''' <summary>
    ''' Returns error text as &lt;li&gt; items, or an empty string when every grid row saved and the
    ''' checklist step passed.
    ''' </summary>
    Private Function f_str_registrarchequeo(ByVal p_int_rep As Integer, ByVal p_int_ot As Integer) As String

        Dim v_str_mensaje As String = ""

        Dim v_doc_documento As New samm_datos.doc_documento_ot(p_int_ot, -1)

        Dim v_grd_filaccsesorio As GridViewRow
        For Each v_grd_filaccsesorio In Me.grd_chequeo.Rows

            ' Every checklist row is saved against the equipment of the work order given.
            v_str_mensaje += f_str_guardarDato(v_grd_filaccsesorio, p_int_ot, p_int_rep, v_doc_documento.a_int_id_equipo)

        Next


        If v_str_mensaje = "" Then
            Dim v_dtt_lista As DataTable = samm_datos.doc_documento_ot_pruebaCheckList.f_dttdoc_documento_ot_pruebaCheckListes(
                   "active=1 and [id_documento.ot] = " & v_doc_documento.a_int_id & " ", "", "id,id_pruebaCheckList,cat_pruebaCheckList_pruebaCheckList", f_str_empresaActual)


            ' A checklist is linked only when the work order has no active one, so this path adds
            ' at most one.
            If v_dtt_lista.Rows.Count <= 0 Then
                ' An empty selection or "0" counts as no checklist chosen and adds a message
                ' instead.
                If Me.drp_chequeo.SelectedValue <> "" And Me.drp_chequeo.SelectedValue <> "0" Then

                    Dim v_dat_seguimiento As New samm_datos.doc_documento_ot_pruebaCheckList(f_int_usuarioActual)
                    v_dat_seguimiento.a_int_id_documento_ot = p_int_ot
                    v_dat_seguimiento.a_int_id_pruebaCheckList = Me.drp_chequeo.SelectedValue
                    v_dat_seguimiento.f_strInsertar(f_str_licencia(True), f_str_empresaActual, Nothing)
                Else
                    v_str_mensaje += "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "listaCheckeoVacia") & "</li>"
                End If
            End If

        End If

        Return v_str_mensaje


    End Function

    ''' <summary>
    ''' Keeps only entries that parse as whole numbers and writes them back with invariant culture,
    ''' so the id_catalogo in (...) clause gets only digits and signs. Example: " 3, x,12" becomes
    ''' "3,12". Nothing becomes an empty string.
    ''' </summary>
    Private Function f_str_listaIds(ByVal p_str_lista As String) As String
        Dim v_lst_ids As New System.Collections.Generic.List(Of String)
        If p_str_lista Is Nothing Then
            Return ""
        End If
        For Each v_str_valor As String In p_str_lista.Split(","c)
            Dim v_lng_id As Long
            If Long.TryParse(v_str_valor.Trim(), v_lng_id) Then
                v_lst_ids.Add(v_lng_id.ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", v_lst_ids)
    End Function

#End Region


End Class
