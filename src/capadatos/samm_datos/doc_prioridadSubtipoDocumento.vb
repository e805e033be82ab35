Namespace samm_datos

    ''' <summary>Prioridad que se puede dar a los documentos de un subtipo. (tabla doc_prioridadSubtipoDocumento)</summary>
    <Serializable>
    Public Class doc_prioridadSubtipoDocumento
        Inherits RegistroBD

        ''' <summary>
        ''' Passes the table name doc_prioridadSubtipoDocumento, the row id and the acting user to
        ''' the base constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_prioridadSubtipoDocumento", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_prioridadSubtipoDocumento", p_int_usuario)
        End Sub

        Public Shared Function f_dttdoc_prioridadSubtipoDocumentos(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            ' Queries under the same name the constructors use. All four arguments are required,
            ' with no optional defaults.
            Return f_dtt_consultar("doc_prioridadSubtipoDocumento", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
