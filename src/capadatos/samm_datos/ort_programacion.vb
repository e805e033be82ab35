Namespace samm_datos

    ''' <summary>Registro de la tabla ort_programacion: una actividad programada a un usuario (duracion en horas).</summary>
    <Serializable>
    Public Class ort_programacion
        Inherits RegistroBD

        Public Property a_int_id_reporteTecnico As Integer
        Public Property a_int_id_usuario As Integer
        Public Property a_int_id_catalogo_actividad As Integer
        Public Property a_dbl_duracion As Double

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("ort_programacion", p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("ort_programacion", p_int_usuario)
        End Sub

        Public Shared Function f_dttort_programaciones(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            Return f_dtt_consultar("ort_programacion", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
