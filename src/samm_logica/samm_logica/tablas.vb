Namespace samm_logica

    ''' <summary>Las tablas que guarda la auditoría (gen_auditoria): su nombre y su campo principal.</summary>
    Public Class tablas

        ''' <summary>Tablas auditadas, columnas tabla y campoPrincipal; p_tri filtra por activas (UseDefault: todas).</summary>
        Public Shared Function f_dtt_tablas(ByVal p_tri As TriState) As DataTable
            If p_tri = TriState.UseDefault Then Return ConexionBD.f_dtt_consultar("select tabla, campoPrincipal from gen_auditoria order by id")
            Return ConexionBD.f_dtt_consultar("select tabla, campoPrincipal from gen_auditoria where active=@p0 order by id", p_tri = TriState.True)
        End Function

    End Class

End Namespace
