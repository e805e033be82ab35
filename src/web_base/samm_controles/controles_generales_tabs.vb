Namespace samm_controles

    ''' <summary>
    ''' Pestañas de las páginas de grilla y formulario (controles/general/tabs.ascx): una lnk_&lt;control&gt;
    ''' por pestaña que el rol puede ver de la funcionalidad de la página (gui_funcionalidad), la
    ''' primera el formulario principal. Al elegir una avisa MostrarTab con el control como CommandArgument.
    ''' </summary>
    Public Class controles_generales_tabs
        Inherits UserControl

        Public Event MostrarTab(ByVal sender As Object, ByVal e As EventArgs)

        Protected WithEvents plh_tabs As PlaceHolder

        Private ReadOnly Property a_arr_links As IEnumerable(Of LinkButton)
            Get
                Return plh_tabs.Controls.OfType(Of LinkButton)()
            End Get
        End Property

        ''' <summary>Marca la pestaña activa.</summary>
        Public Property a_str_tabActivo As String
            Get
                Return CStr(ViewState("a_str_tabActivo"))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_tabActivo") = value
                For Each l_lnk As LinkButton In a_arr_links
                    l_lnk.CssClass = If(CStr(l_lnk.CommandArgument) = value, "lnk_tab activo", "lnk_tab")
                Next
            End Set
        End Property

        ''' <summary>Crea las pestañas de la página (la tabla es el nombre de su archivo).</summary>
        Public Sub s_enlazar()
            plh_tabs.Controls.Clear()
            Dim l_str_tabla As String = IO.Path.GetFileNameWithoutExtension(Request.Path)
            Dim l_obj_id As Object = ConexionBD.f_obj_ejecutar(Nothing, "select id from gui_funcionalidad where id_tipoFuncionalidad=@p0 and nombreControl=@p1 and active=1",
                                                               CInt(samm_logica.enu_tipoFuncionalidad.tab), l_str_tabla)
            If l_obj_id Is Nothing Then Return
            For Each l_dtr As DataRow In New samm_logica.Seguridad().f_dtt_permisosTAB(CInt(samm_web.web.f_str_rolActual()), CInt(l_obj_id)).Rows
                Dim l_lnk As New LinkButton
                l_lnk.ID = "lnk_" & CStr(l_dtr("nombreControl"))
                l_lnk.CommandArgument = CStr(l_dtr("nombreControl"))
                l_lnk.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "tab_" & CStr(l_dtr("nombreControl")))
                l_lnk.CssClass = "lnk_tab"
                AddHandler l_lnk.Click, AddressOf s_lnk_Click
                plh_tabs.Controls.Add(l_lnk)
            Next
        End Sub

        Private Sub s_lnk_Click(ByVal sender As Object, ByVal e As EventArgs)
            a_str_tabActivo = CType(sender, LinkButton).CommandArgument
            RaiseEvent MostrarTab(Me, New CommandEventArgs("tab", a_str_tabActivo))
        End Sub

        ''' <summary>Deja solo la primera pestaña (el formulario principal) habilitada.</summary>
        Public Sub s_inhabilitarLinks()
            For Each l_lnk As LinkButton In a_arr_links
                l_lnk.Enabled = l_lnk Is a_arr_links.First()
            Next
        End Sub

        ''' <summary>Habilita todas las pestañas si hay un registro.</summary>
        Public Sub s_habilitarLinks(ByVal p_int_id As Integer)
            For Each l_lnk As LinkButton In a_arr_links
                l_lnk.Enabled = p_int_id > 0 OrElse l_lnk Is a_arr_links.First()
            Next
        End Sub

        Public Sub s_habilitarTab(ByVal p_str_nombre As String)
            For Each l_lnk As LinkButton In a_arr_links.Where(Function(l) l.CommandArgument = p_str_nombre)
                l_lnk.Enabled = True
            Next
        End Sub

    End Class

End Namespace
