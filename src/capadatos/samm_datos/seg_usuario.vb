Namespace samm_datos

    ''' <summary>Registro de la tabla seg_usuario.</summary>
    <Serializable>
    Public Class seg_usuario
        Inherits RegistroBD

        Public Property a_str_usuario As String
        Public Property a_str_nombre As String
        Public Property a_int_id_cargo As Integer
        Public Property a_int_id_grupo As Integer

        ''' <summary>
        ''' Passes the record id and user id to the base with the table name "seg_usuario", the same
        ''' literal the query method below uses.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("seg_usuario", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Passes the same table name but no record id, unlike the two-argument constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("seg_usuario", p_int_usuario)
        End Sub

        ''' <summary>
        ''' Forwards the filter, order, columns and company unchanged, so their format is whatever
        ''' f_dtt_consultar expects.
        ''' </summary>
        Public Shared Function f_dttseg_usuarios(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            Return f_dtt_consultar("seg_usuario", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
