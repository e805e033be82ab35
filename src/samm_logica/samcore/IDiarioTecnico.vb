Namespace samcore

    ''' <summary>Respuestas de los servicios: el texto va primero en la respuesta, seguido de "|" y el dato.</summary>
    Public Enum respuesta
        entidad_creada
        error_validacion
    End Enum

    ''' <summary>El diario del técnico: los reportes técnicos de las órdenes de trabajo y de las visitas.</summary>
    Public Interface IDiarioTecnico

        ''' <summary>
        ''' Crea el reporte técnico de las órdenes p_arr_ots (0: sin orden) con las actividades (ids o códigos de inventario),
        ''' los técnicos (usuarios), el inicio y la duración en horas. Devuelve "entidad_creada|&lt;id&gt;" o el error.
        ''' </summary>
        Function f_str_crearReporteTecnico(ByVal p_arr_ots As ArrayList, ByVal p_arr_actividades As ArrayList, ByVal p_arr_tecnicos As ArrayList, ByVal p_dat_inicio As Date,
                                           ByVal p_dbl_duracion As Double, ByVal p_str_trabajos As String, ByVal p_str_recomendaciones As String, ByVal p_str_diagnostico As String,
                                           ByVal p_str_compromisos As String, ByVal p_bol_cerrarOt As Boolean, ByVal p_bol_firmado As Boolean, ByVal p_str_codigo As String,
                                           ByVal p_int_programacion As Integer, ByVal p_str_comentario As String, ByVal p_str_oriY As String, ByVal p_str_oriX As String) As String

        ''' <summary>Como f_str_crearReporteTecnico, con el canal de atención del servicio.</summary>
        Function f_str_crearReporteTecnicoServ(ByVal p_arr_ots As ArrayList, ByVal p_arr_actividades As ArrayList, ByVal p_arr_tecnicos As ArrayList, ByVal p_dat_inicio As Date,
                                               ByVal p_dbl_duracion As Double, ByVal p_str_trabajos As String, ByVal p_str_recomendaciones As String, ByVal p_str_diagnostico As String,
                                               ByVal p_str_compromisos As String, ByVal p_bol_cerrarOt As Boolean, ByVal p_bol_firmado As Boolean, ByVal p_str_codigo As String,
                                               ByVal p_str_programacion As String, ByVal p_str_comentario As String, ByVal p_str_oriY As String, ByVal p_str_oriX As String,
                                               ByVal p_str_canal As String) As String

    End Interface

    ''' <summary>Crea el diario del técnico del usuario y la empresa dados.</summary>
    Public Class FabricaDiarioTecnico

        Public Shared Function f_obj_obtenerDiario(ByVal p_int_usuario As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String) As IDiarioTecnico
            Return New DiarioTecnico(p_int_usuario, p_str_empresa, p_str_licencia)
        End Function

    End Class

    ''' <summary>
    ''' Reportes técnicos en ort_reporteTecnico; cada técnico y actividad de cada orden queda como una programación
    ''' reportada (ort_programacion, tipo 6) del reporte, con su parte de la duración.
    ''' </summary>
    Friend Class DiarioTecnico
        Implements IDiarioTecnico

        Private ReadOnly m_int_usuario As Integer
        Private ReadOnly m_str_empresa As String
        Private ReadOnly m_str_licencia As String

        Public Sub New(ByVal p_int_usuario As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String)
            m_int_usuario = p_int_usuario
            m_str_empresa = p_str_empresa
            m_str_licencia = p_str_licencia
        End Sub

        Public Function f_str_crearReporteTecnico(ByVal p_arr_ots As ArrayList, ByVal p_arr_actividades As ArrayList, ByVal p_arr_tecnicos As ArrayList, ByVal p_dat_inicio As Date,
                                                  ByVal p_dbl_duracion As Double, ByVal p_str_trabajos As String, ByVal p_str_recomendaciones As String, ByVal p_str_diagnostico As String,
                                                  ByVal p_str_compromisos As String, ByVal p_bol_cerrarOt As Boolean, ByVal p_bol_firmado As Boolean, ByVal p_str_codigo As String,
                                                  ByVal p_int_programacion As Integer, ByVal p_str_comentario As String, ByVal p_str_oriY As String, ByVal p_str_oriX As String) As String Implements IDiarioTecnico.f_str_crearReporteTecnico
            Return f_str_crear(p_arr_ots, p_arr_actividades, p_arr_tecnicos, p_dat_inicio, p_dbl_duracion, p_str_trabajos, p_str_recomendaciones, p_str_diagnostico,
                               p_str_compromisos, p_str_codigo, p_int_programacion, p_str_comentario, p_str_oriY, p_str_oriX, 0)
        End Function

        Public Function f_str_crearReporteTecnicoServ(ByVal p_arr_ots As ArrayList, ByVal p_arr_actividades As ArrayList, ByVal p_arr_tecnicos As ArrayList, ByVal p_dat_inicio As Date,
                                                      ByVal p_dbl_duracion As Double, ByVal p_str_trabajos As String, ByVal p_str_recomendaciones As String, ByVal p_str_diagnostico As String,
                                                      ByVal p_str_compromisos As String, ByVal p_bol_cerrarOt As Boolean, ByVal p_bol_firmado As Boolean, ByVal p_str_codigo As String,
                                                      ByVal p_str_programacion As String, ByVal p_str_comentario As String, ByVal p_str_oriY As String, ByVal p_str_oriX As String,
                                                      ByVal p_str_canal As String) As String Implements IDiarioTecnico.f_str_crearReporteTecnicoServ
            Return f_str_crear(p_arr_ots, p_arr_actividades, p_arr_tecnicos, p_dat_inicio, p_dbl_duracion, p_str_trabajos, p_str_recomendaciones, p_str_diagnostico,
                               p_str_compromisos, p_str_codigo, Val(p_str_programacion), p_str_comentario, p_str_oriY, p_str_oriX, Val(p_str_canal))
        End Function

        Private Function f_str_crear(ByVal p_arr_ots As ArrayList, ByVal p_arr_actividades As ArrayList, ByVal p_arr_tecnicos As ArrayList, ByVal p_dat_inicio As Date,
                                     ByVal p_dbl_duracion As Double, ByVal p_str_trabajos As String, ByVal p_str_recomendaciones As String, ByVal p_str_diagnostico As String,
                                     ByVal p_str_compromisos As String, ByVal p_str_codigo As String, ByVal p_int_programacion As Integer, ByVal p_str_comentario As String,
                                     ByVal p_str_oriY As String, ByVal p_str_oriX As String, ByVal p_int_canal As Integer) As String
            If p_arr_tecnicos.Count = 0 Then Return respuesta.error_validacion.ToString & "|tecnicos"
            Dim l_obj_reporte As New ort_reporteTecnico(m_int_usuario)
            With l_obj_reporte
                .a_dat_inicio_fh = p_dat_inicio
                .a_dbl_duracion = p_dbl_duracion
                .a_str_trabajos = p_str_trabajos
                .a_str_recomendaciones = p_str_recomendaciones
                .a_str_diagnostico = p_str_diagnostico
                .a_str_compromisos = p_str_compromisos
                .a_str_codigo = p_str_codigo
                .a_str_comentario = p_str_comentario
                .a_int_id_programacion = p_int_programacion
                .a_int_id_canalAtencion = p_int_canal
                .a_str_oriY = p_str_oriY
                .a_str_oriX = p_str_oriX
            End With
            Dim l_str_error As String = l_obj_reporte.f_strInsertar(m_str_licencia, m_str_empresa, Nothing)
            If l_str_error <> "" Then Return l_str_error
            Dim l_int_partes As Integer = Math.Max(1, p_arr_actividades.Count)
            For Each l_obj_ot As Object In p_arr_ots
                For Each l_obj_tecnico As Object In p_arr_tecnicos
                    Dim l_int_usuario As Integer = CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select id from seg_usuario where usuario=@p0", CStr(l_obj_tecnico)), 0))
                    For Each l_obj_actividad As Object In If(p_arr_actividades.Count = 0, New ArrayList From {""}, p_arr_actividades)
                        Dim l_obj_programacion As New ort_programacion(m_int_usuario)
                        With l_obj_programacion
                            .a_int_id_documento_ot = CInt(l_obj_ot)
                            .a_int_id_usuario = l_int_usuario
                            .a_int_id_tipoprogramacion = 6
                            .a_int_id_reporteTecnico = l_obj_reporte.a_int_id
                            .a_int_id_catalogo_actividad = f_int_actividad(CStr(l_obj_actividad))
                            .a_dat_desde_fh = p_dat_inicio
                            .a_dat_hasta_fh = p_dat_inicio.AddHours(p_dbl_duracion)
                            .a_dbl_duracion = p_dbl_duracion / l_int_partes
                            .a_str_programacion = p_str_trabajos
                        End With
                        l_str_error = l_obj_programacion.f_strInsertar(m_str_licencia, m_str_empresa, Nothing)
                        If l_str_error <> "" Then Return l_str_error
                    Next
                Next
            Next
            Return respuesta.entidad_creada.ToString & "|" & l_obj_reporte.a_int_id
        End Function

        ''' <summary>Id del catálogo de la actividad: el id dado, o el del código de inventario dado; 0 si no está.</summary>
        Private Function f_int_actividad(ByVal p_str_actividad As String) As Integer
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select id from cat_catalogo where (cast(id as varchar(20))=@p0 or codigoInventario=@p0) and id_empresa=@p1", p_str_actividad, m_str_empresa), 0))
        End Function

    End Class

End Namespace
