Namespace samm_logica

    ''' <summary>Reglas de los documentos.</summary>
    Public Class Documento

        ''' <summary>True si el estado del documento permite editarlo (doc_estadoTipodocumento.editable).</summary>
        Public Shared Function f_bln_puedeEditar(ByVal p_doc As doc_documento) As Boolean
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from doc_estadoTipodocumento where id=@p0 and editable=1", p_doc.a_int_id_estadoTipodocumento), 0)) > 0
        End Function

    End Class

End Namespace
