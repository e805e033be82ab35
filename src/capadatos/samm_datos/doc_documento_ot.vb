Namespace samm_datos

    ''' <summary>Orden de trabajo: registro de doc_documento con su equipo y su proveedor. (tabla doc_documento)</summary>
    <Serializable>
    Public Class doc_documento_ot
        Inherits RegistroBD

        Public Property a_str_prefijo As String
        Public Property a_int_documento_numero As Integer
        Public Property a_str_descripcion As String
        Public Property a_int_id_equipo As Integer
        Public Property a_int_id_tercero_proveedor As Integer

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento", p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento", p_int_usuario)
        End Sub

    End Class

End Namespace
