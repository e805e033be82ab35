Namespace samm_datos

    ''' <summary>Subtipo de documento que un perfil (rol) puede usar. (tabla seg_perfil_subtipoDocumento)</summary>
    <Serializable>
    Public Class seg_perfil_subtipoDocumento
        Inherits RegistroBD

        ''' <summary>
        ''' Passes the table name seg_perfil_subtipoDocumento, the row id and the acting user to the
        ''' base constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("seg_perfil_subtipoDocumento", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("seg_perfil_subtipoDocumento", p_int_usuario)
        End Sub

        Public Shared Function f_dttseg_perfil_subtipoDocumentos(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            ' All four arguments are required, with no optional defaults.
            Return f_dtt_consultar("seg_perfil_subtipoDocumento", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
