Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports capadatos.samm_datos
Imports capadatos
Imports reportes.samm_logica
Imports reportes

Partial Class interfaces_servicio_reporte
    Inherits FormularioASPX

    Private a_dtt_actividades As DataTable
    Private a_dtt_catalogoSug As DataTable
    Private a_int_cantidadReg As Integer
    Private a_dtt_tiempos As DataTable
    Private a_equ_equipo As equ_equipo
#Region " Eventos "
    ''' <summary>
    ''' The work-order path (idot) takes precedence when both keys are present. Only that path calls
    ''' s_verificarReporte, and it does so between validation and time adjustment. Each step's error
    ''' text stops the flow and is shown in msg_Error.
    ''' </summary>
    Protected Sub lnl_firmar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnk_firmar.Click
        If Request.QueryString("idot") <> Nothing Then
            Dim str_respuesta As String = f_str_validaciones()
            If str_respuesta = "" Then
                s_verificarReporte()
                str_respuesta = f_str_ajustarTiempoGuardar()
                If str_respuesta = "" Then
                    Dim array_respuesta As ArrayList = s_crearreporte_firma()

                    ' An empty result means no report was created. In that case neither signing
                    ' route runs and no message is shown. Index 1 holds the report id used by both
                    ' routes.
                    If array_respuesta.Count <> 0 Then
                        'Obtiene el id del reporte tipo xtrp
                        Dim idReporte As Integer = RFI.f_int_idReporteXRDL("formatos/reporteTecnico", f_str_empresaActual("rep_reporte"))

                        ' Android browsers are sent to the signing app through an intent. All
                        ' others open the indicator report in the same window with acep=1.
                        If Request.ServerVariables("HTTP_USER_AGENT").Contains("Android") Then 'Condicional para proceder a la firma en caso se teata de una plataforma android
                            Dim reporte As String = Split(Request.RawUrl.Split("/")(Request.RawUrl.Split("/").Length - 1), ".aspx")(0)

                            Dim errorAndroid As String = f_str_validaciones()
                            Dim valor As String = ""
                            Dim base_url As String = "intent://signing-app.example/firmar#Intent;scheme=http;package=com.example.sammfirma;S.par=" & array_respuesta(1) & "|ort_reportetecnico|" & f_str_sitioWeb() & "|" & f_int_usuarioActual() & ";S.reg=" & (HttpContext.Current.Request.Url.AbsoluteUri) & ";S.det=" & f_str_detalleReporteTecnico(array_respuesta(1)) & ";end;"
                            ' Response.Redirect ends the response here, so nothing after it in
                            ' this request runs.
                            Response.Redirect(base_url)
                        Else
                            ClientScript.RegisterStartupScript(Me.Page.GetType(), "", "window.open('" & f_str_sitioWeb() & "/forms/ort/rep_indicador.aspx?t=ort_reporteTecnico&key=f&r=" & idReporte & "&id=" & array_respuesta(1) & "&acep=1','_self',);", True)
                        End If
                    End If
                Else
                    msg_Error.Visible = True
                    msg_Error.InnerHtml = str_respuesta
                End If
            Else
                msg_Error.Visible = True
                msg_Error.InnerHtml = str_respuesta
            End If
        ElseIf Request.QueryString("idProgramacion") <> Nothing Then
            Dim str_respuesta As String = f_str_validaciones()
            If str_respuesta = "" Then
                str_respuesta = f_str_ajustarTiempoGuardar()
                If str_respuesta = "" Then
                    Dim array_respuesta As ArrayList = s_crearreporte_firmaDedesProgramacion()
                    If array_respuesta.Count <> 0 Then
                        'Obtiene el id del reporte tipo xtrp
                        Dim idReporte As Integer = RFI.f_int_idReporteXRDL("formatos/reporteTecnico", f_str_empresaActual("rep_reporte"))

                        If Request.ServerVariables("HTTP_USER_AGENT").Contains("Android") Then 'Condicional para proceder a la firma en caso se teata de una plataforma android
                            Dim reporte As String = Split(Request.RawUrl.Split("/")(Request.RawUrl.Split("/").Length - 1), ".aspx")(0)

                            Dim errorAndroid As String = f_str_validaciones()
                            Dim valor As String = ""
                            Dim base_url As String = "intent://signing-app.example/firmar#Intent;scheme=http;package=com.example.sammfirma;S.par=" & array_respuesta(1) & "|ort_reportetecnico|" & f_str_sitioWeb() & "|" & f_int_usuarioActual() & ";S.reg=" & (HttpContext.Current.Request.Url.AbsoluteUri) & ";S.det=" & f_str_detalleReporteTecnico(array_respuesta(1)) & ";end;"
                            Response.Redirect(base_url)
                        Else
                            ClientScript.RegisterStartupScript(Me.Page.GetType(), "", "window.open('" & f_str_sitioWeb() & "/forms/ort/rep_indicador.aspx?t=ort_reporteTecnico&key=f&r=" & idReporte & "&id=" & array_respuesta(1) & "&acep=1','_self',);", True)
                        End If
                    End If
                Else
                    msg_Error.Visible = True
                    msg_Error.InnerHtml = str_respuesta
                End If
            Else
                msg_Error.Visible = True
                msg_Error.InnerHtml = str_respuesta
            End If
        Else
            msg_Error.Visible = True
            ' Neither idot nor idProgramacion is present, so there is nothing to attach the report
            ' to.
            msg_Error.InnerHtml = "<li>" + f_str_textoDesdeArchivoRecurso("res_mensajes", "reporteDSinOT") + "</li>"
        End If
    End Sub

    ''' <summary>
    ''' Empty hours default to 00:00 so the date and time pair is always complete. The end date is
    ''' pulled up to the start date when it is earlier or empty, so an end of 08/05 with a start of
    ''' 10/05 becomes 10/05. CDate parses the date with the server culture.
    ''' </summary>
    Protected Sub txt_inicio_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_inicio.TextChanged
        If txt_horaInicio.Text = "" Then
            txt_horaInicio.Text = "00:00"
        End If
        If txt_horaFin.Text = "" Then
            txt_horaFin.Text = "00:00"
        End If
        If Request.QueryString("idot") <> "" Then
            ' Technicians are reloaded only for work orders. Scheduled jobs load them in
            ' validarTiempoProgramacion.
            s_cargartecnicos(True)
        End If
        If txt_fin.Text <> "" Then
            If CDate(txt_fin.Text) < CDate(txt_inicio.Text) Then
                txt_fin.Text = txt_inicio.Text
            End If
        Else
            txt_fin.Text = txt_inicio.Text
        End If
    End Sub

    Protected Sub hActividad_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles hActividad.TextChanged
        If div_tiempos.Visible Then
            ' hActividad carries "id|…|description". Element 0 is the id and element 2 the display
            ' text. Element 1 is not read here.
            Dim array_hActividad As String() = hActividad.Text.Split("|")
            Dim drw_seleccion As DataRow()

            ' The table and its columns are built only on first use.
            If a_dtt_actividades Is Nothing Then
                a_dtt_actividades = New DataTable
                a_dtt_actividades.Columns.Add("actividad")
                a_dtt_actividades.Columns.Add("id")
                a_dtt_actividades.Columns.Add("duracion", GetType(Double))
                a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
            End If
            ' Single quotes are doubled so the id stays a valid string literal inside the
            ' DataTable.Select filter.
            drw_seleccion = a_dtt_actividades.Select("id='" & array_hActividad(0).Replace("'", "''") & "'")
            ' A repeated id is ignored, so each activity appears only once. s_ajustarTiempos runs
            ' only when a row was really added.
            If drw_seleccion.Length = 0 Then
                a_dtt_actividades.Rows.Add(a_dtt_actividades.NewRow)
                a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("actividad") = array_hActividad(2).ToString
                a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("id") = array_hActividad(0)
                ' New activities start with a duration of 1 and a start of 1/1/1900 until
                ' s_ajustarTiempos sets their times.
                a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("duracion") = 1
                a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("inicio") = #1/1/1900#
                s_ajustarTiempos("actualizar")
            End If

            ActualizaCheckItems()
        End If
        ' The entry box is cleared even when the times section is hidden.
        txt_actividades.Text = ""
    End Sub
    Protected Sub hCatalogo_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles hCatalogo.TextChanged
        If div_sugeridos.Visible Then
            ' Index 0 is treated as "no document chosen". Suggested items need a document type, so
            ' the catalogue picker is reset and a message is shown instead.
            If drp_documento.SelectedIndex > 0 Then
                msg_errorSug.Visible = False
                Dim array_hActividad As String() = hCatalogo.Text.Split("|")
                Dim drw_seleccion As DataRow()
                ' The table and its columns are built only on first use. A new item always starts
                ' with a quantity of 1.
                If a_dtt_catalogoSug Is Nothing Then
                    a_dtt_catalogoSug = New DataTable
                    a_dtt_catalogoSug.Columns.Add("tipoDocumento")
                    a_dtt_catalogoSug.Columns.Add("nombreDocumento")
                    a_dtt_catalogoSug.Columns.Add("catalogo")
                    a_dtt_catalogoSug.Columns.Add("id")
                    a_dtt_catalogoSug.Columns.Add("cantidad", GetType(Integer))
                End If
                drw_seleccion = a_dtt_catalogoSug.Select("id='" & array_hActividad(0).Replace("'", "''") & "'")
                If drw_seleccion.Length = 0 Then
                    a_dtt_catalogoSug.Rows.Add(a_dtt_catalogoSug.NewRow)
                    a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("tipoDocumento") = drp_documento.SelectedValue
                    ' The stored name is the tipoDocumento enum member in upper case. A value with
                    ' no matching member gives its number as text.
                    a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("nombreDocumento") = CType(CInt(drp_documento.SelectedValue), samm_logica.enu_tipoDocumento).ToString.ToUpper
                    a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("catalogo") = array_hActividad(2).ToString
                    a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("id") = array_hActividad(0)
                    a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("cantidad") = 1
                End If
                ' The catalogue display is refreshed even when the id was already in the list.
                s_ejecutaCatalogos(False)
                txt_listaCatalogos.Value = ""
            Else
                drp_tipoCatalogo.SelectedIndex = -1
                txt_listaCatalogos.Visible = False
                lbl_catalogo.Visible = False
                txt_listaCatalogos.Value = ""
                msg_errorSug.Visible = True
                msg_errorSug.InnerHtml = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "seleccioneDocumento") & "</li>"
            End If
        End If
    End Sub

    'inicializadores de actividades
    Protected Sub cbl_mostrarTodo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbl_mostrarTodo.CheckedChanged
        ' The list is reloaded before the checked items are refreshed, so that ActualizaCheckItems
        ' works on the new data.
        validarCheck()
        ActualizaCheckItems()
        ' "Select all" is hidden while the full catalogue is shown.
        If cbl_mostrarTodo.Checked = True Then
            cbl_selecTodo.Visible = False
        Else
            cbl_selecTodo.Visible = True
        End If
    End Sub

#End Region

#Region " Procedimientos "
    ''' <summary>
    ''' The full active catalogue is used when "show all" is checked or when a scheduled job is
    ''' open. Otherwise the work order's own activity list is used. Passing cbl_list skips rebinding
    ''' the lists, but the check script always runs.
    ''' </summary>
    Public Sub validarCheck(Optional ByVal cbl_list As CheckBoxList = Nothing)
        Dim dt_actividad As DataTable
        If cbl_mostrarTodo.Checked = True Or Request.QueryString("idProgramacion") > 0 Then
            ' categoria is aliased to the inventory code, so the full catalogue is grouped by that
            ' code. Quotes are stripped from the descriptions.
            dt_actividad = cat_catalogo_actividad.f_dttcat_catalogo_actividades("active=1 ", "", "id, id as idCatalogo,replace(replace([catalogo.actividad],'""',''),'''','') as textoDescripcion,cat_catalogo_actividad_codigoinventario as codigoInventario, cat_catalogo_actividad_codigoinventario as categoria", "")
            dt_actividad.TableName = "actividadesReporteUnificado"
            a_dtt_tiempos = dt_actividad
            If cbl_list Is Nothing Then
                inicializarActividadesTodas()
            End If
            s_ejecutaScriptCheck(dt_actividad)
        ElseIf CInt(Request.QueryString("idot")) > 0 Then
            dt_actividad = cat_catalogo_actividad.f_dtt_ejecutar_actividadesReporteUnificado(Request.QueryString("idot"), f_str_empresaActual, f_int_usuarioActual, "_actividadesReporteUnificado")
            ' An "Exception" column means the query failed, and the first cell of its first row
            ' holds the message text.
            If dt_actividad.Columns.Contains("Exception") Then
                Dim str_error As String = dt_actividad.Rows(0).Item(0)
                msg_Error.Visible = True
                msg_Error.InnerHtml = "<li>" & str_error & "</li><br />"
                cbl_mostrarTodo.Checked = True
                cbl_mostrarTodo.Enabled = False
                ' This recursion stops after one level, because cbl_mostrarTodo is now checked and
                ' the call takes the full-catalogue branch. The switch is disabled so the user
                ' cannot return to the failing work-order list.
                validarCheck()
            Else
                dt_actividad.TableName = "actividadesReporteUnificado"
                a_dtt_tiempos = dt_actividad
                If cbl_list Is Nothing Then
                    inicializarActividades()
                End If
            End If
            s_ejecutaScriptCheck(dt_actividad)
        End If
    End Sub

    ''' <summary>
    ''' Like validarCheck, but it never rebinds the lists and does not fall back to the full
    ''' catalogue on error. Its catalogue query has no active=1 filter, so inactive activities are
    ''' included too.
    ''' </summary>
    Public Sub validarCheckPost(Optional ByVal cbl_list As CheckBoxList = Nothing)
        Dim dt_actividad As DataTable
        If cbl_mostrarTodo.Checked = True Or Request.QueryString("idProgramacion") > 0 Then
            dt_actividad = cat_catalogo_actividad.f_dttcat_catalogo_actividades("", "", "id, id as idCatalogo,replace(replace([catalogo.actividad],'""',''),'''','') as textoDescripcion,cat_catalogo_actividad_codigoinventario as codigoInventario,cat_catalogo_actividad_codigoInventario as categoria", "")
            dt_actividad.TableName = "actividadesReporteUnificado"
            a_dtt_tiempos = dt_actividad
            s_ejecutaScriptCheck(dt_actividad)
        ElseIf CInt(Request.QueryString("idot")) > 0 Then
            dt_actividad = cat_catalogo_actividad.f_dtt_ejecutar_actividadesReporteUnificado(Request.QueryString("idot"), f_str_empresaActual, f_int_usuarioActual, "_actividadesReporteUnificado")
            If dt_actividad.Columns.Contains("Exception") Then
                Dim str_error As String = dt_actividad.Rows(0).Item(0)
                msg_Error.Visible = True
                msg_Error.InnerHtml = "<li>" & str_error & "</li><br />"
            Else
                dt_actividad.TableName = "actividadesReporteUnificado"
                a_dtt_tiempos = dt_actividad
            End If
            s_ejecutaScriptCheck(dt_actividad)
        End If
    End Sub

    ''' <summary>
    ''' Dates, hours and work text come from the first scheduling row. When no row matches, nothing
    ''' changes. Activities are loaded before technicians, and the check section is hidden for
    ''' scheduled jobs.
    ''' </summary>
    Public Sub validarTiempoProgramacion()
        Dim dtt_programacion As DataTable = ort_programacion.f_dtt_infoProgramaciones("id =" & CInt(Request.QueryString("idProgramacion")), f_str_empresaActual)

        If dtt_programacion.Rows.Count > 0 Then
            txt_inicio.Text = FormatDateTime(dtt_programacion.Rows(0)("desde_fh"), DateFormat.ShortDate)
            txt_fin.Text = FormatDateTime(dtt_programacion.Rows(0)("hasta_fh"), DateFormat.ShortDate)
            txt_horaInicio.Text = FormatDateTime(dtt_programacion.Rows(0)("desde_fh"), DateFormat.ShortTime)
            txt_horaFin.Text = FormatDateTime(dtt_programacion.Rows(0)("hasta_fh"), DateFormat.ShortTime)
            ' The scheduling name and comment are joined with a single space.
            txt_trabajos.Text = dtt_programacion.Rows(0)("programacion") & " " & dtt_programacion.Rows(0)("comentario")
            validarCheck()
            s_cargartecnicos(True)
            div_chequeo.Visible = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' This runs on every load of the meter field. An equipment id of 0 means the work order has no
    ''' equipment, so no placeholder is set.
    ''' </summary>
    Protected Sub txt_horometro_Load(sender As Object, e As EventArgs) Handles txt_horometro.Load
        Dim doc_ot As New doc_documento_ot(CInt(Request.QueryString("idot")), -1)

        If doc_ot.a_int_id_equipo <> 0 Then
            Dim equ_equipoR As New equ_equipo(doc_ot.a_int_id_equipo, f_int_usuarioActual)
            ' The equipment is kept in a_equ_equipo for later use during the same request.
            a_equ_equipo = equ_equipoR
            Dim horometroAc As Double = equ_equipoR.a_dbl_horometroActual.ToString
            Dim fechaHoro As String = equ_equipoR.a_dat_ultimaLectura_fh.ToString
            ' The placeholder shows the last meter reading and its date as a hint. It does not
            ' fill a value.
            txt_horometro.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas", "ultimoHorometro") & ": " & horometroAc & " | " & f_str_textoDesdeArchivoRecurso("res_etiquetas", "fechaHorometro") & ": " & fechaHoro)
        Else
            lbl_sinEquipos.Visible = True
            lbl_sinEquipos.InnerText = "No existen equipos asociados"
        End If
    End Sub


    Public Sub inicializarActividades()
        If a_dtt_tiempos.Rows.Count <> 0 Then
            If a_dtt_tiempos.Columns.Contains("categoria") Then 'condicionador para la estructura agrupada de los datos
                Dim view_actividades As DataView = New DataView(a_dtt_tiempos, "", "", DataViewRowState.CurrentRows)
                For Each dr_cat As DataRow In view_actividades.ToTable(True, "categoria").Rows
                    ' One header row is added per distinct categoria, using the category as its
                    ' text and value, so the bound list shows the activities grouped.
                    Dim dr_nueva As DataRow = a_dtt_tiempos.NewRow
                    dr_nueva.Item("categoria") = dr_cat("categoria")
                    dr_nueva.Item("textoDescripcion") = dr_cat("categoria")
                    dr_nueva.Item("codigoInventario") = dr_cat("categoria")
                    a_dtt_tiempos.Rows.Add(dr_nueva)
                Next

                ' Header rows have no idCatalogo, and a DataView sorts nulls first, so sorting by
                ' categoria then idCatalogo puts each header directly above its own activities.
                ' ToTable makes a new sorted copy that replaces a_dtt_tiempos.
                a_dtt_tiempos = New DataView(a_dtt_tiempos, "", "categoria, idCatalogo", DataViewRowState.CurrentRows).ToTable
                ' The limit counts the added header rows. For example, two categories holding 3
                ' and 4 activities give 7 + 2 = 9 rows to compare with a_int_cantidadReg.
                If a_dtt_tiempos.Rows.Count <= a_int_cantidadReg Then
                    cbl_actividades.Visible = True
                    cbl_actividadesTodas.Visible = False
                    lbl_tiemposMsg.Visible = False
                    cbl_actividades.DataSource = a_dtt_tiempos
                    cbl_actividades.DataTextField = "textoDescripcion"
                    cbl_actividades.DataValueField = "codigoInventario"
                    cbl_actividades.DataBind()
                    txt_actividades.Visible = False
                    For Each dr_cat As DataRow In view_actividades.ToTable(True, "categoria").Rows
                        Dim newItem As New ListItem
                        newItem.Value = dr_cat("categoria")
                        newItem.Text = dr_cat("categoria")
                        ' ListItem equality compares both Value and Text, so only the header rows
                        ' built from the category match here. They are disabled and styled so they
                        ' cannot be checked.
                        If cbl_actividades.Items.Contains(newItem) Then
                            cbl_actividades.Items.FindByValue(newItem.Text).Enabled = False
                            cbl_actividades.Items.FindByValue(newItem.Text).Attributes.Add("style", "font-weight: bold; color:#28679d; font-size:12px;")
                        End If
                    Next
                Else
                    ' Over the limit, the list is not rebound, and activities must be added
                    ' through txt_actividades instead.
                    cbl_actividades.Visible = True
                    cbl_actividadesTodas.Visible = False
                    lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "agregarActManual")
                    lbl_tiemposMsg.Visible = True
                    txt_actividades.Visible = True
                End If
            ElseIf a_dtt_tiempos.Rows.Count <= a_int_cantidadReg Then
                cbl_actividades.Visible = True
                cbl_actividadesTodas.Visible = False
                lbl_tiemposMsg.Visible = False
                cbl_actividades.DataSource = a_dtt_tiempos
                cbl_actividades.DataTextField = "textoDescripcion"
                cbl_actividades.DataValueField = "codigoInventario"
                cbl_actividades.DataBind()
                txt_actividades.Visible = False
            Else
                cbl_actividades.Visible = True
                cbl_actividadesTodas.Visible = False
                lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "agregarActManual")
                lbl_tiemposMsg.Visible = True
                txt_actividades.Visible = True
            End If
        Else
            ' With no activities, only the message is shown and the list visibility is left as it
            ' was.
            lbl_tiemposMsg.Visible = True
            lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "sinActividades")
        End If

    End Sub
    ''' <summary>
    ''' Same rules as inicializarActividades, but it binds cbl_actividadesTodas and hides
    ''' cbl_actividades. Its empty-list message key is sinActividadesT.
    ''' </summary>
    Public Sub inicializarActividadesTodas()
        If a_dtt_tiempos.Rows.Count <> 0 Then
            If a_dtt_tiempos.Columns.Contains("categoria") Then 'condicionador para la estructura agrupada de los datos
                Dim view_actividades As DataView = New DataView(a_dtt_tiempos, "", "", DataViewRowState.CurrentRows)
                For Each dr_cat As DataRow In view_actividades.ToTable(True, "categoria").Rows
                    Dim dr_nueva As DataRow = a_dtt_tiempos.NewRow
                    dr_nueva.Item("categoria") = dr_cat("categoria")
                    dr_nueva.Item("textoDescripcion") = dr_cat("categoria")
                    dr_nueva.Item("codigoInventario") = dr_cat("categoria")
                    a_dtt_tiempos.Rows.Add(dr_nueva)
                Next

                a_dtt_tiempos = New DataView(a_dtt_tiempos, "", "categoria, idCatalogo", DataViewRowState.CurrentRows).ToTable
                If a_dtt_tiempos.Rows.Count <= a_int_cantidadReg Then
                    cbl_actividades.Visible = False
                    cbl_actividadesTodas.Visible = True
                    lbl_tiemposMsg.Visible = False
                    cbl_actividadesTodas.DataSource = a_dtt_tiempos
                    cbl_actividadesTodas.DataTextField = "textoDescripcion"
                    cbl_actividadesTodas.DataValueField = "codigoInventario"
                    cbl_actividadesTodas.DataBind()
                    txt_actividades.Visible = False
                    For Each dr_cat As DataRow In view_actividades.ToTable(True, "categoria").Rows
                        Dim newItem As New ListItem
                        newItem.Value = dr_cat("categoria")
                        newItem.Text = dr_cat("categoria")
                        If cbl_actividadesTodas.Items.Contains(newItem) Then
                            cbl_actividadesTodas.Items.FindByValue(newItem.Text).Enabled = False
                            cbl_actividadesTodas.Items.FindByValue(newItem.Text).Attributes.Add("style", "font-weight: bold; color:#28679d; font-size:12px;")
                        End If
                    Next
                Else
                    cbl_actividades.Visible = False
                    cbl_actividadesTodas.Visible = True
                    lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "agregarActManual")
                    lbl_tiemposMsg.Visible = True
                    txt_actividades.Visible = True
                End If
            ElseIf a_dtt_tiempos.Rows.Count <= a_int_cantidadReg Then
                cbl_actividades.Visible = False
                cbl_actividadesTodas.Visible = True
                lbl_tiemposMsg.Visible = False
                cbl_actividadesTodas.DataSource = a_dtt_tiempos
                cbl_actividadesTodas.DataTextField = "textoDescripcion"
                cbl_actividadesTodas.DataValueField = "codigoInventario"
                cbl_actividadesTodas.DataBind()
                txt_actividades.Visible = False
            Else
                cbl_actividades.Visible = False
                cbl_actividadesTodas.Visible = True
                lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "agregarActManual")
                lbl_tiemposMsg.Visible = True
                txt_actividades.Visible = True
            End If
        Else
            lbl_tiemposMsg.Visible = True
            lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "sinActividadesT")
        End If

    End Sub
    ''' <summary>
    ''' Times are recalculated only once an activity has been added in this request.
    ''' </summary>
    Protected Sub txt_fin_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_fin.TextChanged
        If IsNothing(a_dtt_actividades) = False Then
            s_ajustarTiempos("actualizar")
        End If
    End Sub
End Class
