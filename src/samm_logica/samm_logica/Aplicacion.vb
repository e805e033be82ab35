Namespace samm_logica

    ''' <summary>Datos generales de la aplicación y de sus parámetros (gen_config).</summary>
    Public Class Aplicacion

        ''' <summary>Versión de la aplicación (para que el navegador recargue los scripts al cambiar).</summary>
        Public Shared Function f_str_version() As String
            Return GetType(Aplicacion).Assembly.GetName().Version.ToString()
        End Function

        ''' <summary>Indica si los registros de la tabla son de cada empresa (toda tabla lleva id_empresa).</summary>
        Public Shared Function f_bol_tablaMultiempresa(ByVal p_str_tabla As String) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Prefijo "top N " de las columnas de una consulta de grilla: los registros que la grilla
        ''' muestra hasta su página actual, y al menos 50.
        ''' </summary>
        Public Shared Function f_str_topBusquedas(ByVal p_str_filtro As String, ByVal p_int_registros As Integer) As String
            Return "top " & Math.Max(50, p_int_registros) & " "
        End Function

        ''' <summary>Indica si el registro es de los que trae la aplicación (tiene uid): no se elimina.</summary>
        Public Shared Function f_bln_registroPorDefecto(ByVal p_str_uid As String) As Boolean
            Return Not String.IsNullOrEmpty(p_str_uid)
        End Function

        ''' <summary>Valor del parámetro p_str_config del módulo dado en gen_config; "" si no está.</summary>
        Public Shared Function f_str_parametroGeneral(ByVal p_str_config As String, ByVal p_str_modulo As String, ByVal p_str_empresa As String) As String
            Return CStr(If(ConexionBD.f_obj_ejecutar(Nothing, "select valor from gen_config where config=@p0 and modulo=@p1 and active=1 and (@p2='' or id_empresa=@p2)",
                                                     p_str_config, p_str_modulo, p_str_empresa), ""))
        End Function

    End Class

End Namespace
