Namespace samm_datos

    ''' <summary>Registro de la tabla gui_ayuda: una entrada del índice de ayuda (id_ayuda: la entrada padre, 0 arriba).</summary>
    <Serializable>
    Public Class gui_ayuda
        Inherits RegistroBD

        Public Property a_str_ayuda As String
        Public Property a_str_ayuda_codigo As String
        Public Property a_int_id_ayuda As Integer

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("gui_ayuda", p_int_usuario)
        End Sub

        Public Shared Function f_dttgui_ayudas(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            Return f_dtt_consultar("gui_ayuda", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
