Namespace samm_logica

    ''' <summary>Reglas de los equipos.</summary>
    Public Class Equipo

        ''' <summary>True si el catálogo del equipo maneja horómetro.</summary>
        Public Shared Function f_bol_manejaHorometro(ByVal p_int_idEquipo As Integer, ByVal p_bol_componentes As Boolean) As Boolean
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from equ_equipo e join cat_catalogo c on c.id=e.[id_catalogo.equipo] where e.id=@p0 and c.manejaHorometro=1", p_int_idEquipo), 0)) > 0
        End Function

        ''' <summary>Registra una lectura nueva del horómetro del equipo (ver la forma completa).</summary>
        Public Shared Function f_str_actualizarHorometro(ByVal p_int_idEquipo As Integer, ByVal p_dbl_lectura As Double, ByVal p_dat_fecha As Date,
                                                         ByVal p_int_usuario As Integer, ByVal p_enu_traza As enu_tipoTraza) As String
            Return f_str_actualizarHorometro(p_int_idEquipo, 0, p_dbl_lectura, p_dat_fecha, p_int_usuario, p_enu_traza)
        End Function

        ''' <summary>
        ''' Registra (p_int_idTraza 0) o corrige (la traza p_int_idTraza) una lectura del horómetro del equipo en
        ''' equ_trazabilidad, con su origen; la lectura nueva va al ciclo actual del equipo. El horómetro actual del
        ''' equipo queda en su última lectura. Una lectura no mayor que cero no se guarda. Devuelve "" o el texto del error.
        ''' </summary>
        Public Shared Function f_str_actualizarHorometro(ByVal p_int_idEquipo As Integer, ByVal p_int_idTraza As Integer, ByVal p_dbl_lectura As Double, ByVal p_dat_fecha As Date,
                                                         ByVal p_int_usuario As Integer, ByVal p_enu_traza As enu_tipoTraza, Optional ByVal p_str_observacion As String = "",
                                                         Optional ByVal p_int_idDocumento As Integer = 0, Optional ByVal p_int_idReporte As Integer = 0, Optional ByVal p_int_idEstadoEquipo As Integer = 0) As String
            If p_dbl_lectura <= 0 Then Return CStr(Web.HttpContext.GetGlobalResourceObject("res_mensajes", "horometroInvalido"))
            Dim l_obj As New equ_trazabilidad(p_int_idTraza, p_int_usuario)
            l_obj.a_int_id_equipo = p_int_idEquipo
            l_obj.a_dbl_horometro = p_dbl_lectura
            l_obj.a_dat_fecha_ff = p_dat_fecha
            l_obj.a_int_id_documento = p_int_idDocumento
            If p_str_observacion <> "" Then l_obj.a_str_observacion = p_str_observacion
            If p_int_idReporte <> 0 Then l_obj.a_int_id_reporteTecnico = p_int_idReporte
            If p_int_idEstadoEquipo <> 0 Then l_obj.a_int_id_estadoEquipo = p_int_idEstadoEquipo
            Dim l_str_error As String
            If l_obj.a_int_id = 0 Then
                l_obj.a_int_id_tipoTrazabilidad = p_enu_traza
                l_obj.a_int_id_cicloHorometro = CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select top 1 id from equ_cicloHorometro where id_equipo=@p0 and active=1 order by Nciclo desc", p_int_idEquipo), 0))
                l_str_error = l_obj.f_strInsertar("", CStr(ConexionBD.f_obj_ejecutar(Nothing, "select id_empresa from equ_equipo where id=@p0", p_int_idEquipo)), Nothing)
            Else
                l_str_error = l_obj.f_strActualizar(Nothing)
            End If
            If l_str_error = "" Then s_horometroActual(p_int_idEquipo, p_int_usuario)
            Return l_str_error
        End Function

        ''' <summary>Elimina (desactiva) la traza del equipo; el horómetro actual del equipo queda en su última lectura. Devuelve "" o el texto del error.</summary>
        Public Shared Function f_str_eliminarTraza(ByVal p_int_idTraza As Integer, ByVal p_int_idEquipo As Integer, ByVal p_int_usuario As Integer) As String
            Dim l_obj As New equ_trazabilidad(p_int_usuario)
            l_obj.a_int_id = p_int_idTraza
            l_obj.a_bol_active = False
            Dim l_str_error As String = l_obj.f_strActivar(Nothing)
            If l_str_error = "" Then s_horometroActual(p_int_idEquipo, p_int_usuario)
            Return l_str_error
        End Function

        ''' <summary>Deja como horómetro actual del equipo su última lectura activa.</summary>
        Private Shared Sub s_horometroActual(ByVal p_int_idEquipo As Integer, ByVal p_int_usuario As Integer)
            Const c_str_ultima As String = " from equ_trazabilidad where id_equipo=@p0 and active=1 order by fecha_ff desc, id desc)"
            ConexionBD.f_obj_ejecutar(Nothing, "update equ_equipo set horometroActual=(select top 1 horometro" & c_str_ultima & ", [ultimaLectura_fh]=(select top 1 fecha_ff" & c_str_ultima &
                                      ", fechaModificacion=@p1, id_usuario_modifico=@p2 where id=@p0 and exists (select 1 from equ_trazabilidad where id_equipo=@p0 and active=1)", p_int_idEquipo, Date.Now, p_int_usuario)
        End Sub

        ''' <summary>El equipo y sus componentes (los equipos montados en él), con su nivel en el árbol (0 el equipo), y las columnas pedidas.</summary>
        Public Shared Function f_dtt_componentesEquipos(ByVal p_int_idEquipo As Integer, ByVal p_int_nivel As Integer, ByVal p_str_columnas As String) As DataTable
            Return ConexionBD.f_dtt_consultar("select " & p_str_columnas & ", 0 as nivel from view_equ_equipo where id=@p0 union all select " & p_str_columnas & ", 1 as nivel from view_equ_equipo where id_equipo=@p0", p_int_idEquipo)
        End Function

    End Class

End Namespace
