Namespace samm_datos

    ''' <summary>Variable que se mide en los equipos de un catálogo. (tabla equ_variable)</summary>
    <Serializable>
    Public Class equ_variable
        Inherits RegistroBD

        ''' <summary>
        ''' Passes the table name equ_variable, the row id and the acting user to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("equ_variable", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("equ_variable", p_int_usuario)
        End Sub

        Public Shared Function f_dttequ_variables(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            ' Order, columns and company default to empty strings, so callers may pass only a
            ' filter.
            Return f_dtt_consultar("equ_variable", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
