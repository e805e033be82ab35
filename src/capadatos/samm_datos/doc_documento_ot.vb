Namespace samm_datos

    ''' <summary>Orden de trabajo: documento de la tabla doc_documento.</summary>
    <Serializable>
    Public Class doc_documento_ot
        Inherits doc_documento

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario)
        End Sub

    End Class

End Namespace
