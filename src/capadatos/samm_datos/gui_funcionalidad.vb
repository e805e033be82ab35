Namespace samm_datos

    ''' <summary>Registro de la tabla gui_funcionalidad.</summary>
    <Serializable>
    Public Class gui_funcionalidad
        Inherits RegistroBD


        ''' <summary>
        ''' Passes the table name gui_funcionalidad, the row id and the acting user to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("gui_funcionalidad", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("gui_funcionalidad", p_int_usuario)
        End Sub

        Public Shared Function f_dttgui_funcionalidades(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            ' All four arguments are required, with no optional defaults.
            Return f_dtt_consultar("gui_funcionalidad", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
