Namespace samm_datos

    ''' <summary>Ítem de un documento. (tabla doc_itemDocumento)</summary>
    <Serializable>
    Public Class doc_itemDocumento
        Inherits RegistroBD

        ''' <summary>
        ''' Id of the document that owns this item.
        ''' </summary>
        Public Property a_int_id_documento As Integer
        Public Property a_str_itemDocumento As String
        ''' <summary>
        ''' Refers to another doc_itemDocumento row as this item's superior. It reads 0 until it is
        ''' assigned.
        ''' </summary>
        Public Property a_int_id_itemDocumento_superior As Integer
        Public Property a_int_id_catalogo As Integer
        ''' <summary>
        ''' Executed and planned quantities are stored separately. Nothing here compares them or
        ''' derives one from the other.
        ''' </summary>
        Public Property a_dbl_cantidadEjecutado As Double
        Public Property a_dbl_cantidadPlaneado As Double
        ''' <summary>
        ''' Reads False until it is set.
        ''' </summary>
        Public Property a_bol_esUrgente As Boolean

        ''' <summary>
        ''' Passes the table name doc_itemDocumento, the row id and the acting user to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_itemDocumento", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_itemDocumento", p_int_usuario)
        End Sub

        Public Shared Function f_dttdoc_itemDocumentos(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            ' Order, columns and company default to empty strings, so callers may pass only a
            ' filter.
            Return f_dtt_consultar("doc_itemDocumento", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
