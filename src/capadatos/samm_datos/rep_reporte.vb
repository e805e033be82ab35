Namespace samm_datos

    ''' <summary>Registro de la tabla rep_reporte: un reporte, su formato (rdl) y las tablas de sus datos.</summary>
    <Serializable>
    Public Class rep_reporte
        Inherits RegistroBD

        Public Property a_str_reporte As String
        Public Property a_str_tabla As String
        Public Property a_str_detalle As String

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("rep_reporte", p_int_id, p_int_usuario)
        End Sub

    End Class

End Namespace
