Namespace samm_datos

    ''' <summary>Comentario o recordatorio de un documento. (tabla doc_documentoComentario)</summary>
    <Serializable>
    Public Class doc_documentoComentario
        Inherits RegistroBD

        ''' <summary>
        ''' Mapped to documentoComentario.
        ''' </summary>
        Public Property a_str_documentoComentario As String
        Public Property a_int_id_documento As Integer
        ''' <summary>
        ''' Matches fechaRecordar_fh or fechaRecordar.fh. Unset (Date.MinValue), it is saved as
        ''' NULL.
        ''' </summary>
        Public Property a_dat_fechaRecordar_fh As Date
        Public Property a_dat_fechaOriginal As Date
        ''' <summary>
        ''' Mapped to id_usuarioOriginal. It is a plain column, separate from id_usuario_creo, which
        ''' the base writes on insert.
        ''' </summary>
        Public Property a_int_id_usuarioOriginal As Integer
        Public Property a_int_id_usuario As Integer
        Public Property a_str_comentario As String

        ''' <summary>
        ''' Loads by id; columns that are DBNull keep their default values.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_documentoComentario", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' For inserting.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_documentoComentario", p_int_usuario)
        End Sub

    End Class

End Namespace
