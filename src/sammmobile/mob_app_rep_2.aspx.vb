Imports capadatos.samm_datos
Imports samm_web.web
Imports samm_logica
Imports System.Web.UI.WebControls
Partial Class mob_app_rep_2
    Inherits FormularioMobile
    ''' <summary>
    ''' Runs its setup only on the first request, so postbacks keep the labels and grid rows
    ''' restored from view state. Report data loads only when query string "r" is present and
    ''' numeric; otherwise only the captions and the sign link are prepared.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            s_inicializarControles()
            If Request.QueryString("r") <> "" Then
                If IsNumeric(Request.QueryString("r")) Then
                    s_cargarcontroles()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the captions from the "res_etiquetas_mobile" resource file, then decides how the sign
    ''' link appears. The link is hidden unless the browser user agent contains "Android" and "r" is
    ''' numeric. It is shown but disabled when the current role lacks the "firmar" toolbar
    ''' permission on "ort_reporteTecnico".
    ''' </summary>
    Private Sub s_inicializarControles()
        Dim objSeguridad As New Seguridad
        HyperLink2.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_menu")
        HyperLink1.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_volver")
        lbl_paso2.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "txt_paso2")
        lbl_otT.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "ot_Abreviado") & ":"
        lbl_clienteT.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "ter_tercero_tercero_cliente") & ":"
        btnAceptar.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "btn_aceptar")
        objSeguridad.s_setPermisos(CInt(f_str_rolActual()))
        '-- firmar ----
        If (Request.ServerVariables("HTTP_USER_AGENT") & "").Contains("Android") AndAlso IsNumeric(Request.QueryString("r")) Then
            If objSeguridad.f_bol_tienePermisoEnBarraHerramientas(CInt(f_str_rolActual()), "ort_reporteTecnico", "firmar") Then
                ' Builds an Android intent link. S.par packs the report id, the table name, the
                ' site and the current user, separated by "|". S.reg carries the full URL of this
                ' page. S.det carries the summary built by f_str_detalleReporteTecnico. The values
                ' are concatenated as they are.
                lbl_firmar.Text = "<a  class='lnk_barraHerramientas' href='intent://signature-app.example/firmar#Intent;scheme=http;package=com.example.sammfirma;" & _
                                       "S.par=" & Request.QueryString("r") & "|ort_reportetecnico|" & samm_web.web.f_str_sitioWeb() & "|" & f_int_usuarioActual & ";" & _
                                        "S.reg=" & HttpContext.Current.Request.Url.AbsoluteUri & ";" & _
                                        "S.det=" & f_str_detalleReporteTecnico(CInt(Request.QueryString("r"))) & ";" & _
                                        "end;' >" & f_str_textoRecurso("res_etiquetas", "firmar") & "</a>"
                lbl_firmar.Enabled = True
            Else
                lbl_firmar.Enabled = False
            End If
        Else
            lbl_firmar.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Loads the technical report named by "r" and its scheduling rows. The first row supplies the
    ''' work order whose prefix, number and client fill the header labels. The method then points
    ''' the back link at rep_1.aspx for the same report and fills the time grid.
    ''' </summary>
    Public Sub s_cargarcontroles()
        Dim objReporte As New ort_reporteTecnico(CInt(Request.QueryString("r")), -1)
        Dim dtt_tabla As DataTable
        dtt_tabla = ort_programacion.f_dttort_programaciones("id_reporteTecnico=" & objReporte.a_int_id, "", "", f_str_empresaActual)
        ' With no scheduling rows, the header labels and the grid stay empty, and the back link
        ' keeps its design-time target.
        If dtt_tabla.Rows.Count = 0 Then Return
        Dim objOt As New doc_documento_ot(CInt(dtt_tabla.Rows(0)("id_documento.ot")), -1)
        Me.lblOT.Text = objOt.a_str_prefijo & " - " & objOt.a_int_documento_numero

        Dim objTercero As New ter_tercero(objOt.a_int_id_tercero_cliente, -1)
        Me.lblCliente.Text = objTercero.a_str_tercero
        HyperLink1.NavigateUrl = "rep_1.aspx?r=" & Request.QueryString("r")
        s_cargarGrilla()
    End Sub
    Private Sub s_cargarGrilla()
        Dim dtt_grilla As DataTable
        ' Rows are ordered by id_usuario and then desde_fh. hasta_h is desde_fh plus duracion
        ' hours, formatted with style 108 and cut to HH:mm. For example, 08:00 with duracion 1.5
        ' gives "09:30".
        dtt_grilla = ort_programacion.f_dttort_programaciones("id_reporteTecnico=" & CInt(Request.QueryString("r")), "id_usuario,desde_fh", "id,[id_catalogo.actividad],desde_fh,[cat_catalogo.actividad_catalogo.actividad],duracion,seg_usuario_nombre,[cat_catalogo.actividad_duracionestimada] as duracionestimada_actividad,id_usuario, CONVERT(varchar(5),(dateadd(second,(duracion*3600),desde_fh)),108)  as 'hasta_h'", f_str_empresaActual("ort_programacion"))
        Dim idx As Integer = 0
        Dim int_responsable As Integer = 0

        ' Keeps only the rows of the first user in sort order. With users [5,5,7,7]: rows 0 and 1
        ' pass and int_responsable becomes 5. At index 2, user 7 differs, so int_responsable
        ' becomes -1 and the row is removed. Because -1 matches no later user, every following row
        ' is removed as well. idx does not advance after a removal, since the next row shifts into
        ' the same index.
        Do While idx < dtt_grilla.Rows.Count
            If int_responsable <> dtt_grilla.Rows(idx)("id_usuario") Then
                If idx > 0 Then
                    int_responsable = -1
                    dtt_grilla.Rows.Remove(dtt_grilla.Rows(idx))
                Else
                    int_responsable = dtt_grilla.Rows(idx)("id_usuario")
                    idx = idx + 1
                End If
            Else
                idx = idx + 1
            End If
        Loop
        With Me.grvTiempos
            ' These keys are read back per row by f_dtt_GrillaATabla when saving.
            .DataKeyNames = New String() {"id", "id_catalogo.actividad"}
            .DataSource = dtt_grilla
            .DataBind()
        End With
    End Sub
    Public Sub s_guardarTiempos()
        Dim objReporte As New ort_reporteTecnico(CInt(Request.QueryString("r")), f_int_usuarioActual)
        Dim objProgramacion As ort_programacion
        Dim dtt_tabla As DataTable
        ' Picks the earliest scheduling entry of type 6 for this report that started before the
        ' current server time. Its start time is passed to the save routine.
        dtt_tabla = ort_programacion.f_dttort_programaciones("desde_fh<getdate() and id_tipoProgramacion=6 and [id_reporteTecnico]=" & objReporte.a_int_id, "desde_fh", "top 1 id,desde_fh,duracion", f_str_empresaActual("ort_programacion"))
        If dtt_tabla.Rows.Count > 0 Then
            objProgramacion = New ort_programacion(CInt(dtt_tabla.Rows(0)("id")), f_int_usuarioActual)
            Dim str_Mensaje As String
            str_Mensaje = Reporte.f_str_guardarTiempos(objProgramacion, _
                                                       f_dtt_GrillaATabla, _
                                                       CDate(dtt_tabla.Rows(0)("desde_fh")), _
                                                       f_int_usuarioActual, f_str_empresaActual("ort_programacion"), _
                                                       f_str_licencia(True), _
                                                       True)
            ' An empty message means the save succeeded, and the user moves on to rep_3.aspx. If
            ' no type-6 entry exists, nothing is saved and no message is shown.
            If str_Mensaje <> "" Then
                lbl_mensaje.Text = str_Mensaje
            Else
                Response.Redirect("rep_3.aspx?r=" & objReporte.a_int_id)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns each grid row into a table row. Cell 0 holds the row's start date and time. The
    ''' txtCantidad box holds the end time of day on the same date. For example, start 08:00 and
    ''' input "09:30" give hasta_h at 09:30 that day and cantidad (90 minutes)/60 = 1.5 hours. An
    ''' end earlier than the start gives a negative cantidad.
    ''' </summary>
    Public Function f_dtt_GrillaATabla() As DataTable
        Dim txt_Cantidad As System.Web.UI.WebControls.TextBox = Nothing
        f_dtt_GrillaATabla = New DataTable
        With f_dtt_GrillaATabla
            .Columns.Add("id")
            .Columns.Add("cantidad")
            .Columns.Add("id_catalogoActividad")
            .Columns.Add("hasta_h")
        End With
        Dim drw_filaTiempo As DataRow
        For Each grw_fila As GridViewRow In Me.grvTiempos.Rows
            txt_Cantidad = CType(grw_fila.Cells(1).FindControl("txtCantidad"), System.Web.UI.WebControls.TextBox)
            drw_filaTiempo = f_dtt_GrillaATabla.NewRow
            drw_filaTiempo("id") = Me.grvTiempos.DataKeys(grw_fila.RowIndex).Item("id")
            drw_filaTiempo("id_catalogoActividad") = Me.grvTiempos.DataKeys(grw_fila.RowIndex).Item("id_catalogo.actividad")
            ' The date part is formatted as dd/MM/yyyy, joined with the typed time, and parsed
            ' again by CDate under the current culture.
            drw_filaTiempo("hasta_h") = CDate(CDate(grw_fila.Cells(0).Text).ToString("dd/MM/yyyy") & " " & txt_Cantidad.Text)
            drw_filaTiempo("cantidad") = (CDate(CDate(grw_fila.Cells(0).Text).ToString("dd/MM/yyyy") & " " & txt_Cantidad.Text) - CDate(grw_fila.Cells(0).Text)).TotalMinutes / 60
            f_dtt_GrillaATabla.Rows.Add(drw_filaTiempo)
        Next
    End Function
    ''' <summary>
    ''' Header cells whose text has the form "file,key" are replaced with that resource text. Only
    ''' the first two comma-separated parts are used. Each data row's textbox gets a keypress filter
    ''' that receives the current culture's decimal separator.
    ''' </summary>
    Protected Sub grvTiempos_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grvTiempos.RowDataBound
        If e.Row.RowType = DataControlRowType.Header Then
            For int_i As Integer = 0 To e.Row.Cells.Count - 1
                If e.Row.Cells(int_i).Text.Contains(",") Then
                    e.Row.Cells(int_i).Text = samm_web.web.f_str_textoDesdeArchivoRecurso(e.Row.Cells(int_i).Text.Split(","c)(0), e.Row.Cells(int_i).Text.Split(","c)(1))
                End If
            Next
        End If
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim txt_Cantidad As System.Web.UI.WebControls.TextBox = CType(e.Row.FindControl("txtCantidad"), System.Web.UI.WebControls.TextBox)
            txt_Cantidad.Attributes("onKeyPress") = "javascript: return pulsaNumero(event,this.id,false,false,'" & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & "');"
        End If
    End Sub
    Sub s_quitarActividad()

    End Sub
    Protected Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        ' Saving runs only when every validator on the page passes.
        If Page.IsValid Then s_guardarTiempos()
    End Sub
    ''' <summary>
    ''' Returns "documents|works|earliest start|total duration". The document list joins the
    ''' "documento" values of rows with ot&gt;0, using commas. The works text comes from the first
    ''' row of the unfiltered table. The minimum start and the summed duration are computed over all
    ''' rows, because the "1=1" filter matches every row.
    ''' </summary>
    Private Function f_str_detalleReporteTecnico(ByVal p_int_id As Integer) As String
        Dim str_detalle As String = ""
        Dim odtt_dato As DataTable
        odtt_dato = ort_programacion.f_dttort_programaciones("active=1 and id_reportetecnico=" & p_int_id, "desde_fh asc ", "ort_reportetecnico_trabajos as trabajos,[id_documento.ot] as ot,doc_documento_ot_prefijo+'-'+cast(doc_documento_ot_documento_numero as varchar(50)) as documento , desde_fh as inicio,  duracion", "")
        odtt_dato.DefaultView.RowFilter = "ot>0"
        str_detalle = samm_logica.Miscelanea.f_str_campoToComas(odtt_dato.DefaultView.ToTable, "documento", ",")
        str_detalle = str_detalle & "|" & If(odtt_dato.Rows.Count > 0, odtt_dato.Rows(0).Item("trabajos"), "")
        str_detalle = str_detalle & "|" & odtt_dato.Compute("min(inicio)", "1=1")
        str_detalle = str_detalle & "|" & odtt_dato.Compute("sum(duracion)", "1=1")
        Return str_detalle
    End Function
End Class
