Namespace samm_datos

    ''' <summary>Documento de alquiler de un equipo: un doc_documento. (tabla doc_documento)</summary>
    <Serializable>
    Public Class doc_documento_alquiler
        Inherits doc_documento

        Public Property a_str_documento_alquiler As String

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_id, p_int_usuario)
        End Sub

    End Class

End Namespace
