Namespace samm_datos

    ''' <summary>Solicitud de servicio: registro de doc_documento con su fila en [doc_documento.solicitud] (vista view_doc_documento_solicitud).</summary>
    <Serializable>
    Public Class doc_documento_solicitud
        Inherits RegistroBD

        ''' <summary>
        ''' Gives the base the general table name doc_documento, not a solicitud name. The class
        ''' declares no properties of its own.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Uses the same doc_documento table name but passes only the acting user.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento", p_int_usuario)
        End Sub

        Public Shared Function f_dttdoc_documento_solicitudes(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            ' Queries under doc_documento_solicitud, a different name from the doc_documento table
            ' the constructors use. Every argument is required.
            Return f_dtt_consultar("doc_documento_solicitud", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
