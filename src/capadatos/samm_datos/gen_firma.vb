Namespace samm_datos

    ''' <summary>Registro de la tabla gen_firma: la firma (imagen PNG como data URL) de un registro para un reporte.</summary>
    <Serializable>
    Public Class gen_firma
        Inherits RegistroBD

        Public Property a_str_tabla As String
        Public Property a_int_id_registro As Integer
        Public Property a_int_id_reporte As Integer
        Public Property a_str_firma As String

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("gen_firma", p_int_usuario)
        End Sub

    End Class

End Namespace
