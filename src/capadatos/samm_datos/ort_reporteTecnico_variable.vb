Namespace samm_datos

    ''' <summary>Valor de una variable del equipo o estado de un componente en un reporte técnico. (tabla ort_reporteTecnico_variable)</summary>
    <Serializable>
    Public Class ort_reporteTecnico_variable
        Inherits RegistroBD

        Public Property a_int_id_reporteTecnico As Integer
        Public Property a_int_id_equipo As Integer
        Public Property a_int_id_variable As Integer
        Public Property a_str_valor As String

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico_variable", p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico_variable", p_int_usuario)
        End Sub

    End Class

End Namespace
