Namespace samm_datos

    ''' <summary>
    ''' Documento de entrada (tipo 5) de la tabla doc_documento: los campos del de salida, su propio
    ''' nombre y si es por ajuste (controles/seg/doc/documento_entrada.ascx).
    ''' </summary>
    <Serializable>
    Public Class doc_documento_entrada
        Inherits doc_documento_salida

        Public Property a_str_documento_entrada As String
        Public Property a_bol_esPorAjuste As Boolean

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario)
        End Sub

        Public Shared Function f_dttdoc_documento_entradas(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            Return f_dtt_consultar("doc_documento_entrada", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
