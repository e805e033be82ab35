Namespace samm_datos

    ''' <summary>Parámetro general del sistema, por módulo. (tabla gen_config)</summary>
    <Serializable>
    Public Class gen_config
        Inherits RegistroBD

        ''' <summary>
        ''' Passes the table name gen_config, the row id and the acting user to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("gen_config", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("gen_config", p_int_usuario)
        End Sub

        Public Shared Function f_dttgen_configes(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            ' Order, columns and company default to empty strings, so a filter alone is enough.
            Return f_dtt_consultar("gen_config", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
