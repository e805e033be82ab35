Namespace samm_datos

    ''' <summary>Falla reportada en un reporte técnico. (tabla ort_reporteTecnico_falla)</summary>
    <Serializable>
    Public Class ort_reporteTecnico_falla
        Inherits RegistroBD

        ''' <summary>
        ''' Links the report to one failure, with the causes and effects given as text.
        ''' </summary>
        Public Property a_int_id_reporteTecnico As Integer
        Public Property a_int_id_falla As Integer
        Public Property a_str_causas As String
        Public Property a_str_efectos As String

        ''' <summary>
        ''' Passes the table name ort_reporteTecnico_falla, the row id and the acting user to the
        ''' base constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico_falla", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico_falla", p_int_usuario)
        End Sub

    End Class

End Namespace
