Namespace samm_logica

    ''' <summary>Permisos de los roles sobre los formularios (tabla seg_permiso).</summary>
    Public Class Seguridad

        Private m_int_rol As Integer
        Private m_dtt_permisos As DataTable

        ''' <summary>Carga los permisos del rol.</summary>
        Public Sub s_setPermisos(ByVal p_int_rol As Integer)
            m_int_rol = p_int_rol
            m_dtt_permisos = ConexionBD.f_dtt_consultar("select formulario, permiso from seg_permiso where active=1 and id_rol=@p0 and formulario is not null", p_int_rol)
        End Sub

        ''' <summary>True si el rol tiene en la barra de herramientas del formulario el permiso (la acción) dado.</summary>
        Public Function f_bol_tienePermisoEnBarraHerramientas(ByVal p_int_rol As Integer, ByVal p_str_formulario As String, ByVal p_str_accion As String) As Boolean
            If m_dtt_permisos Is Nothing OrElse m_int_rol <> p_int_rol Then s_setPermisos(p_int_rol)
            Return m_dtt_permisos.Rows.Cast(Of DataRow).Any(Function(r) String.Equals(CStr(r("formulario")), p_str_formulario, StringComparison.OrdinalIgnoreCase) AndAlso
                                                                        String.Equals(CStr(r("permiso")), p_str_accion, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>True si el rol cargado tiene el permiso (crear, editar, eliminar, buscar, ...) sobre el formulario.</summary>
        Public Function f_bln_tienePermiso(ByVal p_str_formulario As String, ByVal p_str_permiso As String) As Boolean
            Return f_bol_tienePermisoEnBarraHerramientas(m_int_rol, p_str_formulario, p_str_permiso)
        End Function

        ''' <summary>
        ''' Pestañas (columna nombreControl) de la funcionalidad dada que el rol puede usar (seg_permiso):
        ''' primero la funcionalidad misma (el formulario principal), luego sus pestañas en su orden.
        ''' </summary>
        Public Function f_dtt_permisosTAB(ByVal p_int_rol As Integer, ByVal p_int_funcionalidad As Integer) As DataTable
            Return ConexionBD.f_dtt_consultar("select f.id, f.nombreControl from gui_funcionalidad f where (f.id=@p1 or f.id_funcionalidad=@p1)" &
                " and f.id_tipoFuncionalidad=@p2 and f.active=1 and exists (select 1 from seg_permiso p where p.id_rol=@p0 and p.id_funcionalidad=f.id and p.active=1)" &
                " order by case when f.id=@p1 then 0 else 1 end, f.orden, f.id", p_int_rol, p_int_funcionalidad, CInt(enu_tipoFuncionalidad.tab))
        End Function

    End Class

End Namespace
