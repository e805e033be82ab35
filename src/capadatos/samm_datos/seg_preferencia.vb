Namespace samm_datos

    ''' <summary>Registro de la tabla seg_preferencia.</summary>
    <Serializable>
    Public Class seg_preferencia
        Inherits RegistroBD

        ''' <summary>
        ''' Preference name and value for one user, both kept as strings.
        ''' </summary>
        Public Property a_int_id_usuario As Integer
        Public Property a_str_preferencia As String
        Public Property a_str_valor As String

        ''' <summary>
        ''' This is the only constructor, so an instance always needs a row id.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("seg_preferencia", p_int_id, p_int_usuario)
        End Sub

    End Class

End Namespace
