Namespace samm_datos

    ''' <summary>Ítem sugerido en un reporte, pendiente de pasar a un documento del tipo dado. (tabla doc_pendienteDocumento)</summary>
    <Serializable>
    Public Class doc_pendienteDocumento
        Inherits RegistroBD

        Public Property a_int_id_documento As Integer
        Public Property a_int_id_tipoDocumento As Integer
        Public Property a_int_id_catalogo As Integer
        Public Property a_int_id_reporteTecnico As Integer
        Public Property a_dbl_cantidad As Double

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_pendienteDocumento", p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_pendienteDocumento", p_int_usuario)
        End Sub

    End Class

End Namespace
