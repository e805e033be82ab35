Namespace samm_logica

    ''' <summary>Reglas de los documentos: flujo entre tipos, estados, reporte y edición.</summary>
    Public Class Documento

        ''' <summary>
        ''' Indica si se puede crear un documento del tipo dado: sin documento fuente siempre; desde
        ''' uno, si el flujo (doc_flujodocumento) va de su tipo al tipo dado.
        ''' </summary>
        Public Shared Function f_bln_puedeCrear(ByVal p_doc_fuente As doc_documento, ByVal p_enu_tipo As enu_tipoDocumento, ByVal p_str_empresa As String) As Boolean
            If p_doc_fuente.a_int_id <= 0 Then Return True
            Return CInt(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from doc_flujodocumento where id_tipoDocumento_origen=@p0 and id_tipoDocumento_destino=@p1 and active=1",
                                                  p_doc_fuente.a_int_id_tipoDocumento, CInt(p_enu_tipo))) > 0
        End Function

        ''' <summary>Id del estado de código dado (NUE, APR, CER, CAN) del tipo de documento; 0 si no está.</summary>
        Public Shared Function f_int_estadoDocumento(ByVal p_str_codigo As String, ByVal p_enu_tipo As enu_tipoDocumento, ByVal p_str_empresa As String) As Integer
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select id from doc_estadoTipoDocumento where codigo=@p0 and id_tipoDocumento=@p1 and active=1",
                                                     p_str_codigo, CInt(p_enu_tipo)), 0))
        End Function

        ''' <summary>Id del reporte (rep_reporte) con el que se imprime el tipo del documento; 0 si no tiene.</summary>
        Public Shared Function f_int_obtener_idReporte(ByVal p_int_documento As Integer, ByVal p_int_usuario As Integer, ByVal p_str_empresa As String) As Integer
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select r.id from rep_reporte r join doc_documento d on d.id_tipoDocumento=r.id_tipoDocumento where d.id=@p0 and r.active=1",
                                                     p_int_documento), 0))
        End Function

        ''' <summary>True si el estado del documento de id dado permite editarlo.</summary>
        Public Shared Function f_bln_puedeEditar(ByVal p_int_documento As Integer) As Boolean
            Return f_bln_puedeEditar(New doc_documento(p_int_documento, -1))
        End Function

        ''' <summary>True si el estado del documento permite editarlo (doc_estadoTipodocumento.editable).</summary>
        Public Shared Function f_bln_puedeEditar(ByVal p_doc As doc_documento) As Boolean
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from doc_estadoTipodocumento where id=@p0 and editable=1", p_doc.a_int_id_estadoTipodocumento), 0)) > 0
        End Function

        ''' <summary>
        ''' Fecha límite de un documento: la fecha dada más las horas de su prioridad
        ''' (doc_prioridadDocumento.horas); sin prioridad, la misma fecha.
        ''' </summary>
        Public Shared Function f_dat_fechaLimite(ByVal p_int_prioridad As Integer, ByVal p_dat_fecha As Date, ByVal p_equ_equipo As equ_equipo) As Date
            Return p_dat_fecha.AddHours(CDbl(If(ConexionBD.f_obj_ejecutar(Nothing, "select horas from doc_prioridadDocumento where id=@p0", p_int_prioridad), 0)))
        End Function

    End Class

End Namespace
