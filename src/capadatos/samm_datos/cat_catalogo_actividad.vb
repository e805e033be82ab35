Namespace samm_datos

    ''' <summary>Actividad del catálogo (vista view_cat_catalogo_actividad sobre cat_catalogo, tipo de catálogo 3).</summary>
    <Serializable>
    Public Class cat_catalogo_actividad
        Inherits RegistroBD

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("cat_catalogo", p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("cat_catalogo", p_int_usuario)
        End Sub

        Public Shared Function f_dttcat_catalogo_actividades(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            Return f_dtt_consultar("cat_catalogo_actividad", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

        ''' <summary>
        ''' Actividades que se reportan en la orden de trabajo p_str_idot: las de los ítems de la orden, agrupadas por
        ''' su subtipo (categoria), con las columnas codigoInventario, textoDescripcion, idCatalogo y categoria
        ''' (consulta view&lt;p_str_sufijo&gt;). Si la consulta falla, una tabla con la columna Exception y el mensaje.
        ''' </summary>
        Public Shared Function f_dtt_ejecutar_actividadesReporteUnificado(ByVal p_str_idot As String, ByVal p_str_empresa As String, ByVal p_int_usuario As Integer, Optional ByVal p_str_sufijo As String = "_actividadesReporteUnificado") As DataTable
            Try
                Return ConexionBD.f_dtt_consultar("select codigoInventario, textoDescripcion, idCatalogo, categoria from [view" & p_str_sufijo & "] where id_documento=@p0 and id_empresa=@p1 order by categoria, idCatalogo", CInt(p_str_idot), p_str_empresa)
            Catch ex As Exception
                Dim l_dtt As New DataTable
                l_dtt.Columns.Add("Exception")
                l_dtt.Rows.Add(ex.Message)
                Return l_dtt
            End Try
        End Function

    End Class

End Namespace
