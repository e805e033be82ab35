Namespace samm_datos

    ''' <summary>Registro de la tabla ter_contacto_sucursal.</summary>
    <Serializable>
    Public Class ter_contacto_sucursal
        Inherits RegistroBD


        ''' <summary>
        ''' Hands the id and user to the base with the table name, which must stay identical to the
        ''' literal in the query method.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("ter_contacto_sucursal", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Passes only the user, with no record id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("ter_contacto_sucursal", p_int_usuario)
        End Sub

        ''' <summary>
        ''' Passes all four arguments through to f_dtt_consultar without checking them.
        ''' </summary>
        Public Shared Function f_dttter_contacto_sucursales(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            Return f_dtt_consultar("ter_contacto_sucursal", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
