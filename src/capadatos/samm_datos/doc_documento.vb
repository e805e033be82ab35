Namespace samm_datos

    ''' <summary>Documento (la cabecera de toda orden, cotización, ...): su estado y el usuario asignado. (tabla doc_documento)</summary>
    <Serializable>
    Public Class doc_documento
        Inherits RegistroBD

        ''' <summary>
        ''' Maps to id_tipoDocumento. Integer properties save 0 when unset, not NULL.
        ''' </summary>
        Public Property a_int_id_tipoDocumento As Integer
        Public Property a_str_documento As String
        ''' <summary>
        ''' Left at Date.MinValue, it is written as NULL by f_dic_valores.
        ''' </summary>
        Public Property a_dat_fecha As Date
        Public Property a_int_id_estadoTipoDocumento As Integer
        ''' <summary>
        ''' Mapped to trm. A DBNull on load leaves 0.
        ''' </summary>
        Public Property a_dbl_trm As Double
        Public Property a_dbl_valor As Double
        Public Property a_int_id_equipo As Integer
        Public Property a_int_id_tercero_cliente As Integer
        Public Property a_int_id_tercero_proveedor As Integer
        Public Property a_int_id_sucursal As Integer
        Public Property a_str_observaciones As String
        ''' <summary>
        ''' Mapped to id_usuario_asignado, apart from the audit columns that the base fills from the
        ''' user given.
        ''' </summary>
        Public Property a_int_id_usuario_asignado As Integer
        Public Property a_str_prefijo As String
        ''' <summary>
        ''' The name after "a_int_" is documento_numero, which matches a column documento_numero or
        ''' documento.numero, since dots compare as "_".
        ''' </summary>
        Public Property a_int_documento_numero As Integer

        ''' <summary>
        ''' Loads by id. Subclasses pass through here, so they all use table doc_documento.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' For inserting; f_strInsertar sets a_int_id from scope_identity().
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_documento", p_int_usuario)
        End Sub

    End Class

End Namespace
