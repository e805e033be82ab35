Namespace samm_logica

    ''' <summary>Reglas de los equipos.</summary>
    Public Class Equipo

        ''' <summary>True si el catálogo del equipo maneja horómetro.</summary>
        Public Shared Function f_bol_manejaHorometro(ByVal p_int_idEquipo As Integer, ByVal p_bol_componentes As Boolean) As Boolean
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from equ_equipo e join cat_catalogo c on c.id=e.[id_catalogo.equipo] where e.id=@p0 and c.manejaHorometro=1", p_int_idEquipo), 0)) > 0
        End Function

        ''' <summary>
        ''' Registra la lectura del horómetro del equipo (equ_lecturaHorometro, con su origen y su documento) y la deja
        ''' como la actual del equipo. Devuelve "" o el texto del error.
        ''' </summary>
        Public Shared Function f_str_actualizarHorometro(ByVal p_int_idEquipo As Integer, ByVal p_int_idComponente As Integer, ByVal p_dbl_lectura As Double, ByVal p_dat_fecha As Date,
                                                         ByVal p_int_usuario As Integer, ByVal p_enu_traza As enu_tipoTraza, ByVal p_str_observacion As String,
                                                         ByVal p_int_idDocumento As Integer, ByVal p_int_idReporte As Integer, ByVal p_int_idEstadoEquipo As Integer) As String
            Try
                ConexionBD.f_obj_ejecutar(Nothing, "insert into equ_lecturaHorometro (id_equipo, lectura, lectura_fh, id_tipoTraza, observacion, id_documento, id_estadoEquipo, fechaCreacion, id_usuario_creo, active, id_empresa) " &
                                          "select @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, 1, id_empresa from equ_equipo where id=@p0",
                                          p_int_idEquipo, p_dbl_lectura, p_dat_fecha, CInt(p_enu_traza), p_str_observacion, p_int_idDocumento, p_int_idEstadoEquipo, Date.Now, p_int_usuario)
                ConexionBD.f_obj_ejecutar(Nothing, "update equ_equipo set horometroActual=@p1, [ultimaLectura_fh]=@p2, fechaModificacion=@p3, id_usuario_modifico=@p4 where id=@p0",
                                          p_int_idEquipo, p_dbl_lectura, p_dat_fecha, Date.Now, p_int_usuario)
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary>El equipo y sus componentes, con su nivel en el árbol (0 el equipo), y las columnas pedidas.</summary>
        Public Shared Function f_dtt_componentesEquipos(ByVal p_int_idEquipo As Integer, ByVal p_int_nivel As Integer, ByVal p_str_columnas As String) As DataTable
            Return ConexionBD.f_dtt_consultar("select " & p_str_columnas & ", 0 as nivel from view_equ_equipo where id=@p0 union all select " & p_str_columnas & ", 1 as nivel from view_equ_equipo where id_equipo_superior=@p0", p_int_idEquipo)
        End Function

    End Class

End Namespace
