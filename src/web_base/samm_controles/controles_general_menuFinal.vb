Namespace samm_controles

    ''' <summary>
    ''' Menú de las páginas maestras (controles/general/menuFinal.ascx): las funcionalidades de menú
    ''' (gui_funcionalidad, esmenu=1) que el rol del usuario tiene en seg_permiso, cada una por
    ''' servicios/img_rdrmnu.aspx, que la guarda como reciente; y la reciente (preferencia
    ''' samm_menuReciente: "&lt;funcionalidad&gt;;::;#&lt;color&gt;;::;&lt;ruta&gt;").
    ''' </summary>
    Public Class controles_general_menuFinal
        Inherits UserControl

        Protected WithEvents rpt_menu As Repeater
        Protected WithEvents pan_reciente As Panel
        Protected WithEvents hyp_reciente As HyperLink

        Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            rpt_menu.DataSource = ConexionBD.f_dtt_consultar("select id, funcionalidad, ruta, color from gui_funcionalidad where esmenu=1 and active=1 and ruta<>'' and id_empresa=@p0" &
                                                            " and id in (select id_funcionalidad from seg_permiso where id_rol=@p1 and active=1) order by orden, id",
                                                            CInt(samm_web.web.f_str_empresaActual("gui_funcionalidad")), CInt(samm_web.web.f_str_rolActual()))
            rpt_menu.DataBind()
            Dim l_arr_reciente As String() = Split(samm_web.web.f_str_leerPreferencia("samm_menuReciente"), ";::;")
            pan_reciente.Visible = l_arr_reciente.Length = 3
            If Not pan_reciente.Visible Then Return
            hyp_reciente.Text = l_arr_reciente(0)
            hyp_reciente.Style("border-left-color") = l_arr_reciente(1)
            hyp_reciente.NavigateUrl = l_arr_reciente(2)
        End Sub

        ''' <summary>Enlace de una funcionalidad del menú, por la redirección que la guarda como reciente.</summary>
        Protected Function f_str_enlace(ByVal p_obj_fila As Object) As String
            Dim l_drv As DataRowView = CType(p_obj_fila, DataRowView)
            Return ResolveUrl("~/servicios/img_rdrmnu.aspx") & "?rdr=" & HttpUtility.UrlEncode(CStr(l_drv("ruta"))) &
                   "&func=" & HttpUtility.UrlEncode(CStr(l_drv("funcionalidad"))) & "&col=" & HttpUtility.UrlEncode(CStr(l_drv("color")))
        End Function

    End Class

End Namespace
