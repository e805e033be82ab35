Namespace samm_logica

    ''' <summary>Reporte técnico de servicio.</summary>
    Public Class Reporte

        ''' <summary>
        ''' Guarda los tiempos trabajados en las actividades del reporte de p_prog: cada fila de p_dtt_tiempos
        ''' (id de la programación, cantidad en horas, id_catalogoActividad, hasta_h) deja su cantidad como
        ''' duración de esa programación y, con p_bln_todosTecnicos, de las programaciones de la misma
        ''' actividad de los demás técnicos del reporte. Todo o nada; devuelve "" o el texto del error.
        ''' </summary>
        Public Shared Function f_str_guardarTiempos(ByVal p_prog As ort_programacion, ByVal p_dtt_tiempos As DataTable, ByVal p_dat_fecha As Date,
                                                    ByVal p_int_usuario As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String,
                                                    ByVal p_bln_todosTecnicos As Boolean) As String
            For Each l_dtr As DataRow In p_dtt_tiempos.Rows
                If CDbl(l_dtr("cantidad")) <= 0 Then Return "La hora final de cada actividad debe ser posterior a su hora de inicio."
            Next
            Using l_cnn As Common.DbConnection = ConexionBD.f_cnn_abrir(), l_tra As Common.DbTransaction = l_cnn.BeginTransaction()
                For Each l_dtr As DataRow In p_dtt_tiempos.Rows
                    Dim l_lst_ids As New List(Of Integer) From {CInt(l_dtr("id"))}
                    If p_bln_todosTecnicos Then
                        Dim l_dtt As DataTable = ConexionBD.f_dtt_consultar("select id from ort_programacion where active=1 and id_reporteTecnico=@p0 and [id_catalogo.actividad]=@p1 and id<>@p2",
                                                           p_prog.a_int_id_reporteTecnico, CInt(l_dtr("id_catalogoActividad")), CInt(l_dtr("id")))
                        l_lst_ids.AddRange(l_dtt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("id"))))
                    End If
                    For Each l_int_id As Integer In l_lst_ids
                        Dim l_prog As New ort_programacion(l_int_id, p_int_usuario)
                        l_prog.a_dbl_duracion = CDbl(l_dtr("cantidad"))
                        Dim l_str_error As String = l_prog.f_strActualizar(l_tra)
                        If l_str_error <> "" Then Return l_str_error
                    Next
                Next
                l_tra.Commit()
            End Using
            Return ""
        End Function

    End Class

End Namespace
