Namespace samm_logica

    ''' <summary>
    ''' Consultas de la auditoría: los movimientos de las tablas auditadas, leídos de las columnas de
    ''' auditoría que la capa de datos guarda en cada escritura, y las sesiones abiertas.
    ''' </summary>
    Public Class Auditoria

        ''' <summary>
        ''' Registros de p_str_tabla con la operación dada: 0 adiciones (por su creación), 1 ediciones
        ''' (modificados y activos), 2 eliminaciones (inactivos). p_str_filtro usa las columnas fechac
        ''' (fecha del movimiento) e idusuario (quien lo hizo); p_str_descripcion filtra el campo principal.
        ''' </summary>
        Public Shared Function f_dtt_obtenerResultados(ByVal p_str_filtro As String, ByVal p_str_tabla As String, ByVal p_int_tipoOperacion As Integer, ByVal p_str_descripcion As String) As DataTable
            Dim l_str_campo As String = CStr(tablas.f_dtt_tablas(TriState.UseDefault).Select("tabla='" & p_str_tabla.Replace("'", "''") & "'")(0)("campoPrincipal"))
            Dim l_str_movimiento As String = If(p_int_tipoOperacion = 0, "creo", "modifico")
            Dim l_str_operacion As String = {"t.fechaCreacion is not null", "t.fechaModificacion is not null and t.active=1", "t.active=0"}(p_int_tipoOperacion)
            Dim l_str_sql As String = "select * from (select t.id as id_tabla, t.id_usuario_modifico, t.id_usuario_creo, t.fechaModificacion, t.fechaCreacion, t.active, " &
                "coalesce(cast(t.[" & l_str_campo & "] as varchar(max)), '') as campoPrincipal, uc.nombre as usuarioCreo, um.nombre as usuarioModifico, " &
                If(p_int_tipoOperacion = 0, "t.fechaCreacion", "t.fechaModificacion") & " as fechac, t.id_usuario_" & l_str_movimiento & " as idusuario " &
                "from [" & p_str_tabla & "] t left join seg_usuario uc on uc.id = t.id_usuario_creo left join seg_usuario um on um.id = t.id_usuario_modifico " &
                "where " & l_str_operacion & ") v where (" & p_str_filtro & ") and campoPrincipal like @p0 order by fechac desc"
            Dim l_dtt As New DataTable
            Dim l_arr_columnas As String() = {"id_tabla", "id_usuario_modifico", "id_usuario_creo", "fechaModificacion", "fechaCreacion", "active", "campoPrincipal", "usuarioCreo", "usuarioModifico", "tabla", "tipoOperacion", "tablaconsulta"}
            Dim l_arr_tipos As Type() = {GetType(Integer), GetType(Integer), GetType(Integer), GetType(Date), GetType(Date), GetType(Boolean)}
            For l_int As Integer = 0 To l_arr_columnas.Length - 1
                l_dtt.Columns.Add(l_arr_columnas(l_int), If(l_int < l_arr_tipos.Length, l_arr_tipos(l_int), GetType(String)))
            Next
            For Each l_dtr As DataRow In ConexionBD.f_dtt_consultar(l_str_sql, "%" & p_str_descripcion & "%").Rows
                Dim l_dtr_nueva As DataRow = l_dtt.NewRow()
                For l_int As Integer = 0 To 8
                    l_dtr_nueva(l_int) = l_dtr(l_dtt.Columns(l_int).ColumnName)
                Next
                l_dtt.Rows.Add(l_dtr_nueva)
            Next
            Return l_dtt
        End Function

        ''' <summary>Las sesiones abiertas (seg_sesion activas), con el usuario de cada una.</summary>
        Public Shared Function f_dttsesionesActivas() As DataTable
            Return seg_sesion.f_dttseg_sesiones("active=1", "inicio_fh", "id, sesion, inicio_fh, seg_usuario_usuario, seg_usuario_nombre", "")
        End Function

    End Class

End Namespace
