Namespace samm_web

    ''' <summary>
    ''' Datos de la sesión del usuario (usuario, rol y empresa que guarda el inicio de sesión), textos
    ''' de los recursos y preferencias, para todas las páginas.
    ''' </summary>
    Public Module web

        Private ReadOnly Property a_obj_sesion As SessionState.HttpSessionState
            Get
                Return HttpContext.Current.Session
            End Get
        End Property

        ''' <summary>Texto de la clave en el recurso global p_str_archivo; si no está, "&lt;archivo sin res_&gt;.&lt;clave&gt;".</summary>
        Public Function f_str_textoDesdeArchivoRecurso(ByVal p_str_archivo As String, ByVal p_str_clave As String) As String
            Dim l_obj As Object = HttpContext.GetGlobalResourceObject(p_str_archivo, p_str_clave)
            If l_obj Is Nothing Then Return p_str_archivo.Replace("res_", "") & "." & p_str_clave
            Return CStr(l_obj)
        End Function

        ''' <summary>Id del usuario que inició la sesión; 0 si no hay ninguno.</summary>
        Public Function f_int_usuarioActual() As Integer
            Return If(a_obj_sesion Is Nothing OrElse a_obj_sesion("id_usuario") Is Nothing, 0, CInt(a_obj_sesion("id_usuario")))
        End Function

        ''' <summary>Id del rol del usuario actual, como texto.</summary>
        Public Function f_str_rolActual() As String
            Return CStr(a_obj_sesion("id_rol"))
        End Function

        ''' <summary>Id de la empresa del usuario actual, como texto; la misma para toda tabla.</summary>
        Public Function f_str_empresaActual(Optional ByVal p_str_tabla As String = "") As String
            Return CStr(a_obj_sesion("id_empresa"))
        End Function

        ''' <summary>Fecha y hora actuales con las que la aplicación fecha los documentos.</summary>
        Public Function f_dta_fechaConfigurada() As Date
            Return Date.Now
        End Function

        ''' <summary>Dirección del sitio (esquema, servidor y raíz de la aplicación), sin "/" al final.</summary>
        Public Function f_str_sitioWeb() As String
            Dim l_req As HttpRequest = HttpContext.Current.Request
            Return l_req.Url.GetLeftPart(UriPartial.Authority) & l_req.ApplicationPath.TrimEnd("/"c)
        End Function

        ''' <summary>Empresa del usuario actual, como texto.</summary>
        Public Function f_str_empresaUsuario() As String
            Return f_str_empresaActual()
        End Function

        ''' <summary>Id del tercero proveedor del usuario actual (seg_usuario.id_tercero, si es proveedor); 0 si no lo es.</summary>
        Public Function f_int_proveedorAutenticado() As Integer
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select t.id from seg_usuario u join ter_tercero t on t.id=u.id_tercero where u.id=@p0 and t.esProveedor=1", f_int_usuarioActual()), 0))
        End Function

        ''' <summary>Texto de la licencia de la instalación (appSettings "licencia" del web.config).</summary>
        Public Function f_str_licencia(ByVal p_bln As Boolean) As String
            Return ConfigurationManager.AppSettings("licencia")
        End Function

        ''' <summary>Valor de la preferencia p_str_nombre del usuario actual; "" si no la tiene.</summary>
        Public Function f_str_leerPreferencia(ByVal p_str_nombre As String) As String
            'La cookie del mismo nombre (p. ej. samm_disposicionPantalla, que escribe el botón girar) manda
            Dim l_cok As HttpCookie = HttpContext.Current.Request.Cookies(p_str_nombre)
            If l_cok IsNot Nothing Then Return l_cok.Value
            Return CStr(If(ConexionBD.f_obj_ejecutar(Nothing, "select valor from seg_preferencia where id_usuario=@p0 and preferencia=@p1 and active=1",
                                                     f_int_usuarioActual(), p_str_nombre), ""))
        End Function


        ''' <summary>Indica si la empresa actual es hoja del árbol de empresas (ninguna otra cuelga de ella).</summary>
        Public Function f_bln_empresaActualEsHoja() As Boolean
            Return CInt(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from gen_empresa where id_empresa=@p0 and id<>@p0 and active=1", f_str_empresaActual())) = 0
        End Function

        ''' <summary>Indica si el usuario ve los formularios a la derecha de la grilla (samm_disposicionPantalla "0").</summary>
        Public Function f_bol_formularioHorizontal() As Boolean
            Return f_str_leerPreferencia("samm_disposicionPantalla") <> "" AndAlso f_str_leerPreferencia("samm_disposicionPantalla") <> "1"
        End Function

        ''' <summary>HTML del control (p. ej. una tabla armada en código).</summary>
        Public Function f_str_controlToHtmlPlano(ByVal p_ctl As Control, ByVal p_bln As Boolean) As String
            Using l_esc As New IO.StringWriter(), l_htw As New HtmlTextWriter(l_esc)
                p_ctl.RenderControl(l_htw)
                Return l_esc.ToString()
            End Using
        End Function

        ''' <summary>Columnas de la grilla de la tabla lógica (gui_columnaGrilla), con el id primero, separadas por comas.</summary>
        Public Function f_str_columnasGrilla(ByVal p_str_tabla As String, ByVal p_bln_1 As Boolean, ByVal p_bln_2 As Boolean, ByVal p_bln_3 As Boolean) As String
            Dim l_dtt As DataTable = ConexionBD.f_dtt_consultar("select columna from gui_columnaGrilla where tabla=@p0 and active=1 order by orden", p_str_tabla)
            Return String.Join(",", {"id"}.Concat(l_dtt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("columna")))))
        End Function

        ''' <summary>Tercero del usuario actual si su rol es de cliente; 0 si no.</summary>
        Public Function f_int_clienteAutenticado() As Integer
            If Not samm_logica.Perfil.f_bool_esCliente(CInt(f_str_rolActual()), f_str_empresaUsuario()) Then Return 0
            Return samm_logica.Perfil.f_int_terceroAutenticado(f_int_usuarioActual(), f_str_empresaActual())
        End Function


        ''' <summary>Registros por página de las grillas de la aplicación.</summary>
        Public Function f_int_numeroRegistrosGrilla() As Integer
            Return 10
        End Function

    End Module

End Namespace
