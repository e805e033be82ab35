Namespace samm_logica

    ''' <summary>Operaciones generales de la aplicación y sus parámetros (gen_config).</summary>
    Public Module Aplicacion

        ''' <summary>Versión de la aplicación (la de este ensamblado).</summary>
        Public Function f_str_version() As String
            Return GetType(Aplicacion).Assembly.GetName().Version.ToString()
        End Function

        ''' <summary>Valor del parámetro general p_str_config del módulo dado para la empresa (gen_config); "" si no está.</summary>
        Public Function f_str_parametroGeneral(ByVal p_str_config As String, ByVal p_str_modulo As String, ByVal p_str_empresa As String) As String
            Return CStr(If(ConexionBD.f_obj_ejecutar(Nothing, "select valor from gen_config where config=@p0 and modulo=@p1 and id_empresa=@p2 and active=1", p_str_config, p_str_modulo, p_str_empresa), ""))
        End Function

        ''' <summary>
        ''' Restaura (vuelve a activar) el registro p_int_id de la tabla auditada p_str_tabla; la
        ''' modificación queda a nombre de p_int_usuario. Devuelve "" o el texto del error.
        ''' </summary>
        Public Function f_str_restaurar(ByVal p_int_id As Integer, ByVal p_str_tabla As String, ByVal p_str_empresa As String, ByVal p_str_licencia As String, ByVal p_int_usuario As Integer) As String
            Dim l_obj_registro As RegistroAuditado = Nothing
            If tablas.f_dtt_tablas(TriState.UseDefault).Rows.Cast(Of DataRow).Any(Function(r) CStr(r("tabla")) = p_str_tabla) Then
                l_obj_registro = New RegistroAuditado(p_str_tabla, p_int_id, p_int_usuario)
            End If
            If l_obj_registro Is Nothing OrElse l_obj_registro.a_int_id = 0 Then Return CStr(Web.HttpContext.GetGlobalResourceObject("res_mensajes", "registroNoEncontrado"))
            l_obj_registro.a_bol_active = True
            Return l_obj_registro.f_strActivar(Nothing)
        End Function

        ''' <summary>Indica si los registros de la tabla son de cada empresa (toda tabla lleva id_empresa).</summary>
        Public Function f_bol_tablaMultiempresa(ByVal p_str_tabla As String) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Prefijo "top N " de las columnas de una consulta de grilla: los registros que la grilla
        ''' muestra hasta su página actual, y al menos 50.
        ''' </summary>
        Public Function f_str_topBusquedas(ByVal p_str_filtro As String, ByVal p_int_registros As Integer) As String
            Return "top " & Math.Max(50, p_int_registros) & " "
        End Function

        ''' <summary>Indica si el registro es de los que trae la aplicación (tiene uid): no se elimina.</summary>
        Public Function f_bln_registroPorDefecto(ByVal p_str_uid As String) As Boolean
            Return Not String.IsNullOrEmpty(p_str_uid)
        End Function

        ''' <summary>Indica si el usuario es contacto de un tercero (ter_contacto activo): solo ve los contactos de ese tercero.</summary>
        Public Function f_bol_usuarioHijo(ByVal p_int_usuario As Integer) As Boolean
            Return CInt(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from ter_contacto where id_usuario=@p0 and active=1", p_int_usuario)) > 0
        End Function

        ''' <summary>Un registro de cualquier tabla auditada.</summary>
        Private Class RegistroAuditado
            Inherits RegistroBD

            Public Sub New(ByVal p_str_tabla As String, ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
                MyBase.New(p_str_tabla, p_int_id, p_int_usuario)
            End Sub

        End Class

    End Module

End Namespace
