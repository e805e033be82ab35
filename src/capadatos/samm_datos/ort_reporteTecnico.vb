Namespace samm_datos

    ''' <summary>Reporte técnico de servicio. (tabla ort_reporteTecnico)</summary>
    <Serializable>
    Public Class ort_reporteTecnico
        Inherits RegistroBD

        ''' <summary>
        ''' Start date and duration are stored separately, and the class computes no end time from
        ''' them.
        ''' </summary>
        Public Property a_dat_inicio_fh As Date
        Public Property a_dbl_duracion As Double
        Public Property a_str_trabajos As String
        Public Property a_str_recomendaciones As String
        Public Property a_str_diagnostico As String
        Public Property a_str_compromisos As String
        Public Property a_str_codigo As String
        Public Property a_str_comentario As String
        ''' <summary>
        ''' Id of the programación this report answers to.
        ''' </summary>
        Public Property a_int_id_programacion As Integer
        Public Property a_int_id_canalAtencion As Integer
        ''' <summary>
        ''' Stored as strings, so any numeric use has to parse them.
        ''' </summary>
        Public Property a_str_oriY As String
        Public Property a_str_oriX As String
        ''' <summary>
        ''' Report number kept as a string.
        ''' </summary>
        Public Property a_str_numero As String

        ''' <summary>
        ''' Passes the table name ort_reporteTecnico, the row id and the acting user to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico", p_int_usuario)
        End Sub

    End Class

End Namespace
