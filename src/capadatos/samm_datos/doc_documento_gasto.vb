Namespace samm_datos

    ''' <summary>Documento de la tabla doc_documento; la consulta lista los de su tipo (view_doc_documento_gasto).</summary>
    <Serializable>
    Public Class doc_documento_gasto
        Inherits doc_documento

        ''' <summary>
        ''' Same table and properties as doc_documento.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' For inserting into doc_documento.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario)
        End Sub

        ''' <summary>
        ''' Every argument is required; "" means none. Reads view_doc_documento_gasto.
        ''' </summary>
        Public Shared Function f_dttdoc_documento_gastos(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            Return f_dtt_consultar("doc_documento_gasto", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
