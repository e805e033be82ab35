Namespace samm_datos

    ''' <summary>Tempario (catálogo de tiempos estándar) que aplica a un documento. (tabla doc_documento_catalogo.tempario)</summary>
    <Serializable>
    Public Class doc_documento_catalogo_tempario
        Inherits RegistroBD

        ''' <summary>
        ''' Only the new-record constructor, so records are only created here. The dotted table name
        ''' is bracketed whole by the base.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento_catalogo.tempario", p_int_usuario)
        End Sub

        ''' <summary>
        ''' The view name writes the dot as "_": view_doc_documento_catalogo_tempario.
        ''' </summary>
        Public Shared Function f_dttdoc_documento_catalogo_temparios(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            Return f_dtt_consultar("doc_documento_catalogo_tempario", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
