Imports samm_web.web
Imports capadatos.samm_datos
Imports System.Data
Partial Class mob_app_sols
    Inherits FormularioMobile
    ''' <summary>
    ''' On the first request only, sets the captions and binds the list in its default mode, which
    ''' is restricted to the user's own work orders.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            s_inicializarControles()
            s_bindSolicitudes(False)
        End If
    End Sub
    Private Sub s_inicializarControles()
        HyperLink1.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_menu")
        chb_verTodas.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "verTodas")
    End Sub
    ''' <summary>
    ''' Binds open requests, meaning those whose status code is neither CER nor CAN, newest
    ''' modification first. Each row gets prefijo_OT and id_OT from the first work order linked to
    ''' the request. Each mode runs a narrower query first and falls back to a broader one when it
    ''' returns no rows.
    ''' </summary>
    Sub s_bindSolicitudes(ByVal p_bol_verTodas As Boolean)
        Dim dtt_tabla As DataTable
        With Me.grvSolicitudes
            If p_bol_verTodas = True Then
                ' "See all" mode: open requests whose client is a third party for which the
                ' current user is an active contact.
                dtt_tabla = doc_documento_solicitud.f_dttdoc_documento_solicitudes("doc_documento_solicitud_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CER' and doc_documento_solicitud_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CAN' and doc_documento_solicitud_id_tercero_cliente in " & _
                                                                                   "(select id_tercero from ter_contacto where ter_contacto.active=1 and id_usuario=" & f_int_usuarioActual() & ")", "fechaModificacion desc",
                                                                                   "id as [id],doc_documento_solicitud_prefijo as [prefijo]," & _
                                                                                   "(select top 1 prefijo + ' - ' + convert(varchar,documento_numero) from [doc_documento] inner join [doc_documento.ot] on doc_documento.id=[doc_documento.ot].id where id_documento=view_doc_documento_solicitud.id) as [prefijo_OT]," & _
                                                                                   "(select top 1 doc_documento.id from [doc_documento] inner join [doc_documento.ot] on doc_documento.id=[doc_documento.ot].id where id_documento=view_doc_documento_solicitud.id) as [id_OT]," & _
                                                                                   "doc_documento_solicitud_documento_numero as [numero]," & _
                                                                                   "doc_documento_solicitud_ter_tercero_cliente_tercero as Cliente,equ_equipo_equipo as Equipo", f_str_empresaActual("doc_documento.solicitud"))
                If dtt_tabla.Rows.Count > 0 Then
                    .DataSource = dtt_tabla
                Else
                    ' Fallback when the user is an active contact of no matching client: all open
                    ' requests, with no contact restriction.
                    .DataSource = doc_documento_solicitud.f_dttdoc_documento_solicitudes("doc_documento_solicitud_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CER' and doc_documento_solicitud_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CAN'", "fechaModificacion desc",
                                                                                  "id as [id],doc_documento_solicitud_prefijo as [prefijo]," & _
                                                                                  "(select top 1 prefijo + ' - ' + convert(varchar,documento_numero) from [doc_documento] inner join [doc_documento.ot] on doc_documento.id=[doc_documento.ot].id where id_documento=view_doc_documento_solicitud.id) as [prefijo_OT]," & _
                                                                                  "(select top 1 doc_documento.id from [doc_documento] inner join [doc_documento.ot] on doc_documento.id=[doc_documento.ot].id where id_documento=view_doc_documento_solicitud.id) as [id_OT]," & _
                                                                                  "doc_documento_solicitud_documento_numero as [numero]," & _
                                                                                  "doc_documento_solicitud_ter_tercero_cliente_tercero as Cliente,equ_equipo_equipo as Equipo", f_str_empresaActual("doc_documento.solicitud"))
                End If
            Else
                Dim dtt_OT As DataTable
                ' Default mode: collects the request ids of open work orders (not CER or CAN) in
                ' which the current user has at least one scheduling entry.
                dtt_OT = doc_documento_ot.f_dttdoc_documento_otes("id in (select [id_documento.ot] from ort_programacion where id_usuario=" & f_int_usuarioActual() & ") and doc_documento_ot_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CER' and doc_documento_ot_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CAN'", "", "doc_documento_ot_id_documento as id_documento", f_str_empresaActual("doc_documento"))
                Dim str_ids As String
                str_ids = samm_logica.Miscelanea.f_str_campoToComas(dtt_OT, "id_documento", ",")
                dtt_tabla = doc_documento_solicitud.f_dttdoc_documento_solicitudes("doc_documento_solicitud_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CER' and doc_documento_solicitud_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CAN'" & _
                                                                                   "and doc_documento_solicitud_id_tercero_cliente in " & _
                                                                                   "(select id_tercero from ter_contacto where ter_contacto.active=1 and id_usuario=" & f_int_usuarioActual & ")" & _
                                                                                   " and id in (" & IIf(str_ids = "", "0", str_ids) & ") ", "fechaModificacion desc",
                                                                                   "id as [id],doc_documento_solicitud_prefijo as [prefijo]," & _
                                                                                   "(select top 1 prefijo + ' - ' + convert(varchar,documento_numero) from [doc_documento] inner join [doc_documento.ot] on doc_documento.id=[doc_documento.ot].id where id_documento=view_doc_documento_solicitud.id) as [prefijo_OT]," & _
                                                                                   "(select top 1 doc_documento.id from [doc_documento] inner join [doc_documento.ot] on doc_documento.id=[doc_documento.ot].id where id_documento=view_doc_documento_solicitud.id) as [id_OT]," & _
                                                                                   "doc_documento_solicitud_documento_numero as [numero]," & _
                                                                                   "doc_documento_solicitud_ter_tercero_cliente_tercero as Cliente,equ_equipo_equipo as Equipo", f_str_empresaActual("doc_documento.solicitud"))
                If dtt_tabla.Rows.Count > 0 Then
                    .DataSource = dtt_tabla
                Else
                    ' Fallback keeps the work-order id list but drops the active-contact
                    ' restriction on the client.
                    .DataSource = doc_documento_solicitud.f_dttdoc_documento_solicitudes("doc_documento_solicitud_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CER' and doc_documento_solicitud_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CAN' and id in (" & IIf(str_ids = "", "0", str_ids) & ") ", "fechaModificacion desc",
                                                                               "id as [id],doc_documento_solicitud_prefijo as [prefijo]," & _
                                                                               "(select top 1 prefijo + ' - ' + convert(varchar,documento_numero) from [doc_documento] inner join [doc_documento.ot] on doc_documento.id=[doc_documento.ot].id where id_documento=view_doc_documento_solicitud.id) as [prefijo_OT]," & _
                                                                               "(select top 1 doc_documento.id from [doc_documento] inner join [doc_documento.ot] on doc_documento.id=[doc_documento.ot].id where id_documento=view_doc_documento_solicitud.id) as [id_OT]," & _
                                                                               "doc_documento_solicitud_documento_numero as [numero]," & _
                                                                               "doc_documento_solicitud_ter_tercero_cliente_tercero as Cliente,equ_equipo_equipo as Equipo", f_str_empresaActual("doc_documento.solicitud"))
                End If
            End If
            ' A single bind call serves all four branches, since each one only sets DataSource.
            .DataBind()
        End With
    End Sub
    Protected Sub chb_verTodas_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_verTodas.CheckedChanged
        ' Rebinds in the mode chosen by the checkbox. The grid's page index is left unchanged.
        s_bindSolicitudes(chb_verTodas.Checked)
    End Sub
    Protected Sub grvSolicitudes_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grvSolicitudes.PageIndexChanging
        ' The data source is not kept across postbacks, so the new page index is set first. The
        ' same query is then run again for the current checkbox mode.
        grvSolicitudes.PageIndex = e.NewPageIndex
        s_bindSolicitudes(chb_verTodas.Checked)
    End Sub
End Class
