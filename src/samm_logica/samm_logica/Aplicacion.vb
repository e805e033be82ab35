Namespace samm_logica

    ''' <summary>Operaciones generales de la aplicación.</summary>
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

        ''' <summary>Un registro de cualquier tabla auditada.</summary>
        Private Class RegistroAuditado
            Inherits RegistroBD

            Public Sub New(ByVal p_str_tabla As String, ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
                MyBase.New(p_str_tabla, p_int_id, p_int_usuario)
            End Sub

        End Class

    End Module

End Namespace
