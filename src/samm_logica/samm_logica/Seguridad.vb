Namespace samm_logica

    ''' <summary>
    ''' Permisos de un rol (seg_permiso: rol, funcionalidad y permiso) sobre los formularios
    ''' (gui_funcionalidad.nombreControl) y sus pestañas.
    ''' </summary>
    Public Class Seguridad

        Private m_int_rol As Integer

        Public Sub s_setPermisos(ByVal p_int_rol As Integer)
            m_int_rol = p_int_rol
        End Sub

        ''' <summary>Indica si el rol tiene el permiso (crear, editar, eliminar, buscar, ...) sobre el formulario.</summary>
        Public Function f_bln_tienePermiso(ByVal p_str_formulario As String, ByVal p_str_permiso As String) As Boolean
            Return CInt(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from seg_permiso p join gui_funcionalidad f on f.id=p.id_funcionalidad" &
                " where p.id_rol=@p0 and f.nombreControl=@p1 and p.permiso=@p2 and p.active=1 and f.active=1", m_int_rol, p_str_formulario, p_str_permiso)) > 0
        End Function

        ''' <summary>
        ''' Pestañas (columna nombreControl) que el rol puede ver de la funcionalidad dada: primero la
        ''' funcionalidad misma (el formulario principal), luego sus pestañas en su orden.
        ''' </summary>
        Public Function f_dtt_permisosTAB(ByVal p_int_rol As Integer, ByVal p_int_funcionalidad As Integer) As DataTable
            Return ConexionBD.f_dtt_consultar("select f.id, f.nombreControl from gui_funcionalidad f where (f.id=@p1 or f.id_funcionalidad=@p1)" &
                " and f.id_tipoFuncionalidad=@p2 and f.active=1 and exists (select 1 from seg_permiso p where p.id_rol=@p0 and p.id_funcionalidad=f.id and p.active=1)" &
                " order by case when f.id=@p1 then 0 else 1 end, f.orden, f.id", p_int_rol, p_int_funcionalidad, CInt(enu_tipoFuncionalidad.tab))
        End Function

    End Class

End Namespace
