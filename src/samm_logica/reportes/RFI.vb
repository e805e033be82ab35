Namespace reportes.samm_logica

    ''' <summary>Reportes (rep_reporte) por su archivo de definición.</summary>
    Public Class RFI

        ''' <summary>Id del reporte cuyo archivo (rdl) es el dado; 0 si no está.</summary>
        Public Shared Function f_int_idReporteXRDL(ByVal p_str_rdl As String, ByVal p_str_empresa As String) As Integer
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select id from rep_reporte where rdl=@p0 and active=1", p_str_rdl), 0))
        End Function

    End Class

End Namespace
