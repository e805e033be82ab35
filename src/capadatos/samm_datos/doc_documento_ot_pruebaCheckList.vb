Namespace samm_datos

    ''' <summary>Lista de chequeo asignada a una orden de trabajo. (tabla doc_documento.ot_pruebaCheckList)</summary>
    <Serializable>
    Public Class doc_documento_ot_pruebaCheckList
        Inherits RegistroBD

        ''' <summary>
        ''' Id of the work-order document that this checklist row belongs to. It reads 0 until it is
        ''' assigned.
        ''' </summary>
        Public Property a_int_id_documento_ot As Integer
        Public Property a_int_id_pruebaCheckList As Integer

        ''' <summary>
        ''' Passes the dotted table name doc_documento.ot_pruebaCheckList to the base constructor,
        ''' together with the row id and the acting user.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento.ot_pruebaCheckList", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user and passes no row id to the base constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento.ot_pruebaCheckList", p_int_usuario)
        End Sub

        Public Shared Function f_dttdoc_documento_ot_pruebaCheckListes(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            ' Queries under the underscore name doc_documento_ot_pruebaCheckList, not the dotted
            ' name the constructors use. Order, columns and company default to empty strings, so a
            ' filter alone is enough.
            Return f_dtt_consultar("doc_documento_ot_pruebaCheckList", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
