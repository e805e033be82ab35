Namespace samm_controles

    ''' <summary>
    ''' Muestra o exporta un reporte (controles/rep/reportView.ascx): el reporte r de rep_reporte con los
    ''' datos del registro id (de su tabla, o de la tabla t si el reporte no nombra una) y las filas de su
    ''' tabla de detalle (id_documento = id); con acep=1, la firma guardada para ese registro y reporte.
    ''' exportPDF=1 entrega el PDF del renderizador como descarga.
    ''' </summary>
    Public Class controles_rep_reportView
        Inherits UserControl

        Protected WithEvents lbl_mensaje As Label
        Protected WithEvents ltl_reporte As Literal
        Protected WithEvents img_firma As WebControls.Image
        Protected WithEvents hyp_exportar As HyperLink

        Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            Dim l_int_id As Integer = CInt(Val(Request.QueryString("id")))
            Dim l_obj_reporte As New rep_reporte(CInt(Val(Request.QueryString("r"))), samm_web.web.f_int_usuarioActual())
            Dim l_str_tabla As String = If(String.IsNullOrEmpty(l_obj_reporte.a_str_tabla), Request.QueryString("t"), l_obj_reporte.a_str_tabla)
            If l_obj_reporte.a_int_id = 0 OrElse Not Text.RegularExpressions.Regex.IsMatch(If(l_str_tabla, ""), "^[\w.]+$") Then
                lbl_mensaje.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_mensajes", "reporteNoExiste")
                Return
            End If
            Dim l_dtt_registro As DataTable = ConexionBD.f_dtt_consultar("select * from [view_" & l_str_tabla & "] where id=@p0", l_int_id)
            Dim l_dtt_filas As DataTable = If(String.IsNullOrEmpty(l_obj_reporte.a_str_detalle), Nothing,
                ConexionBD.f_dtt_consultar("select * from [view_" & l_obj_reporte.a_str_detalle & "] where id_documento=@p0 and active=1", l_int_id))
            If Request.QueryString("exportPDF") = "1" Then
                Response.Clear()
                Response.ContentType = "application/pdf"
                Response.AddHeader("Content-Disposition", "attachment; filename=reporte" & l_obj_reporte.a_int_id & ".pdf")
                Response.BinaryWrite(Informes.Renderizador.Renderizar("PDF", l_obj_reporte.a_str_reporte, l_dtt_registro, l_dtt_filas))
                Response.End()
                Return
            End If
            ltl_reporte.Text = Text.Encoding.UTF8.GetString(Informes.Renderizador.Renderizar("HTML", l_obj_reporte.a_str_reporte, l_dtt_registro, l_dtt_filas))
            hyp_exportar.NavigateUrl = Request.RawUrl & "&exportPDF=1"
            If Request.QueryString("acep") = "1" Then
                img_firma.ImageUrl = CStr(ConexionBD.f_obj_ejecutar(Nothing, "select firma from gen_firma where id_registro=@p0 and id_reporte=@p1 and active=1 order by id desc", l_int_id, l_obj_reporte.a_int_id))
                img_firma.Visible = img_firma.ImageUrl <> ""
            End If
        End Sub

    End Class

End Namespace
