Namespace samm_datos

    ''' <summary>Orden de trabajo: registro de doc_documento (con su fila en [doc_documento.ot]), su equipo, su cliente y su proveedor.</summary>
    <Serializable>
    Public Class doc_documento_ot
        Inherits RegistroBD

        ''' <summary>
        ''' Mapped to prefijo of doc_documento.
        ''' </summary>
        Public Property a_str_prefijo As String
        Public Property a_int_documento_numero As Integer
        ''' <summary>
        ''' Mapped only if doc_documento has a descripcion column. Otherwise it is skipped both on
        ''' load and on save.
        ''' </summary>
        Public Property a_str_descripcion As String
        Public Property a_int_id_tercero_cliente As Integer
        Public Property a_int_id_equipo As Integer
        Public Property a_int_id_tercero_proveedor As Integer
        ''' <summary>
        ''' Column fecha_fh or fecha.fh. Date.MinValue is saved as NULL.
        ''' </summary>
        Public Property a_dat_fecha_fh As Date

        ''' <summary>
        ''' Loads from doc_documento itself, not from [doc_documento.ot].
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' An insert writes only doc_documento columns; any row in [doc_documento.ot] is not
        ''' created here.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento", p_int_usuario)
        End Sub

        ''' <summary>
        ''' Lists from view_doc_documento_ot with all arguments required.
        ''' </summary>
        Public Shared Function f_dttdoc_documento_otes(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            Return f_dtt_consultar("doc_documento_ot", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
