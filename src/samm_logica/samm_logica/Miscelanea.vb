Namespace samm_logica

    ''' <summary>Utilidades generales.</summary>
    Public Module Miscelanea

        ''' <summary>Los valores de la columna p_str_campo de las filas, unidos con el separador dado.</summary>
        Public Function f_str_campoToComas(ByVal p_dtt As DataTable, ByVal p_str_campo As String, Optional ByVal p_str_separador As String = ",") As String
            Return String.Join(p_str_separador, p_dtt.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(p_str_campo))))
        End Function

    End Module

End Namespace
