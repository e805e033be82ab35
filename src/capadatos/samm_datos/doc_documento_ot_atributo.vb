Namespace samm_datos

    ''' <summary>Valor de un atributo de la lista de chequeo, reportado en una orden de trabajo. (tabla doc_documento.ot_atributo)</summary>
    <Serializable>
    Public Class doc_documento_ot_atributo
        Inherits RegistroBD

        Public Property a_int_id_documento_ot As Integer
        Public Property a_int_id_pruebaCheckList_atributo As Integer
        Public Property a_int_id_atributo As Integer
        Public Property a_int_id_reporteTecnico As Integer
        Public Property a_int_id_equipo As Integer
        Public Property a_str_valor As String

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento.ot_atributo", p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento.ot_atributo", p_int_usuario)
        End Sub

        Public Shared Function f_dttdoc_documento_ot_atributos(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            Return f_dtt_consultar("doc_documento_ot_atributo", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

        ''' <summary>
        ''' Los atributos de la lista de chequeo p_int_lista, en su orden, con el valor guardado en la orden p_int_ot (id 0 y valor ""
        ''' si no lo tiene): id, id_pruebaCheckList_atributo, id_atributo, pruebaCheckList_atributo, obligatorio, valorDefecto, valor y
        ''' el tipo y la sección del atributo.
        ''' </summary>
        Public Shared Function f_dtt_atributosLista(ByVal p_int_lista As Integer, ByVal p_int_ot As Integer) As DataTable
            Return ConexionBD.f_dtt_consultar("select coalesce(v.id, 0) as id, a.id as id_pruebaCheckList_atributo, a.id_atributo, a.pruebaCheckList_atributo, a.obligatorio, " &
                "coalesce(a.valorDefecto, '') as valorDefecto, coalesce(v.valor, '') as valor, a.cat_atributo_id_tipoAtributo, a.cat_atributo_id_seccionAtributo " &
                "from view_cat_pruebaCheckList_atributo a left join [doc_documento.ot_atributo] v on v.id_pruebaCheckList_atributo=a.id and v.[id_documento.ot]=@p1 and v.active=1 " &
                "where a.id_pruebaCheckList=@p0 and a.active=1 order by a.orden", p_int_lista, p_int_ot)
        End Function

    End Class

End Namespace
