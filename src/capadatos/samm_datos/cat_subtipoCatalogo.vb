Namespace samm_datos

    ''' <summary>Registro de la tabla cat_subtipoCatalogo.</summary>
    <Serializable>
    Public Class cat_subtipoCatalogo
        Inherits RegistroBD

        Public Property a_str_subtipoCatalogo As String

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("cat_subtipoCatalogo", p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("cat_subtipoCatalogo", p_int_usuario)
        End Sub

    End Class

End Namespace
