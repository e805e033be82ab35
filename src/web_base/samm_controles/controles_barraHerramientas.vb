Namespace samm_controles

    ''' <summary>
    ''' Barra de herramientas de los documentos (controles/general/barraHerramientas.ascx): un botón
    ''' imb_&lt;comando&gt; y un enlace lnk_&lt;comando&gt; por comando de la funcionalidad de la página
    ''' (gui_funcionalidad de tipo comando; nombreControl es su ventana emergente). Al usarlos avisa
    ''' AccionBarra con "&lt;comando&gt;|&lt;ventana&gt;". Oculta los comandos de a_str_ocultarBotonBarra y,
    ''' con a_bln_inhabilitarTodos, inhabilita los que no estén en a_str_mostrarBotonBarra.
    ''' </summary>
    Public Class controles_barraHerramientas
        Inherits UserControl

        Public Event AccionBarra(ByVal sender As Object, ByVal e As EventArgs)

        Protected WithEvents plh_botones As PlaceHolder

        Private Function f_obj_vista(ByVal p_str As String, ByVal p_obj_defecto As Object) As Object
            Return If(ViewState(p_str), p_obj_defecto)
        End Function

        Public Property a_bln_inhabilitarTodos As Boolean
            Get
                Return CBool(f_obj_vista("a_bln_inhabilitarTodos", False))
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bln_inhabilitarTodos") = value
            End Set
        End Property

        Public Property a_int_idDocumento As Integer
            Get
                Return CInt(f_obj_vista("a_int_idDocumento", 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("a_int_idDocumento") = value
            End Set
        End Property

        ''' <summary>Comandos (separados por comas) que siguen habilitados con a_bln_inhabilitarTodos.</summary>
        Public Property a_str_mostrarBotonBarra As String
            Get
                Return CStr(f_obj_vista("a_str_mostrarBotonBarra", ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_mostrarBotonBarra") = value
            End Set
        End Property

        ''' <summary>Comandos (separados por comas) que no se muestran.</summary>
        Public Property a_str_ocultarBotonBarra As String
            Get
                Return CStr(f_obj_vista("a_str_ocultarBotonBarra", ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_ocultarBotonBarra") = value
            End Set
        End Property

        ''' <summary>Parámetros de los comandos que abren una página: "|comando,parámetros|comando2,...".</summary>
        Public Property a_str_parametrosLink As String
            Get
                Return CStr(f_obj_vista("a_str_parametrosLink", ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_parametrosLink") = value
            End Set
        End Property

        ''' <summary>Crea los comandos (la primera vez) y aplica los que se ocultan e inhabilitan.</summary>
        Public Sub s_enlazar(Optional ByVal p_bln_documento As Boolean = False)
            If plh_botones.Controls.Count = 0 Then s_crearBotones()
            Dim l_arr_ocultar As String() = a_str_ocultarBotonBarra.Split(","c)
            Dim l_arr_mostrar As String() = a_str_mostrarBotonBarra.Split(","c)
            For Each l_ctl As WebControl In plh_botones.Controls.OfType(Of WebControl)()
                Dim l_str_comando As String = l_ctl.ID.Substring(4)
                l_ctl.Visible = Not l_arr_ocultar.Contains(l_str_comando)
                l_ctl.Enabled = Not a_bln_inhabilitarTodos OrElse l_arr_mostrar.Contains(l_str_comando)
            Next
        End Sub

        Private Sub s_crearBotones()
            Dim l_str_tabla As String = IO.Path.GetFileNameWithoutExtension(Request.Path)
            For Each l_dtr As DataRow In ConexionBD.f_dtt_consultar("select c.nombreComando, c.nombreControl, c.funcionalidad from gui_funcionalidad c join gui_funcionalidad f on f.id=c.id_funcionalidad" &
                    " where f.nombreControl=@p0 and f.id_tipoFuncionalidad=@p1 and c.id_tipoFuncionalidad=@p2 and c.active=1 order by c.orden, c.id",
                    l_str_tabla, CInt(samm_logica.enu_tipoFuncionalidad.tab), CInt(samm_logica.enu_tipoFuncionalidad.comando)).Rows
                Dim l_str_comando As String = CStr(l_dtr("nombreComando"))
                Dim l_imb As New controles.BotonImagen
                l_imb.ID = "imb_" & l_str_comando
                l_imb.ImageUrl = "~/images/botones/" & l_str_comando & ".gif"
                l_imb.CssClass = "boton"
                l_imb.AlternateText = CStr(l_dtr("funcionalidad"))
                l_imb.ToolTip = l_imb.AlternateText
                l_imb.CommandArgument = l_str_comando & "|" & CStr(l_dtr("nombreControl"))
                AddHandler l_imb.Command, AddressOf s_comando
                Dim l_lnk As New LinkButton
                l_lnk.ID = "lnk_" & l_str_comando
                l_lnk.Text = l_imb.AlternateText
                l_lnk.CommandArgument = l_imb.CommandArgument
                AddHandler l_lnk.Command, AddressOf s_comando
                plh_botones.Controls.Add(l_imb)
                plh_botones.Controls.Add(l_lnk)
            Next
        End Sub

        Private Sub s_comando(ByVal sender As Object, ByVal e As CommandEventArgs)
            RaiseEvent AccionBarra(Me, New CommandEventArgs("accion", e.CommandArgument))
        End Sub

    End Class

End Namespace
