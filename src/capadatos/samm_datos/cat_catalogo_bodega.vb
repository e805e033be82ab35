Namespace samm_datos

    ''' <summary>Existencias de un catálogo en una bodega (id_bodega 0: sin bodega). (tabla cat_catalogo_bodega)</summary>
    <Serializable>
    Public Class cat_catalogo_bodega
        Inherits RegistroBD

        ''' <summary>
        ''' Mapped to the column existencia, the name after "a_dbl_". A DBNull on load leaves it at
        ''' 0.
        ''' </summary>
        Public Property a_dbl_existencia As Double

        ''' <summary>
        ''' The only constructor, so a new record is made by passing an id of 0. The mapped columns
        ''' are id, active and existencia: the base's a_ properties count too.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("cat_catalogo_bodega", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Lists rows from view_cat_catalogo_bodega with the shared filter, order, columns and
        ''' company rules.
        ''' </summary>
        Public Shared Function f_dttcat_catalogo_bodegas(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            Return f_dtt_consultar("cat_catalogo_bodega", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
