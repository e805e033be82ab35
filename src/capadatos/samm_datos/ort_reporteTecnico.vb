Namespace samm_datos

    ''' <summary>Registro de la tabla ort_reporteTecnico.</summary>
    <Serializable>
    Public Class ort_reporteTecnico
        Inherits RegistroBD

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico", p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico", p_int_usuario)
        End Sub

    End Class

End Namespace
