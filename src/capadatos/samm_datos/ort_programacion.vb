Namespace samm_datos

    ''' <summary>Programación: una actividad programada o reportada a un usuario (duracion en horas). (tabla ort_programacion)</summary>
    <Serializable>
    Public Class ort_programacion
        Inherits RegistroBD

        ''' <summary>
        ''' Work-order document and assigned user for this activity. Both read 0 until they are
        ''' assigned.
        ''' </summary>
        Public Property a_int_id_documento_ot As Integer
        Public Property a_int_id_usuario As Integer
        Public Property a_int_id_tipoprogramacion As Integer
        Public Property a_int_id_reporteTecnico As Integer
        Public Property a_int_id_catalogo_actividad As Integer
        ''' <summary>
        ''' The start and end dates are stored apart from a_dbl_duracion, and nothing here derives
        ''' one from the other. For 08:00 to 10:30, a matching duration is 2.5 hours.
        ''' </summary>
        Public Property a_dat_desde_fh As Date
        Public Property a_dat_hasta_fh As Date
        Public Property a_dbl_duracion As Double
        Public Property a_str_programacion As String
        Public Property a_str_comentario As String

        ''' <summary>
        ''' Passes the table name ort_programacion, the row id and the acting user to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("ort_programacion", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("ort_programacion", p_int_usuario)
        End Sub

        Public Shared Function f_dttort_programaciones(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            ' Order, columns and company default to empty strings, so a filter alone is enough.
            Return f_dtt_consultar("ort_programacion", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

        ''' <summary>La programación con sus fechas, nombre y comentario (vista view_ort_programacion).</summary>
        Public Shared Function f_dtt_infoProgramaciones(ByVal p_str_filtro As String, ByVal p_str_empresa As String) As DataTable
            ' Fixes the column list to desde_fh, hasta_fh, programacion and comentario and passes
            ' an empty order. Callers choose only the filter and the company, and the rows come
            ' back in whatever order the query gives.
            Return f_dtt_consultar("ort_programacion", p_str_filtro, "", "desde_fh, hasta_fh, programacion, comentario", p_str_empresa)
        End Function

    End Class

End Namespace
