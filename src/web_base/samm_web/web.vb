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
            Return CStr(If(ConexionBD.f_obj_ejecutar(Nothing, "select valor from seg_preferencia where id_usuario=@p0 and preferencia=@p1 and active=1",
                                                     f_int_usuarioActual(), p_str_nombre), ""))
        End Function

    End Module

End Namespace
