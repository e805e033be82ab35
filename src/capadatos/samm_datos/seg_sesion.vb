Namespace samm_datos

    ''' <summary>Registro de la tabla seg_sesion.</summary>
    <Serializable>
    Public Class seg_sesion
        Inherits RegistroBD

        ''' <summary>
        ''' Session string, its user and its start date.
        ''' </summary>
        Public Property a_str_sesion As String
        Public Property a_int_id_usuario As Integer
        Public Property a_dat_inicio_fh As Date

        ''' <summary>
        ''' Passes the table name seg_sesion, the row id and the acting user to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("seg_sesion", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("seg_sesion", p_int_usuario)
        End Sub

        Public Shared Function f_dttseg_sesiones(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            ' All four arguments are required, with no optional defaults.
            Return f_dtt_consultar("seg_sesion", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
