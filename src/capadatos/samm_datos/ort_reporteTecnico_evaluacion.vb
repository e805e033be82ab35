Namespace samm_datos

    ''' <summary>Respuesta de la encuesta de un reporte técnico. (tabla ort_reporteTecnico_evaluacion)</summary>
    <Serializable>
    Public Class ort_reporteTecnico_evaluacion
        Inherits RegistroBD

        ''' <summary>
        ''' Links each answer to one report and one question.
        ''' </summary>
        Public Property a_int_id_reporteTecnico As Integer
        Public Property a_int_id_pregunta As Integer
        ''' <summary>
        ''' Free-text fields. Unset, they are Nothing rather than an empty string.
        ''' </summary>
        Public Property a_str_encuestado As String
        Public Property a_str_respuesta As String
        Public Property a_str_observaciones As String

        ''' <summary>
        ''' Passes the table name ort_reporteTecnico_evaluacion, the row id and the acting user to
        ''' the base constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico_evaluacion", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico_evaluacion", p_int_usuario)
        End Sub

    End Class

End Namespace
