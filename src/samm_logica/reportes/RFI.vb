Namespace reportes.samm_logica

    ''' <summary>Los formatos de reporte (rep_reporte) de la empresa.</summary>
    Public Class RFI

        ''' <summary>Id del formato cuyo archivo RDL es p_str_rdl; 0 si la empresa no lo tiene.</summary>
        Public Shared Function f_int_idReporteXRDL(ByVal p_str_rdl As String, ByVal p_str_empresa As String) As Integer
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select id from rep_reporte where rdl=@p0 and id_empresa=@p1 and active=1", p_str_rdl, p_str_empresa), 0))
        End Function

    End Class

End Namespace
