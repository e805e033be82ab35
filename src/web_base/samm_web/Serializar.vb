Namespace samm_web

    ''' <summary>Convierte tablas a JSON para los scripts de las páginas.</summary>
    Public Class Serializar

        ''' <summary>Las filas de la tabla como un arreglo JSON de objetos {columna: valor}.</summary>
        Public Function Serialize(ByVal p_dtt As DataTable) As String
            Dim l_lst As New List(Of Dictionary(Of String, Object))
            For Each l_dtr As DataRow In p_dtt.Rows
                Dim l_dic As New Dictionary(Of String, Object)
                For Each l_col As DataColumn In p_dtt.Columns
                    l_dic(l_col.ColumnName) = If(IsDBNull(l_dtr(l_col)), Nothing, l_dtr(l_col))
                Next
                l_lst.Add(l_dic)
            Next
            Return New Script.Serialization.JavaScriptSerializer().Serialize(l_lst)
        End Function

    End Class

End Namespace
